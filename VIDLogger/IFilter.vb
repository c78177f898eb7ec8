' Common contract for filters: classify an entry, supply an editing control, and announce
' deletion.
Imports System.Windows.Forms

Public Interface IFilter
    Enum FilterResult
        INVALID = 0
        INCLUDE = 1
        EXCLUDE = 2
        ''' <summary>
        ''' Both filters here return this when disabled or not matching.
        ''' </summary>
        INDIFFERENT = 3
        FORCE_INCLUDE = 4
        FORCE_EXCLUDE = 5
    End Enum
    Function Evaluate(le As clsLogEntry) As FilterResult
    Function getControl() As Control
    Event Delete(filter As IFilter)
    ReadOnly Property IsSelected As Boolean

End Interface
