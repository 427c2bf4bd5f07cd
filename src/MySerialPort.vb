Imports System.IO.Ports

''' <summary>
''' Settings are kept in fields and applied to the port only by OpenPort. Received bytes are queued
''' in arrival order.
''' </summary>
Public Class MySerialPort

    Public Const DEF_PORT_NAME As String = "COM1"
    Public Const DEF_BAUD_DATE As BaudRateValue = BaudRateValue.BR_9600
    Public Const DEF_PARITY As Parity = System.IO.Ports.Parity.None
    Public Const DEF_STOP_BITS As StopBits = System.IO.Ports.StopBits.One
    Public Const DEF_DATA_BITS As Integer = 8
    Public Const DEF_BYTES_THRESHOLD As Integer = 1

    Private _portName As String = DEF_PORT_NAME
    Private _baudRate As Integer = DEF_BAUD_DATE
    Private _parity As Parity = DEF_PARITY
    Private _stopBits As StopBits = DEF_STOP_BITS
    Private _dataBits As Integer = DEF_DATA_BITS
    Private _bytesThreshold As Integer = DEF_BYTES_THRESHOLD
    Private comPort As New SerialPort
    ' buffer temporaneo in ingresso
    Private _bufferReceivedBytes As Queue(Of Byte) = Nothing

    ''' <summary>
    ''' The handler is attached once, here. Reopening the port therefore never adds a second
    ''' subscription.
    ''' </summary>
    Public Sub New(Optional ByVal PortName As String = DEF_PORT_NAME, Optional ByVal BaudRate As Integer = DEF_BAUD_DATE,
                   Optional ByVal Parity As Parity = DEF_PARITY, Optional ByVal StopBits As StopBits = DEF_STOP_BITS,
                   Optional ByVal DataBits As Integer = DEF_DATA_BITS, Optional ByVal BytesThreshold As Integer = DEF_BYTES_THRESHOLD)

        _portName = PortName
        _baudRate = BaudRate
        _parity = Parity
        _stopBits = StopBits
        _dataBits = DataBits
        _bytesThreshold = BytesThreshold
        ' apro una coda temporanea in ingresso...
        _bufferReceivedBytes = New Queue(Of Byte)
        ' elengo l'evento nel momento in cui ricevo qualche Byte
        AddHandler comPort.DataReceived, AddressOf Me.MySerialPort_DataReceived
    End Sub

    Public Enum BaudRateValue
        BR_300 = 300
        BR_600 = 600
        BR_1200 = 1200
        BR_2400 = 2400
        BR_9600 = 9600
        BR_14400 = 14400
        BR_19200 = 19200
        BR_28800 = 28800
        BR_38400 = 38400
        BR_57600 = 57600
        BR_115200 = 115200
    End Enum

    Public Property PortName() As String
        Get
            Return _portName
        End Get
        Set(ByVal value As String)
            _portName = value
        End Set
    End Property
    Public Property BaudRate() As BaudRateValue
        Get
            ' The cast does not check the value. A constructor value like 4800 is returned as a
            ' BaudRateValue with no named member.
            Return CType(_baudRate, BaudRateValue)
        End Get
        Set(ByVal value As BaudRateValue)
            _baudRate = value
        End Set
    End Property
    Public Property Parity() As Parity
        Get
            Return _parity
        End Get
        Set(ByVal value As Parity)
            _parity = value
        End Set
    End Property
    Public Property StopBits() As StopBits
        Get
            Return _stopBits
        End Get
        Set(ByVal value As StopBits)
            _stopBits = value
        End Set
    End Property
    Public Property DataBits() As Integer
        Get
            Return _dataBits
        End Get
        Set(ByVal value As Integer)
            _dataBits = value
        End Set
    End Property
    Public Property BytesThreshold() As Integer
        Get
            Return _bytesThreshold
        End Get
        Set(ByVal value As Integer)
            _bytesThreshold = value
        End Set
    End Property

    Public Function getPortsConnected() As String()
        Return SerialPort.GetPortNames
    End Function

    ''' <summary>
    ''' Accoda i byte nel buffer di ricezione
    ''' </summary>
    ''' <param name="bytesToAddIntoBuffer">Array di byte da accodare in ingresso</param>
    <STAThread()> _
    Private Sub _addByteToBuffer(ByVal bytesToAddIntoBuffer As Byte())
        ' Locking per byte lets a reader see only part of one received chunk.
        For Each _byte As Byte In bytesToAddIntoBuffer
            ' to avoid threading colision
            ' lokkandomi questo buffer, se il consumer sta acedendo, attendo
            SyncLock _bufferReceivedBytes
                _bufferReceivedBytes.Enqueue(_byte)
            End SyncLock
        Next
    End Sub

    ''' <summary>
    ''' Trasmissione di byte su linea seriale
    ''' </summary>
    Public Function TxBytes(ByVal bytesToTx As Byte()) As String
        ' An empty string means success. Any exception, including a Nothing array, comes back as
        ' its message.
        Dim strErrore As String = String.Empty

        Try
            ' This opens with whatever settings comPort already holds. The fields are not
            ' re-applied and the queue is kept.
            If Not comPort.IsOpen Then
                comPort.Open()
            End If

            comPort.Write(bytesToTx, 0, bytesToTx.Length)
        Catch ex As Exception
            strErrore = ex.Message
        End Try

        Return strErrore
    End Function

    ''' <summary>
    ''' Provo a leggere dal buffer se posso estrarre un byte, altrimenti restituisco 
    ''' False
    ''' </summary>
    ''' <returns>
    ''' True se letto correttamente
    ''' False se il buffer è vuoto
    ''' </returns>
    Public Function TryReadRxByte(ByRef rxByte As Object) As Boolean
        Dim IsOK As Boolean = True

        Try
            ' to avoid threading colision
            ' lokkandomi questo buffer, se il produttore sta acedendo, attendo
            SyncLock _bufferReceivedBytes
                ' Dequeue throws on an empty queue. The catch turns that into False and leaves
                ' rxByte unchanged.
                rxByte = _bufferReceivedBytes.Dequeue
            End SyncLock
        Catch ex As Exception
            IsOK = False
        End Try

        Return IsOK
    End Function

    ''' <summary>
    ''' Legge tutto il contenuto del buffer.
    ''' </summary>
    ''' <returns>Tutti i byte letti dal buffer.</returns>
    Public Function ReadAllRxBytes() As List(Of Byte)
        Dim ResultBytes As New List(Of Byte)

        ' The lock is taken per byte, so received bytes can interleave. Bytes arriving during the
        ' loop are returned too.
        While _bufferReceivedBytes.Count > 0
            ' to avoid threading colision
            ' lokkandomi questo buffer, se il produttore sta acedendo, attendo
            SyncLock _bufferReceivedBytes
                ResultBytes.Add(_bufferReceivedBytes.Dequeue)
            End SyncLock
        End While

        Return ResultBytes
    End Function

    ''' <summary>
    '''    Definisce se ci sono byte da leggere nel buffer.
    '''   </summary>
    '''    <returns>
    '''     Se c'è anche un solo byte restituisce True
    '''    </returns>
    Public Function areThereDataToRead() As Boolean
        ' to avoid threading colision
        ' lokkandomi questo buffer, se il produttore sta acedendo, attendo
        SyncLock _bufferReceivedBytes
            Return _bufferReceivedBytes.Count > 0
        End SyncLock
    End Function

    ''' <summary>
    ''' apre la porta seriale
    ''' </summary>
    Public Function OpenPort() As String
        Dim strError As String = String.Empty

        ' On success the queue is emptied, dropping unread bytes. If Open throws, the queue stays
        ' and the message is returned.
        Try
            ' SerialPort refuses a PortName change while open, so the port is closed before
            ' settings are applied.
            ClosePort()

            comPort.PortName = _portName
            comPort.BaudRate = _baudRate
            comPort.Parity = _parity
            comPort.StopBits = _stopBits
            comPort.DataBits = _dataBits
            ' DataReceived fires once at least this many bytes wait in the driver. With 1, it can
            ' fire for every single byte.
            comPort.ReceivedBytesThreshold = _bytesThreshold

            ' The queue stays locked while the port opens, so bytes received meanwhile are queued
            ' only after it is emptied.
            SyncLock _bufferReceivedBytes
                ' apro la porta...
                comPort.Open()

                ' cancello il buffer
                _bufferReceivedBytes.Clear()
            End SyncLock
        Catch ex As Exception
            strError = ex.Message
        End Try

        Return strError
    End Function

    ''' <summary>
    ''' Chiude la porta se aperta e pulisce il buffer...
    ''' </summary>
    Public Sub ClosePort()
        ' se è aperta la chiudo
        If comPort.IsOpen Then
            Try
                ' Only the driver buffer is discarded here; bytes already queued remain until
                ' OpenPort. Close errors are ignored.
                comPort.DiscardInBuffer()
                comPort.Close()
            Catch ex As Exception
                ' non faccio nulla
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Indica se la porta è aperta
    ''' </summary>
    Public Function IsOpen() As Boolean
        Return comPort.IsOpen
    End Function

    ''' <summary>
    ''' Evento generato al momento di ricezione dei byte dalla console
    ''' </summary>
    Private Sub MySerialPort_DataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs)
        ' SerialPort raises this on a secondary thread. With 5 bytes waiting, dataBuffer is
        ' declared (4), which gives indices 0 to 4. With 0 bytes it is (-1), an empty array.
        Try
            Dim numOfByteRead As Integer = comPort.BytesToRead
            Dim dataBuffer(numOfByteRead - 1) As Byte

            'reads the bytes into the dataBuffer, keeping only those actually read
            numOfByteRead = comPort.Read(dataBuffer, 0, numOfByteRead)
            ReDim Preserve dataBuffer(numOfByteRead - 1)

            ' accodo al buffer
            Me._addByteToBuffer(dataBuffer)
        Catch ex As Exception
            ' la porta è stata chiusa mentre l'evento era in attesa: non c'è nulla da leggere
        End Try
    End Sub

End Class
