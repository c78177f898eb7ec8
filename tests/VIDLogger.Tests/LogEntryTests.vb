Public Class LogEntryTests
    <Fact>
    Public Sub ReadsSixFieldTabbedLine()
        Dim e As New VIDLogger.clsLogEntry
        e.readTabbedString("2024/04/05" & vbTab & "93015.500" & vbTab & "2" & vbTab & "core" & vbTab & "7" & vbTab & "hello")
        Assert.Equal("core", e.name)
        Assert.Equal("hello", e.str)
    End Sub
End Class
