' Exposes the columns of a service type record to a bound form. Each column gets a value property
' plus label, visibility and tooltip properties, and some also get a checkbox or formatted-text
' property. Value getters read ItemModel when a record is loaded, otherwise they ask
' LKServiceTypeViewModel by column name, and they return placeholders in design mode. Setters
' write into ItemModel through ChangePropertyValue, raise notifications for the value and anything
' derived from it, then pass the pre-edit value to PropertyModified. Labels and tooltips ask user
' hooks first and fall back to built-in text, and visibility follows UserCodeCheckVisibility.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

Partial Public Class ServiceTypeViewModel
   Inherits RecordCardBaseViewModel(Of Models.ServiceTypeModel)
#Region "Database Fields"
#Region "InviteOpenPeriodText"
   ''' <summary>
   ''' The attribute ties this property to the InviteOpenPeriodText column of tblServiceType with a
   ''' 200-character limit.
   ''' </summary>
   <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=200)>
   Public Property InviteOpenPeriodText As String
      Get
         Dim s_OldValue As String
         ' In the designer there is no record, so a fixed placeholder text is returned instead of
         ' data.
         If Bootstrapper.isDesignMode Then Return "(InviteOpenPeriodText Value)"
         ' Sources are tried in order: the loaded record, then the lookup view model by column
         ' name, then Nothing when neither exists.
         If ItemModel IsNot Nothing Then
            s_OldValue = ItemModel.InviteOpenPeriodText
            Return ItemModel.InviteOpenPeriodText
         End If
         ' The lookup is keyed by the literal column name, so this string must match the column if
         ' the property is renamed.
         If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of String)("InviteOpenPeriodText")
         Return Nothing
      End Get
      Set(value As String)
         ' Nothing is ignored, so a control that pushes null leaves the stored text as it was,
         ' while an empty string still goes through and replaces it.
         If value Is Nothing Then Exit Property
         ' The value is captured before ChangePropertyValue runs, so PropertyModified receives the
         ' pre-edit text rather than the new one.
         Dim s_OldValue = ItemModel.InviteOpenPeriodText
         ' The notification is raised only when ChangePropertyValue returns True.
         If ChangePropertyValue(ItemModel.InviteOpenPeriodText, value, "InviteOpenPeriodText") Then RaisePropertyChanged("InviteOpenPeriodText")
         ' This runs even when ChangePropertyValue returned False, so PropertyModified is called
         ' on every non-null assignment.
         PropertyModified("InviteOpenPeriodText", s_OldValue, True)
      End Set
   End Property
   Public ReadOnly Property InviteOpenPeriodText_Label As String
      Get
         Dim s_ReturnValue As String = ""
         ' UserGetLabelDsc fills s_ReturnValue when user code supplies a label and returns True.
         ' On False, the text lookup is asked for the column key with the English caption as its
         ' default.
         If Not UserGetLabelDsc("InviteOpenPeriodText", s_ReturnValue) Then
            s_ReturnValue = EnsembleViewModel.GetTextString("InviteOpenPeriodText", "Invite Open Period Text")
         End If
         Return s_ReturnValue
      End Get
   End Property
   Public ReadOnly Property InviteOpenPeriodText_Visible As Boolean
      Get
         ' Hide gives False and Show gives True. ShowForRecordCard hides the field only in
         ' ViewRecord mode when it has no value, and any other result gives False.
         Select Case UserCodeCheckVisibility("InviteOpenPeriodText")
            Case CheckVisibilityEnum.Hide
               Return False
            Case CheckVisibilityEnum.Show
               Return True
            Case CheckVisibilityEnum.ShowForRecordCard
               If ViewMode = ViewModeEnum.ViewRecord Then
                  ' VB string equality treats Nothing as equal to "", so both null and empty text
                  ' hide the field while viewing a record. In other view modes it stays visible.
                  If InviteOpenPeriodText = "" Then Return False
                  Return True
               End If
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property InviteOpenPeriodText_ToolTip As String
      Get
         ' VB treats Nothing as equal to "" here too, so a null or empty user tooltip falls back
         ' to the generic prompt.
         Dim s_ReturnValue As String = UserDefinedToolTip("InviteOpenPeriodText")
         If s_ReturnValue = "" Then s_ReturnValue = "Enter InviteOpenPeriodText"
         Return s_ReturnValue
      End Get
   End Property
