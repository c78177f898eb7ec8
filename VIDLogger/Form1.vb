Imports System.IO
Imports System.Net.Sockets
Imports System.Threading
Imports System.ComponentModel

''' <summary>
''' Main window. colLogEntries holds every received or loaded entry, and colLogDisplayedEntries
''' holds the subset that passes the level toggles and filters. The visible part is painted by hand
''' on Panel1, with VScrollBar1's value as the index of the top row.
''' </summary>
Public Class Form1
    Implements INameProvider

    ''' <summary>
    ''' Raised once per entry: from the receive thread for live data, and from the UI thread in
    ''' OpenLog. Handlers must not assume which thread calls them.
    ''' </summary>
    Public Event updateName As INameProvider.updateNameEventHandler Implements INameProvider.updateName

    ''' <summary>
    ''' reference to the filter manager
    ''' </summary>
    ''' <remarks></remarks>
    Private WithEvents frmFilters As New frmFilterManager(Me)

    ''' <summary>
    ''' socket used to 'listen' for connections from the VID
    ''' </summary>
    ''' <remarks></remarks>
    Private _socket As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.IP)

    ''' <summary>
    ''' socket that is connected to the VID
    ''' </summary>
    ''' <remarks></remarks>
    Private bsocket As Socket
    ''' <summary>
    ''' stream that wraps bsocket and in turn is wrapped in a binaryreader
    ''' </summary>
    ''' <remarks></remarks>
    Private sockstream As NetworkStream
    ''' <summary>
    ''' boolean flag indicating we are connected to the VID
    ''' </summary>
    ''' <remarks></remarks>
    Private blnConnected As Boolean
    ''' <summary>
    ''' the address of the VID
    ''' </summary>
    ''' <remarks></remarks>
    Private adress As String
    ''' <summary>
    ''' the port on which the VID listens for a logger to connect to
    ''' </summary>
    ''' <remarks></remarks>
    Private port As Integer
    ''' <summary>
    ''' thread used for receiving log lines from the VID
    ''' </summary>
    ''' <remarks></remarks>
    Private receiveThread As Thread
    ''' <summary>
    ''' thread used to regularly refresh the list
    ''' </summary>
    ''' <remarks></remarks>
    Private theUpdateThread As New Thread(AddressOf updateThread)

    ''' <summary>
    ''' array list with all log entries
    ''' </summary>
    ''' <remarks></remarks>
    Private colLogEntries As New ArrayList()

    ''' <summary>
    ''' array list with the log entries that are currently displayed
    ''' </summary>
    ''' <remarks></remarks>
    Private colLogDisplayedEntries As New ArrayList()

    ''' <summary>
    ''' flag indicating that all received log items will also be written in a log file.
    ''' </summary>
    ''' <remarks></remarks>
    Private blnLogToFile As Boolean

    ''' <summary>
    ''' the number of errors (ascii-errorlevel >= 4) that has been received
    ''' </summary>
    ''' <remarks></remarks>
    Private numerrors As Integer

    ''' <summary>
    ''' boolean flag that when true causes the logger not to record new rows, see keyhandling for 'pause key'
    ''' </summary>
    ''' <remarks></remarks>
    Private blnPauseLogging As Boolean = False

    ''' <summary>
    ''' reference to the find frm
    ''' </summary>
    ''' <remarks></remarks>
    Private WithEvents findFrm As New frmFind()

    ''' <summary>
    ''' boolean flag used to indicate if time should be shown as delta since last row
    ''' </summary>
    ''' <remarks></remarks>
    Private m_deltaTime As Boolean = False

    ''' <summary>
    ''' Starts as Date.MinValue, so the first CrossRefresh always repaints.
    ''' </summary>
    Private lastrefresh As Date

    ''' <summary>
    ''' array list with a list of log-files in case the .exe is started with multiple filesnames
    ''' </summary>
    ''' <remarks></remarks>
    Private colFiles As New ArrayList()
    ''' <summary>
    ''' the index in colFiles that we are currently at
    ''' </summary>
    ''' <remarks></remarks>
    Private currIdx As Integer = 0

    ''' <summary>
    ''' array list of colors
    ''' </summary>
    ''' <remarks></remarks>
    Private m_colLogColors(10) As Integer

    Private lastchangetime As Long
    Private currentchangetime As Long

    Private Class clsNumberOrderComparer
        Implements IComparer

        ''' <summary>
        ''' Orders file names by the number between the last "#" and the last ".". For example
        ''' "vidlog#3.txt" sorts before "vidlog#12.txt", where a plain string sort would put "12"
        ''' first. If the text in that spot is not a number, CInt throws; the drop handler's Try
        ''' turns that into a message box.
        ''' </summary>
        Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
            Dim s1 As String = CStr(x)
            Dim res As Integer
            Dim i As Integer = s1.LastIndexOf("#")
            Dim j As Integer = s1.LastIndexOf(".")
            Dim num1 As String = s1.Substring(i + 1, j - 1 - i)

            Dim s2 As String = CStr(y)
            Dim k As Integer = s2.LastIndexOf("#")
            Dim l As Integer = s2.LastIndexOf(".")
            Dim num2 As String = s2.Substring(k + 1, l - 1 - k)

            Dim n1 = CInt(num1)
            Dim n2 = CInt(num2)
            If n1 = n2 Then
                res = 0
            ElseIf n1 < n2 Then
                res = -1
            ElseIf n1 > n2 Then
                res = 1
            End If
            Compare = res
        End Function
    End Class


    Public Delegate Sub setTitleCallback(ByVal title As String)
    ''' <summary>
    ''' Invoke waits until the UI thread has run the call, so the calling thread stays blocked until
    ''' then.
    ''' </summary>
    Private Sub setTitle(ByVal title As String)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If Me.InvokeRequired Then
            Dim d As New setTitleCallback(AddressOf setTitle)
            Me.Invoke(d, New Object() {title})
        Else
            Me.Text = title
        End If
    End Sub


    Public Delegate Sub updateScrollBarMaximumCallback(ByVal max As Integer)
    ''' <summary>
    ''' Called after every live entry, so the scroll range tracks colLogDisplayedEntries.Count.
    ''' </summary>
    Private Sub updateScrollBarMaximum(ByVal max As Integer)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If VScrollBar1.InvokeRequired Then
            Dim d As New updateScrollBarMaximumCallback(AddressOf updateScrollBarMaximum)
            Me.Invoke(d, New Object() {max})
        Else
            VScrollBar1.Maximum = max
        End If
    End Sub


    Public Delegate Sub CrossRefreshCallback(ByVal forceRedraw As Boolean)
    ''' <summary>
    ''' Repaints at most once per 100 ms unless forceRedraw is set. On a worker thread the call is
    ''' marshalled with forceRedraw True, so the throttle is applied only once, on the calling side.
    ''' For example, entries arriving every 10 ms cause about ten repaints a second, not a hundred.
    ''' </summary>
    Private Sub CrossRefresh(Optional ByVal forceRedraw As Boolean = False)
        If (forceRedraw) Then
            Panel1.Invalidate()
        Else
            Dim timediff As TimeSpan = Now.Subtract(lastrefresh)

            If (timediff.TotalMilliseconds > 100) Then
                ' Stamped before the repaint is requested, so any call within the next 100 ms is
                ' skipped.
                lastrefresh = Now

                ' InvokeRequired required compares the thread ID of the
                ' calling thread to the thread ID of the creating thread.
                ' If these threads are different, it returns true.
                If VScrollBar1.InvokeRequired Then
                    Dim d As New CrossRefreshCallback(AddressOf CrossRefresh)
                    Me.Invoke(d, New Object() {True})
                Else
                    Panel1.Invalidate()
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Wakes once a second so that entries skipped by the 100 ms throttle, such as the tail of a
    ''' burst, still get painted when nothing else arrives. receiveTask starts this thread on
    ''' connect and aborts it when the connection ends.
    ''' </summary>
    Private Sub updateThread()
        While (True)
            Thread.Sleep(1000)
            CrossRefresh()
        End While
    End Sub

    ''' <summary>
    ''' display the given logentry (including all applying filters). 
    ''' </summary>
    ''' <param name="le"></param>
    ''' <remarks></remarks>
    Private Sub ShowLogItem(ByVal le As clsLogEntry, ByVal autorefresh As Boolean, ByVal updateScrollbar As Boolean)
        ' Level toggles are checked before any filter, so a FORCE_INCLUDE filter cannot show an
        ' entry whose level is switched off. A level outside these six cases passes this step.
        Select Case le.loglevel
            Case clsLogEntry.eLogLevel.LOG_LEVEL_TRACE
                If mnuLogLevelTrace.Checked = False Then
                    Return
                End If
            Case clsLogEntry.eLogLevel.LOG_LEVEL_DEBUG
                If mnuLoglevelDebug.Checked = False Then
                    Return
                End If
            Case clsLogEntry.eLogLevel.LOG_LEVEL_INFO
                If mnuLoglevelInfo.Checked = False Then
                    Return
                End If
            Case clsLogEntry.eLogLevel.LOG_LEVEL_WARN
                If mnuLoglevelWarn.Checked = False Then
                    Return
                End If
            Case clsLogEntry.eLogLevel.LOG_LEVEL_ERROR
                If mnuLoglevelError.Checked = False Then
                    Return
                End If
            Case clsLogEntry.eLogLevel.LOG_LEVEL_FATAL
                If mnuLoglevelFatal.Checked = False Then
                    Return
                End If
        End Select


        ' we will first have the filters check if this item is to be displayed
        Dim blnanyexclude As Boolean = False
        Dim blnanyinclude As Boolean = False

        ' Reset to White before filtering so a colour from an earlier pass does not stay. Redraw
        ' paints a row background only when this differs from White, and overrideColor takes
        ' precedence over it.
        le.backColor = Color.White

        ' Filters run in colFilters order, and the order matters. FORCE_EXCLUDE hides the entry at
        ' once. FORCE_INCLUDE stops evaluation and shows it even if an earlier filter excluded it.
        ' Plain results hide the entry only when at least one filter excluded and none included,
        ' so with no filters, or none that exclude, every entry passes.
        For Each thefilter As IFilter In frmFilters.colFilters
            Dim fval As IFilter.FilterResult = thefilter.Evaluate(le)
            Select Case fval
                Case IFilter.FilterResult.EXCLUDE
                    blnanyexclude = True
                Case IFilter.FilterResult.INCLUDE
                    blnanyinclude = True
                Case IFilter.FilterResult.FORCE_EXCLUDE
                    Return
                Case IFilter.FilterResult.FORCE_INCLUDE
                    blnanyinclude = True
                    blnanyexclude = False
                    Exit For
            End Select
        Next

        If (blnanyexclude = True And blnanyinclude = False) Then
            Return
        End If

        colLogDisplayedEntries.Add(le)

        ' Bulk callers pass False for both flags and then set the scrollbar and repaint once at
        ' the end, instead of once per entry.
        If (updateScrollbar) Then
            updateScrollBarMaximum(colLogDisplayedEntries.Count())
        End If
        If (autorefresh) Then
            CrossRefresh()
        End If

    End Sub


    ''' <summary>
    ''' function executed by the receiver-thread
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub receiveTask()

        setTitle("VIDLogger connecting...")

        ' connect to VID
        Do
            bsocket = Nothing
            Try
                bsocket = clsConnection.connectSocket(adress, port)
            Catch ex As Exception
                MsgBox("Failed to connect to VID: " + vbNewLine + ex.ToString())
                setTitle("VIDLogger")
                Return
            End Try
        Loop While bsocket Is Nothing

        blnConnected = True
        ' A Thread object cannot be started twice, so each connection builds a fresh one.
        theUpdateThread = New Thread(AddressOf updateThread)
        theUpdateThread.Start()

        setTitle("VIDLogger  connected to " + adress + ":" + CStr(port))

        sockstream = New NetworkStream(bsocket)
        Dim binReader As New BinaryReader(sockstream)

        numerrors = 0

        Try
            While (True)
                ' While paused nothing is read from the socket, so no entries are parsed or shown
                ' until Pause is pressed again. Save As also sets this flag while it writes.
                If blnPauseLogging = True Then
                    Thread.Sleep(100)
                    Continue While
                End If

                Dim le As New clsLogEntry()
                ' Blocks until a whole entry has arrived. EndOfStreamException and IOException
                ' derive from SystemException, so a closed or broken connection ends the loop
                ' through the Catch below.
                le.readEntry(binReader)

                ' name changed?
                RaiseEvent updateName(le.name)

                ' The lock keeps the UI thread's Clear, DoRefresh and Save As from seeing the
                ' lists mid-update. In the receive path, every change to both lists happens inside
                ' it. The scrollbar and repaint calls wait for the UI thread, which may itself be
                ' waiting for the lock, so they come after it.
                SyncLock (colLogEntries)
                    Select Case (le.loglevel)
                        Case clsLogEntry.eLogLevel.LOG_LEVEL_TRACE
                        Case clsLogEntry.eLogLevel.LOG_LEVEL_DEBUG
                        Case clsLogEntry.eLogLevel.LOG_LEVEL_INFO
                        Case clsLogEntry.eLogLevel.LOG_LEVEL_WARN
                        Case clsLogEntry.eLogLevel.LOG_LEVEL_ERROR
                            ' keep track of errors
                    End Select

                    colLogEntries.Add(le)
                    ShowLogItem(le, False, False)
                End SyncLock
                updateScrollBarMaximum(colLogDisplayedEntries.Count())
                CrossRefresh()
            End While
        Catch ex As SystemException
            ' Shown on the UI thread: under Mono a box on this thread hangs beside a dialog there.
            Me.BeginInvoke(Sub() MsgBox("Disconnected from the VID." + vbNewLine + ex.ToString(), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "VIDLogger connection lost"))
        End Try

        ' Reached only after the read loop fails, which is how a disconnect from either side ends
        ' this thread.
        blnConnected = False
        theUpdateThread.Abort()
        setTitle("VIDLogger")
        bsocket.Close()
    End Sub

    ''' <summary>
    ''' initiate a connection to the VID. This shows a connect form and upon clicking connect it will create a new thread with receiveTask
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub connect()
        Dim frdlg As New frmConnect()

        frdlg.txtHostAddress.Text = GetSetting("VIDLOGGER", "SETTINGS", "VIDHOSTNAME", "localhost")
        frdlg.txtPort.Text = GetSetting("VIDLOGGER", "SETTINGS", "VIDPORT", "54321")

        If frdlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SaveSetting("VIDLOGGER", "SETTINGS", "VIDHOSTNAME", frdlg.txtHostAddress.Text)
            SaveSetting("VIDLOGGER", "SETTINGS", "VIDPORT", frdlg.txtPort.Text)


            adress = frdlg.txtHostAddress.Text
            port = CInt(frdlg.txtPort.Text)

            ' Connecting and reading run on their own thread, so a slow connect or a blocking read
            ' does not freeze the window.
            receiveThread = New Thread(AddressOf receiveTask)
            ' A background thread, so closing the window ends the process and its connection.
            receiveThread.IsBackground = True
            receiveThread.Start()
        End If
    End Sub

    ''' <summary>
    ''' handler for the click event of the clear-menuitem. Clears all items
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ClearToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearToolStripMenuItem.Click
        SyncLock (colLogEntries)
            colLogEntries.Clear()
            colLogDisplayedEntries.Clear()
        End SyncLock
    End Sub

    ''' <summary>
    ''' handler for the click event of the exit-menuitem.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Closes the connection first, because End stops the process at once.
        disconnect()
        End
    End Sub

    ''' <summary>
    ''' disconnects (if necessary) from the VID, or returns null if not connected
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function disconnect()
        Try
            If Not (blnConnected) Then
                Return Nothing
            End If
            bsocket.Shutdown(SocketShutdown.Both)
            bsocket.Close()

            sockstream.Close()
            sockstream.Dispose()
            Return 0
        Catch ex As Exception
            MsgBox("Error occurred when disconneting", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Acorn")
        End Try
        Return 1
    End Function

    ''' <summary>
    ''' handler for the click event of the connect-menuitem.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ConnectVIDToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnectVIDToolStripMenuItem.Click
        connect()
    End Sub

    ''' <summary>
    ''' handler for the click event of the disconnect-menuitem.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DisconnectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisconnectToolStripMenuItem.Click
        disconnect()
        ' A paused receive thread would never read again; unpaused, it reads from the closed
        ' socket and ends.
        blnPauseLogging = False
    End Sub

    ''' <summary>
    ''' handler for the click event of the trace loglevel-menuitem
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuLogLevelTrace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLogLevelTrace.Click
        ' With CheckOnClick the menu flips Checked before Click is raised, so the rebuild already
        ' sees the new state.
        doRefresh()
    End Sub

    ''' <summary>
    ''' handler for the click event of the debug loglevel-menuitem
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuLoglevelDebug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLoglevelDebug.Click
        doRefresh()
    End Sub

    ''' <summary>
    ''' handler for the click event of the error loglevel-menuitem
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuLoglevelError_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLoglevelError.Click
        doRefresh()
    End Sub

    ''' <summary>
    ''' handler for the click event of the fatal loglevel-menuitem
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuLoglevelFatal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLoglevelFatal.Click
        doRefresh()
    End Sub

    ''' <summary>
    ''' handler for the click event of the info loglevel-menuitem
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuLoglevelInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLoglevelInfo.Click
        doRefresh()
    End Sub

    ''' <summary>
    ''' handler for the click event of the warn loglevel-menuitem
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuLoglevelWarn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLoglevelWarn.Click
        doRefresh()
    End Sub

    ''' <summary>
    ''' function that triggers a refresh; re-evaluates whether new rows show and updates the scrollbar and items (forces redraw)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DoRefresh()
        ' colLogDisplayedEntries is a filtered copy, so any change to level toggles, filters or
        ' entry colours needs this full rebuild. It runs under the same lock as the receive
        ' thread, so a live entry cannot be added halfway through.
        SyncLock (colLogEntries)
            colLogDisplayedEntries.Clear()
            For Each le As clsLogEntry In colLogEntries
                ShowLogItem(le, False, False)
            Next
            updateScrollBarMaximum(colLogDisplayedEntries.Count)
            Panel1.Invalidate()
        End SyncLock
    End Sub


    ''' <summary>
    ''' functions that handles when items are dropped on the form's panel. Clears current log-items and loads logs
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Panel1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop, Panel1.DragDrop
        ' Each dropped item clears colFiles, so only the last item counts. A directory contributes
        ' its files matching "vidlog*" from that directory alone, not subdirectories; a plain file
        ' is taken as it is. The list is then sorted by number and the first file is opened.
        Try
            Dim Files As String() = e.Data.GetData(DataFormats.FileDrop, True)
            Dim f As String
            For Each f In Files
                Dim name As String = f
                Dim di As New DirectoryInfo(f)
                If di.Exists = True Then
                    Dim fis = di.GetFiles("vidlog*")
                    colFiles.Clear()
                    For Each fi In fis
                        colFiles.Add(fi.FullName)
                    Next

                    If colFiles.Count() = 0 Then
                        MsgBox("Directory " + name + " did not contain any log files (a vidlog filename must match ""vidlog*"")")
                    End If
                Else
                    colFiles.Clear()
                    colFiles.Add(name)
                End If
            Next
            colFiles.Sort(New clsNumberOrderComparer)

            OpenFirstLog()
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Goes back to the first file in colFiles and resets currIdx to 0.
    ''' </summary>
    Private Sub ReOpenCurrent()
        OpenFirstLog()
    End Sub

    ''' <summary>
    ''' functions that handles dragging of items onto the form
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Panel1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter, Panel1.DragEnter
        ' Only drags that carry file names are accepted.
        If (e.Data.GetDataPresent("FileNameW", True)) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub


    Private Sub writeItem()

    End Sub


    ''' <summary>
    ''' Seconds from lasttime to t, both hhmmss.fff time values (93015.5 is 09:30:15.500).
    ''' </summary>
    Private Function deltaSeconds(t As Double, lasttime As Double) As Double
        Dim toSeconds = Function(v As Double) Int(v / 10000) * 3600 + (Int(v / 100) Mod 100) * 60 + v Mod 100
        Return toSeconds(t) - toSeconds(lasttime)
    End Function

    ''' <summary>
    ''' function that actually redraws (not necessary but placed in seperate function for the sake of readability)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Redraw()
        ' Draws rows from index VScrollBar1.Value downward, with fixed column widths: date 70
        ' (only when the entry has a date), time 90, level 20, name 200, module id 50 (only when
        ' version > 1), and the message takes the rest. For example, with a date and version 2 the
        ' message starts at 430, and on an 800-wide panel it gets 370.
        Dim gr As Graphics = Panel1.CreateGraphics()
        Dim i As Integer

        ' first clear the panel
        gr.Clear(Color.White)


        ' An empty list still clears the panel first, so a Clear leaves a blank view.
        If (colLogDisplayedEntries.Count = 0) Then
            Return
        End If

        Dim fnt As New Font("Courier", 8, FontStyle.Regular)

        Dim curscrolbarval As Integer = VScrollBar1.Value

        Dim y As Single

        Dim co As SolidBrush

        Dim le As clsLogEntry

        Dim sizeDate As SizeF
        Dim sizeTime As SizeF
        Dim sizeLevelStr As SizeF
        Dim sizeName As SizeF
        Dim sizeModId As SizeF
        Dim sizeText As SizeF


        Dim rectDate As RectangleF
        Dim rectTime As RectangleF
        Dim rectLogLevel As RectangleF
        Dim rectName As RectangleF
        Dim rectModId As RectangleF
        Dim rectText As RectangleF

        y = 0.0

        Dim fmt As New StringFormat()

        If Not (WrapToolStripMenuItem.Checked) Then
            fmt.FormatFlags = StringFormatFlags.NoWrap
        End If

        Dim lasttime As Double
        Dim timestring As String

        If colLogDisplayedEntries.Count > 0 Then
            Dim le1 As clsLogEntry
            ' The delta baseline is the row just above the top visible row, so the first visible
            ' delta is relative to its real predecessor. At row 0 the row is measured against
            ' itself and shows 0.
            If curscrolbarval - 1 >= 0 Then
                le1 = colLogDisplayedEntries(curscrolbarval - 1)
            Else
                le1 = colLogDisplayedEntries(0)
            End If
            lasttime = le1.time
        Else
            lasttime = 0
        End If

        ' build a listing of the brushes
        Dim collogbrushes As New ArrayList()

        ' Brushes are rebuilt on every paint, so a colour picked in the menu shows at the next
        ' repaint. The entry's loglevel indexes this list directly, so it must lie in 0 to 10.
        ' Form1_Load fills 0 to 5 as trace, debug, info, warn, error, fatal.
        For Each ii In m_colLogColors
            collogbrushes.Add(New SolidBrush(Color.FromArgb(ii)))
        Next

        For i = curscrolbarval To (colLogDisplayedEntries.Count - 1)
            Dim nextColumnX As Single
            Dim lineheight As Single
            Dim dateStr As String

            le = colLogDisplayedEntries(i)

            co = collogbrushes(le.loglevel)

            nextColumnX = 0
            rectDate.X = 0
            rectDate.Width = Panel1.Width
            rectDate.Y = y
            rectDate.Height = Panel1.Height

            lineheight = 0.0

            If (Not le.DateString() Is Nothing) Then
                If le.DateString().Length() > 0 Then
                    rectDate.X = nextColumnX
                    rectDate.Width = 70
                    nextColumnX += rectDate.Width

                    dateStr = le.DateString()

                    sizeDate = gr.MeasureString(dateStr, fnt, rectDate.X, fmt)
                    lineheight = sizeDate.Height
                End If
            End If


            ' leave some space for the time
            rectTime.X = nextColumnX
            rectTime.Width = 90
            rectTime.Y = y
            rectTime.Height = Panel1.Height
            nextColumnX += rectTime.Width

            If (Not m_deltaTime) Then
                timestring = le.TimeString()
            Else
                ' Seconds between the two hhmmss.fff times, zero-padded: for example 1.5 becomes
                ' "0001.500000".
                timestring = deltaSeconds(le.time, lasttime).ToString("0000.000000")
                lasttime = le.time
            End If

            sizeTime = gr.MeasureString(timestring, fnt, rectTime.Width, fmt)
            ' Each row is as tall as its tallest measured column, so with wrap on a long message
            ' makes the whole row taller.
            If sizeTime.Height > lineheight Then
                lineheight = sizeTime.Height
            End If

            rectLogLevel.X = nextColumnX
            rectLogLevel.Width = 20
            rectLogLevel.Y = y
            rectLogLevel.Height = Panel1.Height
            nextColumnX += rectLogLevel.Width

            sizeLevelStr = gr.MeasureString(le.LogLevelString(), fnt, rectLogLevel.Width, fmt)
            If sizeLevelStr.Height > lineheight Then
                lineheight = sizeLevelStr.Height
            End If

            ' leave some space for the modulename
            rectName.X = nextColumnX
            rectName.Width = 200
            rectName.Y = y
            rectName.Height = Panel1.Height
            nextColumnX += rectName.Width

            sizeName = gr.MeasureString(le.nameString(), fnt, rectName.Width, fmt)
            If sizeName.Height > lineheight Then
                lineheight = sizeName.Height
            End If

            rectModId.X = nextColumnX
            rectModId.Width = 50
            rectModId.Y = y
            rectModId.Height = Panel1.Height

            If le.version > 1 Then
                nextColumnX += rectModId.Width

                sizeModId = gr.MeasureString("" & le.moduleId, fnt, rectModId.Width, fmt)
                If sizeModId.Height > lineheight Then
                    lineheight = sizeModId.Height
                End If
            End If

            rectText.X = nextColumnX
            rectText.Width = Panel1.Width - nextColumnX
            rectText.Y = y
            rectText.Height = Panel1.Height
            nextColumnX += rectText.Width

            sizeText = gr.MeasureString(le.MessageString(), fnt, rectText.Width, fmt)
            If sizeText.Height > lineheight Then
                lineheight = sizeText.Height
            End If

            ' overrideColor, set by the non-freed memory search, wins over the filter colour in
            ' backColor.
            If le.overrideColor <> Color.White Then
                gr.FillRectangle(New SolidBrush(le.overrideColor), rectDate.X, rectDate.Y, Panel1.Width, lineheight)
            ElseIf le.backColor <> Color.White Then
                gr.FillRectangle(New SolidBrush(le.backColor), rectDate.X, rectDate.Y, Panel1.Width, lineheight)
            End If

            If Not le.DateString() Is Nothing Then
                If le.DateString().Length() > 0 Then
                    gr.DrawString(le.DateString(), fnt, co, rectDate, fmt)
                End If
            End If

            gr.DrawString(timestring, fnt, co, rectTime, fmt)
            gr.DrawString(le.LogLevelString(), fnt, co, rectLogLevel, fmt)

            gr.DrawString(le.nameString(), fnt, co, rectName, fmt)
            If le.version > 1 Then
                gr.DrawString("" & le.moduleId, fnt, co, rectModId, fmt)
            End If

            gr.DrawString(le.MessageString(), fnt, co, rectText, fmt)

            y = y + lineheight

            ' Stops once the next row would start below the panel, so the last row drawn may be
            ' cut off.
            If (y > Panel1.Height) Then
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' handler for click event of wrap menuitem
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub WrapToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WrapToolStripMenuItem.Click
        ' This item has no CheckOnClick, so the handler flips Checked itself.
        WrapToolStripMenuItem.Checked = Not WrapToolStripMenuItem.Checked
        Panel1.Invalidate()
    End Sub

    ''' <summary>
    ''' function that scrolls to the next errror row that is of given error level (or higher) and > current pos
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GotoNextError(ByVal level As Integer, ByVal exactmatch As Boolean)
        Dim le As clsLogEntry
        Dim i As Integer
        Dim curscrolbarval As Integer

        If colLogDisplayedEntries.Count = 0 Then
            Return
        End If

        curscrolbarval = VScrollBar1.Value

        For i = curscrolbarval + 1 To (colLogDisplayedEntries.Count - 1)
            le = colLogDisplayedEntries(i)

            If exactmatch = True Then
                If le.loglevel = level Then
                    VScrollBar1.Value = i
                    Return
                End If
            Else
                If le.loglevel >= level Then
                    VScrollBar1.Value = i
                    Return
                End If
            End If
        Next

        Beep()
        Return
    End Sub

    ''' <summary>
    ''' function that scrolls to the previous errror row that is of given error level and < current pos
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GotoPreviousError(ByVal level As Integer)
        Dim le As clsLogEntry
        Dim i As Integer
        Dim curscrolbarval As Integer

        If colLogDisplayedEntries.Count = 0 Then
            Return
        End If

        curscrolbarval = VScrollBar1.Value

        For i = curscrolbarval - 1 To 0 Step -1
            le = colLogDisplayedEntries(i)
            If le.loglevel = level Then
                VScrollBar1.Value = i
                Return
            End If
        Next

        Beep()
        Return
    End Sub

    ''' <summary>
    ''' central keydown functionality to be called both from form and scrollbar
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub handleKeydown(ByVal e As System.Windows.Forms.KeyEventArgs)

        e.Handled = True

        ' F1 to F5 pick debug, info, warn, error and fatal. Alone, the key finds the next entry of
        ' exactly that level; with Ctrl, that level or higher; with Shift, the previous entry of
        ' exactly that level. F8 finds the next warning or worse. Return reopens the first file of
        ' the list, and N and P step through it.
        Select Case e.KeyCode
            Case Keys.Pause
                blnPauseLogging = Not (blnPauseLogging)
            Case Keys.Home
                VScrollBar1.Value = 0
            Case Keys.End
                ' Shows the last rows: with 100 rows the top becomes 90. With 20 rows or fewer the
                ' key does nothing.
                If colLogDisplayedEntries.Count > 20 Then
                    VScrollBar1.Value = colLogDisplayedEntries.Count - 10
                End If
            Case Keys.PageDown
                ' Moves 50 rows, clamped to 0 and Maximum.
                If VScrollBar1.Value <= VScrollBar1.Maximum - 50 Then
                    VScrollBar1.Value += 50
                Else
                    VScrollBar1.Value = VScrollBar1.Maximum
                End If
            Case Keys.PageUp
                If VScrollBar1.Value >= 50 Then
                    VScrollBar1.Value -= 50
                Else
                    VScrollBar1.Value = 0
                End If


            Case Keys.F1
                If e.Shift = False Then
                    GotoNextError(clsLogEntry.eLogLevel.LOG_LEVEL_DEBUG, Not (e.Control))
                Else
                    GotoPreviousError(clsLogEntry.eLogLevel.LOG_LEVEL_DEBUG)
                End If
            Case Keys.F2
                If e.Shift = False Then
                    GotoNextError(clsLogEntry.eLogLevel.LOG_LEVEL_INFO, Not (e.Control))
                Else
                    GotoPreviousError(clsLogEntry.eLogLevel.LOG_LEVEL_INFO)
                End If
            Case Keys.F3
                If e.Shift = False Then
                    GotoNextError(clsLogEntry.eLogLevel.LOG_LEVEL_WARN, Not (e.Control))
                Else
                    GotoPreviousError(clsLogEntry.eLogLevel.LOG_LEVEL_WARN)
                End If
            Case Keys.F4
                If e.Shift = False Then
                    GotoNextError(clsLogEntry.eLogLevel.LOG_LEVEL_ERROR, Not (e.Control))
                Else
                    GotoPreviousError(clsLogEntry.eLogLevel.LOG_LEVEL_ERROR)
                End If
            Case Keys.F5
                If e.Shift = False Then
                    GotoNextError(clsLogEntry.eLogLevel.LOG_LEVEL_FATAL, Not (e.Control))
                Else
                    GotoPreviousError(clsLogEntry.eLogLevel.LOG_LEVEL_FATAL)
                End If
            Case Keys.F8
                If e.Shift = False Then
                    GotoNextError(clsLogEntry.eLogLevel.LOG_LEVEL_WARN, False)
                Else
                    GotoPreviousError(clsLogEntry.eLogLevel.LOG_LEVEL_WARN)
                End If
            Case Keys.Return
                ReOpenCurrent()
            Case Keys.N
                OpenNextLog()
            Case Keys.P
                OpenPrevLog()
            Case Keys.Up
                Dim v As Integer
                v = VScrollBar1.Value - 1
                If v < VScrollBar1.Minimum Then
                    v = VScrollBar1.Minimum
                End If
                If v > VScrollBar1.Maximum Then
                    v = VScrollBar1.Maximum
                End If
                VScrollBar1.Value = v
            Case Keys.Down
                Dim v As Integer
                v = VScrollBar1.Value + 1
                If v < VScrollBar1.Minimum Then
                    v = VScrollBar1.Minimum
                End If
                If v > VScrollBar1.Maximum Then
                    v = VScrollBar1.Maximum
                End If
                VScrollBar1.Value = v

            Case Else
                e.Handled = False
                e.SuppressKeyPress = True
        End Select

        Panel1.Invalidate()
    End Sub

    ''' <summary>
    ''' The scrolling keys reach handleKeydown here, once: under Mono the arrow keys would only
    ''' move the focus, and the scroll bar would add its own step to the others.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.Up, Keys.Down, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End
                handleKeydown(New KeyEventArgs(keyData))
                Return True
        End Select
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' handler for the keydown on the scrollbar
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub scrl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles VScrollBar1.KeyDown
        handleKeydown(e)
    End Sub

    ''' <summary>
    ''' handler for click on form's close
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        theUpdateThread.Abort()
    End Sub

    ''' <summary>
    ''' handler for keydown event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        handleKeydown(e)
    End Sub

    ''' <summary>
    ''' handler for the load event of the form. grabs the settings for the various loglevels
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' GetSetting returns a string that is converted implicitly, and the colours are stored as
        ' CStr of the ARGB value. Indexes 0 to 5 follow the level order Redraw uses.
        m_colLogColors(0) = GetSetting("VIDLogger", "APP", "tracecolor", Color.Green.ToArgb())
        m_colLogColors(1) = GetSetting("VIDLogger", "APP", "debugcolor", Color.Green.ToArgb())
        m_colLogColors(2) = GetSetting("VIDLogger", "APP", "infocolor", Color.Black.ToArgb())
        m_colLogColors(3) = GetSetting("VIDLogger", "APP", "warncolor", Color.Orange.ToArgb())
        m_colLogColors(4) = GetSetting("VIDLogger", "APP", "errorcolor", Color.Red.ToArgb())
        m_colLogColors(5) = GetSetting("VIDLogger", "APP", "fatalcolor", Color.HotPink.ToArgb())

        TraceColor.ForeColor = Color.FromArgb(m_colLogColors(0))
        DebugColor.ForeColor = Color.FromArgb(m_colLogColors(1))
        infocolor.ForeColor = Color.FromArgb(m_colLogColors(2))
        WarnColor.ForeColor = Color.FromArgb(m_colLogColors(3))
        ErrorColor.ForeColor = Color.FromArgb(m_colLogColors(4))
        FatalColor.ForeColor = Color.FromArgb(m_colLogColors(5))
    End Sub

    ''' <summary>
    ''' handler for mouse wheel event. Scrolls one lin
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Form1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        Dim v As Integer
        ' One wheel notch gives a Delta of 120, which is clamped to 5 rows. Wheel up (positive
        ' Delta) moves toward row 0.
        v = 0 - e.Delta
        If v > 5 Then
            v = 5
        End If
        If v < -5 Then
            v = -5
        End If

        v = VScrollBar1.Value + v
        If v < VScrollBar1.Minimum Then
            v = VScrollBar1.Minimum
        End If
        If v > VScrollBar1.Maximum Then
            v = VScrollBar1.Maximum
        End If
        VScrollBar1.Value = v
        Panel1.Invalidate()
    End Sub

    ''' <summary>
    ''' handler for form-resize event - just forces repaint of the panel (and thus list)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Form1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Panel1.Invalidate()
    End Sub

    ''' <summary>
    ''' handler for the click event of the save as-menu item 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SaveAsToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem1.Click
        Dim sw As StreamWriter = Nothing
        Dim sfd As New SaveFileDialog()
        sfd.Title = "Save log"
        sfd.Filter = "text (.txt) | *.txt"
        If sfd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The second argument True appends, so saving over an existing file adds to it. Every
            ' received entry is written, not only the displayed ones.
            sw = New StreamWriter(sfd.FileName, True)

            ' While paused the receive thread sleeps instead of reading; the lock is what keeps
            ' the list unchanged during the write.
            blnPauseLogging = True

            ' copy entries
            SyncLock (colLogEntries)
                For Each le As clsLogEntry In colLogEntries
                    sw.WriteLine(le.ToTabbedString())
                Next
            End SyncLock
            blnPauseLogging = False
            sw.Close()
        End If
    End Sub


    Private Sub OpenFirstLog()
        currIdx = 0
        If (colFiles.Count() > currIdx) Then
            OpenLog(colFiles(currIdx))
        End If
    End Sub


    Private Sub OpenNextLog()
        currIdx += 1
        ' Clamped at the last file, so N on the last file reopens it. With an empty list currIdx
        ' ends at -1 and nothing opens.
        If currIdx > colFiles.Count - 1 Then
            currIdx = colFiles.Count - 1
        End If
        If currIdx >= 0 Then
            OpenLog(colFiles(currIdx))
        End If
    End Sub

    Private Sub OpenPrevLog()
        ' Only the upper end is clamped. P on the first file leaves currIdx at -1 and opens
        ' nothing.
        currIdx -= 1
        If (currIdx > colFiles.Count() - 1) Then
            currIdx = colFiles.Count() - 1
        End If
        If (currIdx >= 0) Then
            OpenLog(colFiles(currIdx))
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. All lines are parsed into localarray first, so one unreadable line
    ''' aborts the load after the lists have already been cleared, and no entries remain.
    ''' </summary>
    Private Sub OpenLog(filename As String)
        Me.Text = "VidLogger [" + filename + "]"

        Cursor = Cursors.WaitCursor

        SyncLock (colLogEntries)
            colLogEntries.Clear()
            colLogDisplayedEntries.Clear()
        End SyncLock

        numerrors = 0

        Dim fs As FileStream
        Dim sr As StreamReader

        ' local logging
        fs = File.Open(filename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
        sr = New StreamReader(fs)

        Dim line As String
        Dim le As clsLogEntry
        Dim localarray As New ArrayList()

        While Not sr.EndOfStream
            line = sr.ReadLine()
            If (line Is Nothing) Then
                Exit While
            End If

            Try
                le = New clsLogEntry()
                le.readTabbedString(line)
                localarray.Add(le)
            Catch ex As SystemException
                MsgBox("Failed To read logfile: " + filename + vbCrLf + ex.ToString())
                sr.Close()
                Me.Cursor = Cursors.Default
                Return
            End Try
        End While
        sr.Close()

        For Each le In localarray
            RaiseEvent updateName(le.name)
        Next

        ' copy entries
        For Each le In localarray
            colLogEntries.Add(le)
        Next

        ' Added without updating the scrollbar or repainting; both follow once at the end.
        For Each le In localarray
            ShowLogItem(le, False, False)
        Next

        If (colLogEntries.Count() = 0) Then
            MsgBox("Logfile " + filename + " didnt contain any valid entries")
        End If

        updateScrollBarMaximum(colLogDisplayedEntries.Count)
        Panel1.Invalidate()

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MenuOpenLog_Click(sender As Object, e As EventArgs) Handles MenuOpenLog.Click
        If (blnConnected) Then
            If MsgBox("The logger is currently connected to a VID. Do you want to disconnect?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Return
            Else
                disconnect()
                ' Unpaused, so the receive thread reads from the closed socket and ends, and a
                ' later connection reads again.
                blnPauseLogging = False
            End If
        End If

        Dim dlg As OpenFileDialog = New OpenFileDialog()

        If dlg.ShowDialog() = DialogResult.OK Then
            OpenLog(dlg.FileName)
        End If
    End Sub

    Private Sub FindToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FindToolStripMenuItem.Click
        findFrm.Show()
    End Sub

    ''' <summary>
    ''' Only displayed entries, in display order, each in its tab-separated form followed by a
    ''' newline.
    ''' </summary>
    Private Function currentItemsToString() As String
        Dim retstr As String

        If (colLogDisplayedEntries.Count = 0) Then
            currentItemsToString = ""
        Else
            retstr = ""
            For i = 0 To (colLogDisplayedEntries.Count - 1)
                Dim le As clsLogEntry = colLogDisplayedEntries(i)
                retstr = retstr + le.ToTabbedString() + vbNewLine
            Next
            currentItemsToString = retstr
        End If
    End Function

    ''' <summary>
    ''' helper class to use for future manipulations (e.g. lookup of where memory was reported 'new' and 'del')
    ''' </summary>
    Public Class CAlloc
        Public logEntry As clsLogEntry
        Public memory As String

        Public Sub New(ByVal le As clsLogEntry, ByVal mem As String)
            logEntry = le
            memory = mem
        End Sub
    End Class

    ''' <summary>
    ''' Searches name and message text (str) with a case-sensitive Contains. Searching down starts
    ''' one row below the top, searching up one row above it, so the top row itself never matches.
    ''' No match leaves the view unchanged.
    ''' </summary>
    Private Sub findFrm_Find1(s As String, down As Boolean, matchcase As Boolean) Handles findFrm.Find
        If down = True Then
            If Not (colLogDisplayedEntries.Count = 0) Then
                For i = (VScrollBar1.Value + 1) To (colLogDisplayedEntries.Count - 1)
                    Dim le As clsLogEntry = colLogDisplayedEntries(i)
                    If le.name.Contains(s) Or le.str.Contains(s) Then
                        VScrollBar1.Value = i
                        Panel1.Invalidate()
                        Return
                    End If
                Next
            End If
        Else
            If Not (colLogDisplayedEntries.Count = 0) Then
                For i = (VScrollBar1.Value - 1) To 0 Step -1
                    Dim le As clsLogEntry = colLogDisplayedEntries(i)
                    If le.name.Contains(s) Or le.str.Contains(s) Then
                        VScrollBar1.Value = i
                        Panel1.Invalidate()
                        Return
                    End If
                Next
            End If
        End If
    End Sub


    ''' <summary>
    ''' default constructor. Set all kind of winforms-have-to-be-set-by-hand-style properties
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' set style to fix flickering
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.UserPaint, True)
        SetStyle(ControlStyles.DoubleBuffer, True)
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)

        ' Element 0 is the program path, so arguments(1) is the first file passed. Only that file
        ' is opened; further arguments are ignored. This runs before Form1_Load has read the
        ' colours.
        Dim arguments() As String = System.Environment.GetCommandLineArgs()

        If (arguments.Length() > 1) Then
            colFiles.Clear()
            colFiles.Add(arguments(1))
            OpenLog(arguments(1))
        End If

    End Sub


    Private Sub AboutVIDLoggerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutVIDLoggerToolStripMenuItem.Click
        Dim ab As New AboutBox1()
        ab.ShowDialog()
    End Sub

    Private Sub mnuCopy_Click(sender As Object, e As EventArgs) Handles mnuCopy.Click

        Clipboard.SetText(currentItemsToString())

    End Sub

    ''' <summary>
    ''' function that handles the clicking of the delta time menuitem
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuDeltaTime_Click(sender As Object, e As EventArgs) Handles mnuDeltaTime.Click
        ' CheckOnClick has already toggled Checked by the time this runs.
        If mnuDeltaTime.Checked = True Then
            m_deltaTime = True
        Else
            m_deltaTime = False
        End If
        Panel1.Invalidate()
    End Sub

    ''' <summary>
    ''' function that handles the clicking of the trace-color menuitem
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TraceColor_Click(sender As Object, e As EventArgs) Handles TraceColor.Click
        ColorDialog1.Color = Color.FromArgb(m_colLogColors(0))
        If ColorDialog1.ShowDialog() = DialogResult.OK Then
            m_colLogColors(0) = ColorDialog1.Color.ToArgb()
            SaveSetting("VIDLogger", "APP", "tracecolor", CStr(m_colLogColors(0)))
            TraceColor.ForeColor = Color.FromArgb(m_colLogColors(0))
        End If
    End Sub

    Private Sub DebugColor_Click(sender As Object, e As EventArgs) Handles DebugColor.Click
        ColorDialog1.Color = Color.FromArgb(m_colLogColors(1))
        If ColorDialog1.ShowDialog() = DialogResult.OK Then
            m_colLogColors(1) = ColorDialog1.Color.ToArgb()
            SaveSetting("VIDLogger", "APP", "debugcolor", CStr(m_colLogColors(1)))
            DebugColor.ForeColor = Color.FromArgb(m_colLogColors(1))
        End If
    End Sub

    Private Sub infocolor_Click(sender As Object, e As EventArgs) Handles infocolor.Click
        ColorDialog1.Color = Color.FromArgb(m_colLogColors(2))
        If ColorDialog1.ShowDialog() = DialogResult.OK Then
            m_colLogColors(2) = ColorDialog1.Color.ToArgb()
            SaveSetting("VIDLogger", "APP", "infocolor", CStr(m_colLogColors(2)))
            infocolor.ForeColor = Color.FromArgb(m_colLogColors(2))
        End If
    End Sub

    Private Sub WarnColor_Click(sender As Object, e As EventArgs) Handles WarnColor.Click
        ColorDialog1.Color = Color.FromArgb(m_colLogColors(3))
        If ColorDialog1.ShowDialog() = DialogResult.OK Then
            m_colLogColors(3) = ColorDialog1.Color.ToArgb()
            SaveSetting("VIDLogger", "APP", "warncolor", CStr(m_colLogColors(3)))
            WarnColor.ForeColor = Color.FromArgb(m_colLogColors(3))
        End If
    End Sub

    Private Sub ErrorColor_Click(sender As Object, e As EventArgs) Handles ErrorColor.Click
        ColorDialog1.Color = Color.FromArgb(m_colLogColors(4))
        If ColorDialog1.ShowDialog() = DialogResult.OK Then
            m_colLogColors(4) = ColorDialog1.Color.ToArgb()
            SaveSetting("VIDLogger", "APP", "errorcolor", CStr(m_colLogColors(4)))
            ErrorColor.ForeColor = Color.FromArgb(m_colLogColors(4))
        End If
    End Sub

    Private Sub FatalColor_Click(sender As Object, e As EventArgs) Handles FatalColor.Click
        ColorDialog1.Color = Color.FromArgb(m_colLogColors(5))
        If ColorDialog1.ShowDialog() = DialogResult.OK Then
            m_colLogColors(5) = ColorDialog1.Color.ToArgb()
            SaveSetting("VIDLogger", "APP", "fatalcolor", CStr(m_colLogColors(5)))
            FatalColor.ForeColor = Color.FromArgb(m_colLogColors(5))
        End If
    End Sub

    ''' <summary>
    ''' Every Invalidate of the panel ends here, so all painting goes through Redraw.
    ''' </summary>
    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint
        Redraw()
    End Sub

    Private Sub VScrollBar1_ValueChanged(sender As Object, e As EventArgs) Handles VScrollBar1.ValueChanged
        Panel1.Invalidate()
    End Sub

    Private Sub mnuInclusiveFilter_Click(sender As Object, e As EventArgs) Handles mnuInclusiveFilter.Click
        frmFilters.Show()
    End Sub

    Private Sub frmFilters_RefreshRequest() Handles frmFilters.RefreshRequest
        DoRefresh()
    End Sub


    Private Sub FindNonfreedMemoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FindNonfreedMemoryToolStripMenuItem.Click
        ' Splits each message on single spaces and expects "new:" or "del:" as the second word and
        ' the memory key as the third. A second "new:" for a key that is still open turns
        ' LightBlue. Keys still open at the end, with no matching "del:", turn OrangeRed. A "del:"
        ' for an unknown key is ignored.
        Dim allocdic As New Dictionary(Of String, clsLogEntry)

        For Each le As clsLogEntry In colLogEntries
            ' Clears marks from an earlier run before scanning.
            le.overrideColor = Color.White
            Dim words As String() = le.MessageString().Split(" "c)
            If words.Length < 3 Then Continue For
            Select Case words(1)
                Case "new:"
                    If allocdic.ContainsKey(words(2)) Then
                        le.overrideColor = Color.LightBlue
                    Else
                        allocdic.Add(words(2), le)
                    End If
                Case "del:"
                    Dim prevle As clsLogEntry = Nothing
                    If allocdic.TryGetValue(words(2), prevle) Then
                        allocdic.Remove(words(2))
                    End If
            End Select
        Next

        For Each openAllocation As clsLogEntry In allocdic.Values
            openAllocation.overrideColor = Color.OrangeRed
        Next
        ' The rebuild repaints so the new override colours show. ShowLogItem resets backColor but
        ' leaves overrideColor alone.
        doRefresh()
    End Sub
End Class
