' Lets the user choose which filter items are enabled through a checked list box. ConnectData
' fills the list from the caller's ArrayList of clsFilterItem objects. The check buttons and
' Import change only the on-screen checks, and OK copies them back into each item's _enabled.
' Cancel closes without copying. Export and Import exchange the checked names as a small XML
' name-list file.
Imports System.Windows.Forms
Imports System.IO
Imports System.Xml

Public Class frmFilter

    Private _colItems As New ArrayList

    Private Class clsListItem
        Private text As String
        Public idx As Integer
        Public Sub New(ByVal t As String, ByVal i As Integer)
            text = t
        End Sub
        Public Overrides Function ToString() As String
            Return text
        End Function
    End Class


    Public Sub ConnectData(ByRef colItems As ArrayList)
        ' The caller's list is kept rather than copied, so OK writes into the same item objects
        ' the caller holds. Each row starts checked according to that item's _enabled.
        _colItems = colItems
        list.Items.Clear()
        For Each item As clsFilterItem In _colItems
            list.Items.Add(item, item._enabled)
        Next
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        'yes store all data back to memory and set filter
        For Each item As clsFilterItem In _colItems
            ' Contains finds the item because the list holds the same objects that were added from
            ' _colItems.
            If list.CheckedItems.Contains(item) Then
                item._enabled = True
            Else
                item._enabled = False
            End If
        Next
        Me.Close()
    End Sub


    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        For i As Integer = 0 To list.Items.Count - 1
            list.SetItemChecked(i, False)
        Next
    End Sub

    Private Sub cmdInvertChecked_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInvertChecked.Click
        For i As Integer = 0 To list.Items.Count - 1
            list.SetItemChecked(i, Not list.GetItemChecked(i))
        Next
    End Sub

    Private Sub cmdCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckAll.Click
        For i As Integer = 0 To list.Items.Count - 1
            list.SetItemChecked(i, True)
        Next
    End Sub

    ''' <summary>
    ''' Closes without the write-back in cmdOk_Click, so the items keep their old _enabled values.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Dim dlg As New SaveFileDialog
        dlg.Title = "Save name list"
        dlg.Filter = "Log name list (*.nls)|*.nls"
        If dlg.ShowDialog() = DialogResult.OK Then
            Dim fs As New IO.StreamWriter(dlg.FileName)
            fs.WriteLine("<LogNames>")
            For Each item As clsFilterItem In list.CheckedItems
                ' Escape turns quotes, ampersands and angle brackets in a name into entities, so
                ' the attribute stays well-formed for the XmlDocument load in Import.
                fs.WriteLine("<LogName Name=" & Chr(34) & System.Security.SecurityElement.Escape(item._name) & Chr(34) + "/>")
            Next
            fs.WriteLine("</LogNames>")
            fs.Close()
        End If
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Dim dlg As New OpenFileDialog
        dlg.Title = "Import name list"
        dlg.Filter = "Log name list (*.nls)|*.nls"
        If dlg.ShowDialog() = DialogResult.OK Then
            Dim xmldoc As New XmlDocument
            ' No external resources are resolved while the file loads.
            xmldoc.XmlResolver = Nothing
            xmldoc.Load(dlg.FileName)
            Dim nl As XmlNodeList = xmldoc.SelectNodes("/LogNames/LogName")
            For Each node As XmlNode In nl
                ' A LogName element without a Name attribute makes this lookup fail.
                Dim sLogName As String = node.Attributes("Name").Value
                ' Import only adds checks and never clears any. A name not in the list is ignored.
                ' If two rows share a name, both are checked.
                For i As Integer = 0 To list.Items.Count - 1
                    If CType(list.Items.Item(i), clsFilterItem)._name = sLogName Then
                        list.SetItemChecked(i, True)
                    End If
                Next
            Next
        End If
    End Sub
End Class
