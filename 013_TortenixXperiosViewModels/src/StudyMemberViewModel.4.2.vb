Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class StudyMemberViewModel
    Inherits PupilActivityViewModel
    Implements Tortenix.Core.ViewModels.ITaskPanelViewModel

#Region "UserCodeCheckVisibility"
    Public ReadOnly Property Study_Visible As Boolean
        Get
            ' Disable still counts as visible here, because this property only decides whether the
            ' field is shown. Under Dynamic both view modes return True, and any unrecognised
            ' result hides the field.
            Select Case UserCodeCheckVisibility("Study")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Disable
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case Else
                            Return True
                        End Select
                    
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Study_ToolTip As String 
        Get
            Dim ToolTip As String = UserDefinedToolTip("Study")
            ' VB treats a Nothing tooltip as equal to "", so Nothing comes back as "".
            If ToolTip = "" Then Return ""
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblStudyMember", "StudyMember")>
    Public Property StudyMember As Guid
        Get
            ' Design mode gets fixed placeholder values, so the designer never touches ItemModel
            ' or the lookup.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The item model takes precedence over the lookup view model when both are present.
            If ItemModel IsNot Nothing Then Return DirectCast(ItemModel, StudyMemberModel).StudyMember
            If LKStudyMemberViewModel IsNot Nothing Then Return LKStudyMemberViewModel.GetValue(Of Guid)("ID")

            ' Return Nothing from a Guid property yields Guid.Empty.
            Return Nothing
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim m_OldValue As Guid = DirectCast(ItemModel, StudyMemberModel).StudyMember
                If ChangePropertyValue(DirectCast(ItemModel, StudyMemberModel).StudyMember, value, "StudyMember") Then 
                    RaisePropertyChanged("StudyMember")
                End If
                ' The record is marked modified even when the value is unchanged.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                ' In this setter Modified is set whether or not the item is attached. The other
                ' setters set it only for detached items.
                Modified = True
                PropertyModified(Of Guid)("StudyMember", m_OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property StudyMember_Label As String
        Get
            Dim m_Label As String = ""
            If Not UserGetLabelDsc("StudyMember", m_Label) Then
                m_Label = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("StudyMember", "Study Member")
            End If
            Return m_Label
        End Get
    End Property

    Public ReadOnly Property StudyMember_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Disable
                    ' Disabled fields remain visible. Dynamic shows this field in every view mode.
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case Else
                            Return True
                        End Select
                    
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StudyMember_ToolTip As String 
        Get
            Dim ToolTip As String = UserDefinedToolTip("StudyMember")
            ' A Nothing tooltip compares equal to "" and is returned as "".
            If ToolTip = "" Then Return ""
            Return ToolTip
        End Get
    End Property

#End Region


#Region "Scalar Property Wrappers"
    Public Overrides Property Tags As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            If ItemModel IsNot Nothing Then Return DirectCast(ItemModel, StudyMemberModel).Tags
            If LKStudyMemberViewModel IsNot Nothing Then Return LKStudyMemberViewModel.GetValue(Of String)("Tags")

            ' With neither an item model nor a lookup, Tags is a null string, not "".
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored and leaves the stored tags unchanged. Assign "" to clear
            ' them.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim m_OldValue As String = DirectCast(ItemModel, StudyMemberModel).Tags
                If ChangePropertyValue(DirectCast(ItemModel, StudyMemberModel).Tags, value, "Tags") Then 
                    RaisePropertyChanged("Tags")
                  
                End If
                ' MarkAsModified and PropertyModified run even when ChangePropertyValue reports no
                ' change, so assigning the current value still marks the record modified.
                ItemModel.MarkAsModified()
                ' An attached item flags its parent collection. A detached one flags only itself.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
                PropertyModified(Of String)("Tags", m_OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Tags_Label As String
        Get
            Dim m_Label As String = ""
            ' A user-defined label takes precedence. The language lookup is used only when none is
            ' defined.
            If Not UserGetLabelDsc("Tags", m_Label) Then
                m_Label = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return m_Label
        End Get
    End Property

    Public Overrides ReadOnly Property Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Disable
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then
                        ' VB string equality treats Nothing as "", so Tags that are Nothing or
                        ' empty both hide the field in Add mode.
                        If "" = Tags Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Tags_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Tags")
            If ToolTip = "" Then Return ""
            Return ToolTip
        End Get
    End Property

    Public Overrides Property VATCode As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return DirectCast(ItemModel, StudyMemberModel).VATCode
            If LKStudyMemberViewModel IsNot Nothing Then Return LKStudyMemberViewModel.GetValue(Of Guid?)("VATCode")

            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim m_OldValue As Guid? = DirectCast(ItemModel, StudyMemberModel).VATCode
                If ChangePropertyValue(DirectCast(ItemModel, StudyMemberModel).VATCode, value, "VATCode") Then 
                    RaisePropertyChanged("VATCode")
                    ' In Add mode under Dynamic, visibility depends on VATCode.HasValue, so it
                    ' must be re-evaluated whenever the code changes.
                    RaisePropertyChanged("VATCode_Visible")
                    RaisePropertyChanged("VATCode_VATCodeLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
                PropertyModified(Of Guid?)("VATCode", m_OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property VATCode_Label As String
        Get
            Dim m_Label As String = ""
            If Not UserGetLabelDsc("VATCode", m_Label) Then
                m_Label = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return m_Label
        End Get
    End Property

    Public Overrides Property VATCode_IsChecked As Boolean
        Get
            Return VATCode.HasValue
        End Get
        Set(value As Boolean)
            ' The old value is read before any change, so PropertyModified gets the checked state
            ' from before this call.
            Dim m_OldValue As Boolean = VATCode.HasValue
            ' Unchecking clears the code. Checking picks the first available code, in list order,
            ' as the default.
            If value = False Then
                    VATCode = Nothing
                Else
                    If AvailableVATCodeLK.Count = 0 Then

                        ' With no codes available, VATCode stays empty, so the getter still
                        ' returns False after the user checks the box.
                        BaseViewModel.DisplayMessage("Select " & VATCode_Label, "No 'VATCodes' found. Please close this form and define at least one 'VATCode' in order to select this option")
                    
                    Else
                        VATCode_VATCodeLK = AvailableVATCodeLK(0)
                        RaisePropertyChanged("VATCode_VATCodeLK")
                    End If

                End If
            ' These notifications are raised even when nothing was selected, so a bound checkbox
            ' is re-read and falls back to unchecked.
            RaisePropertyChanged("VATCode_IsChecked")
            RaisePropertyChanged("VATCode_Visible")
            PropertyModified(Of Boolean)("VATCode_IsChecked", m_OldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Disable
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then
                        ' In Add mode the field stays hidden until a code is chosen. In every
                        ' other mode it is shown.
                        If Not VATCode.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property VATCode_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("VATCode")
            If ToolTip = "" Then Return ""
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides the base member by name. Code holding this object through a base-class
    ''' reference gets the base version instead.
    ''' </summary>
    Public Shadows ReadOnly Property VATRate_Formatted As String
        Get
            Dim m_Label As String = ""
            ' A user-defined format takes precedence over the plain numeric text.
            If Not UserGetFormattedValue("VATRate", m_Label) Then
                ' The fallback uses the current culture, so 17.5 shows as "17.5" or "17,5"
                ' depending on the culture's decimal separator.
                m_Label = String.Format("{0}", VATRate)
            End If
            Return m_Label
        End Get
    End Property

    Public Overrides Property VATRate As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return DirectCast(ItemModel, StudyMemberModel).VATRate
            If LKStudyMemberViewModel IsNot Nothing Then Return LKStudyMemberViewModel.GetValue(Of Single)("VATRate")

            ' Return Nothing from a Single property yields 0.
            Return Nothing
        End Get
        Set(value As Single)
            If ItemModel IsNot Nothing Then
                Dim m_OldValue As Single = DirectCast(ItemModel, StudyMemberModel).VATRate
                If ChangePropertyValue(DirectCast(ItemModel, StudyMemberModel).VATRate, value, "VATRate") Then 
                    RaisePropertyChanged("VATRate")
                    RaisePropertyChanged("VATRate_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
                PropertyModified(Of Single)("VATRate", m_OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property VATRate_Label As String
        Get
            Dim m_Label As String = ""
            If Not UserGetLabelDsc("VATRate", m_Label) Then
                m_Label = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return m_Label
        End Get
    End Property

    Public Overrides ReadOnly Property VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Disable
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then
                        ' Only a rate of exactly 0 hides the field in Add mode. Any other value,
                        ' including a negative one, shows it.
                        If 0 = VATRate Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property VATRate_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("VATRate")
            If ToolTip = "" Then Return ""
            Return ToolTip
        End Get
    End Property

#End Region

#Region "Constructor and Load Methods"
    Public Sub New(ParentCollection As IStudyMemberViewModelCollection , Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = True) 
        m_UseAs = UseAsEnum.StudyMemberEntry
        MyBase.ParentListCollection = ParentCollection
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        ' The item joins the parent's list before InitialiseViewModel runs, so the list can
        ' already hold it while it is still being set up.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ItemTypeDsc = "StudyMembers"

        ' Initialisation runs last, after the model, lookup, attach flag and complexity flag have
        ' all been assigned.
        InitialiseViewModel()

    End Sub


    ''' <summary>
    ''' Reload Item from database, but only if item has been already loaded, or newitem
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of Core.ServerReplyContext)
        ' An ID of Guid.Empty marks an item that was never saved. There is nothing to fetch, so
        ' the result is reported as success.
        If StudyMemberModel IsNot Nothing AndAlso StudyMemberModel.ID <> Guid.Empty Then
            Return Await GetItemAsync()
        End If
        Return New Core.ServerReplyContext With {.Result = True}
    End Function
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of Core.ServerReplyContext)
        If ItemModel IsNot Nothing Then
            ' Converting the ID to text and parsing it back gives the same Guid.
            Dim m_Reply As Core.Reply = Await Tortenix.Xperios.ClientServices.StudyMemberClientService.PopulateAsync(System.Guid.Parse(DirectCast(ItemModel, StudyMemberModel).ID.ToString), IncludeDependantsMask)
            If m_Reply IsNot Nothing Then
                Await LoadItemAsync(m_Reply)
                Return New Core.ServerReplyContext With {.Result = m_Reply.Result, .ReplyDescription = m_Reply.ReplyDescription}
            End If
        End If
        ' False is returned without a ReplyDescription when there is no item model or the service
        ' returned no reply.
        Return New Core.ServerReplyContext With {.Result = False}

    End Function
    ''' <summary>
    ''' This overload loads by the given ID and does not need an existing item model.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of Core.ServerReplyContext)
        Dim m_Reply As Core.Reply = Await Tortenix.Xperios.ClientServices.StudyMemberClientService.PopulateAsync(ID, IncludeDependantsMask)
        If m_Reply IsNot Nothing Then
            Await LoadItemAsync(m_Reply)
            Return New Core.ServerReplyContext With {.Result = m_Reply.Result, .ReplyDescription = m_Reply.ReplyDescription}
        End If
        Return New Core.ServerReplyContext With {.Result = False}
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of Core.ServerReplyContext)
        Dim m_Reply As Core.Reply = Await Tortenix.Xperios.ClientServices.StudyMemberClientService.GetLinkedTablesAsync(Me.ID)
        If m_Reply IsNot Nothing Then
            Await LoadItemAsync(m_Reply)
            Return New Core.ServerReplyContext With {.Result = m_Reply.Result, .ReplyDescription = m_Reply.ReplyDescription}
        End If
        Return New Core.ServerReplyContext With {.Result = False}
    End Function


    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of Core.ServerReplyContext)

    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of Core.ServerReplyContext)
        ' The base save runs first. If it fails, the update is never sent and the base result is
        ' returned unchanged.
        Dim m_ServerReplyContext As Core.ServerReplyContext = Await MyBase.SaveDataAsync
        If m_ServerReplyContext.Result = False Then Return m_ServerReplyContext
        Dim m_Reply As Tortenix.Core.Reply = Await Tortenix.Xperios.ClientServices.StudyMemberClientService.UpdateAsync(ItemModel)
        ' Locks are refreshed after the update whatever its result.
        Me.RefreshLocks()
        Return New Core.ServerReplyContext With {.Result = m_Reply.Result, .ReplyDescription = m_Reply.ReplyDescription}
    End Function

    Public Async Function UpdateLKDataAsync(StudyMemberProxy As StudyMemberProxy) As Task
        If StudyMemberProxy IsNot Nothing Then

        End If
    End Function


#End Region

#Region "Lookup Collections"
    Protected Overrides Sub InitLookupViewModel()
        ' A new lookup model starts empty, so lookup reads return defaults until data is loaded
        ' into it.
        Dim m_Model = New LKStudyMemberModel
        Dim m_View = New LKStudyMemberViewModel With {.LKStudyMemberModel = m_Model}
        LKViewModel = m_View
    End Sub

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Dim m_AppList As List(Of LKAppointmentProxy) = Tortenix.Xperios.ClientServices.AppointmentClientService.PopulateAllLK()
        Dim m_PupilList As List(Of AuditionApplicantProxy) = Tortenix.Xperios.ClientServices.AuditionApplicantClientService.PopulateAllLK()

    End Function

#End Region

#Region "AuditionApplicant_AuditionApplicantLK foreign table properties wrapers."
    Public ReadOnly Property LKStudyMemberViewModel As LKStudyMemberViewModel
        Get
            ' DirectCast passes Nothing through as Nothing but throws InvalidCastException if
            ' LKViewModel holds another type.
            Return DirectCast(LKViewModel, LKStudyMemberViewModel)
        End Get
    End Property

    Public Property AuditionApplicant_AuditionApplicantLK As LKAuditionApplicantViewModel
        Get
            If AuditionApplicant.HasValue Then
                If m_AuditionApplicant_AuditionApplicantLK Is Nothing OrElse m_AuditionApplicant_AuditionApplicantLK.ID <> AuditionApplicant Then
                    ' The getter never waits for this load. It returns whatever is cached now,
                    ' which is Nothing or an applicant with another ID until the background load
                    ' replaces it.
                    Task.Run(Async Function()
                                 Await EnsureAuditionApplicant_AuditionApplicantLKLoadedAsync()
                             End Function)
                End If
            Else
                ' Clearing the cache here means that a later applicant ID always starts a fresh
                ' load instead of matching a stale entry.
                m_AuditionApplicant_AuditionApplicantLK = Nothing
            End If
            Return m_AuditionApplicant_AuditionApplicantLK
        End Get
        Set(value As LKAuditionApplicantViewModel)
            ' The field is stored before the ID check. Assigning Nothing clears the cache but
            ' keeps the stored applicant ID, so the next get starts a reload for that ID.
            m_AuditionApplicant_AuditionApplicantLK = value
            If m_AuditionApplicant_AuditionApplicantLK IsNot Nothing Then
                ' When AuditionApplicant is Nothing, the <> comparison gives Nothing rather than
                ' True. The HasValue test is what makes the first assignment go through.
                If AuditionApplicant <> m_AuditionApplicant_AuditionApplicantLK.ID Or Not AuditionApplicant.HasValue Then
                    AuditionApplicant = m_AuditionApplicant_AuditionApplicantLK.ID
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property AuditionApplicant_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' This is Nothing until the applicant lookup has finished loading.
            Return AuditionApplicant_AuditionApplicantLK?.DisplayName
        End Get
    End Property

    <VSEditor("tblAuditionApplicant", "Audition")>
    Public ReadOnly Property AuditionApplicant_Audition As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Without a loaded applicant this returns Guid.Empty, while the other applicant fields
            ' return Nothing.
            Return If(AuditionApplicant_AuditionApplicantLK?.Audition, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Audition_Label As String
        Get
            Dim m_Label As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_Audition", m_Label) Then
                m_Label = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return m_Label
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Disable
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    ' Both branches return True, so Dynamic means always visible for this field.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAuditionApplicant", "PupilID")>
    Public ReadOnly Property AuditionApplicant_PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' This is Nothing both when the applicant has no pupil and while the applicant is not
            ' loaded.
            Return AuditionApplicant_AuditionApplicantLK?.PupilID
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_PupilID_Label As String
        Get
            Dim m_Label As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_PupilID", m_Label) Then
                m_Label = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return m_Label
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Disable
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then
                        ' The pupil ID is Nothing while the applicant is still loading, so in Add
                        ' mode the field stays hidden until the load completes.
                        If Not AuditionApplicant_PupilID.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAuditionApplicant", "Debtor")>
    Public ReadOnly Property AuditionApplicant_Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return AuditionApplicant_AuditionApplicantLK?.Debtor
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Debtor_Label As String
        Get
            Dim m_Label As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_Debtor", m_Label) Then
                m_Label = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return m_Label
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Disable
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then
                        ' In Add mode the debtor field is hidden while the applicant has no debtor
                        ' or has not been loaded yet.
                        If Not AuditionApplicant_Debtor.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAuditionApplicant", "Booker")>
    Public ReadOnly Property AuditionApplicant_Booker As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return AuditionApplicant_AuditionApplicantLK?.Booker
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Booker_Label As String
        Get
            Dim m_Label As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_Booker", m_Label) Then
                m_Label = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return m_Label
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Disable
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then
                        ' In Add mode the booker field is hidden while the applicant has no booker
                        ' or has not been loaded yet.
                        If Not AuditionApplicant_Booker.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
End Class
