Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Imports Tortenix.Xperios.Core

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

    Public Overrides Property VATCode As Guid?
        Get

        End Get
        Set(value As Guid?)
            ' With no item model loaded, the assignment is silently dropped and nothing is marked
            ' modified.
            If Not ItemModel Is Nothing Then
                Dim OldValue = CType(ItemModel, PupilActivityModel).VATCode
                ' ItemModel must be a GroupMemberModel. The old value is read through the
                ' PupilActivityModel cast and written through the GroupMemberModel cast, so the
                ' same object has to satisfy both. The three change events fire only when
                ' ChangePropertyValue reports a real change. VATCode_Visible and VATCode_VATCodeLK
                ' depend on the code, so they are raised with it.
                If ChangePropertyValue(CType(ItemModel, GroupMemberModel).VATCode, value, "VATCode") Then
                    RaisePropertyChanged("VATCode")
                    RaisePropertyChanged("VATCode_Visible")
                    RaisePropertyChanged("VATCode_VATCodeLK")
                End If
                ' These run even when the value did not change. Setting the same code still marks
                ' the item, its parent collection and this view model as modified and logs the
                ' edit.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("VATCode", OldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property VATCode_Label As String
        Get
            Dim Dsc As String = ""
            ' A user-defined label wins. Otherwise the language string keyed by the column name is
            ' used, with the given English text as the default.
            If UserGetLabelDsc("VATCode", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Else
                Return Dsc
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property VATCode_ToolTip As String
        Get
            ' UserDefinedToolTip returning Nothing also compares equal to "" in VB, so it falls
            ' back to the language string as well.
            Dim Txt As String = UserDefinedToolTip("VATCode")
            If Txt = "" Then Txt = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
            Return Txt
        End Get
    End Property
    Public Overrides Property VATRate As Single
        Get
            ' Value precedence: a fixed value in the designer, then the loaded item model, then
            ' the lookup copy, and 0 when neither exists.
            If Bootstrapper.IsDesignMode Then
                Return 1.0
            Else
                If Not ItemModel Is Nothing Then
                    Return CType(ItemModel, PupilActivityModel).VATRate
                Else
                    If Not LKGroupMemberViewModel Is Nothing Then
                        Return LKGroupMemberViewModel.GetValue(Of Single)("VATRate")
                    Else
                        Return 0
                    End If
                End If
            End If
        End Get
        Set(value As Single)
            ' With no item model loaded, the assignment is dropped. Otherwise the item, the parent
            ' collection and this view model are marked modified and the edit is logged, even when
            ' the rate is unchanged.
            If Not ItemModel Is Nothing Then
                Dim OldValue As Single = CType(ItemModel, PupilActivityModel).VATRate
                If ChangePropertyValue(CType(ItemModel, GroupMemberModel).VATRate, value, "VATRate") Then
                    RaisePropertyChanged("VATRate")
                    ' The formatted text is derived from the rate, so it must be refreshed with
                    ' it.
                    RaisePropertyChanged("VATRate_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("VATRate", OldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property VATRate_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("VATRate", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            Else
                Return Dsc
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property VATRate_ToolTip As String
        Get
            Dim Txt As String = UserDefinedToolTip("VATRate")
            If Txt = "" Then Txt = XperiosLanguage.GetLanguageString("VATRate_ToolTip", "Enter VATRate")
            Return Txt
        End Get
    End Property
    Public Overrides Property VATValue As Decimal
        Get
            ' Value precedence: a fixed value in the designer, then the loaded item model, then
            ' the lookup copy, and 0 when neither exists.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Not ItemModel Is Nothing Then
                    Return CType(ItemModel, PupilActivityModel).VATValue
                Else
                    If Not LKGroupMemberViewModel Is Nothing Then
                        Return LKGroupMemberViewModel.GetValue(Of Decimal)("VATValue")
                    Else
                        Return 0
                    End If
                End If
            End If
        End Get
        Set(value As Decimal)
            ' With no item model loaded, the assignment is dropped. Otherwise the item, the parent
            ' collection and this view model are marked modified and the edit is logged, even when
            ' the amount is unchanged.
            If Not ItemModel Is Nothing Then
                Dim OldValue As Decimal = CType(ItemModel, PupilActivityModel).VATValue
                If ChangePropertyValue(CType(ItemModel, GroupMemberModel).VATValue, value, "VATValue") Then
                    RaisePropertyChanged("VATValue")
                    ' The formatted text is derived from the amount, so it must be refreshed with
                    ' it.
                    RaisePropertyChanged("VATValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("VATValue", OldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property VATValue_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("VATValue", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            Else
                Return Dsc
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property VATValue_ToolTip As String
        Get
            Dim Txt As String = UserDefinedToolTip("VATValue")
            If Txt = "" Then Txt = XperiosLanguage.GetLanguageString("VATValue_ToolTip", "Enter VATValue")
            Return Txt
        End Get
    End Property
    Public Overloads ReadOnly Property LKGroupMemberViewModel() As LKGroupMemberViewModel
        Get
            Return LKViewModel
        End Get
    End Property
    ''' <summary>
    ''' Starts expanded.
    ''' </summary>
    Property MembershipIsExpanded As Boolean = True
    ''' <summary>
    ''' The parent, model and lookup must be assigned before InitialiseViewModel runs.
    ''' ParentCollection may be Nothing only when Attach is False, since attaching adds this view
    ''' model to the parent's VmList.
    ''' </summary>
    Public Sub New(ParentCollection As GroupMembersViewModel, Attach As Boolean, ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        If Attach = True Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        ' Set before InitialiseViewModel, which runs next.
        ItemTypeDsc = "GroupMembers"
        InitialiseViewModel()
    End Sub

    Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' Loads by the GroupMemberID held in the lookup view model.
        Return Await GetItemAsync()
    End Function

    Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext
        ' An attached view model that already holds its model has nothing to fetch. Both checks
        ' are evaluated here, because And does not short-circuit.
        If Attached And Not ItemModelBase Is Nothing Then
            Return New ServerReplyContext With {.Success = True}
        End If
        If ViewModelLoaded = True Then
            Return New ServerReplyContext With {.Success = True}
        End If
        ' Another call is already loading. This thread blocks in 10 ms steps until ModelLoading
        ' clears. It then reports success whatever that other load returned.
        If ModelLoading = True Then
            Do
                System.Threading.Thread.Sleep(10)
            Loop Until ModelLoading = False
            Return New ServerReplyContext With {.Success = True}
        End If
        ModelLoading = True
        ModelAvailable = False
        Reply = Await GetLinkedTablesAsync()
        If Reply.Success = True Then
            ' The ID comes from the lookup view model. LKViewModel must therefore be set and be an
            ' LKGroupMemberViewModel, or this line throws.
            Reply = Await GetItem(CType(LKViewModel, LKGroupMemberViewModel).GroupMemberID)
            If Reply.Success = True Then
                Return Reply
            End If
        End If
        ' Reached only on failure. Clearing ModelLoading lets a later call retry, and the error
        ' text is shown through Document.
        ModelLoading = False
        Document = Reply.FormatError
        Return Reply
    End Function


    Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext
        ' Same guards as the parameterless overload, but the ID is given by the caller instead of
        ' being read from the lookup view model.
        If Attached And Not ItemModelBase Is Nothing Then Return New ServerReplyContext With {.Success = True}
        If ViewModelLoaded = True Then Return New ServerReplyContext With {.Success = True}
        If ModelLoading = True Then
            Do
                System.Threading.Thread.Sleep(10)
            Loop Until ModelLoading = False
            Return New ServerReplyContext With {.Success = True}
        End If
        ModelLoading = True
        ModelAvailable = False
        Reply = Await GetLinkedTablesAsync()
        If Reply.Success = True Then
            Reply = Await GetItem(ID)
            If Reply.Success = True Then
                Return Reply
            End If
        End If
        ' Reached only on failure. Clearing ModelLoading lets a later call retry, and the error
        ' text is shown through Document.
        ModelLoading = False
        Document = Reply.FormatError
        Return Reply
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Dim ItemModelPrior As GroupMemberModel = CType(ItemModel, GroupMemberModel)
        ' The pupil-activity tables are loaded through a helper view model built over the same
        ' model and lookup, with no parent and not attached. This view model's own tables are
        ' loaded only if that step succeeds. The first failing reply is returned.
        Dim VMPupilActivity As New PupilActivityViewModel(Nothing, False, ItemModelPrior, LKViewModel)
        Dim Reply As ServerReplyContext = Await VMPupilActivity.GetLinkedTablesAsync()
        If Reply.Success = True Then
            Reply = Await LoadLinkedTablesAsync()
        End If
        Return Reply
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await MyBase.LoadLinkedTablesAsync()
    End Function


    Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext
        ' The pupil-activity part is saved first through an unattached helper view model. The
        ' group-member data is saved only when that succeeds. On failure the base reply is
        ' returned and nothing at this level is written.
        Dim VMPupilActivity As New PupilActivityViewModel(Nothing, False, ItemModel, LKViewModel)
        Reply = Await VMPupilActivity.SaveDataAsync()
        If Reply.Success = True Then
            Return Await SaveViewModelData()
        Else
            Return Reply
        End If
    End Function

    Public Overloads Async Function UpdateLKDataAsync(ByVal GroupMemberProxy As GroupMemberProxy) As Task
        ' The pupil-activity lookup fields are refreshed first from the nested proxy. A Nothing
        ' GroupMemberProxy throws here, before any group-member field is touched.
        Await MyBase.UpdateLKPupilActivityDataAsync(GroupMemberProxy.PupilActivityProxy)
        With LKGroupMemberViewModel
            .LKGroupMemberModel.GroupMemberID = GroupMemberProxy.GroupMemberID
            .LKGroupMemberModel.Group_ID = GroupMemberProxy.Group_ID
            .LKGroupMemberModel.ServiceUserID = GroupMemberProxy.ServiceUserID
            .LKGroupMemberModel.StartDate = GroupMemberProxy.StartDate
            .LKGroupMemberModel.Concession = GroupMemberProxy.Concession
            .LKGroupMemberModel.Concession_Formatted = GroupMemberProxy.Concession_Formatted
            .LKGroupMemberModel.VATRate = GroupMemberProxy.VATRate
            .LKGroupMemberModel.VATValue = GroupMemberProxy.VATValue
        End With
    End Function
    Protected Overrides Sub InitLookupViewModel()
        Dim LKViewModel As New LKGroupMemberViewModel With {
            .LKGroupMemberModel = New LKGroupMemberModel()
        }
        ' This replaces any existing lookup view model with a fresh, empty lookup model.
        Me.LKViewModel = LKViewModel
    End Sub
    Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' ItemModel must be a GroupMemberModel and LKViewModel an LKGroupMemberViewModel, or these
        ' casts fail.
        Dim LK As LKGroupMemberModel = CType(LKViewModel, LKGroupMemberViewModel).LKGroupMemberModel
        Dim ItemModelPrior As GroupMemberModel = CType(ItemModel, GroupMemberModel)
        ' Lookups load in two stages. The base pupil-activity lookups load through a helper view
        ' model. The group-member fields are copied from the item model only if that succeeds, so
        ' on failure LK keeps its previous values. The caller gets the base result unchanged.
        Dim VM As New PupilActivityViewModel(Nothing, False, ItemModelPrior)
        Dim Result As Boolean = Await VM.LoadLookupsAsync()
        If Result = True Then
            LK.Group_ID = ItemModelPrior.Group_ID
            LK.ServiceUserID = ItemModelPrior.ServiceUserID
            LK.StartDate = ItemModelPrior.StartDate
            LK.Concession = ItemModelPrior.Concession
            LK.Concession_Formatted = ItemModelPrior.Concession_Formatted
            LK.VATRate = ItemModelPrior.VATRate
            LK.VATValue = ItemModelPrior.VATValue
        End If
        Return Result
    End Function

    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AcademicYearDsc Value)"
            Else
                Return AcademicYear_AcademicYearLK?.AcademicYearDsc
            End If
        End Get
    End Property
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("AcademicYear_AcademicYearDsc", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            Else
                Return Dsc
            End If
        End Get
    End Property
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible As Boolean
        Get
            ' Visibility rule used by every _Visible property. An explicit Hide or Show from user
            ' code wins. When it is Notspecified, single-record display hides a field with no
            ' value and every other view mode shows it. Any other result hides it.
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SingleDisplay
                            ' In VB a Nothing string equals "", so a missing academic-year lookup
                            ' hides this field in single display.
                            If AcademicYear_AcademicYearDsc = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return AcademicYear_AcademicYearLK?.AcademicYearNo
            End If
        End Get
    End Property
    Public ReadOnly Property AcademicYear_AcademicYearNo_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("AcademicYear_AcademicYearNo", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            Else
                Return Dsc
            End If
        End Get
    End Property
    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SingleDisplay
                            ' Zero counts as no value here, so year number 0 is hidden in single
                            ' display.
                            If AcademicYear_AcademicYearNo = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Return AcademicYear_AcademicYearLK?.DefaultFirstSession
            End If
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted As String
        Get
            Dim Txt As String = ""
            ' A user-supplied format wins. Otherwise the date is shown as a two-digit day, the UI
            ' culture's abbreviated month name and a two-digit year.
            If UserGetFormattedValue("AcademicYear_DefaultFirstSession", Txt) = False Then Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_DefaultFirstSession)
            Return Txt
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("AcademicYear_DefaultFirstSession", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            Else
                Return Dsc
            End If
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SingleDisplay
                            ' Date.MinValue counts as no date, so it is hidden in single display.
                            If AcademicYear_DefaultFirstSession = Date.MinValue Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return AcademicYear_AcademicYearLK?.DefaultSessions
            End If
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultSessions_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("AcademicYear_DefaultSessions", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            Else
                Return Dsc
            End If
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' There are no view-mode cases, so Notspecified always shows this field, even
                    ' when it holds no value.
                    Select Case ViewMode
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblAcademicYear", "OpenSchedule")>
    Public ReadOnly Property AcademicYear_OpenSchedule As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return AcademicYear_AcademicYearLK?.OpenSchedule
            End If
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenSchedule_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("AcademicYear_OpenSchedule", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
            Else
                Return Dsc
            End If
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' There are no view-mode cases, so Notspecified always shows this field, even
                    ' when it holds no value.
                    Select Case ViewMode
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblAcademicYear", "OpenPupilProgression")>
    Public ReadOnly Property AcademicYear_OpenPupilProgression As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return AcademicYear_AcademicYearLK?.OpenPupilProgression
            End If
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenPupilProgression_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("AcademicYear_OpenPupilProgression", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("OpenPupilProgression", "Open Pupil Progression")
            Else
                Return Dsc
            End If
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenPupilProgression_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenPupilProgression")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' There are no view-mode cases, so Notspecified always shows this field, even
                    ' when it holds no value.
                    Select Case ViewMode
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AcademicYear_Archive_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("AcademicYear_Archive", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return Dsc
            End If
        End Get
    End Property
    Public ReadOnly Property AcademicYear_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' There are no view-mode cases, so Notspecified always shows this field, even
                    ' when it holds no value.
                    Select Case ViewMode
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblAcademicYear", "OpenOrganisationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Return AcademicYear_AcademicYearLK?.OpenOrganisationInvoicing
            End If
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Formatted As String
        Get
            Dim Txt As String = ""
            ' A user-supplied format wins. With no user format and no date, the empty Txt is
            ' returned rather than a formatted default.
            If UserGetFormattedValue("AcademicYear_OpenOrganisationInvoicing", Txt) = False Then
                If AcademicYear_OpenOrganisationInvoicing IsNot Nothing Then
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationInvoicing)
                End If
            End If
            Return Txt
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("AcademicYear_OpenOrganisationInvoicing", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            Else
                Return Dsc
            End If
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SingleDisplay
                            If AcademicYear_OpenOrganisationInvoicing Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblAcademicYear", "OpenIndividualInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Return AcademicYear_AcademicYearLK?.OpenIndividualInvoicing
            End If
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Formatted As String
        Get
            Dim Txt As String = ""
            ' A user-supplied format wins. With no user format and no date, the empty Txt is
            ' returned rather than a formatted default.
            If UserGetFormattedValue("AcademicYear_OpenIndividualInvoicing", Txt) = False Then
                If AcademicYear_OpenIndividualInvoicing IsNot Nothing Then
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualInvoicing)
                End If
            End If
            Return Txt
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("AcademicYear_OpenIndividualInvoicing", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
            Else
                Return Dsc
            End If
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SingleDisplay
                            If AcademicYear_OpenIndividualInvoicing Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property ActivityRate_ActivityRateDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityRateDsc Value)"
            Else
                Return ActivityRate_ActivityRateLK?.ActivityRateDsc
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateDsc_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("ActivityRate_ActivityRateDsc", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            Else
                Return Dsc
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SingleDisplay
                            ' A Nothing description also equals "", so a missing rate lookup hides
                            ' this field in single display.
                            If ActivityRate_ActivityRateDsc = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblActivityRate", "ActivityRateType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "D"
            Else
                Return ActivityRate_ActivityRateLK?.ActivityRateType
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateType_Formatted As String
        Get
            Dim Txt As String = ""
            ' A user-supplied format wins. Otherwise the one-letter rate type maps to fixed
            ' English text. These texts do not go through XperiosLanguage. Nothing or an unknown
            ' letter gives "".
            If UserGetFormattedValue("ActivityRate_ActivityRateType", Txt) = False Then
                If ActivityRate_ActivityRateType Is Nothing Then Return ""
                Select Case ActivityRate_ActivityRateType
                    Case "D"
                        Return "Pupil Billed Tuition Charge"
                    Case "G"
                        Return "Group Membership Charge"
                    Case "H"
                        Return "Hire Charge"
                    Case "S"
                        Return "School Billed Tuition Charge"
                    Case "W"
                        Return "School Billed Workshop Charge"
                    Case Else
                        Return ""
                End Select
            End If
            Return Txt
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateType_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("ActivityRate_ActivityRateType", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityRateType", "Activity Rate Type")
            Else
                Return Dsc
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SingleDisplay
                            ' A Nothing type also equals "" in VB, so a rate without a type is
                            ' hidden in single display.
                            If ActivityRate_ActivityRateType = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

End Class
