' Exposes a group record's fields to the user interface as bindable properties. Each value comes
' from the loaded GroupModel when there is one, otherwise from a lookup view model, and is a fixed
' value in design mode. Every value property has a setter that goes through ChangePropertyValue,
' raises a change notice only when that call reports a change, and then always calls
' PropertyModified. Its _Label, _Visible and _ToolTip companions first consult user-defined hooks
' and then fall back to built-in defaults. The long text fields are read lazily on first access,
' and the optional reference fields add an _IsChecked toggle that either clears the value or seeds
' it from the first available lookup entry.
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Data.SqlClient


Partial Public Class GroupViewModel
  Inherits Tortenix.Core.ViewModels.RecordCardBaseViewModel(Of GroupModel)


  'LK
#Region "Lookup Properties"


#Region "Privates"


  'LK Collections
  Private m_CurrentGroupSubjectViewModel As GroupSubjectViewModel

  'LK VMS
  Private m_Genre_GenreLK As LKGenreViewModel
  ''' <summary>
  ''' Lookup view-model fields, one per reference column of the group record, each typed to the
  ''' matching LK view model.
  ''' </summary>
  Private m_ActivityRate_ActivityRateLK As LKActivityRateViewModel
  Private m_VATCode_VATCodeLK As LKVATCodeViewModel
  Private m_TeacherID_TeacherLK As LKTeacherViewModel
  Private m_Department_DepartmentLK As LKDepartmentViewModel
  Private m_LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel
  Private m_CentreID_CentreLK As LKCentreViewModel
  Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel
  Private m_ActivitySection_ActivitySectionLK As LKActivitySectionViewModel
  Private m_ActivityLevel_ActivityLevelLK As LKActivityLevelViewModel

  ''' <summary>
  ''' The finance manager, raw media bytes with their content-type string, and the member collection
  ''' are held here alongside the lookup fields.
  ''' </summary>
  Private FinanceManager As FinanceManager
  Private m_MediaData As Byte()
  Private m_ContentType As String
  Private m_GroupMemberViewModelCollection As GroupMemberViewModelCollection
#End Region


#Region "Collections"

#End Region


