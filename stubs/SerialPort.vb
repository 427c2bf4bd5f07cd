' Stand-in for System.IO.Ports.SerialPort, which under Mono serves none of MySerialPort's jobs: the
' members that MySerialPort calls, working on a tty device through Mono.Posix. The line settings
' are held as given and not applied to the device (a pseudo-terminal ignores them). Compiled into
' the library only when not building on Windows, where the framework's SerialPort serves.
Imports System.Threading
Imports Mono.Unix
Imports Mono.Unix.Native

Namespace Global.System.IO.Ports

    ''' <summary>
    ''' Argomenti dell'evento DataReceived.
    ''' </summary>
    Public Class SerialDataReceivedEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>
    ''' Porta seriale aperta come dispositivo tty indicato da PortName.
    ''' </summary>
    Public Class SerialPort
        Public Property PortName As String
        Public Property BaudRate As Integer
        Public Property Parity As Parity
        Public Property StopBits As StopBits
        Public Property DataBits As Integer
        Public Property ReceivedBytesThreshold As Integer = 1

        ''' <summary>
        ''' Generato da un thread secondario quando almeno ReceivedBytesThreshold byte attendono di essere letti.
        ''' </summary>
        Public Event DataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs)

        Private _line As UnixStream = Nothing
        Private _reader As Thread = Nothing
        Private ReadOnly _received As New List(Of Byte)

        Public ReadOnly Property IsOpen As Boolean
            Get
                Return Me._line IsNot Nothing
            End Get
        End Property

        Public ReadOnly Property BytesToRead As Integer
            Get
                SyncLock Me._received
                    Return Me._received.Count
                End SyncLock
            End Get
        End Property

        Public Sub Open()
            Dim fd As Integer = Syscall.open(Me.PortName, OpenFlags.O_RDWR Or OpenFlags.O_NOCTTY)
            UnixMarshal.ThrowExceptionForLastErrorIf(fd)
            Me._line = New UnixStream(fd)
            Me._reader = New Thread(AddressOf Me.ReceiveFromLine) With {.IsBackground = True}
            Me._reader.Start(Me._line)
        End Sub

        Public Sub Close()
            If Me.IsOpen Then
                Dim line As UnixStream = Me._line
                ' The reader stops within one poll period once the port is no longer open.
                Me._line = Nothing
                Me._reader.Join()
                line.Close()
            End If
        End Sub

        Public Sub Write(ByVal buffer As Byte(), ByVal offset As Integer, ByVal count As Integer)
            If Not Me.IsOpen Then
                Throw New InvalidOperationException("The port is closed.")
            End If
            Me._line.Write(buffer, offset, count)
        End Sub

        ''' <summary>
        ''' Estrae fino a count byte ricevuti, nell'ordine di arrivo.
        ''' </summary>
        Public Function Read(ByVal buffer As Byte(), ByVal offset As Integer, ByVal count As Integer) As Integer
            SyncLock Me._received
                count = Math.Min(count, Me._received.Count)
                Me._received.CopyTo(0, buffer, offset, count)
                Me._received.RemoveRange(0, count)
            End SyncLock
            Return count
        End Function

        Public Sub DiscardInBuffer()
            SyncLock Me._received
                Me._received.Clear()
            End SyncLock
        End Sub

        ''' <summary>
        ''' Elenca i dispositivi seriali presenti, cioè i tty legati a un dispositivo.
        ''' </summary>
        Public Shared Function GetPortNames() As String()
            Return (From tty As String In Directory.GetDirectories("/sys/class/tty")
                    Where Directory.Exists(Path.Combine(tty, "device"))
                    Select "/dev/" & Path.GetFileName(tty)).ToArray()
        End Function

        ' Legge dalla linea finché la porta resta aperta su di essa.
        Private Sub ReceiveFromLine(ByVal line As Object)
            Dim stream As UnixStream = CType(line, UnixStream)
            Dim fds() As Pollfd = {New Pollfd With {.fd = stream.Handle, .events = PollEvents.POLLIN}}
            Dim chunk(255) As Byte
            While Me._line Is stream
                If Syscall.poll(fds, 100) <= 0 Then
                    Continue While
                End If
                Dim count As Integer = 0
                Try
                    count = stream.Read(chunk, 0, chunk.Length)
                Catch ex As UnixIOException
                    ' The far end has hung up.
                End Try
                If count <= 0 Then
                    ' Nothing to read while the far end is away: wait for it as for no data.
                    Thread.Sleep(100)
                Else
                    SyncLock Me._received
                        Me._received.AddRange(chunk.Take(count))
                    End SyncLock
                    If Me.BytesToRead >= Me.ReceivedBytesThreshold Then
                        RaiseEvent DataReceived(Me, New SerialDataReceivedEventArgs())
                    End If
                End If
            End While
        End Sub
    End Class

End Namespace
