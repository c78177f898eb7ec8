' Editing control for a NameFilter. It forwards every settings change to NameFilter.Update and
' relays the common control's Delete event.
Imports System.Windows.Forms

Public Class NameFilterControl
    Private m_nameFilter As NameFilter
    Public Event Delete()

    Private Sub OnDelete()
        RaiseEvent Delete()
    End Sub

    Public Sub New(nameFilter As NameFilter)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_nameFilter = nameFilter
        AddHandler CommonFilterControl1.Delete, AddressOf OnDelete
    End Sub

    ''' <summary>
    ''' Show is modeless, so UpdateFilter runs at once rather than after the dialog closes. The
    ''' dialog works on the filter's own item list.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim dlg As New frmFilter()
        dlg.ConnectData(m_nameFilter.colNameFilterItems)
        dlg.Show()
        UpdateFilter()
    End Sub
    ''' <summary>
    ''' All four settings are sent together on every change, so the filter always mirrors the
    ''' current UI state.
    ''' </summary>
    Private Sub UpdateFilter()
        m_nameFilter.Update(CommonFilterControl1.type, CommonFilterControl1.filterColor, CommonFilterControl1.filterEnabled, chkAllLevels.Checked)
    End Sub

    Private Sub CommonFilterControl1_Changed() Handles CommonFilterControl1.Changed
        UpdateFilter()
    End Sub


    Private Sub chkAllLevels_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllLevels.CheckedChanged

        UpdateFilter()
    End Sub
End Class
