' Exposes a moderator's contact and teacher details on a vision assignment view model as read-only
' properties, and loads the assignment item from the server. Each detail comes as a value, a label
' and a visibility flag. Every value property reads through Moderator_TeacherLK with a
' null-conditional access, so a missing lookup yields Nothing for text and False for flags, while
' design mode returns fixed literal values without touching the lookup. The _Visible properties
' let a per-user visibility setting decide first and fall back to a standard rule, which in
' read-only view hides empty values. GetItem(ID) stores the ID and calls the parameterless
' GetItem, which fetches the model through VisionAssignmentProxy, runs the before and after hooks
' around it, and then notifies bindings.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.Toolkit
Imports Tortenix.Core.ViewModels

Partial Public Class VisionAssignmentViewModel
  Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

#Region "Properties mapped from lookup objects"
  ''' <summary>
  ''' Visibility is decided in two stages. An explicit True or False from UserCodeCheckVisibility
  ''' wins outright. For Standard, the field always shows outside read-only view, and in read-only
  ''' view it shows only when Moderator_FirstName holds text. Any other enum value falls through to
  ''' the final Return False.
  ''' </summary>
  Public ReadOnly Property Moderator_FirstName_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("Moderator_FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            ' VB string equality treats Nothing as equal to empty text, so a null lookup and a
            ' blank first name both hide the field. For a moderator with no name,
            ' Moderator_FirstName = "" is True and the result is False.
            Return Not Moderator_FirstName = ""
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' The attribute binds this property to the Email column of tblContact with a 100-character
  ''' limit. At run time a null Moderator_TeacherLK makes the ?. access return Nothing instead of
  ''' throwing.
  ''' </summary>
  <VSEditor("tblContact", "Email", MaxLength:=100)>
  Public ReadOnly Property Moderator_Email As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Email Value)"
      End If
      Return Moderator_TeacherLK?.Email
    End Get
  End Property

  ''' <summary>
  ''' UserGetLabelDsc is tried first, and labelText as it stands after that call is returned when it
  ''' succeeds. Only when it returns False is the label taken from EnsembleViewModel.GetTextString,
  ''' with the English text as the default.
  ''' </summary>
  Public ReadOnly Property Moderator_Email_Label As String
    Get
      Dim labelText As String = ""
      If Not MyBase.UserGetLabelDsc("Moderator_Email", labelText) Then labelText = EnsembleViewModel.GetTextString("Email", "Email")
      Return labelText
    End Get
  End Property

  ''' <summary>
  ''' This uses the same two-stage rule, keyed by "Moderator_Email". In read-only view an absent
  ''' lookup hides the field, because Moderator_Email then returns Nothing.
  ''' </summary>
  Public ReadOnly Property Moderator_Email_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("Moderator_Email")
        Case TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            Return Not Moderator_Email = ""
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' WorkEmail shares Email's 100-character limit but is read from the WorkEmail member of the same
  ''' lookup.
  ''' </summary>
  <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
  Public ReadOnly Property Moderator_WorkEmail As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(WorkEmail Value)"
      End If
      Return Moderator_TeacherLK?.WorkEmail
    End Get
  End Property

  ''' <summary>
  ''' The user override is looked up under the prefixed property name, while the fallback text key
  ''' is the bare column name "WorkEmail".
  ''' </summary>
  Public ReadOnly Property Moderator_WorkEmail_Label As String
    Get
      Dim labelText As String = ""
      If Not MyBase.UserGetLabelDsc("Moderator_WorkEmail", labelText) Then labelText = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Moderator_WorkEmail_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("Moderator_WorkEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            Return Not Moderator_WorkEmail = ""
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Mobile1 is limited to 20 characters, shorter than the email and address fields.
  ''' </summary>
  <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
  Public ReadOnly Property Moderator_Mobile1 As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Mobile1 Value)"
      End If
      Return Moderator_TeacherLK?.Mobile1
    End Get
  End Property

  Public ReadOnly Property Moderator_Mobile1_Label As String
    Get
      Dim labelText As String = ""
      If Not MyBase.UserGetLabelDsc("Moderator_Mobile1", labelText) Then labelText = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
      Return labelText
    End Get
  End Property

  ''' <summary>
  ''' In read-only view a moderator with no Mobile1 gets False here. In any other view mode the same
  ''' moderator gets True, so the empty field is still shown.
  ''' </summary>
  Public ReadOnly Property Moderator_Mobile1_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("Moderator_Mobile1")
        Case TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            Return Not Moderator_Mobile1 = ""
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Address and locality fields from tblContact each allow 50 characters and follow the same
  ''' design-mode and null-lookup pattern.
  ''' </summary>
  <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
  Public ReadOnly Property Moderator_AddressLine1 As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(AddressLine1 Value)"
      End If
      Return Moderator_TeacherLK?.AddressLine1
    End Get
  End Property

  Public ReadOnly Property Moderator_AddressLine1_Label As String
    Get
      Dim labelText As String = ""
      If Not MyBase.UserGetLabelDsc("Moderator_AddressLine1", labelText) Then labelText = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
      Return labelText
    End Get
  End Property

  ''' <summary>
  ''' For example, a moderator whose AddressLine1 is blank is hidden in read-only view unless the
  ''' user setting returns True for "Moderator_AddressLine1".
  ''' </summary>
  Public ReadOnly Property Moderator_AddressLine1_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("Moderator_AddressLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            Return Not Moderator_AddressLine1 = ""
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' AddressLine2 reads its own member of the lookup and is independent of AddressLine1. A blank
  ''' second line can hide while the first line shows.
  ''' </summary>
  <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
  Public ReadOnly Property Moderator_AddressLine2 As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(AddressLine2 Value)"
      End If
      Return Moderator_TeacherLK?.AddressLine2
    End Get
  End Property

  Public ReadOnly Property Moderator_AddressLine2_Label As String
    Get
      Dim labelText As String = ""
      If Not MyBase.UserGetLabelDsc("Moderator_AddressLine2", labelText) Then labelText = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Moderator_AddressLine2_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("Moderator_AddressLine2")
        Case TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            Return Not Moderator_AddressLine2 = ""
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Town is read from the same lookup. Its fallback label text and its text key are both "Town".
  ''' </summary>
  <VSEditor("tblContact", "Town", MaxLength:=50)>
  Public ReadOnly Property Moderator_Town As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Town Value)"
      End If
      Return Moderator_TeacherLK?.Town
    End Get
  End Property

  Public ReadOnly Property Moderator_Town_Label As String
    Get
      Dim labelText As String = ""
      If Not MyBase.UserGetLabelDsc("Moderator_Town", labelText) Then labelText = EnsembleViewModel.GetTextString("Town", "Town")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Moderator_Town_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("Moderator_Town")
        Case TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            Return Not Moderator_Town = ""
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' County follows the same pattern with a 50-character limit.
  ''' </summary>
  <VSEditor("tblContact", "County", MaxLength:=50)>
  Public ReadOnly Property Moderator_County As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(County Value)"
      End If
      Return Moderator_TeacherLK?.County
    End Get
  End Property

  Public ReadOnly Property Moderator_County_Label As String
    Get
      Dim labelText As String = ""
      If Not MyBase.UserGetLabelDsc("Moderator_County", labelText) Then labelText = EnsembleViewModel.GetTextString("County", "County")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Moderator_County_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("Moderator_County")
        Case TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            Return Not Moderator_County = ""
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' PostCode has the shortest limit in this group, 10 characters.
  ''' </summary>
  <VSEditor("tblContact", "PostCode", MaxLength:=10)>
  Public ReadOnly Property Moderator_PostCode As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(PostCode Value)"
      End If
      Return Moderator_TeacherLK?.PostCode
    End Get
  End Property

  Public ReadOnly Property Moderator_PostCode_Label As String
    Get
      Dim labelText As String = ""
      If Not MyBase.UserGetLabelDsc("Moderator_PostCode", labelText) Then labelText = EnsembleViewModel.GetTextString("PostCode", "Post Code")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Moderator_PostCode_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("Moderator_PostCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            Return Not Moderator_PostCode = ""
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Unlike the text fields, this one is a nullable Guid. Design mode returns a parsed non-null
  ''' Guid, and run time returns Nothing when the lookup is missing or holds no value.
  ''' </summary>
  <VSEditor("tblContact", "ZendevioContactID")>
  Public ReadOnly Property Moderator_ZendevioContactID As System.Nullable(Of Guid)
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Return Moderator_TeacherLK?.ZendevioContactID
    End Get
  End Property

  Public ReadOnly Property Moderator_ZendevioContactID_Label As String
    Get
      Dim labelText As String = ""
      If Not MyBase.UserGetLabelDsc("Moderator_ZendevioContactID", labelText) Then labelText = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
      Return labelText
    End Get
  End Property

  Public ReadOnly Property Moderator_ZendevioContactID_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("Moderator_ZendevioContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            ' Emptiness is tested with HasValue instead of string comparison. In read-only view, a
            ' missing lookup or an unset ID hides the field.
            Return Moderator_ZendevioContactID.HasValue
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' For Boolean flags, design mode returns Nothing, which VB converts to False. At run time
  ''' If(..., False) turns the Nullable(Of Boolean) produced by ?. into False when the lookup is
  ''' absent.
  ''' </summary>
  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property Moderator_BlockAllCommunication As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return Nothing
      End If
      Return If(Moderator_TeacherLK?.BlockAllCommunication, False)
    End Get
  End Property

  Public ReadOnly Property Moderator_BlockAllCommunication_Label As String
    Get
      Dim labelText As String = ""
      If Not MyBase.UserGetLabelDsc("Moderator_BlockAllCommunication", labelText) Then labelText = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
      Return labelText
    End Get
  End Property

  ''' <summary>
  ''' Under Standard both branches return True, because a Boolean always has a value to display.
  ''' Only an explicit False from the user setting, or an unlisted enum value, hides it.
  ''' </summary>
  Public ReadOnly Property Moderator_BlockAllCommunication_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("Moderator_BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' This flag and the two that follow are bound to tblTeacher rather than tblContact, yet are read
  ''' through the same Moderator_TeacherLK object.
  ''' </summary>
  <VSEditor("tblTeacher", "VisionLicenceAllocated")>
  Public ReadOnly Property Moderator_VisionLicenceAllocated As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return Nothing
      End If
      Return If(Moderator_TeacherLK?.VisionLicenceAllocated, False)
    End Get
  End Property

  Public ReadOnly Property Moderator_VisionLicenceAllocated_Label As String
    Get
      Dim labelText As String = ""
      If Not MyBase.UserGetLabelDsc("Moderator_VisionLicenceAllocated", labelText) Then labelText = EnsembleViewModel.GetTextString("VisionLicenceAllocated", "Vision Licence Allocated")
      Return labelText
    End Get
  End Property

  ''' <summary>
  ''' The visibility rule is the same as for the other flags. Standard shows the field in every view
  ''' mode.
  ''' </summary>
  Public ReadOnly Property Moderator_VisionLicenceAllocated_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("Moderator_VisionLicenceAllocated")
        Case TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' An absent lookup reads as False, which is indistinguishable from a moderator without this
  ''' licence allocated.
  ''' </summary>
  <VSEditor("tblTeacher", "AppraiseLicenceAllocated")>
  Public ReadOnly Property Moderator_AppraiseLicenceAllocated As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return Nothing
      End If
      Return If(Moderator_TeacherLK?.AppraiseLicenceAllocated, False)
    End Get
  End Property

  Public ReadOnly Property Moderator_AppraiseLicenceAllocated_Label As String
    Get
      Dim labelText As String = ""
      If Not MyBase.UserGetLabelDsc("Moderator_AppraiseLicenceAllocated", labelText) Then labelText = EnsembleViewModel.GetTextString("AppraiseLicenceAllocated", "Appraise Licence Allocated")
      Return labelText
    End Get
  End Property

  ''' <summary>
  ''' The rule is the same as for Moderator_VisionLicenceAllocated_Visible, keyed by
  ''' "Moderator_AppraiseLicenceAllocated".
  ''' </summary>
  Public ReadOnly Property Moderator_AppraiseLicenceAllocated_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("Moderator_AppraiseLicenceAllocated")
        Case TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Archive comes from tblTeacher and defaults to False both in design mode and when the lookup is
  ''' null.
  ''' </summary>
  <VSEditor("tblTeacher", "Archive")>
  Public ReadOnly Property Moderator_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return Nothing
      End If
      Return If(Moderator_TeacherLK?.Archive, False)
    End Get
  End Property

  Public ReadOnly Property Moderator_Archive_Label As String
    Get
      Dim labelText As String = ""
      If Not MyBase.UserGetLabelDsc("Moderator_Archive", labelText) Then labelText = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return labelText
    End Get
  End Property

  ''' <summary>
  ''' Only the user setting can hide Archive. Under Standard it is shown in every view mode.
  ''' </summary>
  Public ReadOnly Property Moderator_Archive_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("Moderator_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

  ''' <summary>
  ''' Builds an instance for the designer from an empty VisionAssignmentViewModelCollection and a
  ''' new VisionAssignmentModel assigned through ItemModelBase. No server call or lookup load
  ''' happens here.
  ''' </summary>
  Public Shared ReadOnly Property VisionAssignmentViewModel_DesignMode As VisionAssignmentViewModel
    Get
      Dim viewModel As New VisionAssignmentViewModel(New VisionAssignmentViewModelCollection(), True)
      Dim model As New VisionAssignmentModel()
      viewModel.ItemModelBase = model
      Return viewModel
    End Get
  End Property

  ''' <summary>
  ''' The ID is stored before delegating, because the parameterless overload reads Me.ID for both
  ''' the proxy request and the not-found message.
  ''' </summary>
  Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.ID = ID
    Return Await GetItem(IncludeDependantsMask)
  End Function

  ''' <summary>
  ''' The fetch runs in this order: remember the mask, skip when nothing needs updating, load
  ''' lookups if standalone, run BeforeGetItem, request the model, then publish it and run
  ''' AfterGetItem.
  ''' </summary>
  Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.IncludeDependantsMask = IncludeDependantsMask
    ' The early return hands back a new ServerReplyContext without touching ItemModel or Modified.
    If Not UpdateRequired() Then
      Return New ServerReplyContext()
    End If
    ' Lookups are loaded only for an item with no ParentCollection. An item inside a collection
    ' skips this step here. LookupsLoaded records the result of the load.
    If ParentCollection Is Nothing Then
      LookupsLoaded = Await LoadLookups()
    End If
    BeforeGetItem()
    Dim proxy As New VisionAssignmentProxy()
    ' The request carries the stored ID and mask, plus False as the third argument. The reply
    ' exposes Success, Model and error details.
    Dim reply As ServerModelReplyContext(Of VisionAssignmentModel) = Await proxy.GetVisionAssignmentAsync(Me.ID, Me.IncludeDependantsMask, False)
    If reply.Success Then
      ' A successful call that returns no model is turned into a failure, so callers only need to
      ' check Success. For an ID X with no matching item, the reply has Success False and the
      ' message "VisionAssignment with ID X not found".
      If reply.Model Is Nothing Then
        reply.ResultInformation = ""
        reply.Success = False
        reply.ErrorContext = New ErrorContext(String.Format("VisionAssignment with ID {0} not found", Me.ID), "", "")
        Return reply.ToServerReplyContext()
      End If
      ' The model is assigned before LoadLinkedTables and AfterGetItem, so both work on the newly
      ' fetched data.
      ItemModel = reply.Model
      LoadLinkedTables()
      AfterGetItem()
      ' An empty property name signals that every property changed. This refreshes all
      ' lookup-mapped values, labels and visibility flags at once. Modified is cleared after this
      ' notification, so the freshly loaded item ends up marked unchanged.
      RaisePropertyChanged("")
      Modified = False
    End If
    ' On a failed call the reply passes through unchanged and the previous ItemModel stays in
    ' place.
    Return reply.ToServerReplyContext()
  End Function

End Class
