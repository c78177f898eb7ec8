Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Opens the logger's connection to the VID, which listens for it.
''' </summary>
Public Class clsConnection
    ''' <summary>
    ''' Tries each address the host name resolves to and returns the first connected socket. If
    ''' none connects, the last error is thrown for receiveTask to report.
    ''' </summary>
    Public Shared Function connectSocket(address As String, port As Integer) As Socket
        Dim lastError As Exception = New SocketException(SocketError.HostNotFound)
        For Each ip As IPAddress In Dns.GetHostAddresses(address)
            Dim s As New Socket(ip.AddressFamily, SocketType.Stream, ProtocolType.Tcp)
            Try
                s.Connect(ip, port)
                Return s
            Catch ex As SocketException
                s.Close()
                lastError = ex
            End Try
        Next
        Throw lastError
    End Function
End Class
