' Stand-in for the VID device, which can't be had here. It listens on a port on this machine's
' loopback (default 54321) and, when VIDLogger connects, sends every line of a tab-separated log
' file (the layouts clsLogEntry.readTabbedString reads, times as hhmmss.fff or hh:mm:ss.fff) as a
' version 1 wire record (the layout clsLogEntry.readEntry reads). Then it waits until the logger
' disconnects.
' Usage: VIDStandIn <logfile> [port]
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Module Program
    Function Main(args As String()) As Integer
        If args.Length < 1 Then
            Console.Error.WriteLine("usage: VIDStandIn <logfile> [port]")
            Return 2
        End If
        Dim port As Integer = If(args.Length > 1, CInt(args(1)), 54321)
        Dim lines As String() = File.ReadAllLines(args(0))
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("VID stand-in listening on 127.0.0.1:" & port)
        Using client As TcpClient = listener.AcceptTcpClient()
            Dim stream As NetworkStream = client.GetStream()
            Dim bw As New BinaryWriter(stream, Encoding.UTF8)
            For Each line In lines
                If line.Trim() <> "" Then WriteRecord(bw, line)
            Next
            bw.Flush()
            Console.WriteLine("sent " & lines.Length & " lines; waiting for the logger to disconnect")
            ' The logger never writes, so a read returns 0 (or fails) only when it disconnects.
            Try
                Dim buf(255) As Byte
                While stream.Read(buf, 0, buf.Length) > 0
                End While
            Catch ex As IOException
            End Try
        End Using
        listener.Stop()
        Console.WriteLine("logger disconnected")
        Return 0
    End Function

    ''' <summary>
    ''' One line as fields 6 (date, time, level, name, module, message), 5 (no date) or 4 (no date,
    ''' no module), written as: SByte 1, UInt16 totlen, Double time, Byte level, UInt16 + chars of
    ''' name, Int32 module, UInt16 + chars of message.
    ''' </summary>
    Sub WriteRecord(bw As BinaryWriter, line As String)
        Dim a As String() = line.Split(ControlChars.Tab)
        If a.Length = 6 Then a = a.Skip(1).ToArray()
        Dim time As Double = Double.Parse(a(0).Replace(":", ""), CultureInfo.InvariantCulture)
        Dim level As Byte = CByte(a(1))
        Dim name As String = a(2)
        Dim moduleId As Integer = If(a.Length = 5, CInt(a(3)), 0)
        Dim msg As String = a(a.Length - 1)
        Dim totlen As Integer = 1 + 2 + 8 + 1 + 2 + Encoding.UTF8.GetByteCount(name) + 4 + 2 + Encoding.UTF8.GetByteCount(msg)
        bw.Write(CSByte(1))
        bw.Write(CUShort(Math.Min(totlen, UShort.MaxValue)))
        bw.Write(time)
        bw.Write(level)
        bw.Write(CUShort(name.Length))
        bw.Write(name.ToCharArray())
        bw.Write(moduleId)
        bw.Write(CUShort(msg.Length))
        bw.Write(msg.ToCharArray())
    End Sub
End Module
