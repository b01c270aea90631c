' Extends the group-member view model with its pupil-activity fields, its load path and a set of
' read-only academic-year and activity-rate columns for binding. Values come from the loaded
' ItemModel when one is held, and otherwise from the attached lookup view model. The VATCode
' setter writes only to ItemModel, then flags the record, the row, its parent collection and its
' change history. Loading goes through GetItemAsync: it checks UpdateRequiredAsync, loads lookups
' for a standalone card, fetches through GroupMemberProxy, loads linked tables and finally clears
' Modified. Each bound field has Label, ToolTip, Formatted or Visible companions that try
' user-defined overrides first and fall back to the language table or to view-mode rules.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModel

    ''' <summary>
    ''' Tries a user-defined tooltip first, and only an empty result falls through to the language
    ''' table. The second argument to GetLanguageString is the text used when no translation is
    ''' stored.
    ''' </summary>
    Public Overrides ReadOnly Property TransferedFrom_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("TransferedFrom")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("TransferedFrom_ToolTip", "Enter Transfered From")
            End If
            Return result
        End Get
    End Property

#Region "PupilActivityModel"

#Region "VATCode"
    ''' <summary>
    ''' Reads from ItemModel when a record is loaded, otherwise from the lookup row's stored
    ''' VATCode, and otherwise returns Nothing. This lets a card built only from a lookup still show
    ''' the code.
    ''' </summary>
    Public Overrides Property VATCode As Guid?
        Get
            ' Design surfaces get a fixed value so bindings render without a loaded record.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return CType(ItemModel, PupilActivityModel).VATCode
            ElseIf LKGroupMemberViewModel IsNot Nothing Then
                ' Reading through LKGroupMemberViewModel also points the lookup's
                ' GroupMemberViewModel back at this card before the value is fetched.
                Return LKGroupMemberViewModel.GetValue(Of Guid?)("VATCode")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Without a loaded record there is nowhere to store the value. An edit made on a
            ' lookup-only card is dropped and raises no notification.
            If ItemModel Is Nothing Then Exit Property
            ' Captured before the change so that PropertyModified below receives the prior value
            ' rather than the new one.
            Dim oldValue As Guid? = CType(ItemModel, PupilActivityModel).VATCode
            Dim changed As Boolean = ChangePropertyValue(CType(ItemModel, PupilActivityModel).VATCode, value, "VATCode")

            ' Notifications are raised only when ChangePropertyValue reports a change.
            ' VATCode_VATCodeLK is raised as well, so a display bound to the looked-up VAT record
            ' refreshes together with the raw key.
            If changed Then
                RaisePropertyChanged("VATCode")
                RaisePropertyChanged("VATCode_VATCodeLK")
            End If

            ' Unlike the notifications, the modified flags on the model, the row and the parent
            ' collection are set on every assignment, even when the new value equals the old one.
            CType(ItemModel, BaseModel).MarkAsModified()

            ' Only an attached card was added to a parent collection's list, so only then is the
            ' collection flagged. The cast requires that collection to be a
            ' ListBaseViewModelCollection of IPupilActivityViewModel.
            If Attached Then CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
            Modified = True

            ' Runs after the model and flags are updated, so handlers see the new value in
            ' ItemModel alongside oldValue.
            PropertyModified(Of Guid?)("VATCode", oldValue, True)

        End Set
    End Property

    ''' <summary>
    ''' Uses the user-defined label when UserGetLabelDsc reports one. Otherwise the language table
    ''' is used, with the field name as the fallback text.
    ''' </summary>
    Public Overrides ReadOnly Property VATCode_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("VATCode", result) = False Then
                result = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' An explicit Hide or Show from user code wins. Notspecified defers to ViewMode, which here
    ''' shows the field in every mode, and any other result hides it.
    ''' </summary>
    Public Overrides ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Tabular
                            Return True
                        Case ViewModeEnum.Editor
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property VATCode_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("VATCode")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
            End If
            Return result
        End Get
    End Property
#End Region

#End Region

