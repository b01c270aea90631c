' Plain data holders for a data import: DataImportField describes one importable field and the
' table column it targets, and the result classes carry counts, messages and validation errors.
' Both validation results map an integer key to a DataImportField, and their Valid flag starts as
' True. Beyond constructors that copy arguments into members, they hold no logic.
Imports Tortenix.DataObject

Public Class DataImportField
  Public ImportType As Byte
  Public TableName As String
  Public TableColName As String
  Public FieldName As String
  Public DataType As Type
  Public Required As Boolean
	Public ConditionallyRequired As Boolean
	Public DefaultValue As Object
  Public LookupRequired As Boolean
  Public MustExist As Boolean
  Public TextLength As Integer

	''' <summary>
	''' Copies the arguments into the matching public fields; the optional flags default to False,
	''' TextLength to 0 and the default value to Nothing, so callers pass only the rules that apply.
	''' </summary>
	Public Sub New(ByVal ImportType As Byte, ByVal TableName As String, ByVal TableColName As String, FieldName As String, DataType As Type, Optional LookupRequired As Boolean = False, Optional defaultValue As Object = Nothing, Optional IdColumn As Boolean = False, Optional TextLength As Integer = 0, Optional ConditionallyRequired As Boolean = False, Optional Required As Boolean = False, Optional MustExist As Boolean = False)
		Me.ImportType = ImportType
		Me.TableName = TableName
		Me.TableColName = TableColName
		Me.FieldName = FieldName
		Me.DataType = DataType
		Me.DefaultValue = defaultValue
    Me.LookupRequired = LookupRequired
		Me.Required = Required
		Me.ConditionallyRequired = ConditionallyRequired
		Me.MustExist = MustExist
    Me.TextLength = TextLength
	End Sub
End Class

Public Class DataImportResult
  Public Property RecordsImported As Integer
  Public Property RecordsUpdated As Integer
  Public Property Information As New List(Of String)
End Class

Public Class DataImportValidationResult
  ''' <summary>
  ''' Starts True, so a result with no failures recorded reads as valid.
  ''' </summary>
  Public Property Valid() As Boolean = True
  Public Property ValidHeaders As New Dictionary(Of Integer, DataImportField)
  Public Property InvalidData As New List(Of String)
End Class

Public Class GroupMemberDataImportValidationResult
  Public Property Valid() As Boolean = True
  Public Property ValidHeaders As New Dictionary(Of Integer, DataImportField)
  ''' <summary>
  ''' Unlike DataImportValidationResult, each error here keeps its row number beside the message.
  ''' </summary>
  Public Property InvalidData As New List(Of InvalidData)
End Class

Public Class InvalidData

  Shadows Property RowNo As Integer
  Shadows Property ErrorMsg As String

  Sub New()

  End Sub

  Sub New(Row As Integer, ErrorMessage As String)
    Me.RowNo = Row
    Me.ErrorMsg = ErrorMessage
  End Sub
End Class
