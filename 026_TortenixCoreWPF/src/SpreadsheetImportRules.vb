Imports System.Reflection
Imports Infragistics.Documents.Excel

''' <summary>
''' The rules of an import model's Import attribute, as both programs' import sheets read them
''' (SpreadsheetImportViewModel of 030 for Xperios and of 050 for V5).
''' </summary>
Public Module SpreadsheetImportRules

    ''' <summary>
    ''' The named arguments of a property's Import attribute (of ImportAttributeType), by name. Only
    ''' the arguments written on a property count, so Unique is checked only where it is written.
    ''' </summary>
    Public Function ImportRules(Prop As PropertyInfo, ImportAttributeType As Type) As Dictionary(Of String, Object)
        Dim Rules As New Dictionary(Of String, Object)
        For Each a In Prop.CustomAttributes
            If a.AttributeType Is ImportAttributeType Then
                For Each n In a.NamedArguments
                    Rules(n.MemberName) = n.TypedValue.Value
                Next
            End If
        Next
        Return Rules
    End Function

    Public Function RuleValue(Rules As Dictionary(Of String, Object), Name As String, DefaultValue As Object) As Object
        Dim Value As Object = Nothing
        If Rules.TryGetValue(Name, Value) Then Return Value
        Return DefaultValue
    End Function

    ''' <summary>
    ''' True when no condition column is named, or when the row's cell in that column holds one of
    ''' the pipe-separated values (or, with a leading !, none of them).
    ''' </summary>
    Public Function ConditionHolds(row As WorksheetRow, ColProperties As Dictionary(Of String, SpeadsheetColumnMap), ConditionColumn As String, ConditionValues As String) As Boolean
        If ConditionColumn = "" Then Return True
        Dim ColMap As SpeadsheetColumnMap = Nothing
        If Not ColProperties.TryGetValue(ConditionColumn, ColMap) Then Return False
        Dim Value As Object = row.Cells(ColMap.ColNo).Value
        Dim Text As String = If(Value Is Nothing, "", CStr(Value).Trim)
        If ConditionValues.StartsWith("!") Then
            Return Not ConditionValues.Substring(1).Split("|"c).Contains(Text)
        End If
        Return ConditionValues.Split("|"c).Contains(Text)
    End Function

End Module
