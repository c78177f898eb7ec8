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

    <Fact>
    Public Sub ConnectThrowsWhenNoVidListens()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Assert.Throws(Of SocketException)(Function() clsConnection.connectSocket("127.0.0.1", port))
    End Sub
End Class
