' Scans the SQL text of the assigned LKQueryViewModel with the SQL Server parser's Scanner and
' turns each DECLARE statement that carries a comment into a SQLVariable with a name, data type,
' default and display label. Setting LKQueryViewModel triggers ParseSQL, which walks the tokens
' with three flags as a small state machine. ParseSQL hands each variable whose comment has ended
' to DecodeDeclaredVariable, which derives its Label. Because ParseSQL runs only from that setter,
' VariableList stays Nothing until LKQueryViewModel has been assigned.
Imports Microsoft.SqlServer.Management.SqlParser.Parser

Public Class QueryInsightViewModel
  Inherits ReportBaseViewModel

  ''' <summary>
  ''' Holds one scanned token with its offsets and flags; ParseSQL reads only its Sql text.
  ''' </summary>
  Public Class TokenInfo
    Friend Property TokenStart As Int32
    Friend Property TokenEnd As Int32
    Friend Property IsPairMatch As Boolean
    Friend Property IsExecAutoParamHelp As Boolean
    Friend Property Sql As String
    Friend Property Token As Tokens
  End Class

  Public Class SQLVariable
    Friend Property Name As String
    Friend Property DataType As String
    Friend Property DefaultValue As Object
    Friend Property Label As String
    Friend Property Comment As String
  End Class

  ''' <summary>
  ''' ParseSQL replaces this with a new list on every run, so it reflects only the latest QuerySQL.
  ''' </summary>
  Private VariableList As List(Of SQLVariable)

  Private m_LKQueryViewModel As LKQueryViewModel

  Property LKQueryViewModel As LKQueryViewModel
    Get
      Return m_LKQueryViewModel
    End Get
    Set(value As LKQueryViewModel)
      ' The reparse happens only when ChangePropertyValue returns True, so assigning the same view
      ' model again does not rebuild VariableList.
      If ChangePropertyValue(m_LKQueryViewModel, value) Then
        RaisePropertyChanged(NameOf(LKQueryViewModel))
        ParseSQL()
      End If
    End Set
  End Property

  Public ReadOnly Property Help_ToolTip As String
    Get
      Return XperiosLanguage.GetLanguageString("Help_ToolTip", "Show Help for this Window")
    End Get
  End Property

  Public ReadOnly Property DisplayReport_ToolTip As String
    Get
      Return XperiosLanguage.GetLanguageString("DisplayReport_ToolTip", "Display Report")
    End Get
  End Property

  Public Property AddInfoVisible As Boolean = False


  Public Sub New()

  End Sub


  Public Overrides Function DefineReports() As Boolean
    Return False
  End Function

  ''' <summary>
  ''' Rebuilds VariableList from the DECLARE statements in QuerySQL. A variable is added only once
  ''' a comment token completes it. A new DECLARE replaces any variable still waiting for its
  ''' comment.
  ''' </summary>
  Private Function ParseSQL() As Boolean
    Dim ParseOption As New ParseOptions
    Dim Scanner As New Scanner(ParseOption)
    Dim Index As Int32 = 0
    Dim TokenStart As Int32
    Dim TokenEnd As Int32
    Dim IsPairMatch As Boolean
    Dim IsExecAutoParamHelp As Boolean
    Dim Token As Tokens
    Dim TokenList As New List(Of TokenInfo)
    Dim CurrentVariable As SQLVariable = Nothing
    Dim SQLVariableDefaultActive As Boolean = False
    Dim SQLVariableDataTypeActive As Boolean = False
    Dim SQLVariableCommentActive As Boolean = False

    VariableList = New List(Of SQLVariable)

    ' GetNext reports offsets into this same string, so Substring on QuerySQL can cut each token's
    ' text directly.
    Scanner.SetSource(LKQueryViewModel.QuerySQL, 0)

    Try
      Do
        Token = CType(Scanner.GetNext(Index, TokenStart, TokenEnd, IsPairMatch, IsExecAutoParamHelp), Tokens)
        ' End of input is detected by a start offset at or past the text length, not by a token
        ' type.
        If TokenStart >= LKQueryViewModel.QuerySQL.Length Then
          Exit Do
        End If

        ' TokenEnd is inclusive, so a token spanning 5 to 9 gives a five-character Sql.
        Dim CT As New TokenInfo With {.TokenStart = TokenStart, .TokenEnd = TokenEnd, .IsPairMatch = IsPairMatch, .IsExecAutoParamHelp = IsExecAutoParamHelp, .Sql = LKQueryViewModel.QuerySQL.Substring(TokenStart, TokenEnd - TokenStart + 1), .Token = Token}
        Select Case Token.ToString
          ' Only the default and data-type flags are reset here; the comment flag is always False
          ' at this point because it is cleared in the same pass that sets it.
          Case "TOKEN_DECLARE"
            CurrentVariable = New SQLVariable
            SQLVariableDefaultActive = False
            SQLVariableDataTypeActive = False
        End Select

        ' Tokens before the first DECLARE, and after a variable has been stored, are ignored until
        ' the next DECLARE.
        If CurrentVariable IsNot Nothing Then
          Select Case Token.ToString
            Case "TOKEN_VARIABLE"
              CurrentVariable.Name = CT.Sql
            ' Before token 61, each identifier overwrites DataType and turns on data-type
            ' collection, so non-identifier tokens that follow are appended to it.
            Case "TOKEN_ID"
              If SQLVariableDefaultActive Then
                CurrentVariable.DefaultValue &= CT.Sql
              Else
                CurrentVariable.DataType = CT.Sql
                SQLVariableDataTypeActive = True
              End If
            ' This token has no named Tokens member, so ToString gives its number. It ends the
            ' data type and starts collecting the default.
            Case "61"
              SQLVariableDataTypeActive = False
              SQLVariableDefaultActive = True
            ' Substring(2) drops the leading "--", and the flag makes the variable complete in
            ' this same pass.
            Case "LEX_END_OF_LINE_COMMENT"
              SQLVariableDefaultActive = False
              CurrentVariable.Comment = CT.Sql.Substring(2)
              SQLVariableCommentActive = True
            Case "LEX_MULTILINE_COMMENT"
              SQLVariableDefaultActive = False
              If CT.Sql.StartsWith("/*") Then
                CurrentVariable.Comment = CT.Sql.Substring(2)
                If CurrentVariable.Comment.EndsWith("*/") Then
                  CurrentVariable.Comment = CurrentVariable.Comment.Substring(0, CurrentVariable.Comment.Length - 2)
                  SQLVariableCommentActive = True
                End If
              ElseIf CT.Sql.EndsWith("*/") Then
                CurrentVariable.Comment &= CT.Sql.Substring(0, CT.Sql.Length - 2)
                SQLVariableCommentActive = True
              Else
                CurrentVariable.Comment &= CT.Sql
              End If
            Case Else
              ' DefaultValue starts as Nothing, which concatenates as an empty string.
              If SQLVariableDefaultActive Then
                CurrentVariable.DefaultValue &= CT.Sql
              ElseIf SQLVariableDataTypeActive Then
                CurrentVariable.DataType &= CT.Sql
              End If
          End Select

        End If


        ' Labelling happens as soon as the comment ends, so a DECLARE without a comment is never
        ' added.
        If SQLVariableCommentActive Then
          ' Deduct Label
          If DecodeDeclaredVariable(CurrentVariable) Then
            VariableList.Add(CurrentVariable)
          Else
            ' Parsing stops at the first failure. Variables added before it stay in
            ' VariableList.
            Return False
          End If

          SQLVariableCommentActive = False
          CurrentVariable = Nothing
        End If
      Loop
    Catch ex As Exception
      DisplayErrorMessage("Parse SQL", "Can't decode SQL Variables", True)
      Return False
    End Try


    Return True
  End Function

  Private Function DecodeDeclaredVariable(SQLVariable As SQLVariable) As Boolean
    ' ToLower makes the keyword search case-insensitive.
    Dim StartPosition As Int32 = SQLVariable.Comment.ToLower.IndexOf("label=")
    Dim EndPosition As Int32 = 0

    If StartPosition >= 0 Then
      ' Skips "label=" plus one character, which is taken to be the opening quote. For the
      ' comment ' label="Customer"' the start is 1, EndPosition is 8 and the closing quote is at
      ' 16, which gives "Customer".
      EndPosition = StartPosition + 7
    Else
      ' Only a single space before "=" is matched; any other spacing leads to the name-based
      ' label.
      StartPosition = SQLVariable.Comment.ToLower.IndexOf("label =")
      If StartPosition >= 0 Then
        EndPosition = StartPosition + 8
      End If
    End If

    ' Without a label keyword, the label is the name minus its first character, so "@Customer"
    ' gives "Customer".
    If EndPosition = 0 Then
      SQLVariable.Label = SQLVariable.Name.Substring(1)
    Else
      ' The closing quote is the first double quote at or after the label start, so a label cannot
      ' itself contain a quote.
      Dim LabelEnd As Int32 = SQLVariable.Comment.ToLower.IndexOf(""""c, EndPosition)
      If LabelEnd < 0 Then
        DisplayErrorMessage("Decode SQL Variables", $"Missing end of Label definition for variable {SQLVariable.Name}", True)
        Return False
      End If

      SQLVariable.Label = SQLVariable.Comment.Substring(EndPosition, LabelEnd - EndPosition)
    End If

    Return True

  End Function


End Class
