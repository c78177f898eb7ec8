''' <summary>
''' A user control that stacks filter row controls vertically and keeps m_colFilters in the same
''' order as its Controls collection. AddFilter appends to both. DeleteSelected, MoveSelectedUp and
''' MoveSelectedDown change both, and each ends by calling UpdateLayout. UpdateLayout places rows by
''' their index in Controls, so scrolling through SetTopFilter and every reorder depend on the two
''' lists staying parallel.
''' </summary>
Public Class FilterManagerControl
    Inherits System.Windows.Forms.UserControl

    Public Sub New()

        ' Dieser Aufruf ist erforderlich, damit der Designer Sie nutzen kann.
        InitializeComponent()

        ' Fügen Sie nach dem InitializeComponent()-Aufruf Initialisierungen hinzu.

    End Sub


    Public ReadOnly Property colFilters() As System.Collections.ArrayList
        Get
            Return m_colFilters
        End Get
    End Property

    Private m_colFilters As New System.Collections.ArrayList

    ''' <summary>
    ''' Index of the first control shown; rows before it are hidden, which gives a simple scroll.
    ''' </summary>
    Private m_TopFilter As Integer = 0


    Public Sub SetTopFilter(ByVal idx As Integer)
        m_TopFilter = idx
        Call UpdateLayout()
    End Sub

    ''' <summary>
    ''' First hides everything, then stacks the rows from m_TopFilter on at top 0. For example, with
    ''' rows 20 high and m_TopFilter = 2, rows 0 and 1 stay hidden, row 2 goes to top 0 and row 3 to
    ''' top 20.
    ''' </summary>
    Private Sub UpdateLayout()
        Dim nextTop As Integer = 0
        For Each c As System.Windows.Forms.Control In Me.Controls
            c.Visible = False
        Next
        For i As Integer = m_TopFilter To Me.Controls.Count - 1
            Dim c As System.Windows.Forms.Control = Me.Controls.Item(i)
            c.Visible = True
            c.Top = nextTop
            c.Left = 0
            nextTop = nextTop + c.Height
        Next
    End Sub

    Public Sub AddFilter(ByVal filter As IFilter)
        Dim c As System.Windows.Forms.Control
        c = filter.getControl
        ' A filter without a control is dropped entirely, so it never enters colFilters and the
        ' two lists stay aligned.
        If c IsNot Nothing Then
            Me.Controls.Add(c)
            Call Me.UpdateLayout()
            m_colFilters.Add(filter)
        End If
    End Sub

    Public Sub DeleteAll()
        m_colFilters.Clear()
        Me.Controls.Clear()
        Call UpdateLayout()
        Me.Refresh()
    End Sub

    Public Function MaxVisibleControls() As Integer
        If Me.Controls.Count = 0 Then
            Return 0
        Else
            ' Assumes every row has the height of the first one. CInt rounds, so a height of 100
            ' with rows 30 high gives 3.33, which rounds to 3.
            Return CInt(Me.Height / Me.Controls.Item(0).Height)
        End If

    End Function


    Public Sub DeleteSelected()
        ' The selected filters are gathered first because an ArrayList cannot be modified while
        ' For Each enumerates it.
        Dim selected As New System.Collections.ArrayList
        For Each filter As IFilter In m_colFilters
            If filter.IsSelected Then selected.Add(filter)
        Next
        For Each filter As IFilter In selected
            m_colFilters.Remove(filter)
            Me.Controls.Remove(filter.getControl)
            Call UpdateLayout()
        Next
    End Sub

    Public Sub MoveSelectedUp()
        Dim selected As New System.Collections.ArrayList
        For Each filter As IFilter In m_colFilters
            If filter.IsSelected Then selected.Add(filter)
        Next
        ' Works in list order, so each selected filter swaps with its predecessor. For example,
        ' A,B,C with C selected becomes A,C,B. A filter already at index 0 stays.
        For Each filter As IFilter In selected
            Dim idx As Integer = m_colFilters.IndexOf(filter)
            If idx > 0 Then
                m_colFilters.RemoveAt(idx)
                m_colFilters.Insert(idx - 1, filter)
            End If
        Next

        Dim rows As New System.Collections.ArrayList
        For Each c As System.Windows.Forms.Control In Me.Controls
            rows.Add(c)
        Next
        For Each filter As IFilter In selected
            Dim idx As Integer = rows.IndexOf(filter.getControl)
            If idx > 0 Then
                rows.RemoveAt(idx)
                rows.Insert(idx - 1, filter.getControl)
            End If
        Next
        ' Controls are cleared and added again in the new order, because UpdateLayout positions
        ' rows by their index in Controls.
        Me.Controls.Clear()
        For Each c As System.Windows.Forms.Control In rows
            Me.Controls.Add(c)
        Next
        Call UpdateLayout()

    End Sub

    Public Sub MoveSelectedDown()
        Dim selected As New System.Collections.ArrayList
        For Each filter As IFilter In m_colFilters
            If filter.IsSelected Then selected.Add(filter)
        Next
        ' Reversed so the lowest selected item moves first and does not jump back over another
        ' selected item below it. The same reversed order is reused for the control rows.
        selected.Reverse()
        For Each filter As IFilter In selected
            Dim idx As Integer = m_colFilters.IndexOf(filter)
            If idx + 1 < m_colFilters.Count Then
                m_colFilters.RemoveAt(idx)
                m_colFilters.Insert(idx + 1, filter)
            End If
        Next

        Dim rows As New System.Collections.ArrayList
        For Each c As System.Windows.Forms.Control In Me.Controls
            rows.Add(c)
        Next
        For Each filter As IFilter In selected
            Dim idx As Integer = rows.IndexOf(filter.getControl)
            If idx + 1 < rows.Count Then
                rows.RemoveAt(idx)
                rows.Insert(idx + 1, filter.getControl)
            End If
        Next
        Me.Controls.Clear()
        For Each c As System.Windows.Forms.Control In rows
            Me.Controls.Add(c)
        Next
        Call UpdateLayout()
    End Sub

End Class