#End Region
#Region "Manager"
   ''' <summary>
   ''' Manager is a nullable Guid in which null means no manager is chosen. Manager_IsChecked and
   ''' Manager_Visible are both derived from whether it has a value.
   ''' </summary>
   <VSEditor("tblServiceType", "Manager")>
   Public Property Manager As Guid?
      Get
         Dim s_OldValue As Guid?
         ' The designer gets a non-null Guid, so the checkbox and visibility derived from Manager
         ' see a value there.
         If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         If ItemModel IsNot Nothing Then
            s_OldValue = ItemModel.Manager
            ' A model value without a Guid is returned as null.
            If ItemModel.Manager.HasValue Then
               Return ItemModel.Manager
            Else
               Return New Guid?
            End If
         End If
         ' With no record loaded, the Guid comes from the lookup view model's Manager column.
         If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of Guid?)("Manager")
         Return New Guid?
      End Get
      Set(value As Guid?)
         ' There is no null guard here, so assigning Nothing clears the manager, which is how
         ' unchecking Manager_IsChecked removes it.
         Dim s_OldValue As Guid? = ItemModel.Manager
         ' ChangePropertyValue decides whether the Manager notification fires.
         If ChangePropertyValue(ItemModel.Manager, value, "Manager") Then RaisePropertyChanged("Manager")
         PropertyModified("Manager", s_OldValue, True)
      End Set
   End Property
   Public ReadOnly Property Manager_Label As String
      Get
         Dim s_ReturnValue As String = ""
         If Not UserGetLabelDsc("Manager", s_ReturnValue) Then
            s_ReturnValue = EnsembleViewModel.GetTextString("Manager", "Manager")
         End If
         Return s_ReturnValue
      End Get
   End Property
   ''' <summary>
   ''' Checkbox view of Manager: it reads checked exactly when a manager Guid is stored.
   ''' </summary>
   Public Property Manager_IsChecked As Boolean
      Get
         Return Manager.HasValue
      End Get
      Set(value As Boolean)
         ' The previous checked state is captured so PropertyModified can report it after the
         ' change.
         Dim s_OldValue As Boolean = Manager.HasValue
         If value = False Then
            ' Unchecking goes through the Manager setter, which stores null and raises its own
            ' Manager notification and PropertyModified call.
            Manager = New Guid?
         Else
            ' Checking needs a user to select. With an empty AvailableUserLK, a message is shown
            ' and nothing is assigned, so a null Manager stays null and the getter still reads
            ' False right after being set True.
            If AvailableUserLK.Count = 0 Then
               DisplayMessage("Select " & Manager_Label, "No 'Users' found. Please close this form and define at least one 'User' in order to select this option")
            Else
               ' Otherwise the first entry of AvailableUserLK is assigned to Manager_UserLK as the
               ' initial selection.
               Manager_UserLK = AvailableUserLK(0)
               RaisePropertyChanged("Manager_UserLK")
            End If
         End If
         ' Both are raised on every assignment because each is computed from Manager.HasValue,
         ' which either branch above may have changed.
         RaisePropertyChanged("Manager_IsChecked")
         RaisePropertyChanged("Manager_Visible")
         ' The old checked state is reported under the checkbox's own property name, separately
         ' from any Manager change reported by its setter.
         PropertyModified("Manager_IsChecked", s_OldValue, True)
      End Set
   End Property
   Public ReadOnly Property Manager_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("Manager")
            Case CheckVisibilityEnum.Hide
               Return False
            Case CheckVisibilityEnum.Show
               Return True
            Case CheckVisibilityEnum.ShowForRecordCard
               If ViewMode = ViewModeEnum.ViewRecord Then
                  ' While viewing a record, a missing manager hides the field. In edit modes it is
                  ' shown so a manager can be picked.
                  If Not Manager.HasValue Then Return False
                  Return True
               End If
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property Manager_ToolTip As String
      Get
         ' A null or empty user tooltip falls back to the generic prompt.
         Dim s_ReturnValue As String = UserDefinedToolTip("Manager")
         If s_ReturnValue = "" Then s_ReturnValue = "Enter Manager"
         Return s_ReturnValue
      End Get
   End Property
#End Region
#Region "AssistantManager"
   ''' <summary>
   ''' AssistantManager follows the same pattern as Manager: a nullable Guid in which null means
   ''' none is assigned.
   ''' </summary>
   <VSEditor("tblServiceType", "AssistantManager")>
   Public Property AssistantManager As Guid?
      Get
         Dim s_OldValue As Guid?
         If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         If ItemModel IsNot Nothing Then
            s_OldValue = ItemModel.AssistantManager
            If ItemModel.AssistantManager.HasValue Then
               Return ItemModel.AssistantManager
            Else
               Return New Guid?
            End If
         End If
         ' With no record loaded, the value comes from the lookup view model's AssistantManager
         ' column.
         If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of Guid?)("AssistantManager")
         Return New Guid?
      End Get
      Set(value As Guid?)
         ' Nothing is accepted, and it clears the assistant manager. AssistantManager_IsChecked
         ' relies on this when unchecked.
         Dim s_OldValue As Guid? = ItemModel.AssistantManager
         If ChangePropertyValue(ItemModel.AssistantManager, value, "AssistantManager") Then RaisePropertyChanged("AssistantManager")
         PropertyModified("AssistantManager", s_OldValue, True)
      End Set
   End Property
   Public ReadOnly Property AssistantManager_Label As String
      Get
         Dim s_ReturnValue As String = ""
         If Not UserGetLabelDsc("AssistantManager", s_ReturnValue) Then
            s_ReturnValue = EnsembleViewModel.GetTextString("AssistantManager", "Assistant Manager")
         End If
         Return s_ReturnValue
      End Get
   End Property
   Public Property AssistantManager_IsChecked As Boolean
      Get
         ' The checkbox reads checked exactly when an assistant manager Guid is stored.
         Return AssistantManager.HasValue
      End Get
      Set(value As Boolean)
         Dim s_OldValue As Boolean = AssistantManager.HasValue
         If value = False Then
            ' Unchecking stores null through the AssistantManager setter, which raises its own
            ' notifications.
            AssistantManager = New Guid?
         Else
            ' With no users available, the user is told and nothing is assigned. Otherwise the
            ' first available user is preselected.
            If AvailableUserLK.Count = 0 Then
               DisplayMessage("Select " & AssistantManager_Label, "No 'Users' found. Please close this form and define at least one 'User' in order to select this option")
            Else
               AssistantManager_UserLK = AvailableUserLK(0)
               RaisePropertyChanged("AssistantManager_UserLK")
            End If
         End If
         ' These are raised after either branch because both derive from
         ' AssistantManager.HasValue.
         RaisePropertyChanged("AssistantManager_IsChecked")
         RaisePropertyChanged("AssistantManager_Visible")
         PropertyModified("AssistantManager_IsChecked", s_OldValue, True)
      End Set
   End Property
   Public ReadOnly Property AssistantManager_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("AssistantManager")
            Case CheckVisibilityEnum.Hide
               Return False
            Case CheckVisibilityEnum.Show
               Return True
            Case CheckVisibilityEnum.ShowForRecordCard
               If ViewMode = ViewModeEnum.ViewRecord Then
                  ' In ViewRecord mode the field is hidden when no assistant manager is set.
                  If Not AssistantManager.HasValue Then Return False
                  Return True
               End If
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property AssistantManager_ToolTip As String
      Get
         Dim s_ReturnValue As String = UserDefinedToolTip("AssistantManager")
         If s_ReturnValue = "" Then s_ReturnValue = "Enter AssistantManager"
         Return s_ReturnValue
      End Get
   End Property
#End Region
#Region "BookingType"
   ''' <summary>
   ''' Display text for BookingType: a user formatting hook wins when it returns True. Otherwise
   ''' codes 0, 1 and 2 map to fixed captions, and any other code or null gives "". For example,
   ''' BookingType 1 shows "Groups".
   ''' </summary>
   Public ReadOnly Property BookingType_Formatted As String
      Get
         Dim s_ReturnValue As String = ""
         If UserGetFormattedValue("BookingType", s_ReturnValue) = False Then
            ' A null BookingType matches none of the cases, because comparing Nothing with a
            ' number is never True, so it reaches Case Else.
            Select Case BookingType
               Case 0
                  s_ReturnValue = "Individual"
               Case 1
                  s_ReturnValue = "Groups"
               Case 2
                  s_ReturnValue = "List"
               Case Else
                  s_ReturnValue = ""
            End Select
         End If
         Return s_ReturnValue
      End Get
   End Property
   ''' <summary>
   ''' BookingType holds a numeric code. BookingType_Formatted turns it into text for display.
   ''' </summary>
   <VSEditor("tblServiceType", "BookingType")>
   Public Property BookingType As Integer?
      Get
         ' The designer sees code 0, which formats as "Individual".
         If Bootstrapper.isDesignMode Then Return 0
         If ItemModel IsNot Nothing Then Return ItemModel.BookingType
         ' With no record loaded, the code comes from the lookup view model's BookingType column.
         If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of Integer?)("BookingType")
         Return Nothing
      End Get
      Set(value As Integer?)
         ' Null assignments are dropped, which also makes the value.Value unwrap below possible
         ' without an exception.
         If value Is Nothing Then Exit Property
         Dim s_OldValue As Integer? = ItemModel.BookingType
         ' The unwrapped integer is stored. BookingType_Formatted is notified along with
         ' BookingType because its text is computed from the code.
         If ChangePropertyValue(ItemModel.BookingType, value.Value, "BookingType") Then
            RaisePropertyChanged("BookingType")
            RaisePropertyChanged("BookingType_Formatted")
         End If
         PropertyModified("BookingType", s_OldValue, True)
      End Set
   End Property
   Public ReadOnly Property BookingType_Label As String
      Get
         Dim s_ReturnValue As String = ""
         If Not UserGetLabelDsc("BookingType", s_ReturnValue) Then
            s_ReturnValue = EnsembleViewModel.GetTextString("BookingType", "Booking Type")
         End If
         Return s_ReturnValue
      End Get
   End Property
   Public ReadOnly Property BookingType_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("BookingType")
            Case CheckVisibilityEnum.Hide
               Return False
            Case CheckVisibilityEnum.Show
               Return True
            Case CheckVisibilityEnum.ShowForRecordCard
               If ViewMode = ViewModeEnum.ViewRecord Then
                  ' In ViewRecord mode, code 0 ("Individual") hides the field. A null code makes
                  ' the comparison Nothing, which If treats as False, so the field stays visible.
                  If BookingType = 0 Then Return False
                  Return True
               End If
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property BookingType_ToolTip As String
      Get
         Dim s_ReturnValue As String = UserDefinedToolTip("BookingType")
         ' The default tooltip describes the three booking types that BookingType_Formatted maps
         ' from codes 0, 1 and 2.
         If s_ReturnValue = "" Then s_ReturnValue = "Select the booking type i.e. Individual, Group or Delgate list"
         Return s_ReturnValue
      End Get
   End Property
#End Region
#Region "RequestMedicalNotes"
   ''' <summary>
   ''' A plain Boolean flag with no null state, so its setter has no null guard and its visibility
   ''' cannot depend on emptiness.
   ''' </summary>
   <VSEditor("tblServiceType", "RequestMedicalNotes")>
   Public Property RequestMedicalNotes As Boolean
      Get
         If Bootstrapper.isDesignMode Then Return False
         If ItemModel IsNot Nothing Then Return ItemModel.RequestMedicalNotes
         If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of Boolean)("RequestMedicalNotes")
         ' Nothing converted to Boolean is False, so the flag reads False when there is no record
         ' and no lookup.
         Return Nothing
      End Get
      Set(value As Boolean)
         Dim s_OldValue As Boolean = ItemModel.RequestMedicalNotes
         ' A changed flag raises RequestMedicalNotes. PropertyModified is then called with the
         ' prior value either way.
         If ChangePropertyValue(ItemModel.RequestMedicalNotes, value, "RequestMedicalNotes") Then RaisePropertyChanged("RequestMedicalNotes")
         PropertyModified("RequestMedicalNotes", s_OldValue, True)
      End Set
   End Property
   Public ReadOnly Property RequestMedicalNotes_Label As String
      Get
         Dim s_ReturnValue As String = ""
         If Not UserGetLabelDsc("RequestMedicalNotes", s_ReturnValue) Then
            s_ReturnValue = EnsembleViewModel.GetTextString("RequestMedicalNotes", "Request Medical Notes")
         End If
         Return s_ReturnValue
      End Get
   End Property
   Public ReadOnly Property RequestMedicalNotes_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("RequestMedicalNotes")
            Case CheckVisibilityEnum.Hide
               Return False
            Case CheckVisibilityEnum.Show
               Return True
            Case CheckVisibilityEnum.ShowForRecordCard
               ' For flags, ShowForRecordCard gives True in both branches, since False is still a
               ' value worth showing on a record card.
               If ViewMode = ViewModeEnum.ViewRecord Then Return True
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property RequestMedicalNotes_ToolTip As String
      Get
         Dim s_ReturnValue As String = UserDefinedToolTip("RequestMedicalNotes")
         If s_ReturnValue = "" Then s_ReturnValue = "Enter RequestMedicalNotes"
         Return s_ReturnValue
      End Get
   End Property
#End Region
#Region "RequestSpecialAccess"
   ''' <summary>
   ''' RequestSpecialAccess follows the RequestMedicalNotes pattern: a non-nullable flag that falls
   ''' back to False.
   ''' </summary>
   <VSEditor("tblServiceType", "RequestSpecialAccess")>
   Public Property RequestSpecialAccess As Boolean
      Get
         If Bootstrapper.isDesignMode Then Return False
         If ItemModel IsNot Nothing Then Return ItemModel.RequestSpecialAccess
         ' With no record loaded, the flag is read from the lookup view model's
         ' RequestSpecialAccess column.
         If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of Boolean)("RequestSpecialAccess")
         Return Nothing
      End Get
      Set(value As Boolean)
         ' The old value is read straight from ItemModel, so this setter expects a loaded record.
         Dim s_OldValue As Boolean = ItemModel.RequestSpecialAccess
         If ChangePropertyValue(ItemModel.RequestSpecialAccess, value, "RequestSpecialAccess") Then RaisePropertyChanged("RequestSpecialAccess")
         PropertyModified("RequestSpecialAccess", s_OldValue, True)
      End Set
   End Property
   Public ReadOnly Property RequestSpecialAccess_Label As String
      Get
         Dim s_ReturnValue As String = ""
         If Not UserGetLabelDsc("RequestSpecialAccess", s_ReturnValue) Then
            s_ReturnValue = EnsembleViewModel.GetTextString("RequestSpecialAccess", "Request Special Access")
         End If
         Return s_ReturnValue
      End Get
   End Property
   Public ReadOnly Property RequestSpecialAccess_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("RequestSpecialAccess")
            Case CheckVisibilityEnum.Hide
               Return False
            Case CheckVisibilityEnum.Show
               Return True
            Case CheckVisibilityEnum.ShowForRecordCard
               ' Viewing and editing both show the flag under ShowForRecordCard.
               If ViewMode = ViewModeEnum.ViewRecord Then Return True
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property RequestSpecialAccess_ToolTip As String
      Get
         Dim s_ReturnValue As String = UserDefinedToolTip("RequestSpecialAccess")
         If s_ReturnValue = "" Then s_ReturnValue = "Enter RequestSpecialAccess"
         Return s_ReturnValue
      End Get
   End Property
#End Region
#Region "RequestPupilConsents"
   ''' <summary>
   ''' RequestPupilConsents is another Boolean flag read from ItemModel, then the lookup, then
   ''' False.
   ''' </summary>
   <VSEditor("tblServiceType", "RequestPupilConsents")>
   Public Property RequestPupilConsents As Boolean
      Get
         If Bootstrapper.isDesignMode Then Return False
         If ItemModel IsNot Nothing Then Return ItemModel.RequestPupilConsents
         If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of Boolean)("RequestPupilConsents")
         Return Nothing
      End Get
      Set(value As Boolean)
         Dim s_OldValue As Boolean = ItemModel.RequestPupilConsents
         ' The notification fires only on a real change as judged by ChangePropertyValue. The
         ' PropertyModified call below is unconditional.
         If ChangePropertyValue(ItemModel.RequestPupilConsents, value, "RequestPupilConsents") Then RaisePropertyChanged("RequestPupilConsents")
         PropertyModified("RequestPupilConsents", s_OldValue, True)
      End Set
   End Property
   Public ReadOnly Property RequestPupilConsents_Label As String
      Get
         Dim s_ReturnValue As String = ""
         If Not UserGetLabelDsc("RequestPupilConsents", s_ReturnValue) Then
            s_ReturnValue = EnsembleViewModel.GetTextString("RequestPupilConsents", "Request Pupil Consents")
         End If
         Return s_ReturnValue
      End Get
   End Property
   Public ReadOnly Property RequestPupilConsents_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("RequestPupilConsents")
            Case CheckVisibilityEnum.Hide
               Return False
            Case CheckVisibilityEnum.Show
               Return True
            Case CheckVisibilityEnum.ShowForRecordCard
               ' Both view modes show this flag under ShowForRecordCard. Only Hide and unknown
               ' results hide it.
               If ViewMode = ViewModeEnum.ViewRecord Then Return True
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property RequestPupilConsents_ToolTip As String
      Get
         Dim s_ReturnValue As String = UserDefinedToolTip("RequestPupilConsents")
         If s_ReturnValue = "" Then s_ReturnValue = "Enter RequestPupilConsents"
         Return s_ReturnValue
      End Get
   End Property
#End Region
#Region "RequestShareInfo"
   ''' <summary>
   ''' RequestShareInfo is a Boolean flag with the same read order and the same False default.
   ''' </summary>
   <VSEditor("tblServiceType", "RequestShareInfo")>
   Public Property RequestShareInfo As Boolean
      Get
         If Bootstrapper.isDesignMode Then Return False
         If ItemModel IsNot Nothing Then Return ItemModel.RequestShareInfo
         If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of Boolean)("RequestShareInfo")
         Return Nothing
      End Get
      Set(value As Boolean)
         Dim s_OldValue As Boolean = ItemModel.RequestShareInfo
         ' The change is gated by ChangePropertyValue, and the prior value is handed to
         ' PropertyModified afterwards.
         If ChangePropertyValue(ItemModel.RequestShareInfo, value, "RequestShareInfo") Then RaisePropertyChanged("RequestShareInfo")
         PropertyModified("RequestShareInfo", s_OldValue, True)
      End Set
   End Property
   Public ReadOnly Property RequestShareInfo_Label As String
      Get
         Dim s_ReturnValue As String = ""
         If Not UserGetLabelDsc("RequestShareInfo", s_ReturnValue) Then
            s_ReturnValue = EnsembleViewModel.GetTextString("RequestShareInfo", "Request Share Info")
         End If
         Return s_ReturnValue
      End Get
   End Property
   Public ReadOnly Property RequestShareInfo_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("RequestShareInfo")
            Case CheckVisibilityEnum.Hide
               Return False
            Case CheckVisibilityEnum.Show
               Return True
            Case CheckVisibilityEnum.ShowForRecordCard
               ' Both modes return True under ShowForRecordCard, because a False flag still
               ' displays.
               If ViewMode = ViewModeEnum.ViewRecord Then Return True
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property RequestShareInfo_ToolTip As String
      Get
         Dim s_ReturnValue As String = UserDefinedToolTip("RequestShareInfo")
         If s_ReturnValue = "" Then s_ReturnValue = "Enter RequestShareInfo"
         Return s_ReturnValue
      End Get
   End Property
