Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports VIDLogger

''' <summary>
''' What receiveTask does with the VID: connect with clsConnection, read records with readEntry.
''' </summary>
Public Class ReceiveTests
    <Fact>
    Public Sub ReceivesEntriesFromTheVidOverASocket()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port = CType(listener.LocalEndpoint, IPEndPoint).Port
        Dim server = Threading.Tasks.Task.Run(
            Sub()
                Using client = listener.AcceptTcpClient(), bw As New BinaryWriter(client.GetStream(), Encoding.UTF8)
                    ' version 1 record
                    bw.Write(CSByte(1)) : bw.Write(CUShort(33)) : bw.Write(93015.5) : bw.Write(CByte(4))
                    bw.Write(CUShort(4)) : bw.Write("pump".ToCharArray()) : bw.Write(7)
                    bw.Write(CUShort(7)) : bw.Write("stalled".ToCharArray())
                    ' older record: the first byte is its length, no module id
                    bw.Write(CByte(22)) : bw.Write(101112.25) : bw.Write(CByte(2))
                    bw.Write(CUShort(3)) : bw.Write("ioé".ToCharArray()) : bw.Write(CUShort(2)) : bw.Write("ok".ToCharArray())
                End Using
            End Sub)

        ' "localhost" may resolve to ::1 first, where nothing listens; the next address connects.
        Using sock = clsConnection.connectSocket("localhost", port), br As New BinaryReader(New NetworkStream(sock))
            Dim first As New clsLogEntry
            first.readEntry(br)
            Assert.Equal(New Object() {"pump", 7, 4, "stalled", "09:30:15.500"},
                         New Object() {first.name, first.moduleId, first.loglevel, first.str, first.timestr})
            Dim second As New clsLogEntry
            second.readEntry(br)
            Assert.Equal(New Object() {"ioé", 2, "ok", "10:11:12.250"},
                         New Object() {second.name, second.loglevel, second.str, second.timestr})
            ' The VID closing the connection is what ends receiveTask's loop.
            Assert.Throws(Of EndOfStreamException)(Sub() Call New clsLogEntry().readEntry(br))
        End Using
        server.Wait()
        listener.Stop()
    End Sub

    ''' <summary>
    ''' Connect VID through the window, entries arriving while the UI thread waits for the list
    ''' lock, then Open log while connected, a second connection, Pause and Disconnect.
    ''' </summary>
    <Fact>
    Public Sub TheWindowReceivesFromTheVidAndConnectsAgainAfterALogIsOpened()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port = CType(listener.LocalEndpoint, IPEndPoint).Port
        ' For each of two connections the VID sends entries until the logger goes away.
        Dim server = Threading.Tasks.Task.Run(
            Sub()
                For connection = 1 To 2
                    Using client = listener.AcceptTcpClient(), bw As New BinaryWriter(client.GetStream(), Encoding.UTF8)
                        client.SendTimeout = 5000
                        Try
                            While True
                                bw.Write(CSByte(1)) : bw.Write(CUShort(33)) : bw.Write(93015.5) : bw.Write(CByte(4))
                                bw.Write(CUShort(4)) : bw.Write("pump".ToCharArray()) : bw.Write(7)
                                bw.Write(CUShort(7)) : bw.Write("stalled".ToCharArray())
                                Threading.Thread.Sleep(1)
                            End While
                        Catch ex As IOException
                        End Try
                    End Using
                Next
            End Sub)
        Dim log = Path.Combine(TempDir(), "saved.txt")
        File.WriteAllLines(log, SampleLines)

        Using f = NewForm(SampleLines)
            f.Show()
            Connect(f, port)
            WaitUntil(Function() Displayed(f).Count > 50)
            ' Closing the window ends the process: the receive thread doesn't hold it open.
            Assert.True(CType(Member(f, "receiveThread"), Threading.Thread).IsBackground)
            ' Clear, refresh and Save As take the list lock on the UI thread while entries arrive.
            Dim entries = Member(f, "colLogEntries")
            For i = 1 To 20
                Assert.True(Threading.Monitor.TryEnter(entries, 5000))
                Threading.Monitor.Exit(entries)
                Application.DoEvents()
            Next

            ' Open log while connected, answering Yes to disconnect: the receive thread ends, and a
            ' second connection reads again.
            Dim yes As New Timer() With {.Interval = 100}
            AddHandler yes.Tick,
                Sub()
                    For Each b In Application.OpenForms.Cast(Of Form)().SelectMany(Function(frm) frm.Controls.OfType(Of Button)()).Where(Function(btn) btn.Text = "Yes").ToList()
                        b.PerformClick()
                    Next
                End Sub
            yes.Start()
            AnswerFileDialog(log, Sub() CallMember(f, "MenuOpenLog_Click", Nothing, EventArgs.Empty))
            yes.Dispose()
            WaitUntil(Function() Not CBool(Member(f, "blnConnected")))
            Assert.Equal(9, Displayed(f).Count)

            Connect(f, port)
            WaitUntil(Function() Displayed(f).Count > 9)
            ' Pause, then Disconnect: the paused receive thread ends too.
            Key(f, Keys.Pause)
            Threading.Thread.Sleep(300)
            CallMember(f, "DisconnectToolStripMenuItem_Click", Nothing, EventArgs.Empty)
            WaitUntil(Function() Not CBool(Member(f, "blnConnected")))
        End Using
        Assert.True(server.Wait(10000))
        listener.Stop()
    End Sub

    ''' <summary>
    ''' Connect VID as the user does it: the connect form, the port typed in, Connect.
    ''' </summary>
    Private Sub Connect(f As Form1, port As Integer)
        Dim timer As New Timer() With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                ' As in AnswerFileDialog: not under a message box, such as the one for the lost connection.
                If OpenMessageBoxes().Any() Then Return
                Dim dlg = Application.OpenForms.OfType(Of frmConnect)().FirstOrDefault(Function(d) d.Visible)
                If dlg Is Nothing Then Return
                timer.Stop()
                CType(Member(dlg, "txtHostAddress"), TextBox).Text = "localhost"
                CType(Member(dlg, "txtPort"), TextBox).Text = CStr(port)
                CType(Member(dlg, "Button2"), Button).PerformClick()
            End Sub
        timer.Start()
        Try
            CallMember(f, "connect")
        Finally
            timer.Dispose()
        End Try
    End Sub

    Private Sub WaitUntil(condition As Func(Of Boolean))
        Dim until = Now.AddSeconds(10)
        While Not condition() AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Assert.True(condition())
    End Sub

    <Fact>
    Public Sub ConnectThrowsWhenNoVidListens()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Assert.Throws(Of SocketException)(Function() clsConnection.connectSocket("127.0.0.1", port))
    End Sub
End Class
