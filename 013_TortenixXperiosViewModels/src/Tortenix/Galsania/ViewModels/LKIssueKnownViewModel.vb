' Wraps an issue record held in the base class's LKBaseModel for display. For each field it
' exposes the raw value, a caption (_Label), a visibility flag (_Visible) and, for status and
' dates, display text (_Formatted). Value getters return fixed placeholders in design mode or when
' no model is set, so bindings never see a missing model. Captions, visibility and formatting
' first ask the base class's user hooks and use built-in rules only when those give nothing.
' EnsureItemLoadedAsync fills an empty view model from the server; every other property is
' computed from the model on each read.
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Galsania.DataProxy
Imports Tortenix.Galsania.Core
Imports Tortenix.Galsania.Models

Namespace Global.Tortenix.Xperios.ViewModels

Public Class LKIssueKnownViewModel
  Inherits LKBaseViewModel
  Implements ILKIssueKnownViewModel

  Public Sub New()
  End Sub

  ''' <summary>
  ''' The getter converts the base-class LKBaseModel to LKIssueKnownModel, so LKBaseModel must hold
  ''' this type or Nothing. The setter stores into the base field and raises the change under this
  ''' property's name.
  ''' </summary>
  Public Property LKIssueKnownModel As LKIssueKnownModel Implements ILKIssueKnownViewModel.LKIssueKnownModel
    Get
      Return LKBaseModel
    End Get
    Set(ByVal value As LKIssueKnownModel)
      LKBaseModel = value
      RaisePropertyChanged("LKIssueKnownModel")
    End Set
  End Property

  Public Overrides ReadOnly Property ID As System.Guid
    Get
      ' With no model, or in the designer, a fixed placeholder Guid is returned instead of reading
      ' through a null model.
      If Bootstrapper.IsDesignMode OrElse LKIssueKnownModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return LKIssueKnownModel.ID
    End Get
  End Property

  '--- Model Functions
  Public ReadOnly Property IssueKnown_Label As String
    Get
      ' Label_Temp is passed to UserGetLabelDsc and is used as the caption when that call returns
      ' True. Otherwise GalsaniaLanguage is asked with the field key and an English fallback text.
      ' Every _Label property below repeats this order.
      Dim Label_Temp As String = ""
      If Not UserGetLabelDsc("IssueKnown", Label_Temp) Then Label_Temp = GalsaniaLanguage.GetLanguageString("IssueKnown", "Issue Known")
      Return Label_Temp
    End Get
  End Property

  Public ReadOnly Property IssueKnown_Visible As Boolean
    Get
      ' The user hook decides first: Hide gives False, Show gives True, and any value outside the
      ' three handled cases gives False. For IssueKnown, Notspecified means visible even without
      ' data.
      Select Case UserCodeCheckVisibility("IssueKnown")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property IssueDsc As String Implements ILKIssueKnownViewModel.IssueDsc
    Get
      ' The designer gets a bracketed sample text so the field has something to lay out.
      If Bootstrapper.IsDesignMode OrElse LKIssueKnownModel Is Nothing Then Return "(IssueDsc Value)"
      Return LKIssueKnownModel.IssueDsc
    End Get
  End Property

  Public ReadOnly Property IssueDsc_Label As String
    Get
      Dim Label_Temp As String = ""
      If Not UserGetLabelDsc("IssueDsc", Label_Temp) Then Label_Temp = GalsaniaLanguage.GetLanguageString("IssueDsc", "Issue")
      Return Label_Temp
    End Get
  End Property

  Public ReadOnly Property IssueDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("IssueDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' In VB a string = "" test is also True for Nothing. When no rule is set, a missing
          ' description and an empty one are both hidden.
          If IssueDsc = "" Then Return False Else Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property IssueFullDsc As String Implements ILKIssueKnownViewModel.IssueFullDsc
    Get
      If Bootstrapper.IsDesignMode OrElse LKIssueKnownModel Is Nothing Then Return "(IssueFullDsc Value)"
      Return LKIssueKnownModel.IssueFullDsc
    End Get
  End Property

  Public ReadOnly Property IssueFullDsc_Label As String
    Get
      Dim Label_Temp As String = ""
      If Not UserGetLabelDsc("IssueFullDsc", Label_Temp) Then Label_Temp = GalsaniaLanguage.GetLanguageString("IssueFullDsc", "Issue Full")
      Return Label_Temp
    End Get
  End Property

  Public ReadOnly Property IssueFullDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("IssueFullDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If IssueFullDsc = "" Then Return False Else Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Status As String Implements ILKIssueKnownViewModel.Status
    Get
      ' The design-time status "I" makes Status_Formatted show "Investigating" and
      ' StatusFillColour pick BackgroundContrast2 in the designer.
      If Bootstrapper.IsDesignMode OrElse LKIssueKnownModel Is Nothing Then Return "I"
      Return LKIssueKnownModel.Status
    End Get
  End Property

  Public ReadOnly Property Status_Formatted As String
    Get
      Dim ValueFormatted As String = ""
      ' A formatted value supplied by UserGetFormattedValue replaces the built-in caption mapping
      ' completely.
      If UserGetFormattedValue("Status", ValueFormatted) Then Return ValueFormatted
      ' A model whose Status is Nothing shows as empty rather than reaching the Select Case.
      If Status Is Nothing Then
        Return ""
      Else
        ' Only the codes I, O and R have captions, and these are fixed strings that do not go
        ' through GalsaniaLanguage; any other code shows as "".
        Select Case Status
          Case "I"
            Return "Investigating"
          Case "O"
            Return "Open"
          Case "R"
            Return "Resolved"
          Case Else
            Return ""
        End Select
      End If
    End Get
  End Property

  Public ReadOnly Property Status_Label As String
    Get
      Dim Label_Temp As String = ""
      If Not UserGetLabelDsc("Status", Label_Temp) Then Label_Temp = GalsaniaLanguage.GetLanguageString("Status", "Status")
      Return Label_Temp
    End Get
  End Property

  Public ReadOnly Property Status_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Status")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Status is hidden by default when it is Nothing or "", for example a model with no
          ' status code set.
          If Status = "" Then Return False Else Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Status_Investigating_Visible As Boolean
    Get
      ' These three flags control the controls for individual status options, not the current
      ' status. They ignore the Status value, and Notspecified shows each option.
      Select Case UserCodeCheckVisibility("Status_Investigating")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Status_Open_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Status_Open")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Status_Resolved_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Status_Resolved")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property DateCreated As Date Implements ILKIssueKnownViewModel.DateCreated
    Get
      ' The placeholder is a string literal that VB converts to Date at run time, parsing it with
      ' the current culture.
      If Bootstrapper.IsDesignMode OrElse LKIssueKnownModel Is Nothing Then Return "01-Jan-2000"
      Return LKIssueKnownModel.DateCreated
    End Get
  End Property

  Public ReadOnly Property DateCreated_Formatted As String
    Get
      Dim ValueFormatted As String = ""
      If UserGetFormattedValue("DateCreated", ValueFormatted) Then Return ValueFormatted
      ' The date is shown as a two-digit day, a culture-specific abbreviated month name and a
      ' two-digit year. CurrentUICulture is used, so the month abbreviation follows the UI
      ' language rather than the formatting culture.
      Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateCreated)
    End Get
  End Property

  Public ReadOnly Property DateCreated_Label As String
    Get
      Dim Label_Temp As String = ""
      If Not UserGetLabelDsc("DateCreated", Label_Temp) Then Label_Temp = GalsaniaLanguage.GetLanguageString("DateCreated", "Date Created")
      Return Label_Temp
    End Get
  End Property

  Public ReadOnly Property DateCreated_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DateCreated")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' For a Date, Nothing is its default value, DateTime.MinValue. Only a model whose
          ' DateCreated was never set is hidden when no rule applies.
          If DateCreated = Nothing Then Return False Else Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property DateExpected As Date? Implements ILKIssueKnownViewModel.DateExpected
    Get
      ' The nullable date gets the same design-time placeholder as DateCreated, so in the designer
      ' it is never Nothing.
      If Bootstrapper.IsDesignMode OrElse LKIssueKnownModel Is Nothing Then Return "01-Jan-2000"
      ' A model date is returned only when it has a value; falling through to Return Nothing
      ' yields a null Date? meaning no date.
      If LKIssueKnownModel IsNot Nothing Then If LKIssueKnownModel.DateExpected IsNot Nothing Then Return LKIssueKnownModel.DateExpected
      Return Nothing
    End Get
  End Property

  Public ReadOnly Property DateExpected_Formatted As String
    Get
      Dim ValueFormatted As String = ""
      If UserGetFormattedValue("DateExpected", ValueFormatted) Then Return ValueFormatted
      ' A null DateExpected is never passed to String.Format; that branch returns ValueFormatted
      ' instead.
      If DateExpected IsNot Nothing Then
        Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateExpected)
      Else
        ' ValueFormatted starts as "" and is returned as is, so no date shows as an empty string
        ' unless UserGetFormattedValue left text in it.
        Return ValueFormatted
      End If
    End Get
  End Property

  Public ReadOnly Property DateExpected_Label As String
    Get
      Dim Label_Temp As String = ""
      If Not UserGetLabelDsc("DateExpected", Label_Temp) Then Label_Temp = GalsaniaLanguage.GetLanguageString("DateExpected", "Date Expected")
      Return Label_Temp
    End Get
  End Property

  Public ReadOnly Property DateExpected_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DateExpected")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Without a user rule, a null DateExpected hides the field, so rows without an expected
          ' date show nothing there.
          If DateExpected Is Nothing Then Return False Else Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property DateResolved As Date? Implements ILKIssueKnownViewModel.DateResolved
    Get
      If Bootstrapper.IsDesignMode OrElse LKIssueKnownModel Is Nothing Then Return "01-Jan-2000"
      ' DateResolved follows the same placeholder and null rules as DateExpected.
      If LKIssueKnownModel IsNot Nothing Then If LKIssueKnownModel.DateResolved IsNot Nothing Then Return LKIssueKnownModel.DateResolved
      Return Nothing
    End Get
  End Property

  Public ReadOnly Property DateResolved_Formatted As String
    Get
      Dim ValueFormatted As String = ""
      If UserGetFormattedValue("DateResolved", ValueFormatted) Then Return ValueFormatted
      ' Formatting uses the same dd-MMM-yy pattern and UI culture as the other dates, and a null
      ' DateResolved goes to the empty-text branch.
      If DateResolved IsNot Nothing Then
        Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateResolved)
      Else
        Return ValueFormatted
      End If
    End Get
  End Property

  Public ReadOnly Property DateResolved_Label As String
    Get
      Dim Label_Temp As String = ""
      If Not UserGetLabelDsc("DateResolved", Label_Temp) Then Label_Temp = GalsaniaLanguage.GetLanguageString("DateResolved", "Date Resolved")
      Return Label_Temp
    End Get
  End Property

  Public ReadOnly Property DateResolved_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DateResolved")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If DateResolved Is Nothing Then Return False Else Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property DateRead As Date? Implements ILKIssueKnownViewModel.DateRead
    Get
      If Bootstrapper.IsDesignMode OrElse LKIssueKnownModel Is Nothing Then Return "01-Jan-2000"
      ' DateRead follows the same placeholder and null rules as DateExpected.
      If LKIssueKnownModel IsNot Nothing Then If LKIssueKnownModel.DateRead IsNot Nothing Then Return LKIssueKnownModel.DateRead
      Return Nothing
    End Get
  End Property

  Public ReadOnly Property DateRead_Formatted As String
    Get
      Dim ValueFormatted As String = ""
      ' The user formatter is tried first here as well. DateRead_Visible uses the same null test
      ' to hide the field by default.
      If UserGetFormattedValue("DateRead", ValueFormatted) Then Return ValueFormatted
      If DateRead IsNot Nothing Then
        Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateRead)
      Else
        Return ValueFormatted
      End If
    End Get
  End Property

  Public ReadOnly Property DateRead_Label As String
    Get
      Dim Label_Temp As String = ""
      If Not UserGetLabelDsc("DateRead", Label_Temp) Then Label_Temp = GalsaniaLanguage.GetLanguageString("DateRead", "Date Read")
      Return Label_Temp
    End Get
  End Property

  Public ReadOnly Property DateRead_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DateRead")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If DateRead Is Nothing Then Return False Else Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property Archive As Boolean
    Get
      ' Archive overrides the base property. Without a model it reports not archived.
      If Bootstrapper.IsDesignMode OrElse LKIssueKnownModel Is Nothing Then Return False
      Return LKIssueKnownModel.Archive
    End Get
  End Property

  Public ReadOnly Property Archive_Label As String
    Get
      Dim Label_Temp As String = ""
      If Not UserGetLabelDsc("Archive", Label_Temp) Then Label_Temp = GalsaniaLanguage.GetLanguageString("Archive", "Archive")
      Return Label_Temp
    End Get
  End Property

  Public ReadOnly Property Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Archive is a Boolean with no empty state, so Notspecified always shows it whether the
          ' value is True or False.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property DisplayName As String
    Get
      ' A name from the base class's GetDisplayName wins. If it is Nothing or "", the issue
      ' description is used, which in design mode is the bracketed placeholder.
      Dim Temp As String = GetDisplayName()
      If Temp = "" Then Temp = IssueDsc
      Return Temp
    End Get
  End Property

  Public ReadOnly Property StatusFillColour As TortenixCoreEnums.StandardColoursEnum
    Get
      Select Case Status
        Case "O"
          Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast3
        Case "I"
          Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast2
        Case "R"
          Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast1
        Case Else
          Return TortenixCoreEnums.StandardColoursEnum.BackgroundSTD
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The server is called only when no model is set. If a model is already present, the ID argument
  ''' is ignored and a new ServerReplyContext is returned at once. On a failed lookup the reply is
  ''' converted and returned, and the model stays Nothing.
  ''' </summary>
  Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
    If LKIssueKnownModel Is Nothing Then
      ' A new IssueKnownProxy is created for each lookup.
      Dim Reply = Await New IssueKnownProxy().IssueKnownLookupItemAsync(ID)
      If Not Reply.Success Then Return Reply.ToServerReplyContext
      ' The model is assigned through the LKIssueKnownModel property, not the base field, so the
      ' change notification in its setter is raised.
      LKIssueKnownModel = Reply.Model
    End If
    Return New ServerReplyContext
  End Function

End Class

End Namespace
