''' <summary>
''' One log name in a NameFilter: whether it is checked, and how many entries carried it.
''' </summary>
Public Class clsFilterItem
    Public _name As String
    Public _enabled As Boolean
    Private _counter As Integer = 1

    Public Sub New(name As String, enabled As Boolean)
        _name = name
        _enabled = enabled
    End Sub

    Public Sub increaseCounter()
        _counter += 1
    End Sub

    ''' <summary>
    ''' What frmFilter's sorted list shows: the log name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return _name
    End Function
End Class
