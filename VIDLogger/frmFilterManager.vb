''' <summary>
''' Lets the user build and arrange a list of filters held by FilterManagerControl1: text or name
''' filters are added, selected ones deleted or moved, and a vertical scroll bar picks which filter
''' appears at the top. Names raised by the name provider's updateName event are kept once each and
''' fed into every new name filter. Close hides the form and raises RefreshRequest, as Update does,
''' so the owner can reread colFilters.
''' </summary>
Public Class frmFilterManager

    Private WithEvents m_nameProvider As INameProvider
    ''' <summary>
    ''' Distinct names reported so far; it only grows, so a name filter added later still receives
    ''' every earlier name.
    ''' </summary>
    Private m_colNameItems As New ArrayList

    Public Sub New(ByVal nameProvider As INameProvider)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        m_nameProvider = nameProvider
        ' The scroll range starts empty because no filters exist yet.
        VScrollBar1.Minimum = 0
        VScrollBar1.Maximum = 0

    End Sub

    Private Sub brnAddTextFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles brnAddTextFilter.Click

        ' The range is widened before the add: with two filters, Maximum becomes 3, the count once
        ' this filter is in.
        VScrollBar1.Maximum = FilterManagerControl1.colFilters.Count + 1
        FilterManagerControl1.AddFilter(New TextFilter)
    End Sub

    Private Sub btnAddName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddName.Click
        Dim nameFilter As New NameFilter(m_nameProvider)
        ' Seeds the new filter with every name collected before it was created.
        For Each item In m_colNameItems
            nameFilter.UpdateName(CStr(item))
        Next
        VScrollBar1.Maximum = FilterManagerControl1.colFilters.Count + 1
        FilterManagerControl1.AddFilter(nameFilter)

    End Sub

    Private Sub btnDeleteFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteFilter.Click
        ' The range is reset here because DeleteAll empties the list just after.
        VScrollBar1.Maximum = 0
        VScrollBar1.LargeChange = FilterManagerControl1.MaxVisibleControls
        FilterManagerControl1.DeleteAll()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click


        ' Hiding keeps the form and its filters alive, so colFilters stays readable and the
        ' filters are still there when the form is shown again.
        Me.Hide()
        RaiseEvent RefreshRequest()

    End Sub

    Private Sub m_nameProvider_updateName(ByVal name As String) Handles m_nameProvider.updateName
        ' Duplicates are skipped, so each name is stored once.
        If m_colNameItems.IndexOf(name) < 0 Then
            m_colNameItems.Add(name)
        End If
    End Sub

    Public ReadOnly Property colFilters() As ArrayList
        Get
            Return FilterManagerControl1.colFilters
        End Get
    End Property

    Public Event RefreshRequest()

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        RaiseEvent RefreshRequest()
    End Sub


    Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        ' The scroll value is used as the index of the first visible filter.
        FilterManagerControl1.SetTopFilter(VScrollBar1.Value)
    End Sub

    Private Sub FilterManagerControl1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilterManagerControl1.Resize
        ' A page step moves by as many filters as fit on screen.
        VScrollBar1.LargeChange = FilterManagerControl1.MaxVisibleControls
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        FilterManagerControl1.DeleteSelected()
    End Sub

    Private Sub btnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveUp.Click
        FilterManagerControl1.MoveSelectedUp()
    End Sub

    Private Sub btnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveDown.Click
        FilterManagerControl1.MoveSelectedDown()
    End Sub
End Class