#End Region


  ''' <summary>
  ''' The attribute ties this property to the GroupID column of tblGroup as metadata for whatever
  ''' reads VSEditor attributes.
  ''' </summary>
  <VSEditor("tblGroup", "GroupID")>
  Public Property GroupID As Guid
    Get
      ' In design mode a constant is returned, so the designer never touches ItemModel or the
      ' lookup.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.GroupID
        Else
          ' With no item loaded, the value is read from the lookup row under the key "ID", not
          ' "GroupID".
          If LKGroupViewModel IsNot Nothing Then
            Return LKGroupViewModel.GetValue(Of Guid)("ID")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(value As Guid)
      ' The old value is captured before the change so that PropertyModified receives the value as
      ' it was before the assignment.
      Dim OldValue As Guid = ItemModel.GroupID
      ' The change notice is raised only when ChangePropertyValue reports a change, but
      ' PropertyModified on the next line runs on every assignment.
      If ChangePropertyValue(ItemModel.GroupID, value, "GroupID") Then RaisePropertyChanged("GroupID")
      PropertyModified("GroupID", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property GroupID_Label As String
    Get
      Dim LabelDsc As String = ""
      ' UserGetLabelDsc fills LabelDsc by reference when a user label exists; otherwise the text
      ' store is asked for key "GroupID" with "Group ID" as its default.
      If Not UserGetLabelDsc("GroupID", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("GroupID", "Group ID")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property GroupID_Visible As Boolean
    Get
      ' Hide and Show from the user hook win outright, and any enum value not listed falls to Case
      ' Else and hides the field.
      Select Case UserCodeCheckVisibility("GroupID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' Under UseDefault the key is shown in every view mode, because both branches return
          ' True.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property GroupID_ToolTip As String
    Get
      ' A user-defined tooltip takes priority, and an empty result falls back to the generic
      ' "Enter GroupID" prompt.
      Dim ToolTip As String = UserDefinedToolTip("GroupID")
      If ToolTip = "" Then ToolTip = "Enter GroupID"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' MaxLength:=100 records a 100-character limit for GroupDsc in the attribute metadata.
  ''' </summary>
  <VSEditor("tblGroup", "GroupDsc", MaxLength:=100)>
  Public Property GroupDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(GroupDsc Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.GroupDsc
        Else
          If LKGroupViewModel IsNot Nothing Then
            Return LKGroupViewModel.GetValue(Of String)("GroupDsc")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(value As String)
      ' A Nothing assignment is ignored entirely: no change, no notice and no PropertyModified, so
      ' bindings cannot null the description this way.
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.GroupDsc
        If ChangePropertyValue(ItemModel.GroupDsc, value, "GroupDsc") Then RaisePropertyChanged("GroupDsc")
        PropertyModified("GroupDsc", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property GroupDsc_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("GroupDsc", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("GroupDsc", "Group")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property GroupDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("GroupDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' In View mode an empty description hides the field. VB's = "" is also True for Nothing,
          ' so a description of Nothing is hidden as well.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If GroupDsc = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property GroupDsc_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("GroupDsc")
      If ToolTip = "" Then ToolTip = "Enter GroupDsc"
      Return ToolTip
    End Get
  End Property

  <VSEditor("tblGroup", "FullDsc", MaxLength:=10000)>
  Public Property FullDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(FullDsc Value)"
      Else
        If ItemModel IsNot Nothing Then
          ' The long text is fetched on first get only when the record is not in the Added state,
          ' has not been read yet, and is not currently being read. The _Reading flag check keeps
          ' a get made during ReadFullDsc from starting another read.
          If ItemModel.ObjectState <> DataEnums.ObjectStateEnum.Added AndAlso Not ItemModel.FullDsc_Read AndAlso Not ItemModel.FullDsc_Reading Then ReadFullDsc()
          Return ItemModel.FullDsc
        Else
          If LKGroupViewModel IsNot Nothing Then
            Return LKGroupViewModel.GetValue(Of String)("FullDsc")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.FullDsc
        If ChangePropertyValue(ItemModel.FullDsc, value, "FullDsc") Then RaisePropertyChanged("FullDsc")
        ' The _Modified flag is set on every non-Nothing assignment, even when ChangePropertyValue
        ' finds the value unchanged.
        ItemModel.FullDsc_Modified = True
        PropertyModified("FullDsc", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property FullDsc_Label As String
    Get
      Dim LabelDsc As String = ""
      ' The label falls back to the default text "Full" when no user label exists.
      If Not UserGetLabelDsc("FullDsc", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("FullDsc", "Full")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property FullDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FullDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' In View mode this getter calls FullDsc, so evaluating visibility alone can trigger the
          ' lazy read. An empty or Nothing text then hides the field.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If FullDsc = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property FullDsc_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("FullDsc")
      If ToolTip = "" Then ToolTip = "Enter FullDsc"
      Return ToolTip
    End Get
  End Property

  <VSEditor("tblGroup", "Audience", MaxLength:=10000)>
  Public Property Audience As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Audience Value)"
      Else
        If ItemModel IsNot Nothing Then
          ' Audience is loaded lazily under the same three conditions as FullDsc and is skipped
          ' for Added records.
          If ItemModel.ObjectState <> DataEnums.ObjectStateEnum.Added AndAlso Not ItemModel.Audience_Read AndAlso Not ItemModel.Audience_Reading Then ReadAudience()
          Return ItemModel.Audience
        Else
          If LKGroupViewModel IsNot Nothing Then
            Return LKGroupViewModel.GetValue(Of String)("Audience")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.Audience
        If ChangePropertyValue(ItemModel.Audience, value, "Audience") Then RaisePropertyChanged("Audience")
        ' Audience_Modified is set on every non-Nothing assignment, so a reassignment of the same
        ' text still marks the field as modified.
        ItemModel.Audience_Modified = True
        PropertyModified("Audience", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Audience_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("Audience", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("Audience", "Audience")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property Audience_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Audience")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Reading Audience here can start its lazy load. Text that is Nothing or empty hides
            ' the field in View mode.
            If Audience = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Audience_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("Audience")
      If ToolTip = "" Then ToolTip = "Enter Audience"
      Return ToolTip
    End Get
  End Property

  <VSEditor("tblGroup", "MinimumRequirements", MaxLength:=10000)>
  Public Property MinimumRequirements As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(MinimumRequirements Value)"
      Else
        If ItemModel IsNot Nothing Then
          ' MinimumRequirements is loaded lazily under the same three conditions as the other long
          ' text fields.
          If ItemModel.ObjectState <> DataEnums.ObjectStateEnum.Added AndAlso Not ItemModel.MinimumRequirements_Read AndAlso Not ItemModel.MinimumRequirements_Reading Then ReadMinimumRequirements()
          Return ItemModel.MinimumRequirements
        Else
          If LKGroupViewModel IsNot Nothing Then
            Return LKGroupViewModel.GetValue(Of String)("MinimumRequirements")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.MinimumRequirements
        If ChangePropertyValue(ItemModel.MinimumRequirements, value, "MinimumRequirements") Then RaisePropertyChanged("MinimumRequirements")
        ' MinimumRequirements_Modified is set on every non-Nothing assignment, whether or not the
        ' value changed.
        ItemModel.MinimumRequirements_Modified = True
        PropertyModified("MinimumRequirements", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property MinimumRequirements_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("MinimumRequirements", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("MinimumRequirements", "Minimum Requirements")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property MinimumRequirements_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("MinimumRequirements")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode an empty or Nothing MinimumRequirements hides the field, after any lazy
            ' read triggered by the getter.
            If MinimumRequirements = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property MinimumRequirements_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("MinimumRequirements")
      If ToolTip = "" Then ToolTip = "Enter MinimumRequirements"
      Return ToolTip
    End Get
  End Property

  <VSEditor("tblGroup", "Instructions", MaxLength:=10000)>
  Public Property Instructions As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Instructions Value)"
      Else
        If ItemModel IsNot Nothing Then
          ' Instructions is loaded lazily under the same three conditions as the other long text
          ' fields.
          If ItemModel.ObjectState <> DataEnums.ObjectStateEnum.Added AndAlso Not ItemModel.Instructions_Read AndAlso Not ItemModel.Instructions_Reading Then ReadInstructions()
          Return ItemModel.Instructions
        Else
          If LKGroupViewModel IsNot Nothing Then
            Return LKGroupViewModel.GetValue(Of String)("Instructions")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.Instructions
        If ChangePropertyValue(ItemModel.Instructions, value, "Instructions") Then RaisePropertyChanged("Instructions")
        ' Instructions_Modified is set on every non-Nothing assignment, whether or not the value
        ' changed.
        ItemModel.Instructions_Modified = True
        PropertyModified("Instructions", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Instructions_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("Instructions", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("Instructions", "Instructions")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property Instructions_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Instructions")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode, empty or Nothing Instructions hide the field.
            If Instructions = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Instructions_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("Instructions")
      If ToolTip = "" Then ToolTip = "Enter Instructions"
      Return ToolTip
    End Get
  End Property

  <VSEditor("tblGroup", "Genre")>
  Public Property Genre As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          ' An unset Genre on the model is returned as Nothing, so callers can test HasValue.
          If ItemModel.Genre.HasValue Then
            Return ItemModel.Genre
          Else
            Return Nothing
          End If
        Else
          If LKGroupViewModel IsNot Nothing Then
            ' With no item loaded, the nullable value is read from the lookup row under the key
            ' "Genre".
            Return LKGroupViewModel.GetValue(Of Guid?)("Genre")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(value As Guid?)
      ' Unlike the string setters, this setter accepts Nothing, which is how Genre_IsChecked
      ' clears the reference.
      Dim OldValue As Guid? = ItemModel.Genre
      If ChangePropertyValue(ItemModel.Genre, value, "Genre") Then RaisePropertyChanged("Genre")
      PropertyModified("Genre", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property Genre_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("Genre", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("Genre", "Genre")
      Return LabelDsc
    End Get
  End Property

  ''' <summary>
  ''' A checkbox view of whether Genre is set: the getter reflects Genre.HasValue and holds no state
  ''' of its own.
  ''' </summary>
  Public Property Genre_IsChecked As Boolean
    Get
      Return Genre.HasValue
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = Genre.HasValue
      If Not value Then
        ' Unchecking clears Genre through its own setter, which raises the Genre notice and
        ' records the modification.
        Genre = Nothing
      Else
        ' With no genres available, the user gets a message and Genre stays unset, so IsChecked
        ' still reads False after the notices below.
        If AvailableGenreLK.Count = 0 Then
          DisplayMessage("Select " & Genre_Label, "No 'Genres' found. Please close this form and define at least one 'Genre' in order to select this option")
        Else
          ' Checking selects the first available genre, for example entry 0 of a three-item list,
          ' through Genre_GenreLK.
          Genre_GenreLK = AvailableGenreLK(0)
          RaisePropertyChanged("Genre_GenreLK")
        End If
      End If
      ' These notices are raised on every path, so the checkbox and the visibility binding re-read
      ' Genre.HasValue even when the message path left it unset.
      RaisePropertyChanged("Genre_IsChecked")
      RaisePropertyChanged("Genre_Visible")
      PropertyModified("Genre_IsChecked", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property Genre_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Genre")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode an unset Genre hides the field, while other modes always show it under
            ' UseDefault.
            If Not Genre.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Genre_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("Genre")
      If ToolTip = "" Then ToolTip = "Enter Genre"
      Return ToolTip
    End Get
  End Property

  <VSEditor("tblGroup", "Chargeable")>
  Public Property Chargeable As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        If ItemModel IsNot Nothing Then
          ' The Boolean falls back to False both in design mode and when neither a model nor a
          ' lookup is present.
          Return ItemModel.Chargeable
        Else
          If LKGroupViewModel IsNot Nothing Then
            Return LKGroupViewModel.GetValue(Of Boolean)("Chargeable")
          Else
            Return False
          End If
        End If
      End If
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = ItemModel.Chargeable
      ' The change notice depends on ChangePropertyValue, while PropertyModified is reported on
      ' every assignment.
      If ChangePropertyValue(ItemModel.Chargeable, value, "Chargeable") Then RaisePropertyChanged("Chargeable")
      PropertyModified("Chargeable", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property Chargeable_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("Chargeable", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("Chargeable", "Chargeable")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property Chargeable_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Chargeable")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' Under UseDefault Chargeable is shown in all view modes, because both branches return
          ' True.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Chargeable_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("Chargeable")
      If ToolTip = "" Then ToolTip = "Enter Chargeable"
      Return ToolTip
    End Get
  End Property

  <VSEditor("tblGroup", "ActivityRate")>
  Public Property ActivityRate As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          ' An unset ActivityRate on the model is returned as Nothing.
          If ItemModel.ActivityRate.HasValue Then
            Return ItemModel.ActivityRate
          Else
            Return Nothing
          End If
        Else
          If LKGroupViewModel IsNot Nothing Then
            Return LKGroupViewModel.GetValue(Of Guid?)("ActivityRate")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(value As Guid?)
      Dim OldValue As Guid? = ItemModel.ActivityRate
      ' Nothing is accepted here, which lets ActivityRate_IsChecked clear the rate.
      If ChangePropertyValue(ItemModel.ActivityRate, value, "ActivityRate") Then RaisePropertyChanged("ActivityRate")
      PropertyModified("ActivityRate", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property ActivityRate_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ActivityRate", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("ActivityRate", "Activity Rate")
      Return LabelDsc
    End Get
  End Property

  Public Property ActivityRate_IsChecked As Boolean
    Get
      ' The getter mirrors ActivityRate.HasValue and keeps no separate flag.
      Return ActivityRate.HasValue
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = ActivityRate.HasValue
      If Not value Then
        ' Unchecking clears ActivityRate through its setter, so its own notice and modification
        ' record also fire.
        ActivityRate = Nothing
      Else
        ' With no rates available, the user is told to define one first, and ActivityRate stays
        ' unset.
        If AvailableActivityRateLK.Count = 0 Then
          DisplayMessage("Select " & ActivityRate_Label, "No 'Activity Rates' found. Please close this form and define at least one 'Activity Rate' in order to select this option")
        Else
          ' Checking picks the first available rate, entry 0, through ActivityRate_ActivityRateLK.
          ActivityRate_ActivityRateLK = AvailableActivityRateLK(0)
          RaisePropertyChanged("ActivityRate_ActivityRateLK")
        End If
      End If
      ' Both notices fire on every path so bound controls re-evaluate the checkbox and the
      ' visibility together.
      RaisePropertyChanged("ActivityRate_IsChecked")
      RaisePropertyChanged("ActivityRate_Visible")
      PropertyModified("ActivityRate_IsChecked", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property ActivityRate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode an unset ActivityRate hides the field.
            If Not ActivityRate.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ActivityRate_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("ActivityRate")
      If ToolTip = "" Then ToolTip = "Enter ActivityRate"
      Return ToolTip
    End Get
  End Property

  Public ReadOnly Property EnrolmentFee_Formatted As String
    Get
      Dim FormattedValue As String = ""
      ' A user formatter wins if UserGetFormattedValue returns True. Otherwise "{0:c}" formats
      ' EnrolmentFee as currency in the current culture, for example 12.5 becomes "$12.50" under
      ' en-US.
      If Not UserGetFormattedValue("EnrolmentFee", FormattedValue) Then FormattedValue = String.Format("{0:c}", EnrolmentFee)
      Return FormattedValue
    End Get
  End Property

End Class
