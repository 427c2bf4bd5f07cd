''' <summary>
''' Tests MySerialPort on a linked pair of pseudo-terminals made by socat, and checks how it reports
''' errors. Bytes are sent from the port to the device end and read there. Bytes written at the
''' device end are then taken back through the port, first one byte and then the rest. Success is
''' reported as an empty string and failure as message text. Because bytes cross the line
''' asynchronously, every check polls through WaitFor.
''' </summary>
Public Class MySerialPortTest

    <Fact>
    Public Sub BytesCrossTheLineBothWaysInArrivalOrder()
        ' A pair of linked pseudo-terminals stands in for the cable: the port opens end a, the
        ' device's side is end b.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(folder)
        Using socat As Process = Process.Start("socat", String.Format("pty,raw,echo=0,link={0}/a pty,raw,echo=0,link={0}/b", folder))
            Try
                ' socat creates both links some time after it starts, so the port is opened only
                ' once a and b exist.
                WaitFor(Function() IO.File.Exists(folder & "/a") AndAlso IO.File.Exists(folder & "/b"))
                Dim port As New MySerialPort(folder & "/a", MySerialPort.BaudRateValue.BR_19200)
                Assert.Equal(String.Empty, port.OpenPort())
                Assert.True(port.IsOpen())

                ' The device reads and writes through streams of their own, as a FileStream's buffer
                ' serves both ways.
                Using device As New IO.FileStream(folder & "/b", IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite),
                      deviceOut As New IO.FileStream(folder & "/b", IO.FileMode.Open, IO.FileAccess.Write, IO.FileShare.ReadWrite)
                    Assert.Equal(String.Empty, port.TxBytes({1, 2, 3}))
                    Dim arrived(2) As Byte
                    Dim count As Integer = 0
                    WaitFor(Function()
                                ' Read may return fewer bytes than asked, so count accumulates and
                                ' each pass asks only for the remainder, e.g. 2 bytes and then 1.
                                count += device.Read(arrived, count, 3 - count)
                                Return count = 3
                            End Function)
                    Assert.Equal(New Byte() {1, 2, 3}, arrived)
                    ' A Nothing buffer is expected to come back as an error message rather than as
                    ' an exception.
                    Assert.NotEqual(String.Empty, port.TxBytes(Nothing))

                    Dim rxByte As Object = Nothing
                    Assert.False(port.areThereDataToRead())
                    Assert.False(port.TryReadRxByte(rxByte))
                    deviceOut.Write({10, 20, 30}, 0, 3)
                    deviceOut.Flush()
                    ' TryReadRxByte takes a single byte, 10, and leaves 20 and 30 pending.
                    WaitFor(Function() port.TryReadRxByte(rxByte))
                    Assert.Equal(CByte(10), rxByte)
                    Dim rest As New List(Of Byte)
                    WaitFor(Function()
                                ' One call may return only part of the remaining bytes, so results
                                ' are collected until both have arrived.
                                rest.AddRange(port.ReadAllRxBytes())
                                Return rest.Count >= 2
                            End Function)
                    Assert.Equal(New Byte() {20, 30}, rest)
                    Assert.False(port.areThereDataToRead())
                End Using

                port.ClosePort()
                Assert.False(port.IsOpen())
            Finally
                ' The Finally block stops socat and deletes the folder even when an assertion
                ' above fails.
                socat.Kill()
                socat.WaitForExit()
                IO.Directory.Delete(folder, True)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ErrorsComeBackAsMessages()
        Dim port As New MySerialPort(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName()))
        Assert.NotEqual(String.Empty, port.OpenPort())
        Assert.False(port.IsOpen())
        ' TxBytes opens a closed port first.
        Assert.NotEqual(String.Empty, port.TxBytes({1}))
    End Sub

    Private Shared Sub WaitFor(ByVal condition As Func(Of Boolean))
        ' The test fails after 10 seconds without the condition holding, and it rechecks every 20
        ' ms.
        Dim deadline As Date = Date.Now.AddSeconds(10)
        While Not condition()
            Assert.True(Date.Now < deadline, "timed out")
            Threading.Thread.Sleep(20)
        End While
    End Sub

End Class
