Imports System.IO
Imports System.Reflection
Imports VIDLogger

' Form1 and the forms share one display and the process's current folder: run tests one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Reaches Form1's handlers as the window does, and answers its file dialogs.
''' </summary>
Module TestSupport
    Public Const T As String = vbTab

    ''' <summary>
    ''' Ten entries in all three layouts: debug entry 1 is hidden by the default level toggles, so
    ''' nine are displayed (indexes 0..8 below).
    ''' </summary>
    Public ReadOnly SampleLines As String() = {
        "2024/04/05" & T & "93015.500" & T & "2" & T & "core" & T & "7" & T & "VID started",
        "2024/04/05" & T & "93015.620" & T & "1" & T & "core" & T & "7" & T & "config loaded",
        "93016.001" & T & "2" & T & "pump" & T & "3" & T & "mem new: 0x1f00 flow",
        "93016.250" & T & "3" & T & "pump" & T & "3" & T & "pressure high",
        "93017.125" & T & "2" & T & "valve" & T & "5" & T & "mem new: 0x2a10 buffer",
        "93018.000" & T & "4" & T & "detector" & T & "9" & T & "lamp error",
        "93018.750" & T & "2" & T & "pump" & T & "3" & T & "mem del: 0x1f00",
        "93019.010" & T & "2" & T & "valve" & T & "mem new: 0x2a10 again",
        "93021.000" & T & "5" & T & "core" & T & "watchdog timeout",
        "93022.500" & T & "2" & T & "core" & T & "ready"}

    Public Function TempDir() As String
        Dim d = Path.Combine(Path.GetTempPath(), "vidlogger-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>
    ''' Form1.New opens the first command-line argument as a log. Under the test host that is an
    ''' option such as "--port", so the lines are written to a file of that name in a fresh folder.
    ''' </summary>
    Public Function NewForm(lines As String()) As Form1
        Dim arg = Environment.GetCommandLineArgs()(1)
        Dim saved = Environment.CurrentDirectory
        Environment.CurrentDirectory = TempDir()
        ' Message boxes the form shows (a failed read, a lost connection) are closed, so a fault
        ' fails the test instead of waiting for a click.
        Dim closer As New Timer() With {.Interval = 300}
        AddHandler closer.Tick,
            Sub()
                For Each box In OpenMessageBoxes()
                    box.Close()
                Next
            End Sub
        closer.Start()
        Try
            File.WriteAllLines(arg, lines)
            Dim f As New Form1()
            AddHandler f.Disposed, Sub() closer.Dispose()
            Return f
        Finally
            Environment.CurrentDirectory = saved
        End Try
    End Function

    ''' <summary>
    ''' The message boxes now open (Mono's MsgBox window is a form of its own).
    ''' </summary>
    Public Function OpenMessageBoxes() As List(Of Form)
        Return Application.OpenForms.Cast(Of Form)().Where(Function(frm) frm.GetType().Name = "MessageBoxForm").ToList()
    End Function

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    Public Function Member(obj As Object, name As String) As Object
        Dim p = obj.GetType().GetProperty(name, Flags)
        If p IsNot Nothing Then Return p.GetValue(obj)
        Return obj.GetType().GetField(name, Flags).GetValue(obj)
    End Function

    Public Function CallMember(obj As Object, name As String, ParamArray args As Object()) As Object
        Return obj.GetType().GetMethod(name, Flags).Invoke(obj, args)
    End Function

    Public Function Displayed(f As Form1) As ArrayList
        Return Member(f, "colLogDisplayedEntries")
    End Function

    Public Function TopRow(f As Form1) As Integer
        Return CType(Member(f, "VScrollBar1"), VScrollBar).Value
    End Function

    Public Sub Key(f As Form1, k As Keys)
        CallMember(f, "handleKeydown", New KeyEventArgs(k))
    End Sub

    ''' <summary>
    ''' Runs action, which opens a file dialog, and answers that dialog with path, as a user would
    ''' by typing the name and pressing Save or Open.
    ''' </summary>
    Public Sub AnswerFileDialog(path As String, action As Action)
        Dim timer As New Timer() With {.Interval = 200}
        AddHandler timer.Tick,
            Sub()
                ' Not while a message box is open: the dialog under it takes no click.
                If OpenMessageBoxes().Any() Then Return
                For Each frm As Form In Application.OpenForms
                    Dim name = Find(Of ComboBox)(frm, Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                    Dim ok = Find(Of Button)(frm, Function(b) b.Text = "Save" OrElse b.Text = "Open")
                    If name IsNot Nothing AndAlso ok IsNot Nothing Then
                        timer.Stop()
                        name.Text = path
                        ok.PerformClick()
                        Return
                    End If
                Next
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
    End Sub

    Private Function Find(Of C As Control)(parent As Control, test As Func(Of C, Boolean)) As C
        For Each child As Control In parent.Controls
            If TypeOf child Is C AndAlso test(CType(child, C)) Then Return CType(child, C)
            Dim found = Find(child, test)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function
End Module