#End Region
#Region "RequestEthnicity"
   ''' <summary>
   ''' RequestEthnicity is a Boolean flag handled like the other Request flags in this file.
   ''' </summary>
   <VSEditor("tblServiceType", "RequestEthnicity")>
   Public Property RequestEthnicity As Boolean
      Get
         If Bootstrapper.isDesignMode Then Return False
         If ItemModel IsNot Nothing Then Return ItemModel.RequestEthnicity
         If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of Boolean)("RequestEthnicity")
         Return Nothing
      End Get
      Set(value As Boolean)
         Dim s_OldValue As Boolean = ItemModel.RequestEthnicity
         If ChangePropertyValue(ItemModel.RequestEthnicity, value, "RequestEthnicity") Then RaisePropertyChanged("RequestEthnicity")
         ' PropertyModified receives the value captured before the write, whether or not it
         ' changed.
         PropertyModified("RequestEthnicity", s_OldValue, True)
      End Set
   End Property
   Public ReadOnly Property RequestEthnicity_Label As String
      Get
         Dim s_ReturnValue As String = ""
         If Not UserGetLabelDsc("RequestEthnicity", s_ReturnValue) Then
            s_ReturnValue = EnsembleViewModel.GetTextString("RequestEthnicity", "Request Ethnicity")
         End If
         Return s_ReturnValue
      End Get
   End Property
   Public ReadOnly Property RequestEthnicity_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("RequestEthnicity")
            Case CheckVisibilityEnum.Hide
               Return False
            Case CheckVisibilityEnum.Show
               Return True
            Case CheckVisibilityEnum.ShowForRecordCard
               ' Under ShowForRecordCard the flag is visible in every view mode.
               If ViewMode = ViewModeEnum.ViewRecord Then Return True
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property RequestEthnicity_ToolTip As String
      Get
         Dim s_ReturnValue As String = UserDefinedToolTip("RequestEthnicity")
         If s_ReturnValue = "" Then s_ReturnValue = "Enter RequestEthnicity"
         Return s_ReturnValue
      End Get
   End Property
#End Region
#Region "RequestFSM"
   ''' <summary>
   ''' RequestFSM is a Boolean flag read from the record, then the lookup, and False otherwise.
   ''' </summary>
   <VSEditor("tblServiceType", "RequestFSM")>
   Public Property RequestFSM As Boolean
      Get
         If Bootstrapper.isDesignMode Then Return False
         If ItemModel IsNot Nothing Then Return ItemModel.RequestFSM
         If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of Boolean)("RequestFSM")
         Return Nothing
      End Get
      Set(value As Boolean)
         Dim s_OldValue As Boolean = ItemModel.RequestFSM
         ' The RequestFSM notification fires only when ChangePropertyValue returns True.
         If ChangePropertyValue(ItemModel.RequestFSM, value, "RequestFSM") Then RaisePropertyChanged("RequestFSM")
         PropertyModified("RequestFSM", s_OldValue, True)
      End Set
   End Property
   Public ReadOnly Property RequestFSM_Label As String
      Get
         Dim s_ReturnValue As String = ""
         If Not UserGetLabelDsc("RequestFSM", s_ReturnValue) Then
            ' The default caption keeps the column's short form when the text lookup has no entry.
            s_ReturnValue = EnsembleViewModel.GetTextString("RequestFSM", "Request FSM")
         End If
         Return s_ReturnValue
      End Get
   End Property
   Public ReadOnly Property RequestFSM_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("RequestFSM")
            Case CheckVisibilityEnum.Hide
               Return False
            Case CheckVisibilityEnum.Show
               Return True
            Case CheckVisibilityEnum.ShowForRecordCard
               If ViewMode = ViewModeEnum.ViewRecord Then Return True
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property RequestFSM_ToolTip As String
      Get
         Dim s_ReturnValue As String = UserDefinedToolTip("RequestFSM")
         If s_ReturnValue = "" Then s_ReturnValue = "Enter RequestFSM"
         Return s_ReturnValue
      End Get
   End Property
