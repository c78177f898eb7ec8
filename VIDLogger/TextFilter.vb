' Matches log entry text against either a plain substring or a regular expression, both set
' through Update by TextFilterControl. Update and Match share the stored text, regex flag and
' compiled Regex. On a match, Evaluate paints the entry's back color and returns the configured
' result. A disabled filter, an empty pattern or a non-matching entry yields INDIFFERENT.
Imports System.Text.RegularExpressions
Imports System.Drawing

Public Class TextFilter
    Implements IFilter
    Private m_filterInText As String = Nothing
    Private m_isFilterInRegExp As Boolean
    Private m_filterInRegExp As Regex = Nothing
    Private m_filterResult As IFilter.FilterResult
    Private m_backColor As Color = Color.White
    Private m_enabled As Boolean
    Private WithEvents m_control As TextFilterControl
    Public Event Delete(filter As IFilter) Implements IFilter.Delete
    Private Sub OnDelete()
        RaiseEvent Delete(Me)
    End Sub
    Public ReadOnly Property IsSelected As Boolean Implements IFilter.IsSelected
        Get
            Return m_control.CommonFilterControl1.chkSelected.Checked
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        Me.m_control = New TextFilterControl(Me)
        AddHandler m_control.Delete, AddressOf OnDelete
    End Sub
    ''' <summary>
    ''' The Regex is built before the other fields are stored. An invalid pattern, such as one
    ''' still being typed, leaves the filter as it was.
    ''' </summary>
    Public Sub Update(filterText As String, isRegExp As Boolean, filterResult As IFilter.FilterResult, backColor As System.Drawing.Color, isEnabled As Boolean)
        ' Empty text clears the Regex. Non-empty plain text leaves any earlier Regex in place, but
        ' Match ignores it because the regex flag is stored as False.
        If filterText <> "" Then
            If isRegExp Then
                Try
                    m_filterInRegExp = New Regex(filterText)
                Catch ex As ArgumentException
                    Return
                End Try
            End If
        Else
            m_filterInRegExp = Nothing
        End If
        m_filterInText = filterText
        m_isFilterInRegExp = isRegExp
        m_filterResult = filterResult
        m_backColor = backColor
        m_enabled = isEnabled
    End Sub
    Private Function Match(le As clsLogEntry) As Boolean
        ' In VB, comparing with "" also treats Nothing as empty, so a filter that was never
        ' updated matches nothing.
        If m_filterInText = "" Then
            Return False
        Else
            ' Both tests are unanchored and case-sensitive. For example, "err" matches "timeout
            ' error", but "Err" does not.
            If m_isFilterInRegExp Then
                If m_filterInRegExp.IsMatch(le.str) Then
                    Return True
                End If
            Else
                If le.str.Contains(m_filterInText) Then
                    Return True
                End If
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Unlike NameFilter, there is no log-level check here.
    ''' </summary>
    Public Function Evaluate(le As clsLogEntry) As IFilter.FilterResult Implements IFilter.Evaluate
        If Me.m_enabled = False Then
            Evaluate = IFilter.FilterResult.INDIFFERENT
        ElseIf Me.Match(le) Then
            le.backColor = m_backColor
            Return m_filterResult
        Else
            Return IFilter.FilterResult.INDIFFERENT
        End If
    End Function
    Public Function getControl() As System.Windows.Forms.Control Implements IFilter.getControl
        Return m_control
    End Function
End Class
