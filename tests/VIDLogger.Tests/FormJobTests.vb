Imports System.IO
Imports VIDLogger

''' <summary>
''' Jobs run through Form1's own handlers, on the sample log given as its command-line argument.
''' Displayed rows: 0 VID started, 1 mem new 0x1f00 (pump), 2 pressure high (warn), 3 mem new
''' 0x2a10, 4 lamp error (error), 5 mem del 0x1f00 (pump), 6 mem new 0x2a10 again, 7 watchdog
''' (fatal), 8 ready.
''' </summary>
Public Class FormJobTests
    <Fact>
    Public Sub OpensTheLogGivenOnTheCommandLine()
        Using f = NewForm(SampleLines)
            ' NewForm wrote the sample lines to a file named after the test host's first
            ' command-line argument, so the title shows that argument as the opened log.
            Assert.Equal("VidLogger [" & Environment.GetCommandLineArgs()(1) & "]", f.Text)
            Assert.Equal(10, CType(Member(f, "colLogEntries"), ArrayList).Count)
            ' Ten entries are read, but only nine are displayed: the level-1 "config loaded" entry
            ' is hidden by the default level toggles.
            Assert.Equal(9, Displayed(f).Count)
        End Using
    End Sub

    <Fact>
    Public Sub FiltersApplyInListOrder()
        Using f = NewForm(SampleLines)
            Dim byName As New NameFilter(f)
            byName.UpdateName("pump")
            ' The first item is ticked so that the name filter matches pump entries.
            CType(byName.colNameFilterItems(0), clsFilterItem)._enabled = True
            byName.Update(IFilter.FilterResult.EXCLUDE, Color.White, True, True)
            Dim byText As New TextFilter()
            byText.Update("^mem (new|del)", True, IFilter.FilterResult.INCLUDE, Color.Yellow, True)
            Dim filters = CType(Member(f, "frmFilters"), frmFilterManager).colFilters
            filters.Add(byName)
            filters.Add(byText)
            Dim messages = Function() Displayed(f).Cast(Of clsLogEntry)().Select(Function(le) le.str).ToList()

            ' Remove and Keep both apply: a kept pump entry stays, the other pump entry goes.
            CallMember(f, "DoRefresh")
            Assert.DoesNotContain("pressure high", messages())
            Assert.Contains("mem del: 0x1f00", messages())
            Assert.Equal(Color.Yellow, CType(Displayed(f)(1), clsLogEntry).backColor)

            ' A forced Remove first hides every pump entry, whatever follows it.
            byName.Update(IFilter.FilterResult.FORCE_EXCLUDE, Color.White, True, True)
            CallMember(f, "DoRefresh")
            ' The pump entries are displayed rows 1, 2 and 5, so 9 - 3 leaves 6.
            Assert.Equal(6, Displayed(f).Count)

            ' Moved first, a forced Keep wins for the entries it matches.
            byText.Update("^mem (new|del)", True, IFilter.FilterResult.FORCE_INCLUDE, Color.Yellow, True)
            ' Reversing the list puts the text filter ahead of the pump filter.
            filters.Reverse()
            CallMember(f, "DoRefresh")
            Assert.Contains("mem del: 0x1f00", messages())
            Assert.DoesNotContain("pressure high", messages())

            ' An unfinished pattern typed into the emptied box leaves the filter with its empty text,
            ' which matches nothing.
            byText.Update("", True, IFilter.FilterResult.FORCE_INCLUDE, Color.Yellow, True)
            ' "(" is not a complete regular expression, so the filter keeps the empty text from
            ' the call before.
            byText.Update("(", True, IFilter.FilterResult.FORCE_INCLUDE, Color.Yellow, True)
            CallMember(f, "DoRefresh")
            ' The text filter now matches nothing, so the forced Remove again hides all three pump
            ' rows.
            Assert.Equal(6, Displayed(f).Count)

            ' A disabled filter has no say.
            byName.Update(IFilter.FilterResult.FORCE_EXCLUDE, Color.White, False, True)
            CallMember(f, "DoRefresh")
            Assert.Equal(9, Displayed(f).Count)
        End Using
    End Sub

    <Fact>
    Public Sub ExportsAndImportsTheCheckedNames()
        Dim nls = Path.Combine(TempDir(), "names.nls")
        ' The name with "&" checks that the export and import carry such a name through.
        Dim items As New ArrayList From {New clsFilterItem("valve", False), New clsFilterItem("pump", False), New clsFilterItem("core", False), New clsFilterItem("inlet & outlet", False)}
        Using dlg As New frmFilter()
            dlg.ConnectData(items)
            Dim list = CType(Member(dlg, "list"), CheckedListBox)
            list.SetItemChecked(list.Items.IndexOf(items(0)), True)
            list.SetItemChecked(list.Items.IndexOf(items(1)), True)
            list.SetItemChecked(list.Items.IndexOf(items(3)), True)
            ' Items 0, 1 and 3 are checked: valve, pump, and "inlet & outlet".
            AnswerFileDialog(nls, Sub() CallMember(dlg, "btnExport_Click", Nothing, EventArgs.Empty))
        End Using
        Dim text = File.ReadAllText(nls)
        Assert.Contains("<LogName Name=""pump""/>", text)
        Assert.DoesNotContain("core", text)

        Using dlg As New frmFilter()
            dlg.ConnectData(items)
            ' Every item is cleared after the dialog is connected, so only the import followed by
            ' OK can set them again.
            items.Cast(Of clsFilterItem)().ToList().ForEach(Sub(i) i._enabled = False)
            AnswerFileDialog(nls, Sub() CallMember(dlg, "btnImport_Click", Nothing, EventArgs.Empty))
            CallMember(dlg, "cmdOk_Click", Nothing, EventArgs.Empty)
        End Using
        ' The three exported names come back checked, and "core" stays unchecked.
        Assert.Equal({True, True, False, True}, items.Cast(Of clsFilterItem)().Select(Function(i) i._enabled).ToArray())
    End Sub

    <Fact>
    Public Sub SelectedFiltersMoveAsABlock()
        Using f = NewForm(SampleLines)
            Dim manager = CType(Member(f, "frmFilters"), frmFilterManager)
            For i = 1 To 3
                CallMember(manager, "brnAddTextFilter_Click", Nothing, EventArgs.Empty)
            Next
            Dim filters = manager.colFilters.Cast(Of IFilter)().ToArray()
            For Each selected In filters.Take(2)
                ' The first two filters are selected, so the move treats them as one block.
                CType(Member(Member(selected.getControl(), "CommonFilterControl1"), "chkSelected"), CheckBox).Checked = True
            Next
            Dim rows = Function() CType(Member(manager, "FilterManagerControl1"), Control).Controls.Cast(Of Control)().ToArray()
            CallMember(manager, "btnMoveDown_Click", Nothing, EventArgs.Empty)
            ' The selected block moves down one place past filter 2, and the manager's rows are
            ' put in the same order as colFilters.
            Assert.Equal({filters(2), filters(0), filters(1)}, manager.colFilters.Cast(Of IFilter)().ToArray())
            Assert.Equal({filters(2).getControl(), filters(0).getControl(), filters(1).getControl()}, rows())
            CallMember(manager, "btnMoveUp_Click", Nothing, EventArgs.Empty)
            Assert.Equal(filters, manager.colFilters.Cast(Of IFilter)().ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub FindScrollsToTheNextMatch()
        Using f = NewForm(SampleLines)
            Dim find = Sub(s As String, down As Boolean) CallMember(f, "findFrm_Find1", s, down, False)
            ' Searching down from the top finds "lamp error" at row 4. The next "mem" below row 4
            ' is the "mem del" at row 5.
            find("lamp", True)
            Assert.Equal(4, TopRow(f))
            find("mem", True)
            Assert.Equal(5, TopRow(f))
            ' Searching up from row 5 finds the second "mem new" at row 3.
            find("mem", False)
            Assert.Equal(3, TopRow(f))
            ' The top row itself never matches, and no match leaves the view where it was.
            find("0x2a10", False)
            Assert.Equal(3, TopRow(f))
            find("nowhere", True)
            Assert.Equal(3, TopRow(f))
        End Using
    End Sub

    <Fact>
    Public Sub KeysStepBetweenErrorLevels()
        Using f = NewForm(SampleLines)
            ' F4 goes to "lamp error" at row 4. The second F4 stays there, because no later row
            ' has that level; row 7 is fatal.
            Key(f, Keys.F4)
            Assert.Equal(4, TopRow(f))
            Key(f, Keys.F4)
            Assert.Equal(4, TopRow(f))
            ' Shift+F3 goes up to the warning at row 2. F8 goes back to row 4, and Ctrl+F3 goes to
            ' the fatal row 7.
            Key(f, Keys.F3 Or Keys.Shift)
            Assert.Equal(2, TopRow(f))
            Key(f, Keys.F8)
            Assert.Equal(4, TopRow(f))
            Key(f, Keys.F3 Or Keys.Control)
            Assert.Equal(7, TopRow(f))
            ' Arrow keys reach the same handler through the form, one row a press.
            CallMember(f, "ProcessCmdKey", New Message(), Keys.Down)
            Assert.Equal(8, TopRow(f))
            CallMember(f, "ProcessCmdKey", New Message(), Keys.Up)
            Assert.Equal(7, TopRow(f))
        End Using
    End Sub

    <Fact>
    Public Sub MarksMemoryNeverFreed()
        Using f = NewForm(SampleLines)
            CallMember(f, "FindNonfreedMemoryToolStripMenuItem_Click", Nothing, EventArgs.Empty)
            ' These indexes are into all ten entries, with the debug entry included. Index 2 ("mem
            ' new 0x1f00") is freed by index 6's "mem del", so it stays white. Index 4 ("mem new
            ' 0x2a10") is never freed and turns OrangeRed. Index 7, a second "mem new" at 0x2a10,
            ' gets LightBlue.
            Dim colours = CType(Member(f, "colLogEntries"), ArrayList).Cast(Of clsLogEntry)().Select(Function(le) le.overrideColor).ToArray()
            Assert.Equal(Color.White, colours(2))
            Assert.Equal(Color.OrangeRed, colours(4))
            Assert.Equal(Color.LightBlue, colours(7))
            Assert.Equal(Color.White, colours(9))
        End Using
    End Sub

    <Fact>
    Public Sub SavesEveryEntryAndOpensTheSavedFile()
        Dim saved = Path.Combine(TempDir(), "saved.txt")
        Using f = NewForm(SampleLines)
            AnswerFileDialog(saved, Sub() CallMember(f, "SaveAsToolStripMenuItem1_Click", Nothing, EventArgs.Empty))
            ' The saved file has all ten entries, including the debug entry that is hidden on
            ' screen.
            Assert.Equal(10, File.ReadAllLines(saved).Length)
            AnswerFileDialog(saved, Sub() CallMember(f, "MenuOpenLog_Click", Nothing, EventArgs.Empty))
            Assert.Equal("VidLogger [" & saved & "]", f.Text)
            Dim times = CType(Member(f, "colLogEntries"), ArrayList).Cast(Of clsLogEntry)().Select(Function(le) le.time)
            ' The saved times read back as the numbers 93015.5, 93015.62 and 93016.001.
            Assert.Equal({93015.5, 93015.62, 93016.001}, times.Take(3).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub DroppedFolderOpensItsLogsInNumberOrder()
        Dim dir = TempDir()
        ' The files are written out of order. They must open in the number order 1, 2, 10, not in
        ' the text order 1, 10, 2.
        For Each n In {10, 2, 1}
            File.WriteAllLines(Path.Combine(dir, "vidlog#" & n & ".txt"), {SampleLines(0)})
        Next
        Using f = NewForm(SampleLines)
            ' As Mono's X11 drop gives it: FileDrop holds the paths, FileNameW only the first one.
            Dim data As New DataObject(DataFormats.FileDrop, New String() {dir})
            data.SetData("FileNameW", dir)
            CallMember(f, "Panel1_DragDrop", f, New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
            Assert.EndsWith("vidlog#1.txt]", f.Text)
            Key(f, Keys.N)
            Key(f, Keys.N)
            ' Two presses of N step through #2 to #10, and P goes back to #2.
            Assert.EndsWith("vidlog#10.txt]", f.Text)
            Key(f, Keys.P)
            Assert.EndsWith("vidlog#2.txt]", f.Text)
            Key(f, Keys.Return)
            Assert.EndsWith("vidlog#1.txt]", f.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DeltaTimeCountsSecondsAcrossAMinute()
        Using f = NewForm(SampleLines)
            Dim delta = Function(t As Double, last As Double) CDbl(CallMember(f, "deltaSeconds", t, last))
            ' deltaSeconds takes times in hhmmss.fff form. Plain subtraction works inside a
            ' minute, but across the hour it would give 110000.25 - 105959.75 = 4040.5 instead of
            ' the 0.5 seconds that really passed.
            Assert.Equal(1.25, delta(105959.75, 105958.5), 6)
            Assert.Equal(0.5, delta(110000.25, 105959.75), 6)
            Assert.Equal(0.75, delta(110001.0, 110000.25), 6)
        End Using
    End Sub
End Class