#End Region
#Region "RequestLAC"
   ''' <summary>
   ''' RequestLAC is the last Boolean flag in this file and follows the same get, set and visibility
   ''' rules as the other flags.
   ''' </summary>
   <VSEditor("tblServiceType", "RequestLAC")>
   Public Property RequestLAC As Boolean
      Get
         If Bootstrapper.isDesignMode Then Return False
         If ItemModel IsNot Nothing Then Return ItemModel.RequestLAC
         If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of Boolean)("RequestLAC")
         Return Nothing
      End Get
      Set(value As Boolean)
         Dim s_OldValue As Boolean = ItemModel.RequestLAC
         If ChangePropertyValue(ItemModel.RequestLAC, value, "RequestLAC") Then RaisePropertyChanged("RequestLAC")
         ' The prior value is reported even when the assignment left the flag unchanged.
         PropertyModified("RequestLAC", s_OldValue, True)
      End Set
   End Property
   Public ReadOnly Property RequestLAC_Label As String
      Get
         Dim s_ReturnValue As String = ""
         If Not UserGetLabelDsc("RequestLAC", s_ReturnValue) Then
            ' The default caption keeps the short column form when neither the user label hook nor
            ' the text lookup supplies one.
            s_ReturnValue = EnsembleViewModel.GetTextString("RequestLAC", "Request LAC")
         End If
         Return s_ReturnValue
      End Get
   End Property
   Public ReadOnly Property RequestLAC_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("RequestLAC")
            Case CheckVisibilityEnum.Hide
               Return False
            Case CheckVisibilityEnum.Show
               Return True
            Case CheckVisibilityEnum.ShowForRecordCard
               If ViewMode = ViewModeEnum.ViewRecord Then Return True
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property RequestLAC_ToolTip As String
      Get
         Dim s_ReturnValue As String = UserDefinedToolTip("RequestLAC")
         ' A null or empty user tooltip falls back to the generic prompt built from the column
         ' name.
         If s_ReturnValue = "" Then s_ReturnValue = "Enter RequestLAC"
         Return s_ReturnValue
      End Get
   End Property
#End Region
#End Region
End Class
