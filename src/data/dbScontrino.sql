CREATE TABLE ScontriniEmessi (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    CodiceABarre VARCHAR(10),
    PrezzoMezzoLitro DOUBLE,
    Descrizione VARCHAR(150)
);
CREATE TABLE Impostazioni (
    PrezzoMezLitroUnico DOUBLE,
    PrezzoMezLitroSopraSoglia DOUBLE,
    SogliaCreditoPerPrezzo INTEGER,
    RisContalitriFrontiSim INTEGER,
    ScoMostraLogo BOOLEAN,
    ScoRigaAzienda VARCHAR(12),
    ScoRigaIndirizzo VARCHAR(24),
    ScoRigaTelefono VARCHAR(24),
    ScoMostraOrario BOOLEAN,
    ScoMostraData BOOLEAN,
    ScoMostraCodiceABarre BOOLEAN,
    ScoMostraCredito BOOLEAN,
    ScoMostraPrezzoTotale BOOLEAN,
    CodScontrinoSucc INTEGER,
    IncCodScontrino INTEGER,
    NumeroStampanteNelGruppo INTEGER,
    DescrScoSemplice VARCHAR(30),
    DescrScoSempliceConCod VARCHAR(30),
    DescrScoCompresso VARCHAR(30),
    DescrScoCompressoNonLegg VARCHAR(30)
);
INSERT INTO Impostazioni VALUES (0.3, 0.295, 30, 1, 1, 'SOLMEMEX', 'VIA ESEMPIO 1 (XX)', '000 000000', 1, 1, 1, 1, 1, 0, 1, 0, 'Semplice', 'Semplice con codice', 'SOLMEMEX A', 'SOLMEMEX B');