#Region "LKGroupMemberModel"

    ''' <summary>
    ''' Returns Nothing when LKViewModel is Nothing, and throws InvalidCastException if it holds a
    ''' different lookup type. The lookup runs its commands (ExecuteGlobalCommandAsync) on the card
    ''' that reads it.
    ''' </summary>
    ReadOnly Property LKGroupMemberViewModel As LKGroupMemberViewModel
        Get
            Dim LK = CType(LKViewModel, LKGroupMemberViewModel)
            ' The back-link is assigned on every read that finds a lookup, not once, so after each
            ' read it names this card.
            If LK IsNot Nothing Then LK.GroupMemberViewModel = Me
            Return LK
        End Get
    End Property

#End Region

#Region "Init"

    ''' <summary>
    ''' Wires the card to its collection, parent view model, record and lookup, and only then runs
    ''' InitialiseViewModel, so initialisation sees every field set. ItemModel may be Nothing, in
    ''' which case values come from LKViewModel until GetItemAsync loads a record.
    ''' </summary>
    Public Sub New(ParentCollection As PupilActivityViewModelCollection, Attach As Boolean, ItemModel As IBaseModel,
                   Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)

        Me.ParentListCollection = ParentCollection
        ' A card created without a collection also has no parent view model.
        Me.ParentViewModel = If(ParentCollection Is Nothing, Nothing, ParentCollection.ParentViewModel)
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel

        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        ' Only attached cards join the collection's VmList, matching the VATCode setter, which
        ' flags the collection only for attached cards.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        Me.ItemTypeDsc = "GroupMembers"

        InitialiseViewModel()

    End Sub

#End Region

#Region "Item selected"

    ''' <summary>
    ''' Public entry point that loads the record only when none is held. A card that already has an
    ''' ItemModel gets a reply without any server call.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        Return Await EnsureParentItemLoadedAsync()
    End Function

    ''' <summary>
    ''' Loads the pupil-activity record this membership is (the parent item) unless it is held
    ''' already.
    ''' </summary>
    Private Async Function EnsureParentItemLoadedAsync() As Task(Of ServerReplyContext)
        ' Any ItemModel already present counts as loaded, and a new, empty reply is returned
        ' without contacting the server.
        If Me.ItemModel IsNot Nothing Then Return New ServerReplyContext()
        ' Loads by this card's GroupMemberID with no dependants mask.
        Return Await GetItemAsync(GroupMemberID)
    End Function

    ' The two loads below are the program's copies of these members, as GroupMemberViewModel.50 holds them.
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await GetItemAsync(GroupMemberID, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stored before the early exit, so the mask is kept even when no reload follows.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no refresh is needed, the method returns an empty reply and leaves ItemModel,
        ' lookups and Modified untouched.
        If Not Await UpdateRequiredAsync() Then
            Return New ServerReplyContext
        End If

        ' Lookups are loaded here only for a standalone card; a card that belongs to a collection
        ' skips this step.
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        ' Runs before the proxy call, so whatever it prepares is in place before the fetch.
        BeforeGetItem()

        Dim rc = Await New GroupMemberProxy(UseMaster, False).GetGroupMemberModelAsync(ID)

        If rc.Success Then
            ' A successful call that brings back no model is turned into a failure with a
            ' not-found message that carries the ID. ItemModel keeps its previous value in that
            ' case.
            If rc.Model Is Nothing Then
                rc.ResultInformation = ""
                rc.Success = False
                rc.ErrorContext = New ErrorContext(String.Format("GroupMember with ID {0} not found", ID), "", "")
                Return rc.ToServerReplyContext
            End If

            ' Assigned before linked tables and AfterGetItemAsync run, so those steps work on the
            ' record just fetched.
            ItemModel = rc.Model

            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()

            ' Cleared last so that assignments made while loading do not leave the freshly loaded
            ' card marked as changed.
            Modified = False
        End If

        ' When the proxy reports failure, its reply is passed back as received and ItemModel is
        ' left as it was.
        Return rc.ToServerReplyContext
    End Function

#End Region

    ''' <summary>
    ''' Exposes the protected linked-table load to subclasses and to other code in the assembly; it
    ''' does the same work.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await LoadLinkedTablesAsync()
    End Function

    ''' <summary>
    ''' Only delegates to the base. Any extra linked table for this card would be loaded after the
    ''' base call and before SR is returned.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        '*****If any additional tables/viewmodels call them here
        Dim SR As ServerReplyContext = Await MyBase.LoadLinkedTablesAsync

        Return SR
    End Function

    ''' <summary>
    ''' Adds nothing to the base save, and its reply is passed back as received.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim SerReply As ServerReplyContext = Await MyBase.SaveDataAsync
        Return SerReply
    End Function

    ''' <summary>
    ''' Requires LKViewModel and its Model to be set, and that Model to be an LKGroupMemberModel;
    ''' otherwise the access or the cast fails before the proxy is used.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(GroupMemberProxy As GroupMemberProxy) As Task
        Dim LK As LKGroupMemberModel = CType(LKViewModel.Model, LKGroupMemberModel)
        Await LK.SetPupilActivityProxyPropertiesAsync(GroupMemberProxy)
    End Function

