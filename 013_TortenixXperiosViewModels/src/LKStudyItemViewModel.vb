' Wraps one study-item lookup record for display, reading every data property from the model kept
' in the base class's LKBaseModel. In design mode, or when no model is set, each value getter
' returns a fixed placeholder instead. Each field has companion label and visibility properties,
' and some have formatted ones. These first ask the user-code hooks (UserGetLabelDsc,
' UserCodeCheckVisibility, UserGetFormattedValue) and fall back to language strings, currency
' formatting or built-in rules. EnsureItemLoadedAsync fills the model through StudyItemProxy when
' none is held yet.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports VelneNor.Client
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Models
Imports SkiaSharp


Public Class LKStudyItemViewModel
  Inherits LKBaseViewModel
  Implements ILKStudyItemViewModel

#Region "LK viewmodel methods"

#End Region

#Region "LK Properties"

  ''' <summary>
  ''' The record lives in the base class's LKBaseModel, so base members and this property share one
  ''' instance; the setter itself raises a change notice under the name LKStudyItemModel.
  ''' </summary>
  Public Property LKStudyItemModel As LKStudyItemModel Implements ILKStudyItemViewModel.LKStudyItemModel
    Get
      Return LKBaseModel
    End Get
    Set(ByVal value As LKStudyItemModel)
      LKBaseModel = value
      RaisePropertyChanged("LKStudyItemModel")
    End Set
  End Property

  Public Overrides ReadOnly Property ID As Guid
    Get
      ' Guid.Empty is returned in design mode or without a model, so ID comparisons such as the
      ' collection's RefreshModifiedItem get an empty Guid rather than a null-reference failure.
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If LKStudyItemModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return LKStudyItemModel.ID
    End Get
  End Property

  ''' <summary>
  ''' Prop Label for StudyItem
  ''' </summary>
  ''' <returns></returns>
  Public ReadOnly Property StudyItem_Label() As String
    Get
      Dim s As String = ""
      ' UserGetLabelDsc fills s by reference and returns True when user code supplies a label;
      ' otherwise the language table is looked up by field key, with the English text as the
      ' fallback.
      If Not UserGetLabelDsc("StudyItem", s) Then s = XperiosLanguage.GetLanguageString("StudyItem", "Study Item")
      Return s
    End Get
  End Property


  ''' <summary>
  ''' Prop Visibility for StudyItem
  ''' </summary>
  ''' <returns></returns>
  Public ReadOnly Property StudyItem_Visible() As Boolean
    Get
      ' Visibility rule used by every *_Visible property: Hide gives False, Show gives True, and
      ' any value outside the three known ones hides; only the Notspecified case differs between
      ' fields.
      Select Case UserCodeCheckVisibility("StudyItem")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Study items are shown by default when user code gives no instruction.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  Public ReadOnly Property StudyItemDsc As String Implements ILKStudyItemViewModel.StudyItemDsc
    Get
      If Bootstrapper.IsDesignMode Then Return "(StudyItemDsc Value)"
      If LKStudyItemModel Is Nothing Then Return "(StudyItemDsc Value)"
      Return LKStudyItemModel.StudyItemDsc
    End Get
  End Property

  ''' <summary>
  ''' Prop Label for StudyItemDsc
  ''' </summary>
  ''' <returns></returns>
  Public ReadOnly Property StudyItemDsc_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("StudyItemDsc", s) Then s = XperiosLanguage.GetLanguageString("StudyItemDsc", "Study Item")
      Return s
    End Get
  End Property


  ''' <summary>
  ''' Prop Visibility for StudyItemDsc
  ''' </summary>
  ''' <returns></returns>
  Public ReadOnly Property StudyItemDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("StudyItemDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' With no instruction, an empty description hides the field; VB's = "" comparison is
          ' also True for Nothing, so a null description hides it too.
          If StudyItemDsc = "" Then Return False Else Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  Public ReadOnly Property Study As Guid Implements ILKStudyItemViewModel.Study
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If LKStudyItemModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return LKStudyItemModel.Study
    End Get
  End Property

  ''' <summary>
  ''' Prop Label for Study
  ''' </summary>
  ''' <returns></returns>
  Public ReadOnly Property Study_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("Study", s) Then s = XperiosLanguage.GetLanguageString("Study", "Study")
      Return s
    End Get
  End Property


  ''' <summary>
  ''' Prop Visibility for Study
  ''' </summary>
  ''' <returns></returns>
  Public ReadOnly Property Study_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Study")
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


  Public ReadOnly Property Cost As Decimal Implements ILKStudyItemViewModel.Cost
    Get
      ' With no model Cost reads 1, so Cost_Visible is True under Notspecified and Cost_Formatted
      ' shows a currency amount of 1.
      If Bootstrapper.IsDesignMode Then Return 1
      If LKStudyItemModel Is Nothing Then Return 1
      Return LKStudyItemModel.Cost
    End Get
  End Property


  Public ReadOnly Property Cost_Formatted() As String
    Get
      Dim retval = ""
      ' The "c" format uses the current culture's currency symbol and decimals; user code can
      ' replace the text entirely by returning True from UserGetFormattedValue.
      If Not UserGetFormattedValue("Cost", retval) Then retval = String.Format("{0:c}", Cost)
      Return retval
    End Get
  End Property


  ''' <summary>
  ''' Prop Label for Cost
  ''' </summary>
  ''' <returns></returns>
  Public ReadOnly Property Cost_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("Cost", s) Then s = XperiosLanguage.GetLanguageString("Cost", "Cost")
      Return s
    End Get
  End Property


  ''' <summary>
  ''' Prop Visibility for Cost
  ''' </summary>
  ''' <returns></returns>
  Public ReadOnly Property Cost_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Cost")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Without an instruction, a cost of exactly 0 hides the field; any nonzero amount,
          ' including negative ones, shows it.
          If Cost = 0 Then Return False Else Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  Public ReadOnly Property StudyItemType As String Implements ILKStudyItemViewModel.StudyItemType
    Get
      ' The placeholder "C" makes StudyItemType_Formatted read "Core Subject" when no model is
      ' loaded.
      If Bootstrapper.IsDesignMode Then Return "C"
      If LKStudyItemModel Is Nothing Then Return "C"
      Return LKStudyItemModel.StudyItemType
    End Get
  End Property


  Public ReadOnly Property StudyItemType_Formatted() As String
    Get
      Dim retval = ""
      If Not UserGetFormattedValue("StudyItemType", retval) Then
        ' Single-letter codes map to display text: "C" gives "Core Subject" and "E" gives
        ' "Elective". Case Nothing also matches "" under VB string comparison, and any other code
        ' gives an empty string.
        Select Case StudyItemType
          Case Nothing
            retval = ""
          Case "C"
          retval = "Core Subject"
        Case "E"
          retval = "Elective"
        Case Else
          retval = ""
      End Select
      End If

      Return retval
    End Get
  End Property


  ''' <summary>
  ''' Prop Label for StudyItemType
  ''' </summary>
  ''' <returns></returns>
  Public ReadOnly Property StudyItemType_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("StudyItemType", s) Then s = XperiosLanguage.GetLanguageString("StudyItemType", "Study Item Type")
      Return s
    End Get
  End Property


  ''' <summary>
  ''' Prop Visibility for StudyItemType
  ''' </summary>
  ''' <returns></returns>
  Public ReadOnly Property StudyItemType_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("StudyItemType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' An empty or null type code hides the field when user code gives no instruction.
          If StudyItemType = "" Then Return False Else Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Prop Visibility for StudyItemType_Core
  ''' </summary>
  ''' <returns></returns>
  Public ReadOnly Property StudyItemType_Core_Visible() As Boolean
    Get
      ' Visibility of the individual type choices is checked under its own key per choice
      ' (StudyItemType_Core, StudyItemType_Elective), so user code can hide one option while
      ' keeping the field.
      Select Case UserCodeCheckVisibility("StudyItemType_Core")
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


  ''' <summary>
  ''' Prop Visibility for StudyItemType_Elective
  ''' </summary>
  ''' <returns></returns>
  Public ReadOnly Property StudyItemType_Elective_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("StudyItemType_Elective")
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


  ''' <summary>
  ''' LedgerCode follows the same placeholder rule as ID, returning Guid.Empty without a model.
  ''' </summary>
  Public ReadOnly Property LedgerCode As Guid Implements ILKStudyItemViewModel.LedgerCode
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If LKStudyItemModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return LKStudyItemModel.LedgerCode
    End Get
  End Property

  ''' <summary>
  ''' Prop Label for LedgerCode
  ''' </summary>
  ''' <returns></returns>
  Public ReadOnly Property LedgerCode_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("LedgerCode", s) Then s = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
      Return s
    End Get
  End Property


  ''' <summary>
  ''' Prop Visibility for LedgerCode
  ''' </summary>
  ''' <returns></returns>
  Public ReadOnly Property LedgerCode_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("LedgerCode")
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

#End Region

#Region "LK Queries"


#End Region

#Region "Public Properties"

  Public Overrides ReadOnly Property DisplayName As String
    Get
      ' The base GetDisplayName result wins when non-empty; an empty or null result falls back to
      ' the description, which is "(StudyItemDsc Value)" when no model is set.
      Dim retval = GetDisplayName()
      If retval = "" Then retval = StudyItemDsc
      Return retval
    End Get
  End Property

#End Region

#Region "LK Dal"
  ''' <summary>
  ''' Returns an empty ServerReplyContext at once when any model is already held. The ID argument,
  ''' which shadows the ID property, is not compared to it, so a loaded record is never replaced
  ''' here.
  ''' </summary>
  Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
    If LKStudyItemModel IsNot Nothing Then Return New ServerReplyContext()

    Dim Result = Await New StudyItemProxy().StudyItemLookupItemAsync(ID)
    ' On a failed lookup the proxy's reply is converted and returned, and the model stays Nothing.
    If Not Result.Success Then Return Result.ToServerReplyContext

    ' Assigning through the property rather than LKBaseModel raises the LKStudyItemModel change
    ' notice.
    Me.LKStudyItemModel = Result.Model
    Return New ServerReplyContext()
  End Function

#End Region


End Class
