Imports VIDLogger

Public Class LogEntryTests
    <Fact>
    Public Sub ReadsSixFieldTabbedLine()
        Dim e As New VIDLogger.clsLogEntry
        ' The six fields are date, time, level, name, module and message.
        e.readTabbedString("2024/04/05" & vbTab & "93015.500" & vbTab & "2" & vbTab & "core" & vbTab & "7" & vbTab & "hello")
        Assert.Equal("core", e.name)
        Assert.Equal("hello", e.str)
    End Sub

    <Fact>
    Public Sub ReadsEachLayoutWithItsTime()
        Dim six As New clsLogEntry
        six.readTabbedString(SampleLines(0))
        ' The slashes are dropped from the date, the time is shown as hh:mm:ss.fff, and a
        ' six-field line counts as version 2.
        Assert.Equal("20240405", six.logdate)
        Assert.Equal("09:30:15.500", six.timestr)
        Assert.Equal(2, six.version)

        ' 5 and 4 fields: "." is the decimal point whatever the culture (Mono's is ".").
        Dim five As New clsLogEntry
        five.readTabbedString(SampleLines(3))
        Assert.Equal(93016.25, five.time)
        Assert.Equal("09:30:16.250", five.timestr)
        Assert.Equal(3, five.moduleId)
        Assert.Equal(1, five.version)

        Dim four As New clsLogEntry
        four.readTabbedString(SampleLines(8))
        Assert.Equal("09:30:21.000", four.timestr)
        Assert.Equal(0, four.moduleId)
        Assert.Equal("", four.logdate)
        Assert.Equal("watchdog timeout", four.str)
    End Sub

    <Fact>
    Public Sub ReadsBackTheLinesItWrites()
        Dim original As New clsLogEntry
        original.readTabbedString(SampleLines(5))
        Dim again As New clsLogEntry
        ' Writing an entry as a tabbed line and reading it back keeps its time, level and text.
        again.readTabbedString(original.ToTabbedString())
        Assert.Equal(original.time, again.time)
        Assert.Equal(original.timestr, again.timestr)
        Assert.Equal(original.loglevel, again.loglevel)
        Assert.Equal(original.str, again.str)
    End Sub

    <Fact>
    Public Sub BadLinesGiveAPlaceholderOrThrow()
        Dim e As New clsLogEntry
        ' A line with three fields matches none of the layouts, so it gets a placeholder text and
        ' level 0 instead of an exception.
        e.readTabbedString("just" & vbTab & "three" & vbTab & "fields")
        Assert.Equal("<unreadable entry>", e.str)
        Assert.Equal(0, e.loglevel)
        ' These throw, which makes OpenLog give up the whole file.
        Assert.Throws(Of InvalidCastException)(Sub() e.readTabbedString(SampleLines(0).Replace("2024/", "year/")))
        Assert.Throws(Of FormatException)(Sub() e.readTabbedString("9:30" & vbTab & "2" & vbTab & "core" & vbTab & "x"))
    End Sub
End Class
