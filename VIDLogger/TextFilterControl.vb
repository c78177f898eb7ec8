' Editing control for a TextFilter. Each text, regex check box or common-settings change resends
' every current value through TextFilter.Update, and the common control's Delete is relayed
' outward.
Imports System.Windows.Forms

Public Class TextFilterControl
    Private m_textFilter As TextFilter
    Public Event Delete()

    Private Sub OnDelete()
        RaiseEvent Delete()
    End Sub
    Public Sub New(textFilter As TextFilter)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_textFilter = textFilter
        AddHandler CommonFilterControl1.Delete, AddressOf OnDelete
    End Sub

    Private Sub CommonFilterControl1_Changed() Handles CommonFilterControl1.Changed

        UpdateFilter()
    End Sub
    Private Sub UpdateFilter()
        m_textFilter.Update(TextBox1.Text, CheckBox1.Checked, CommonFilterControl1.type, CommonFilterControl1.filterColor, CommonFilterControl1.filterEnabled)
    End Sub

    ''' <summary>
    ''' This fires on every keystroke, so half-typed patterns reach Update. Any that fail to compile
    ''' leave all previous settings unchanged.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        UpdateFilter()
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        UpdateFilter()
    End Sub
End Class
