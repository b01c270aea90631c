' Exposes an adjustment item's VAT rate and VAT value, plus read-only academic year and term
' lookup fields, as bindable properties. Each property is paired with label, visibility, tooltip
' or formatted-text companions. Getters read ItemModel when it is loaded, then fall back to the
' lookup view model, and otherwise return a type default; the AcademicYear fields read
' AcademicYear_AcademicYearLK instead. Setters write only into ItemModel, raise change
' notifications, and flag the item, parent collection and view model as modified. The constructor
' wires parent, item and lookup before InitialiseViewModel runs, and the async functions load the
' item or its lookup data by ID on demand.
Imports System.ComponentModel
Imports System.Linq.Expressions
Imports Tortenix.Xperios.DataProxy
Imports System.Collections.ObjectModel
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy.DLAdjustmentProxy

Partial Public Class DLAdjustmentViewModel
#Region "Properties"

#Region "Ledger Properties"
    ''' <summary>
    ''' Reads in three tiers: a fixed 1 in the designer, then the loaded ItemModel, then the lookup
    ''' view model's field of the same name. With neither present, Nothing converts to 0D. The
    ''' setter does nothing unless ItemModel is loaded, so an edit made while only lookup data
    ''' exists is dropped without any notification.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "VATRate")>
    Public Property VATRate As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.VATRate
            ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
                ' The field is named by a string, so renaming this property does not rename the
                ' value it reads from the lookup view model.
                Return LKDLAdjustmentViewModel.GetValue(Of Decimal)("VATRate")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue so that PropertyModified below receives the
                ' value as it stood before the edit, not the new one.
                Dim OrigValue = ItemModel.VATRate
                ' Notifications for the value and its _Formatted text are raised only when
                ' ChangePropertyValue reports a change, so bound controls for both refresh
                ' together.
                If ChangePropertyValue(ItemModel.VATRate, value, "VATRate") Then
                    RaisePropertyChanged("VATRate")
                    RaisePropertyChanged("VATRate_Formatted")
                End If
                ' The modified flags from here on are set whether or not the value actually
                ' changed. Assigning the current value again still marks the item, the parent
                ' collection (when attached) and this view model as modified.
                ItemModel.MarkAsModified()
                If Attached Then
                    ' The cast requires ParentCollection to be a ListBaseViewModelCollection(Of
                    ' IContactLedgerViewModel); any other type raises InvalidCastException at this
                    ' point.
                    CType(ParentCollection, ListBaseViewModelCollection(Of IContactLedgerViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified("VATRate", OrigValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Prefers a user-defined label. When UserGetLabelDsc returns False, the language string keyed
    ''' VATRate is used, with VATRate as its default text; otherwise Result as left by that call is
    ''' returned.
    ''' </summary>
    Public ReadOnly Property VATRate_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("VATRate", Result) Then
                Result = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' A user-code Hide or Show decision wins outright. When user code leaves it unspecified,
    ''' Create mode hides the field while its value is zero: a new adjustment with VATRate 0 shows
    ''' no rate, while one with 12.5 shows it. Every other view mode shows the field, and any other
    ''' enum value hides it.
    ''' </summary>
    Public ReadOnly Property VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VMViewModeEnum.Create
                            If VATRate = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VATRate_ToolTip As String
        Get
            ' A user-defined tooltip wins. In Visual Basic, comparing with an empty string is also
            ' True for Nothing, so a missing user tooltip falls back to the language string as
            ' well.
            Dim Result As String = UserDefinedToolTip("VATRate")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("VATRate_ToolTip", "Enter VATRate")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Without a user formatter, the value is rendered with the standard currency format of the
    ''' current culture; for example, 12.5 shows as £12.50 under an en-GB culture.
    ''' </summary>
    Public ReadOnly Property VATValue_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("VATValue", Result) Then
                Result = String.Format("{0:c}", VATValue)
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Mirrors VATRate: designer value 1, then ItemModel, then the lookup view model's VATValue,
    ''' else 0D. The setter writes only when ItemModel is loaded, and it records the prior value
    ''' through PropertyModified.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "VATValue")>
    Public Property VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.VATValue
            ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
                Return LKDLAdjustmentViewModel.GetValue(Of Decimal)("VATValue")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim OrigValue = ItemModel.VATValue
                If ChangePropertyValue(ItemModel.VATValue, value, "VATValue") Then
                    RaisePropertyChanged("VATValue")
                    RaisePropertyChanged("VATValue_Formatted")
                End If
                ' Marked modified even when ChangePropertyValue reported no change, exactly as in
                ' the VATRate setter.
                ItemModel.MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IContactLedgerViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified("VATValue", OrigValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VATValue_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("VATValue", Result) Then
                Result = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Same rule as VATRate_Visible: in Create mode, a VATValue of 0 hides the field unless user
    ''' code decides otherwise.
    ''' </summary>
    Public ReadOnly Property VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VMViewModeEnum.Create
                            If VATValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VATValue_ToolTip As String
        Get
            ' Same fallback as VATRate_ToolTip, using the VATValue_ToolTip language key; a Nothing
            ' result also counts as empty here.
            Dim Result As String = UserDefinedToolTip("VATValue")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("VATValue_ToolTip", "Enter VATValue")
            End If
            Return Result
        End Get
    End Property

#End Region

#Region "LK Properties"
    ''' <summary>
    ''' Typed view of the shared LKViewModel, which the constructor sets from its optional argument
    ''' and InitLookupViewModel also assigns. The VAT getters read from it when ItemModel is
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property LKDLAdjustmentViewModel As LKDLAdjustmentViewModel
        Get
            Return LKViewModel
        End Get
    End Property

#End Region

#End Region
#Region "Constructors"
    ''' <summary>
    ''' Stores parent, item, lookup and flags before anything else, so that list registration and
    ''' InitialiseViewModel see a fully assigned instance. ParentViewModel is read null-safely, so a
    ''' Nothing parent collection simply leaves it Nothing.
    ''' </summary>
    Public Sub New(ParentCollection As ContactLedgerViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        MyBase.New()
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        ' Only an attached view model adds itself to the parent's VmList. A detached one stays out
        ' of the list, and its setters then skip flagging the collection as modified.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If

        ' Assigned ahead of InitialiseViewModel, so that call already sees the item type text.
        Me.ItemTypeDsc = "DLAdjustments"

        Me.InitialiseViewModel()
    End Sub

#End Region
#Region "Public Functions"

    ''' <summary>
    ''' To be called by anything wanting to guarantee that the item is loaded
    ''' </summary>
    Public Shadows Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        Dim result As ServerReplyContext = Nothing

        ' A loaded ItemModel short-circuits with ServerReplyContext.Successful and makes no server
        ' call. Only an empty item triggers GetItemAsync, whose reply is passed back unchanged.
        ' Because the function is Shadows, this version runs only when called through a
        ' DLAdjustmentViewModel-typed reference.
        If Me.ItemModel IsNot Nothing Then
            result = ServerReplyContext.Successful
            Return result
        End If

        result = Await GetItemAsync()
        Return result
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Dim Result As ServerReplyContext
        ' Reloads the item by this view model's ID even when one is already loaded, unlike
        ' EnsureItemLoadedAsync, which skips the call in that case.
        Result = Await Me.GetItemAsync(Me.ID)
        Return Result
    End Function

    '''<inheritdoc/>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim Result As ServerReplyContext = Nothing

        ' Delegates wholly to the base save; no adjustment-specific steps run before or after it.
        Result = Await MyBase.SaveDataAsync()
        Return Result
    End Function

    ''' <summary>
    ''' Updates the current adjustment look up data with any changes
    ''' </summary>
    Async Function UpdateLKDataAsync(DLAdjustmentProxy As DLAdjustmentProxy) As Task
        ' Does nothing without a loaded item. The lookup model is replaced only on a successful
        ' reply, so a failed lookup keeps whatever data was there before.
        If Me.ItemModel IsNot Nothing Then
            Dim Reply = Await DLAdjustmentProxy.DLAdjustmentLookupItemAsync(Me.ID)
            If Reply.Success Then LKDLAdjustmentViewModel.LKDLAdjustmentModel = Reply.Model
        End If
    End Function

    ''' <summary>
    ''' Instantiates the Look up view model
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        ' Starts the lookup view model with an empty LKDLAdjustmentModel rather than Nothing, so
        ' reads through it have a model object before any lookup data is loaded.
        Dim LKViewModel As New LKDLAdjustmentViewModel
        LKViewModel.LKDLAdjustmentModel = New Models.LKDLAdjustmentModel
        Me.LKViewModel = LKViewModel
    End Sub

    ''' <summary>
    ''' To be called by anything wanting to guarantee that the lookups are loaded
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Dim result As Boolean
        ' Returns False with no server call when no item is loaded. Otherwise the result is the
        ' Success flag of the lookup view model's own load for this ID.
        If Me.ItemModel Is Nothing Then
            Return False
        End If
        result = (Await LKDLAdjustmentViewModel.EnsureItemLoadedAsync(Me.ID)).Success

        Return result
    End Function

#End Region
#Region "Lookup Properties"
    ''' <summary>
    ''' Shows a placeholder string in the designer. At run time, the null-conditional read yields
    ''' Nothing when AcademicYear_AcademicYearLK is Nothing.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AcademicYearDsc Value)"
            Return AcademicYear_AcademicYearLK?.AcademicYearDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
        Get
            Dim Result As String = ""
            ' The user-label lookup keys on the full property name, while the language fallback
            ' key drops the AcademicYear_ prefix, so custom labels must be stored under the
            ' prefixed name.
            If Not UserGetLabelDsc("AcademicYear_AcademicYearDsc", Result) Then
                Result = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible As Boolean
        Get
            ' In Create mode, comparing with an empty string is also True for Nothing. The field
            ' is therefore hidden both when the description is blank and when no academic year
            ' lookup is present.
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VMViewModeEnum.Create
                            If AcademicYear_AcademicYearDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' The null-conditional read gives a nullable Integer, and If coalesces it to 0 when no
            ' lookup is present; that 0 is the value the Create-mode visibility check treats as
            ' empty.
            Return If(AcademicYear_AcademicYearLK?.AcademicYearNo, 0)
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("AcademicYear_AcademicYearNo", Result) Then
                Result = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return Result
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
                        Case VMViewModeEnum.Create
                            ' A missing lookup and a genuine year number of 0 both hide the field
                            ' in Create mode.
                            If AcademicYear_AcademicYearNo = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession As DateTime
        Get
            ' DateTime.MinValue is returned for a missing lookup, and
            ' AcademicYear_DefaultFirstSession_Visible tests for exactly that value in Create
            ' mode.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return If(AcademicYear_AcademicYearLK?.DefaultFirstSession, DateTime.MinValue)
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("AcademicYear_DefaultFirstSession", Result) Then
                ' Formats with the UI culture rather than the current culture, as a two-digit day,
                ' abbreviated month name and two-digit year joined by hyphens. Without a lookup,
                ' DateTime.MinValue is formatted rather than an empty string.
                Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_DefaultFirstSession)
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultFirstSession", Result) Then
                Result = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return Result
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
                        Case VMViewModeEnum.Create
                            If AcademicYear_DefaultFirstSession = DateTime.MinValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' CByte(0) keeps both operands of If typed as Byte, so a missing lookup reports zero
            ' sessions instead of widening to another numeric type.
            Return If(AcademicYear_AcademicYearLK?.DefaultSessions, CByte(0))
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultSessions", Result) Then
                Result = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return Result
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
                    ' Unlike the fields above, no Create-mode check applies here. When user code
                    ' leaves visibility unspecified, the field is shown in every view mode, even
                    ' with zero sessions.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "OpenSchedule")>
    Public ReadOnly Property AcademicYear_OpenSchedule As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing lookup reads as False, the same value as a closed schedule, so the two
            ' cases look alike to a binding.
            Return If(AcademicYear_AcademicYearLK?.OpenSchedule, False)
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenSchedule", Result) Then
                Result = XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
            End If
            Return Result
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
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "OpenProgression")>
    Public ReadOnly Property AcademicYear_OpenProgression As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' As with OpenSchedule, the absence of a lookup and a False flag produce the same
            ' result.
            Return If(AcademicYear_AcademicYearLK?.OpenProgression, False)
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenProgression_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenProgression", Result) Then
                Result = XperiosLanguage.GetLanguageString("OpenProgression", "Open Pupil Progression")
            End If
            Return Result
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
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Archive_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("AcademicYear_Archive", Result) Then
                Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Archive_Visible As Boolean
        Get
            ' Archive visibility depends only on user code; when that is unspecified, the field is
            ' shown in every view mode, and no value is read to decide it.
            Select Case UserCodeCheckVisibility("AcademicYear_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "OpenOrganisationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Returns the nullable date unchanged, so the result is Nothing both when the lookup
            ' is absent and when the lookup holds no date.
            Return AcademicYear_AcademicYearLK?.OpenOrganisationInvoicing
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenOrganisationInvoicing", Result) Then
                ' An empty date yields an empty string rather than a formatted placeholder, unlike
                ' the non-nullable DefaultFirstSession.
                If AcademicYear_OpenOrganisationInvoicing.HasValue Then
                    Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationInvoicing)
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenOrganisationInvoicing", Result) Then
                Result = XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            End If
            Return Result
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
                        Case VMViewModeEnum.Create
                            ' Create mode hides the field while the date is Nothing, whichever of
                            ' the two causes produced it.
                            If Not AcademicYear_OpenOrganisationInvoicing.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "OpenIndividualInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Same nullable pattern as OpenOrganisationInvoicing: Nothing when the lookup or its
            ' date is absent.
            Return AcademicYear_AcademicYearLK?.OpenIndividualInvoicing
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenIndividualInvoicing", Result) Then
                ' Formatted only when a date is present; otherwise the result stays an empty
                ' string.
                If AcademicYear_OpenIndividualInvoicing.HasValue Then
                    Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualInvoicing)
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenIndividualInvoicing", Result) Then
                Result = XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
            End If
            Return Result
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
                        Case VMViewModeEnum.Create
                            ' Hidden in Create mode while no individual invoicing date is
                            ' available.
                            If Not AcademicYear_OpenIndividualInvoicing.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "OpenOrganisationApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when either the lookup or its application invoicing date is absent, and a
            ' fixed placeholder date in the designer.
            Return AcademicYear_AcademicYearLK?.OpenOrganisationApplicationInvoicing
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenOrganisationApplicationInvoicing", Result) Then
                ' An empty date gives an empty string, and a present one uses the UI-culture day,
                ' short month and two-digit year layout.
                If AcademicYear_OpenOrganisationApplicationInvoicing.HasValue Then
                    Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationApplicationInvoicing)
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenOrganisationApplicationInvoicing", Result) Then
                Result = XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
            End If
            Return Result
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
                        Case VMViewModeEnum.Create
                            ' Create mode hides this date until the lookup supplies one.
                            If Not AcademicYear_OpenOrganisationApplicationInvoicing.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "OpenIndividualApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Follows the same nullable read as the other invoicing dates, returning Nothing
            ' without a lookup.
            Return AcademicYear_AcademicYearLK?.OpenIndividualApplicationInvoicing
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenIndividualApplicationInvoicing", Result) Then
                ' Formats only a present date, leaving the empty string otherwise.
                If AcademicYear_OpenIndividualApplicationInvoicing.HasValue Then
                    Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualApplicationInvoicing)
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenIndividualApplicationInvoicing", Result) Then
                Result = XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
            End If
            Return Result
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
                        Case VMViewModeEnum.Create
                            ' Hidden in Create mode while the date is Nothing, and shown in every
                            ' other view mode when user code leaves visibility unspecified.
                            If Not AcademicYear_OpenIndividualApplicationInvoicing.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads through AcademicYearTerm_AcademicYearTermLK rather than the academic year lookup,
    ''' giving Nothing when that term lookup is absent and a placeholder string in the designer.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "AcademicYearTermDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AcademicYearTermDsc Value)"
            Return AcademicYearTerm_AcademicYearTermLK?.AcademicYearTermDsc
        End Get
    End Property

#End Region
End Class
