' Gathers the distinct names reported by an INameProvider and filters log entries by whether each
' entry's name is enabled. colNameFilterItems and colNameList grow together, so an index found in
' colNameList addresses the matching clsFilterItem. NameFilterControl pushes its settings in
' through Update. Evaluate then returns the configured result for entries whose name item is
' enabled, and INDIFFERENT otherwise.
Imports System.Drawing

Public Interface INameProvider
    Delegate Sub updateNameEventHandler(name As String)
    Event updateName As updateNameEventHandler
End Interface

Public Class NameFilter
    Implements IFilter
    ''' <summary>
    ''' Holds one clsFilterItem per distinct name, in the same order as colNameList. It is public so
    ''' the filter dialog can be handed this list itself.
    ''' </summary>
    Public colNameFilterItems As New ArrayList()
    Private colNameList As New ArrayList()
    Private WithEvents m_nameProvider As INameProvider
    Private m_filterResult As IFilter.FilterResult
    Private m_backColor As Color = Color.White
    Private m_enabled As Boolean
    Private m_allLevels As Boolean
    Private WithEvents m_control As NameFilterControl
    Public Event Delete(filter As IFilter) Implements IFilter.Delete
    Private Sub OnDelete()
        RaiseEvent Delete(Me)
    End Sub
    Public ReadOnly Property IsSelected As Boolean Implements IFilter.IsSelected
        Get
            Return m_control.CommonFilterControl1.chkSelected.Checked
        End Get
    End Property

    ''' <summary>
    ''' The control receives Me and raises Delete, which OnDelete turns into this filter's Delete
    ''' event.
    ''' </summary>
    Public Sub New(nameProvider As INameProvider)
        MyBase.New()
        Me.m_control = New NameFilterControl(Me)
        Me.m_nameProvider = nameProvider
        AddHandler m_control.Delete, AddressOf OnDelete
    End Sub
    ''' <summary>
    ''' The first time a name arrives, a clsFilterItem is created with False and its name is
    ''' appended to both lists at the same index. A repeated name only increases the counter on the
    ''' item already stored.
    ''' </summary>
    Public Sub UpdateName(name As String) Handles m_nameProvider.updateName
        Dim index As Integer = colNameList.IndexOf(name)
        If index = -1 Then
            Dim filterItem = New clsFilterItem(name, False)
            colNameFilterItems.Add(filterItem)
            colNameList.Add(name)
        Else
            CType(colNameFilterItems.Item(index), clsFilterItem).increaseCounter()
        End If
    End Sub
    Public Sub Update(filterResult As IFilter.FilterResult, backColor As Color, isEnabled As Boolean, allLevels As Boolean)
        m_filterResult = filterResult
        m_backColor = backColor
        m_enabled = isEnabled
        m_allLevels = allLevels
    End Sub
    ''' <summary>
    ''' A name that never came through UpdateName is not in colNameList, so it is treated as
    ''' disabled.
    ''' </summary>
    Private Function nameIsEnabled(name As String) As Boolean
        Dim index As Integer = colNameList.IndexOf(name)
        If index >= 0 Then
            nameIsEnabled = CType(colNameFilterItems.Item(index), clsFilterItem)._enabled
        Else
            nameIsEnabled = False
        End If
    End Function
    Public Function Match(le As clsLogEntry) As Boolean
        If nameIsEnabled(le.name) Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function Evaluate(le As clsLogEntry) As IFilter.FilterResult Implements IFilter.Evaluate
        ' m_enabled is False until Update runs, so a new filter is indifferent to every entry.
        If Me.m_enabled = False Then
            Evaluate = IFilter.FilterResult.INDIFFERENT
        ElseIf Me.Match(le) Then
            le.backColor = m_backColor
            ' The back color is already set at this point. So when all levels is off, an entry
            ' whose level compares above LOG_LEVEL_DEBUG keeps the color but still returns
            ' INDIFFERENT.
            If m_allLevels = False And le.loglevel > clsLogEntry.eLogLevel.LOG_LEVEL_DEBUG Then
                Return IFilter.FilterResult.INDIFFERENT
            End If
            Return m_filterResult
        Else
            Return IFilter.FilterResult.INDIFFERENT
        End If
    End Function

    Public Function getControl() As System.Windows.Forms.Control Implements IFilter.getControl
        Return m_control
    End Function
End Class
