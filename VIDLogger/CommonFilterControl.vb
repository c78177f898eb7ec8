''' <summary>
''' A user control that turns its checkboxes and colour panel into read-only filter settings for a
''' host to query. Every checkbox change and every confirmed colour pick raises Changed, so a host
''' that listens re-reads the properties after each edit. The type property combines the include,
''' exclude and force boxes into one IFilter.FilterResult value. Delete is raised from the delete
''' button's click handler.
''' </summary>
Public Class CommonFilterControl
    Inherits System.Windows.Forms.UserControl

    Public Sub New()

        ' Dieser Aufruf ist erforderlich, damit der Designer Sie nutzen kann.
        InitializeComponent()

        ' Fügen Sie nach dem InitializeComponent()-Aufruf Initialisierungen hinzu.

    End Sub
    ''' <summary>
    ''' Reports only the enabled checkbox; none of the other properties check it, so a caller must
    ''' test it separately.
    ''' </summary>
    Public ReadOnly Property filterEnabled() As Boolean
        Get
            Return chkEnabled.Checked
        End Get
    End Property

    ''' <summary>
    ''' The colour is the panel's BackColor, which changes only when the colour dialog is closed
    ''' with OK.
    ''' </summary>
    Public ReadOnly Property filterColor() As System.Drawing.Color
        Get
            Return Panel1.BackColor
        End Get
    End Property

    Public ReadOnly Property type() As Integer
        Get
            Dim i As Integer
            ' Include and exclude work as a pair: exactly one must be checked for force to matter.
            ' For example, include checked, exclude unchecked and force checked gives
            ' FORCE_INCLUDE.
            If chkInclude.Checked And chkExclude.Checked = False Then
                If chkBoxForce.Checked Then
                    i = IFilter.FilterResult.FORCE_INCLUDE
                Else
                    i = IFilter.FilterResult.INCLUDE
                End If
            ElseIf chkInclude.Checked = False And chkExclude.Checked Then
                If chkBoxForce.Checked Then
                    i = IFilter.FilterResult.FORCE_EXCLUDE
                Else
                    i = IFilter.FilterResult.EXCLUDE
                End If
            ElseIf chkInclude.Checked = False And chkExclude.Checked = False Then
                i = IFilter.FilterResult.INDIFFERENT
            Else    'Should not occur
                ' Reached only when include and exclude are both checked, because the three
                ' branches above cover every other combination.
                i = IFilter.FilterResult.INVALID
            End If
            Return i
        End Get
    End Property

    ''' <summary>
    ''' Returns the exclude box alone, so it is True even in the INVALID case where include is also
    ''' checked.
    ''' </summary>
    Public ReadOnly Property filterExclusive() As Boolean
        Get
            Return chkExclude.Checked
        End Get
    End Property

    Public ReadOnly Property selected() As Boolean
        Get
            Return chkSelected.Checked
        End Get
    End Property

    Public Event Changed()
    Public Event Delete()


    Private Sub btnBackcolor1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBackcolor.Click
        ' Cancelling the dialog keeps the old colour and raises no event.
        If ColorDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Panel1.BackColor = ColorDialog1.Color
            RaiseEvent Changed()
        End If
    End Sub


    Private Sub chkExclude_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkExclude.CheckedChanged
        RaiseEvent Changed()
    End Sub

    Private Sub chkInclude_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkInclude.CheckedChanged
        RaiseEvent Changed()
    End Sub


    Private Sub chkEnabled_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEnabled.CheckedChanged
        RaiseEvent Changed()
    End Sub

    Private Sub chkBoxForce_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBoxForce.CheckedChanged
        RaiseEvent Changed()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent Delete()
    End Sub

    Private Sub chkSelected_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelected.CheckedChanged
        RaiseEvent Changed()
    End Sub
End Class
