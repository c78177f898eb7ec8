' Holds one log record, filled either from a tab-separated text line or from a binary stream, and
' renders it back as text. readTabbedString picks the record layout from the field count and
' readEntry from a leading byte. Both readers finish by building timestr from the numeric time.
' ToString and ToTabbedString only read these fields, so one reader should run first or the text
' fields are still unset.
Imports System.IO
Public Class clsLogEntry

    Public Enum eLogLevel
        LOG_LEVEL_TRACE = 0
        LOG_LEVEL_DEBUG = 1
        LOG_LEVEL_INFO = 2
        LOG_LEVEL_WARN = 3
        LOG_LEVEL_ERROR = 4
        LOG_LEVEL_FATAL = 5
    End Enum

    Public version As SByte
    Public totlen As UInt16
    Public logdate As String
    Public time As Double
    Public timestr As String
    Public loglevel As Integer
    Public namelen As UInt16
    Public name As String
    Public moduleId As Integer
    Public strlen As UInt16
    Public str As String
    Public backColor As Color = Color.White
    Public overrideColor As Color = Color.White


    ''' <summary>
    ''' The field count selects the layout. Six fields (date, time, level, name, module, message) is
    ''' version 2, five drops the date (version 1), and four also drops the module (version 0). Any
    ''' other count yields a placeholder entry. Numeric fields are converted implicitly and throw on
    ''' non-numeric text.
    ''' </summary>
    Public Sub readTabbedString(ByVal s As String)
        Dim a() As String
        a = s.Split(vbTab)
        Select Case a.Length
            Case 6
                version = 2
                Dim b() As String = a(0).Split("/")
                Dim y As Integer = b(0)
                Dim m As Integer = b(1)
                Dim d As Integer = b(2)
                ' Year, month and day are zero-padded into an eight-digit yyyymmdd string.
                logdate = y.ToString("0000") & m.ToString("00") & d.ToString("00")
                Dim tstr As String
                Dim decimalSeparator As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator

                ' The text always uses '.', which is swapped for the current culture's separator
                ' because Double.Parse is culture-dependent.
                tstr = a(1).Replace(".", decimalSeparator)
                time = Double.Parse(tstr)
                ' Example: 93015.5 formats as "093015.500", and inserting colons at positions 2
                ' and 5 gives "09:30:15.500".
                tstr = time.ToString("000000.000")
                tstr = tstr.Insert(2, ":")
                tstr = tstr.Insert(5, ":")
                timestr = tstr
                loglevel = a(2)
                name = a(3)
                moduleId = a(4)
                str = a(5)
            Case 5
                version = 1
                Dim tstr As String
                Dim decimalSeparator As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
                ' Colons of the hh:mm:ss text are stripped so the value parses as a single hhmmss
                ' number.
                tstr = a(0).Replace(":", "").Replace(".", decimalSeparator)
                time = Double.Parse(tstr)
                tstr = time.ToString("000000.000")
                If tstr.IndexOf(decimalSeparator) < 6 Then
                    tstr = "0" & tstr
                End If
                tstr = tstr.Insert(2, ":")
                tstr = tstr.Insert(5, ":")
                timestr = tstr
                loglevel = a(1)
                name = a(2)
                moduleId = a(3)
                str = a(4)
            Case 4
                version = 0
                logdate = ""
                Dim tstr As String
                Dim decimalSeparator As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
                tstr = a(0).Replace(".", decimalSeparator)
                time = Double.Parse(tstr)
                tstr = time.ToString("000000.000")
                If tstr.IndexOf(decimalSeparator) < 6 Then
                    tstr = "0" & tstr
                End If
                tstr = tstr.Insert(2, ":")
                tstr = tstr.Insert(5, ":")
                timestr = tstr

                loglevel = a(1)
                name = a(2)
                moduleId = 0
                str = a(3)
            Case Else
                version = 0
                logdate = ""
                ' Numeric fields get zero through implicit string conversion, and the message
                ' marks the line as unparseable.
                time = "0"
                loglevel = "0"
                name = ""
                moduleId = "0"
                str = "<unreadable entry>"
        End Select
    End Sub

    ''' <summary>
    ''' The first signed byte decides the layout. A value of 1 is followed by a total length and
    ''' carries a module id. Any value above 10 is itself the total length of a record without a
    ''' module id. For other values nothing more is read, and only logdate and timestr are reset.
    ''' </summary>
    Public Sub readEntry(ByVal br As BinaryReader)
        version = br.ReadSByte()

        If version = 1 Then
            totlen = br.ReadUInt16()
            time = br.ReadDouble()
            loglevel = br.ReadByte
            namelen = br.ReadUInt16()
            ' ReadChars counts characters, not bytes, so namelen and strlen are character counts
            ' in the reader's encoding.
            name = br.ReadChars(namelen)
            moduleId = br.ReadInt32()
            strlen = br.ReadUInt16()
            str = br.ReadChars(strlen)
        ElseIf version > 10 Then
            totlen = version
            time = br.ReadDouble()
            loglevel = br.ReadByte()
            namelen = br.ReadUInt16()
            name = br.ReadChars(namelen)
            strlen = br.ReadUInt16()
            str = br.ReadChars(strlen)
        End If
        logdate = ""
        ' Builds the display time like readTabbedString, but without its extra zero padding.
        timestr = time.ToString("000000.000").Insert(2, ":").Insert(5, ":")

    End Sub
    ''' <summary>
    ''' Overloads hides Object.ToString rather than overriding it, so a call through an Object
    ''' reference does not reach this version.
    ''' </summary>
    Public Overloads Function ToString() As String
        Return timestr & " " & loglevel & " " & name & " " & moduleId & " " & str & vbNewLine
    End Function
    ''' <summary>
    ''' Folds line breaks into spaces so each tabbed record stays on one line; a CR LF pair becomes
    ''' two spaces.
    ''' </summary>
    Private Function removeNewline(ByVal str As String)
        Return str.Replace(vbLf, " ").Replace(vbCr, " ")
    End Function
    ''' <summary>
    ''' Emits five fields with no date, which readTabbedString reads back through its five-field
    ''' case. A tab inside the message would change the field count.
    ''' </summary>
    Public Function ToTabbedString() As String
        Return timestr & vbTab & loglevel & vbTab & name & vbTab & moduleId & vbTab & removeNewline(str)
    End Function
    Public Function DateString() As String
        Return logdate
    End Function
    Public Function TimeString() As String
        Return timestr
    End Function
    Public Function LogLevelString() As String
        Return loglevel
    End Function
    Public Function nameString() As String
        Return name
    End Function
    Public Function MessageString() As String
        Return str
    End Function
End Class
