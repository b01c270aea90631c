' Exposes read-only fields of the member's group lookup (GroupID_GroupLK) and of the member this
' one progressed from, each with a label and a visibility rule, for binding in the UI. Each value
' property returns a fixed sample in design mode and otherwise reads through a lookup record with
' a null-conditional access. Labels and visibility first ask user code for an override
' (UserGetLabelDsc, UserCodeCheckVisibility) and fall back to a language string or to the current
' ViewMode. The ProgressedFrom record is cached in private fields and fetched from
' GroupMemberProxy by EnsureProgressedFrom_GroupMemberLKLoadedAsync. That fetch runs either when
' awaited directly or as a background task started by the lookup property's getter.
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel

#Region "Properties"
#Region "GroupID - LKGroup Properties"
    ''' <summary>
    ''' Unlike most visibility properties here, this one has no value and ignores ViewMode: Show and
    ''' Readonly both make it visible, while Hide and any other result hide it.
    ''' </summary>
    Public ReadOnly Property GroupID_EvidenceRequired_WithApplication_Visible As Boolean
        Get
            ' The string key must match the name that user code checks, so renaming the property
            ' without renaming the key silently changes which rule applies.
            Select Case UserCodeCheckVisibility("GroupID_EvidenceRequired_WithApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Readonly : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries the source table, column and a 4000-character maximum to whatever
    ''' reads VSEditor metadata; the property itself enforces no length.
    ''' </summary>
    <VSEditor("tblGroup", "EvidenceDsc", MaxLength:=4000)>
    Public ReadOnly Property GroupID_EvidenceDsc As String
        Get
            ' A fixed placeholder lets a designer render the field when no group record is loaded.
            If Bootstrapper.IsDesignMode Then : Return "(EvidenceDsc Value)" : End If
            ' Yields Nothing while GroupID_GroupLK is not loaded, rather than throwing.
            Return GroupID_GroupLK?.EvidenceDsc
        End Get
    End Property
    Public ReadOnly Property GroupID_EvidenceDsc_Label As String
        Get
            Dim ControlLabelValue = ""
            ' UserGetLabelDsc fills ControlLabelValue through its ByRef argument when user code
            ' supplies a label; when it returns False, the language lookup by key is used, with
            ' the English text as fallback.
            If UserGetLabelDsc("GroupID_EvidenceDsc", ControlLabelValue) = False Then : Return XperiosLanguage.GetLanguageString("EvidenceDsc", "Evidence") : End If
            Return ControlLabelValue
        End Get
    End Property
    Public ReadOnly Property GroupID_EvidenceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_EvidenceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' In View mode a Readonly field with no text is hidden. VB's string "=" treats
                ' Nothing as equal to "", so a missing group record also hides it; in any other
                ' mode Readonly stays visible.
                Case TortenixCoreEnums.CheckVisibilityEnum.Readonly : If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then : If Me.GroupID_EvidenceDsc = "" Then : Return False : End If : End If : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag read from the group record; design mode shows it unchecked.
    ''' </summary>
    <VSEditor("tblGroup", "RequestExperience")>
    Public ReadOnly Property GroupID_RequestExperience As Boolean
        Get
            If Bootstrapper.IsDesignMode Then : Return False : End If
            Return GroupID_GroupLK?.RequestExperience
        End Get
    End Property
    Public ReadOnly Property GroupID_RequestExperience_Label As String
        Get
            Dim ControlLabelValue = ""
            If UserGetLabelDsc("GroupID_RequestExperience", ControlLabelValue) = False Then : Return XperiosLanguage.GetLanguageString("RequestExperience", "Request Experience") : End If
            Return ControlLabelValue
        End Get
    End Property
    Public ReadOnly Property GroupID_RequestExperience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_RequestExperience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' For Readonly the ViewMode test changes nothing, so the field is visible in every
                ' mode, including when the flag is False.
                Case TortenixCoreEnums.CheckVisibilityEnum.Readonly : If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then : End If : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as RequestExperience: the value comes from the group lookup, the label can be
    ''' overridden, and Readonly is always visible.
    ''' </summary>
    <VSEditor("tblGroup", "RequestReason")>
    Public ReadOnly Property GroupID_RequestReason As Boolean
        Get
            If Bootstrapper.IsDesignMode Then : Return False : End If
            Return GroupID_GroupLK?.RequestReason
        End Get
    End Property
    Public ReadOnly Property GroupID_RequestReason_Label As String
        Get
            Dim ControlLabelValue = ""
            If UserGetLabelDsc("GroupID_RequestReason", ControlLabelValue) = False Then : Return XperiosLanguage.GetLanguageString("RequestReason", "Request Reason") : End If
            Return ControlLabelValue
        End Get
    End Property
    Public ReadOnly Property GroupID_RequestReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_RequestReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Readonly : If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then : End If : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Archive flag of the group, not of the member; it is only read here.
    ''' </summary>
    <VSEditor("tblGroup", "Archive")>
    Public ReadOnly Property GroupID_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then : Return False : End If
            Return GroupID_GroupLK?.Archive
        End Get
    End Property
    Public ReadOnly Property GroupID_Archive_Label As String
        Get
            Dim ControlLabelValue = ""
            If UserGetLabelDsc("GroupID_Archive", ControlLabelValue) = False Then : Return XperiosLanguage.GetLanguageString("Archive", "Archive") : End If
            Return ControlLabelValue
        End Get
    End Property
    Public ReadOnly Property GroupID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Readonly : If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then : End If : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the group's RequestShareContactInfo setting through the same lookup as the other
    ''' GroupID_ properties.
    ''' </summary>
    <VSEditor("tblGroup", "RequestShareContactInfo")>
    Public ReadOnly Property GroupID_RequestShareContactInfo As Boolean
        Get
            If Bootstrapper.IsDesignMode Then : Return False : End If
            Return GroupID_GroupLK?.RequestShareContactInfo
        End Get
    End Property
    Public ReadOnly Property GroupID_RequestShareContactInfo_Label As String
        Get
            Dim ControlLabelValue = ""
            If UserGetLabelDsc("GroupID_RequestShareContactInfo", ControlLabelValue) = False Then : Return XperiosLanguage.GetLanguageString("RequestShareContactInfo", "Request Share Contact Info") : End If
            Return ControlLabelValue
        End Get
    End Property
    Public ReadOnly Property GroupID_RequestShareContactInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_RequestShareContactInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Readonly : If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then : End If : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the group's UsePartLevel setting; design mode returns False like the other flags.
    ''' </summary>
    <VSEditor("tblGroup", "UsePartLevel")>
    Public ReadOnly Property GroupID_UsePartLevel As Boolean
        Get
            If Bootstrapper.IsDesignMode Then : Return False : End If
            Return GroupID_GroupLK?.UsePartLevel
        End Get
    End Property
    Public ReadOnly Property GroupID_UsePartLevel_Label As String
        Get
            Dim ControlLabelValue = ""
            If UserGetLabelDsc("GroupID_UsePartLevel", ControlLabelValue) = False Then : Return XperiosLanguage.GetLanguageString("UsePartLevel", "Use Part Level") : End If
            Return ControlLabelValue
        End Get
    End Property
    Public ReadOnly Property GroupID_UsePartLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_UsePartLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Readonly : If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then : End If : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid, so a group without a form gives Nothing rather than a default value; that
    ''' Nothing drives the visibility rule below.
    ''' </summary>
    <VSEditor("tblGroup", "AdditionalInformationForm")>
    Public ReadOnly Property GroupID_AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then : Return Guid.Parse("00000000-0000-0000-0000-000000000000") : End If
            Return GroupID_GroupLK?.AdditionalInformationForm
        End Get
    End Property
    Public ReadOnly Property GroupID_AdditionalInformationForm_Label As String
        Get
            Dim ControlLabelValue = ""
            If UserGetLabelDsc("GroupID_AdditionalInformationForm", ControlLabelValue) = False Then : Return XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form") : End If
            Return ControlLabelValue
        End Get
    End Property
    Public ReadOnly Property GroupID_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' In View mode a Readonly form reference is hidden when it is Nothing; otherwise
                ' Readonly shows it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Readonly : If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then : If Me.GroupID_AdditionalInformationForm Is Nothing Then : Return False : End If : End If : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Design mode shows a capacity of 1 so the designer has a non-zero sample.
    ''' </summary>
    <VSEditor("tblGroup", "Capacity")>
    Public ReadOnly Property GroupID_Capacity As Integer
        Get
            If Bootstrapper.IsDesignMode Then : Return 1 : End If
            Return GroupID_GroupLK?.Capacity
        End Get
    End Property
    Public ReadOnly Property GroupID_Capacity_Label As String
        Get
            Dim ControlLabelValue = ""
            If UserGetLabelDsc("GroupID_Capacity", ControlLabelValue) = False Then : Return XperiosLanguage.GetLanguageString("Capacity", "Capacity") : End If
            Return ControlLabelValue
        End Get
    End Property
    Public ReadOnly Property GroupID_Capacity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_Capacity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' For an Integer, "= Nothing" compares with 0, so in View mode a Readonly capacity
                ' of 0 is hidden, while a capacity of 5 shows.
                Case TortenixCoreEnums.CheckVisibilityEnum.Readonly : If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then : If Me.GroupID_Capacity = Nothing Then : Return False : End If : End If : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte code that GroupID_OverCapacityOption_Formatted turns into text; 1, 2 and 3 are the
    ''' values that have captions there.
    ''' </summary>
    <VSEditor("tblGroup", "OverCapacityOption")>
    Public ReadOnly Property GroupID_OverCapacityOption As Byte
        Get
            If Bootstrapper.IsDesignMode Then : Return 1 : End If
            Return GroupID_GroupLK?.OverCapacityOption
        End Get
    End Property
    ''' <summary>
    ''' Display text for the option code, where a user-code override takes precedence over the
    ''' built-in captions.
    ''' </summary>
    Public ReadOnly Property GroupID_OverCapacityOption_Formatted As String
        Get
            Dim strValue As String = ""
            ' UserGetFormattedValue fills strValue by reference; when it returns True that text is
            ' used as is and the captions below are skipped.
            If UserGetFormattedValue("GroupID_OverCapacityOption", strValue) Then : Return strValue : End If
            ' Maps codes to fixed English captions, e.g. 3 gives "Add to waiting list"; 0, 4 or
            ' any other code falls through to an empty string. These captions do not go through
            ' XperiosLanguage.
            Select Case GroupID_OverCapacityOption
                Case 1 : Return "Dont Allow"
                Case 2 : Return "Allow"
                Case 3 : Return "Add to waiting list"
            End Select
            Return ""
        End Get
    End Property
    Public ReadOnly Property GroupID_OverCapacityOption_Label As String
        Get
            Dim ControlLabelValue = ""
            If UserGetLabelDsc("GroupID_OverCapacityOption", ControlLabelValue) = False Then : Return XperiosLanguage.GetLanguageString("OverCapacityOption", "Over Capacity Option") : End If
            Return ControlLabelValue
        End Get
    End Property
    Public ReadOnly Property GroupID_OverCapacityOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_OverCapacityOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Readonly shows the option field in every mode, even when the code has no
                ' caption.
                Case TortenixCoreEnums.CheckVisibilityEnum.Readonly : If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then : End If : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Each of the three option values has its own visibility key, so user code can hide a single
    ''' choice (here code 1) without hiding the whole option field; Readonly counts as visible.
    ''' </summary>
    Public ReadOnly Property GroupID_OverCapacityOption_DontAllow_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_OverCapacityOption_DontAllow")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Readonly : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the choice for code 2; same rule as the other option choices.
    ''' </summary>
    Public ReadOnly Property GroupID_OverCapacityOption_Allow_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_OverCapacityOption_Allow")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Readonly : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the choice for code 3, the waiting-list option.
    ''' </summary>
    Public ReadOnly Property GroupID_OverCapacityOption_AddToWaitingList_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_OverCapacityOption_AddToWaitingList")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Readonly : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tagged with tblServiceType, but the value is still read from the group lookup record, which
    ''' carries the service type description.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property GroupID_ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then : Return "(ServiceTypeDsc Value)" : End If
            Return GroupID_GroupLK?.ServiceTypeDsc
        End Get
    End Property
    Public ReadOnly Property GroupID_ServiceTypeDsc_Label As String
        Get
            Dim ControlLabelValue = ""
            If UserGetLabelDsc("GroupID_ServiceTypeDsc", ControlLabelValue) = False Then : Return XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type") : End If
            Return ControlLabelValue
        End Get
    End Property
    Public ReadOnly Property GroupID_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Empty or Nothing text is hidden in View mode under Readonly, as with
                ' EvidenceDsc.
                Case TortenixCoreEnums.CheckVisibilityEnum.Readonly : If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then : If Me.GroupID_ServiceTypeDsc = "" Then : Return False : End If : End If : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Declared as one character long in the attribute; the value is shown as stored, with no
    ''' mapping to a caption.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property GroupID_InvoiceFrequency As String
        Get
            If Bootstrapper.IsDesignMode Then : Return "(InvoiceFrequency Value)" : End If
            Return GroupID_GroupLK?.InvoiceFrequency
        End Get
    End Property
    Public ReadOnly Property GroupID_InvoiceFrequency_Label As String
        Get
            Dim ControlLabelValue = ""
            If UserGetLabelDsc("GroupID_InvoiceFrequency", ControlLabelValue) = False Then : Return XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency") : End If
            Return ControlLabelValue
        End Get
    End Property
    Public ReadOnly Property GroupID_InvoiceFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' In View mode a Readonly frequency with no value is hidden; in other modes it
                ' stays visible.
                Case TortenixCoreEnums.CheckVisibilityEnum.Readonly : If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then : If Me.GroupID_InvoiceFrequency = "" Then : Return False : End If : End If : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region
#End Region

#Region "ProgressedFrom Property Ensure Loaded Procedures"
    ''' <summary>
    ''' Loads the record behind ProgressedFrom into m_ProgressedFrom_GroupMemberLK, unless the cache
    ''' already holds a loaded record with that ID. Callers that need the record should await this;
    ''' the lookup property's getter only starts it and does not wait.
    ''' </summary>
    Public Async Function EnsureProgressedFrom_GroupMemberLKLoadedAsync() As Task
        ' Nothing to load without a key. The cache is not cleared here; the property getter clears
        ' it when ProgressedFrom is Nothing.
        If Me.ProgressedFrom Is Nothing Then : Exit Function : End If

        ' Reentry guard: a call made while another load is running returns at once and does not
        ' wait for that load, so its caller may still see the old cached value.
        If Me.zz_LKLoadStarted_ProgressedFrom_GroupMemberLK = True Then : Return : End If
        Me.zz_LKLoadStarted_ProgressedFrom_GroupMemberLK = True

        Try
        Dim blnReload As Boolean = False
        ' Reload when nothing has been loaded yet, when the cache is empty, or when the cached
        ' record's ID no longer matches ProgressedFrom. For example, if ProgressedFrom changed
        ' from member A to member B, the cached A record fails the ID test and B is fetched.
        If Me.zz_LKLoaded_ProgressedFrom_GroupMemberLK = False Then : blnReload = True
        ElseIf Me.m_ProgressedFrom_GroupMemberLK Is Nothing Then : blnReload = True
        ElseIf Me.m_ProgressedFrom_GroupMemberLK.ID <> Me.ProgressedFrom Then : blnReload = True
        End If
        If blnReload = True Then
            ' The Loading flag stays True for the whole fetch.
            Me.zz_LK_ProgressedFrom_GroupMemberLK_Loading = True
            If Me.ProgressedFrom Is Nothing Then
                Me.m_ProgressedFrom_GroupMemberLK = Nothing
            Else
                ' A failed fetch leaves no cached record.
                Dim ret = Await New GroupMemberProxy(UseMaster, False).GroupMemberLookupItemAsync(Me.ProgressedFrom.Value)
                ' On success the model is wrapped in a new LKGroupMemberViewModel; on failure the
                ' cache becomes Nothing, and the next getter read will start another load.
                Me.m_ProgressedFrom_GroupMemberLK = If(ret.Success, New LKGroupMemberViewModel With {.LKGroupMemberModel = ret.Model}, Nothing)
            End If
            ' Records which key the cache was loaded for and marks the cache as loaded, so a later
            ' call with the same key and a cached record skips the fetch.
            Me.zz_LKID_ProgressedFrom_GroupMemberLK = Me.ProgressedFrom
            Me.zz_LKLoaded_ProgressedFrom_GroupMemberLK = True
            Me.zz_LK_ProgressedFrom_GroupMemberLK_Loading = False
        End If
        Finally
            ' Clearing the start flag in Finally lets later calls load again even if the fetch
            ' threw.
            Me.zz_LKLoadStarted_ProgressedFrom_GroupMemberLK = False
        End Try
    End Function

#End Region

#Region "LK Properties"
    ''' <summary>
    ''' Cached lookup record for ProgressedFrom; it is filled by the async loader or by the property
    ''' setter.
    ''' </summary>
    Private m_ProgressedFrom_GroupMemberLK As LKGroupMemberViewModel
    ''' <summary>
    ''' Set while EnsureProgressedFrom_GroupMemberLKLoadedAsync is running, and used as its reentry
    ''' guard.
    ''' </summary>
    Private zz_LKLoadStarted_ProgressedFrom_GroupMemberLK As Boolean = False
    ''' <summary>
    ''' Set once a load has finished; it never resets to False in this code.
    ''' </summary>
    Private zz_LKLoaded_ProgressedFrom_GroupMemberLK As Boolean = False
    ''' <summary>
    ''' The ProgressedFrom value the last load was done for; the reload decision compares the cached
    ''' record's ID instead.
    ''' </summary>
    Private zz_LKID_ProgressedFrom_GroupMemberLK As Guid?
    ''' <summary>
    ''' True only during a reload, between starting the fetch and storing its result.
    ''' </summary>
    Private zz_LK_ProgressedFrom_GroupMemberLK_Loading As Boolean = False
    ''' <summary>
    ''' Getter returns whatever is cached right now and, on a miss or a key mismatch, starts a
    ''' background load with Task.Run without awaiting it. A first read therefore usually returns
    ''' Nothing, and the record only appears on a later read.
    ''' </summary>
    Public Property ProgressedFrom_GroupMemberLK As LKGroupMemberViewModel
        Get
            If Not Me.ProgressedFrom Is Nothing Then
                If Me.m_ProgressedFrom_GroupMemberLK Is Nothing OrElse Me.m_ProgressedFrom_GroupMemberLK.ID <> Me.ProgressedFrom Then
                    Task.Run(Function() Me.EnsureProgressedFrom_GroupMemberLKLoadedAsync())
                End If
            Else
                ' A cleared key also clears the cached record, so the ProgressedFrom_ properties
                ' read Nothing or their defaults.
                m_ProgressedFrom_GroupMemberLK = Nothing
            End If
            Return m_ProgressedFrom_GroupMemberLK
        End Get
        Set(value As LKGroupMemberViewModel)
            ' Setting a record also drives the key. ProgressedFrom is updated, and the change
            ' marked, only when the key differs or is Nothing. Assigning Nothing clears the cache
            ' but leaves ProgressedFrom unchanged.
            Me.m_ProgressedFrom_GroupMemberLK = value
            If Not Me.m_ProgressedFrom_GroupMemberLK Is Nothing Then
                ' When ProgressedFrom is Nothing the "<>" yields Nothing, which OrElse treats as
                ' False; the explicit Is Nothing test is what lets the first assignment through.
                If Me.ProgressedFrom <> Me.m_ProgressedFrom_GroupMemberLK.ID OrElse Me.ProgressedFrom Is Nothing Then
                    Me.ProgressedFrom = Me.m_ProgressedFrom_GroupMemberLK.ID
                    ' An attached item marks its ParentCollection as modified rather than itself.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Reads through the lookup getter, so it can start a background load and returns Nothing until
    ''' the record arrives.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then : Return "(DisplayName)" : End If
            Return ProgressedFrom_GroupMemberLK?.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' Group of the member this one progressed from, read from that member's lookup record rather
    ''' than from this member's own group.
    ''' </summary>
    <VSEditor("tblGroupMember", "GroupID")>
    Public ReadOnly Property ProgressedFrom_GroupID As Guid
        Get
            If Bootstrapper.IsDesignMode Then : Return Guid.Parse("00000000-0000-0000-0000-000000000000") : End If
            ' The property is a non-nullable Guid, so a missing or not-yet-loaded record gives
            ' Guid.Empty instead of Nothing.
            Return If(ProgressedFrom_GroupMemberLK?.GroupID, Guid.Empty)
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_GroupID_Label As String
        Get
            Dim ControlLabelValue = ""
            If UserGetLabelDsc("ProgressedFrom_GroupID", ControlLabelValue) = False Then : Return XperiosLanguage.GetLanguageString("GroupID", "Group ID") : End If
            Return ControlLabelValue
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_GroupID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Readonly shows the field in every mode, so a missing record appears as the empty
                ' fallback value rather than being hidden.
                Case TortenixCoreEnums.CheckVisibilityEnum.Readonly : If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then : End If : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid from the progressed-from record; it is Nothing both when the record has no
    ''' pupil and while the record is still loading.
    ''' </summary>
    <VSEditor("tblGroupMember", "PupilID")>
    Public ReadOnly Property ProgressedFrom_PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then : Return Guid.Parse("00000000-0000-0000-0000-000000000000") : End If
            Return ProgressedFrom_GroupMemberLK?.PupilID
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_PupilID_Label As String
        Get
            Dim ControlLabelValue = ""
            If UserGetLabelDsc("ProgressedFrom_PupilID", ControlLabelValue) = False Then : Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID") : End If
            Return ControlLabelValue
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' In View mode a Readonly pupil ID that is Nothing is hidden, which also hides it
                ' while the lookup record is still loading.
                Case TortenixCoreEnums.CheckVisibilityEnum.Readonly : If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then : If Me.ProgressedFrom_PupilID Is Nothing Then : Return False : End If : End If : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single-character status of the progressed-from member; design mode shows "A" as a sample
    ''' value.
    ''' </summary>
    <VSEditor("tblGroupMember", "Status", MaxLength:=1)>
    Public ReadOnly Property ProgressedFrom_Status As String
        Get
            If Bootstrapper.IsDesignMode Then : Return "A" : End If
            ' Nothing when ProgressedFrom is unset or its record has not loaded yet.
            Return ProgressedFrom_GroupMemberLK?.Status
        End Get
    End Property

#End Region

End Class