#Region "Lookups"

    ''' <summary>
    ''' Delegates to the base. For a standalone card, GetItemAsync stores this Boolean in
    ''' LookupsLoaded.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Return Await MyBase.LoadLookupsAsync()
    End Function

#End Region

#Region "LKAcadYear"

#Region "AcademicYearDsc"

    ''' <summary>
    ''' VSEditor maps the property to the AcademicYearDsc column of tblAcademicYear, capped at 50
    ''' characters. The value is read through AcademicYear_AcademicYearLK and is Nothing when that
    ''' lookup is absent.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AcademicYearDsc Value)"
            Return AcademicYear_AcademicYearLK?.AcademicYearDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label() As String
        Get
            Dim result As String = ""
            ' The user-label key carries the AcademicYear_ prefix, while the language key is the
            ' bare column name. The default text is therefore shared with other fields that use
            ' the same column name, but a user override applies only here.
            If UserGetLabelDsc("AcademicYear_AcademicYearDsc", result) = False Then
                result = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Tabular
                            Return True
                        Case ViewModeEnum.Editor
                            ' In Editor mode an empty description hides the field. VB compares
                            ' Nothing as equal to "", so a missing lookup hides it too.
                            Return If(AcademicYear_AcademicYearDsc = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "AcademicYearNo"

    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(AcademicYear_AcademicYearLK Is Nothing, Nothing, AcademicYear_AcademicYearLK.AcademicYearNo)
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("AcademicYear_AcademicYearNo", result) = False Then
                result = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return result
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
                        Case ViewModeEnum.Tabular
                            Return True
                        Case ViewModeEnum.Editor
                            ' In Editor mode a number of 0 counts as empty and hides the field,
                            ' while Tabular mode still shows it.
                            Return If(AcademicYear_AcademicYearNo = 0, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DefaultFirstSession"

    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession As Date
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return If(AcademicYear_AcademicYearLK Is Nothing, Nothing, AcademicYear_AcademicYearLK.DefaultFirstSession)
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("AcademicYear_DefaultFirstSession", result) = False Then
                ' Formats with the current UI culture as a two-digit day, an abbreviated month
                ' name and a two-digit year, so month names follow the user's language.
                result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_DefaultFirstSession)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("AcademicYear_DefaultFirstSession", result) = False Then
                result = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return result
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
                        Case ViewModeEnum.Tabular
                            Return True
                        Case ViewModeEnum.Editor
                            ' Date.MinValue is treated as no date, because this property is not
                            ' nullable.
                            Return If(AcademicYear_DefaultFirstSession = Date.MinValue, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DefaultSessions"

    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Unlike AcademicYearNo, a zero here is not hidden in Editor mode; every view mode
            ' shows it.
            Return If(AcademicYear_AcademicYearLK Is Nothing, Nothing, AcademicYear_AcademicYearLK.DefaultSessions)
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("AcademicYear_DefaultSessions", result) = False Then
                result = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return result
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
                    Select Case ViewMode
                        Case ViewModeEnum.Tabular
                            Return True
                        Case ViewModeEnum.Editor
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "OpenSchedule"

    <VSEditor("tblAcademicYear", "OpenSchedule")>
    Public ReadOnly Property AcademicYear_OpenSchedule As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(AcademicYear_AcademicYearLK Is Nothing, Nothing, AcademicYear_AcademicYearLK.OpenSchedule)
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("AcademicYear_OpenSchedule", result) = False Then
                result = XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
            End If
            Return result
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
                    Select Case ViewMode
                        Case ViewModeEnum.Tabular
                            Return True
                        Case ViewModeEnum.Editor
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "OpenProgression"

    <VSEditor("tblAcademicYear", "OpenProgression")>
    Public ReadOnly Property AcademicYear_OpenProgression As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(AcademicYear_AcademicYearLK Is Nothing, Nothing, AcademicYear_AcademicYearLK.OpenProgression)
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenProgression_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("AcademicYear_OpenProgression", result) = False Then
                result = XperiosLanguage.GetLanguageString("OpenProgression", "Open Progression")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenProgression_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenProgression")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Tabular
                            Return True
                        Case ViewModeEnum.Editor
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "OpenOrganisationInvoicing"

    <VSEditor("tblAcademicYear", "OpenOrganisationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' Nullable, so an absent lookup and an unset date both give Nothing rather than a
            ' minimum date.
            Return If(AcademicYear_AcademicYearLK Is Nothing, Nothing, AcademicYear_AcademicYearLK.OpenOrganisationInvoicing)
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("AcademicYear_OpenOrganisationInvoicing", result) = False Then
                ' When there is no date, result stays empty instead of a null being formatted.
                If AcademicYear_OpenOrganisationInvoicing IsNot Nothing Then
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationInvoicing)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("AcademicYear_OpenOrganisationInvoicing", result) = False Then
                result = XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            End If
            Return result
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
                        Case ViewModeEnum.Tabular
                            Return True
                        Case ViewModeEnum.Editor
                            ' Editor mode hides the field whenever no date is set.
                            Return If(AcademicYear_OpenOrganisationInvoicing Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "OpenIndividualInvoicing"

    <VSEditor("tblAcademicYear", "OpenIndividualInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' Follows the same nullable-date pattern as OpenOrganisationInvoicing: Nothing when
            ' the lookup or the date is missing, an empty Formatted string, and hidden in Editor
            ' mode.
            Return If(AcademicYear_AcademicYearLK Is Nothing, Nothing, AcademicYear_AcademicYearLK.OpenIndividualInvoicing)
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("AcademicYear_OpenIndividualInvoicing", result) = False Then
                If AcademicYear_OpenIndividualInvoicing IsNot Nothing Then
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualInvoicing)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("AcademicYear_OpenIndividualInvoicing", result) = False Then
                result = XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
            End If
            Return result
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
                        Case ViewModeEnum.Tabular
                            Return True
                        Case ViewModeEnum.Editor
                            Return If(AcademicYear_OpenIndividualInvoicing Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "OpenOrganisationApplicationInvoicing"

    <VSEditor("tblAcademicYear", "OpenOrganisationApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return If(AcademicYear_AcademicYearLK Is Nothing, Nothing, AcademicYear_AcademicYearLK.OpenOrganisationApplicationInvoicing)
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("AcademicYear_OpenOrganisationApplicationInvoicing", result) = False Then
                If AcademicYear_OpenOrganisationApplicationInvoicing IsNot Nothing Then
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationApplicationInvoicing)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("AcademicYear_OpenOrganisationApplicationInvoicing", result) = False Then
                result = XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Tabular
                            Return True
                        Case ViewModeEnum.Editor
                            Return If(AcademicYear_OpenOrganisationApplicationInvoicing Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "OpenIndividualApplicationInvoicing"

    <VSEditor("tblAcademicYear", "OpenIndividualApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return If(AcademicYear_AcademicYearLK Is Nothing, Nothing, AcademicYear_AcademicYearLK.OpenIndividualApplicationInvoicing)
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("AcademicYear_OpenIndividualApplicationInvoicing", result) = False Then
                If AcademicYear_OpenIndividualApplicationInvoicing IsNot Nothing Then
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualApplicationInvoicing)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("AcademicYear_OpenIndividualApplicationInvoicing", result) = False Then
                result = XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Tabular
                            Return True
                        Case ViewModeEnum.Editor
                            Return If(AcademicYear_OpenIndividualApplicationInvoicing Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Archive"

    ''' <summary>
    ''' This region has only a label and a visibility rule, with no value property for Archive. Its
    ''' visibility shows the field in every view mode unless user code hides it.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("AcademicYear_Archive", result) = False Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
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
                    Select Case ViewMode
                        Case ViewModeEnum.Tabular
                            Return True
                        Case ViewModeEnum.Editor
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "LKActivityRate"

#Region "ActivityRateDsc"

    ''' <summary>
    ''' Capped at 500 characters. The value is read through ActivityRate_ActivityRateLK and is
    ''' Nothing when that lookup is absent.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property ActivityRate_ActivityRateDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ActivityRateDsc Value)"
            Return ActivityRate_ActivityRateLK?.ActivityRateDsc
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateDsc_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ActivityRate_ActivityRateDsc", result) = False Then
                result = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If
            Return result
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
                        Case ViewModeEnum.Tabular
                            Return True
                        Case ViewModeEnum.Editor
                            ' Uses the same empty test as the academic-year description, so
                            ' Nothing or "" hides the field in Editor mode.
                            Return If(ActivityRate_ActivityRateDsc = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ActivityRateType"

    ''' <summary>
    ''' A one-character code. This region defines no Label or Visible companions, so bindings get
    ''' only the raw value.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "D"
            Return ActivityRate_ActivityRateLK?.ActivityRateType
        End Get
    End Property

#End Region

#End Region

End Class
