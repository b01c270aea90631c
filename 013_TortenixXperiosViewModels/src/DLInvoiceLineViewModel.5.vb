' Keeps one invoice line in step with its record and its lookup row. The constructor can register
' the line with its ledger collection. GetItemAsync selects the line by ID and passes the returned
' proxy first to UpdateLKDataAsync and then to UpdateDataAsync. SaveDataAsync writes the line
' back. Read-only ActivityRate_ properties expose the linked charge rate's description and
' one-letter codes, with display text, labels and visibility, and each first asks user code for an
' override. VATValue reads the item model and falls back to the lookup model; the discount figures
' come from the lookup model alone, and the choice lists belong to the parent collection.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.XperiosPopup
Imports Tortenix.Xperios.Client

Partial Public Class DLInvoiceLineViewModel

    Private _calculationLock As New Object()
    Public Property IsCalculating As Boolean = False
    Private m_RemissionAllow As Boolean = True

    ''' <summary>
    ''' Every field is assigned before InitialiseViewModel runs at the end, so the collection, item,
    ''' lookup and flags passed in are already in place when it runs. ParentViewModel is read with
    ''' ?., so a Nothing collection gives a Nothing parent instead of failing at that step. When
    ''' LKViewModel is left as Nothing, InitLookupViewModel builds the lookup later on demand.
    ''' </summary>
    Public Sub New(ParentCollection As ContactLedgerViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Only an attached line adds itself to the collection's VmList. The same Attached flag
        ' later decides whether a VATValue edit sets ParentCollection.Modified, so a detached
        ' line's changes never mark its collection.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If

        ' The type description is set before InitialiseViewModel so it is already present while
        ' initialisation runs.
        Me.ItemTypeDsc = "DLInvoiceLines"
        Me.InitialiseViewModel()
    End Sub

#Region "Data Loading & Saving"
    ''' <summary>
    '''     Check we have loaded the ItemModel data. If not, go get it
    ''' </summary>
    Public Shadows Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)

        ' Shadows hides the base member instead of overriding it, so a call made through a
        ' base-typed reference reaches the base version, not this one. When the item is already
        ' present the result is Nothing, not an empty reply, so callers must test for Nothing
        ' before reading ActionCompletedSuccessfully.
        If Me.ItemModel Is Nothing Then
            Return Await Me.GetItemAsync()
        Else

            Return Nothing

        End If

    End Function

    ''' <summary>
    '''     Retrieve this ViewModels ItemModel. A line already loaded is re-initialised over its
    '''     item instead of being fetched again.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Because ItemModel is set, this overload makes no server call and returns a new
        ' ServerReplyContext. To force a fresh read, use the ID overload, as GetLinkedTablesAsync
        ' does.
        If Me.ItemModel IsNot Nothing Then
            Me.InitialiseViewModel()
            Return New ServerReplyContext
        End If
        ' Only a line with no item reaches the base implementation, which receives the dependants
        ' mask unchanged.
        Return Await MyBase.GetItemAsync(IncludeDependantsMask)

    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Xlog(2, "Start Get Item")

        Dim Result As ServerReplyContext
        ' The select runs on every call, whether or not ItemModel is already set. On failure
        ' neither the lookup nor the item data is touched, and the failed reply is returned as it
        ' came.
        Result = Await Me.DBSelectSingleAsync(ID, IncludeDependantsMask)
        If Result.ActionCompletedSuccessfully Then
            ' The reply holds the proxy under the key "DLInvoiceLineProxy", which is the NameOf
            ' text, so renaming the proxy type changes the key. DirectCast throws
            ' InvalidCastException if that entry holds another type.
            Dim ItemProxy As DLInvoiceLineProxy = DirectCast(Result(NameOf(DLInvoiceLineProxy)), DLInvoiceLineProxy)
            ' The lookup row is refreshed before the item data is applied. Each call is awaited in
            ' turn, so the two updates never overlap.
            Await Me.UpdateLKDataAsync(ItemProxy)
            Await Me.UpdateDataAsync(ItemProxy)
        End If

        Return Result

    End Function

    ''' <summary>
    ''' The charge rate this line links to is read by ActivityRate_ActivityRateLK from the parent
    ''' collection's lookup list, so only the item itself is read again here.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' Uses the ID overload so the line is selected from the server again even when ItemModel
        ' is loaded; the parameterless overload would only re-initialise.
        Return Await Me.GetItemAsync(Me.ID)

    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' Sends the base class's linked-table load through the same forced re-read, so both entry
        ' points give the same result.
        Return Await Me.GetLinkedTablesAsync()
    End Function

    ''' <summary>
    '''     Save this ViewModels data.
    '''     Use .Modified to determing if saving is neccessary.
    ''' </summary>
    ''' <returns>ReplyContext - How the save performance is reported back to the UI</returns>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Xlog(2, "Start Save Data")

        ' Modified is not checked here, so every call issues an update; a caller that wants to
        ' skip unchanged lines checks Modified first. ItemModel must be set, because reading ID
        ' through Nothing throws NullReferenceException.
        Return Await Me.DBUpdateAsync(Me.ItemModel.ID)

    End Function

    ''' <summary>
    ''' Reads this line's lookup row again through the given proxy. The lookup view model is
    ''' created on first use if it does not exist yet; after a failed read it keeps its old row.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(DLInvoiceLineProxy As DLInvoiceLineProxy) As Task

        'Update LKViewModel
        If Me.LKDLInvoiceLineViewModel Is Nothing Then Me.InitLookupViewModel()

        ' The lookup read is keyed on this view model's ID. The proxy only carries out the call
        ' and supplies no data from the earlier select.
        Dim Reply = Await DLInvoiceLineProxy.DLInvoiceLineLookupItemAsync(Me.ID)
        If Reply.Success Then Me.LKDLInvoiceLineViewModel.LKDLInvoiceLineModel = Reply.Model

    End Function

    ''' <summary>
    ''' Each call builds a fresh lookup view model holding an empty model and replaces LKViewModel,
    ''' so any earlier lookup and its row are dropped. That is why callers check Is Nothing before
    ''' calling it. Afterwards the cast in LKDLInvoiceLineViewModel succeeds, and the lookup's own
    ''' EnsureItemLoadedAsync has a model to test.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()

        Dim LK As New LKDLInvoiceLineViewModel
        LK.LKDLInvoiceLineModel = New LKDLInvoiceLineModel

        Me.LKViewModel = LK

    End Sub

    ''' <summary>
    '''     Load any Lookup data into the LKModel.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' A new line (Post Invoice's Add Line) has no lookup row yet: it gets an empty one, as
        ' UpdateLKDataAsync makes it, which holds its model and so reads nothing.
        If Me.LKDLInvoiceLineViewModel Is Nothing Then Me.InitLookupViewModel()
        Await Me.LKDLInvoiceLineViewModel.EnsureItemLoadedAsync(Me.ID)
        ' The lists the line chooses from (VAT codes, service types, ledger codes ...) are its
        ' collection's, loaded once for all its lines.
        Return Await Me.ParentCollection.LoadLookupsAsync()

    End Function

#End Region

#Region "DataProxyTable — tblActivityRate"

    ''' <summary>
    '''     ActivityRate_ActivityRateDsc
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)> Public ReadOnly Property ActivityRate_ActivityRateDsc As String
        Get
            ' In the designer a fixed placeholder is shown. At run time the text comes from the
            ' linked charge rate, and ?. yields Nothing when no rate is linked.
            If IsDesignMode Then
                Return "(ActivityRateDsc Value)"
            Else

                Return Me.ActivityRate_ActivityRateLK?.ActivityRateDsc

            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateDsc_Label As String
        Get
            Dim Result As String = ""

            ' When UserGetLabelDsc returns True, Result keeps the text that call left in it.
            ' Otherwise the language string for the key "ActivityRateDsc" is used, with the
            ' English text as default. Every _Label property in this class follows the same two
            ' steps.
            If Me.UserGetLabelDsc(NameOf(ActivityRate_ActivityRateDsc), Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Provision Name")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateDsc_Visible As Boolean
        Get

            ' User code decides first. Only Notspecified falls through to the view-mode rule, and
            ' any other enum value ends at the final Return False. Every _Visible property below
            ' uses this order.
            Select Case Me.UserCodeCheckVisibility(NameOf(ActivityRate_ActivityRateDsc))

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.UpdateExisting
                            ' VB's = treats Nothing as equal to "", so a line with no linked rate
                            ' (description Nothing) is hidden while an existing record is edited,
                            ' just as an empty description is. In other view modes the field
                            ' always shows.
                            If ActivityRate_ActivityRateDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    '''     ActivityRateType
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateType", MaxLength:=1)> Public ReadOnly Property ActivityRate_ActivityRateType As String
        Get
            ' With the designer placeholder "D", the formatted text below reads "Pupil Billed
            ' Tuition Charge" at design time.
            If IsDesignMode Then
                Return "D"
            Else

                Return Me.ActivityRate_ActivityRateLK?.ActivityRateType

            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Formatted As String
        Get
            Dim Result As String = ""

            ' A True return from UserGetFormattedValue keeps its Result. Otherwise the one-letter
            ' code maps to display text: "S" gives "School Billed Tuition Charge", "H" gives "Hire
            ' Charge", and Nothing or any code outside the five listed gives "".
            If Me.UserGetFormattedValue(NameOf(ActivityRate_ActivityRateType), Result) = False Then
                If ActivityRate_ActivityRateType Is Nothing Then Return ""
                Select Case ActivityRate_ActivityRateType
                    Case "D" : Return "Pupil Billed Tuition Charge"
                    Case "G" : Return "Group Membership Charge"
                    Case "H" : Return "Hire Charge"
                    Case "S" : Return "School Billed Tuition Charge"
                    Case "W" : Return "School Billed Workshop Charge"
                    Case Else : Return ""
                End Select
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Label As String
        Get
            Dim Result As String = ""

            If Me.UserGetLabelDsc(NameOf(ActivityRate_ActivityRateType), Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ActivityRateType", "Activity Rate Type")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(ActivityRate_ActivityRateType))

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.UpdateExisting
                            ' As with the description, a missing or empty rate type hides this
                            ' field in UpdateExisting mode.
                            If ActivityRate_ActivityRateType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_DirectTuitionCharge_Visible As Boolean
        Get

            ' These per-option flags depend on neither the current value nor the view mode. Each
            ' is True unless user code returns Hide for its literal key, and renaming that string
            ' changes which user setting applies.
            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateType_DirectTuitionCharge")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_GroupMembershipCharge_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateType_GroupMembershipCharge")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_HireCharge_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateType_HireCharge")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_IndirectTuitionCharge_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateType_IndirectTuitionCharge")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Workshop_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateType_Workshop")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    '''     ActivityRateChargeBasis
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)> Public ReadOnly Property ActivityRate_ActivityRateChargeBasis As String
        Get
            ' The designer placeholder "H" is displayed as "Charge per Hour".
            If IsDesignMode Then
                Return "H"
            Else

                Return Me.ActivityRate_ActivityRateLK?.ActivityRateChargeBasis

            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Formatted As String
        Get
            Dim Result As String = ""

            ' Example: "T" gives "Charge per Term" and "Y" gives "Charge per Year/Provision". An
            ' unknown code or Nothing gives "", which also makes the _Visible rule hide the raw
            ' field on existing records.
            If Me.UserGetFormattedValue(NameOf(ActivityRate_ActivityRateChargeBasis), Result) = False Then
                If ActivityRate_ActivityRateChargeBasis Is Nothing Then Return ""
                Select Case ActivityRate_ActivityRateChargeBasis
                    Case "H" : Return "Charge per Hour"
                    Case "M" : Return "Monthly"
                    Case "P" : Return "Provision"
                    Case "S" : Return "Charge per Session"
                    Case "T" : Return "Charge per Term"
                    Case "Y" : Return "Charge per Year/Provision"
                    Case Else : Return ""
                End Select
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Label As String
        Get
            Dim Result As String = ""

            If Me.UserGetLabelDsc(NameOf(ActivityRate_ActivityRateChargeBasis), Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(ActivityRate_ActivityRateChargeBasis))

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.UpdateExisting
                            ' An empty or missing charge basis hides the field only while an
                            ' existing line is edited.
                            If ActivityRate_ActivityRateChargeBasis = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_HourlyRate_Visible As Boolean
        Get

            ' Like the rate-type options, each charge-basis option shows in every view mode unless
            ' user code hides it by its literal key.
            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_HourlyRate")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Monthly_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_Monthly")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Provision_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_Provision")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_SessionRate_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_SessionRate")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_TermRate_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_TermRate")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_YearRate_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_YearRate")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    '''     ActivityPlanType
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityPlanType", MaxLength:=1)> Public ReadOnly Property ActivityRate_ActivityPlanType As String
        Get
            ' The designer placeholder "C" reads "Classroom Lesson" once formatted.
            If IsDesignMode Then
                Return "C"
            Else

                Return Me.ActivityRate_ActivityRateLK?.ActivityPlanType

            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_Formatted As String
        Get
            Dim Result As String = ""

            ' Seven codes are mapped, for instance "I" to "Individual Lesson" and "F" to "First
            ' Period". "U" is a listed code giving "Undefined", which differs from an unlisted
            ' code that gives "".
            If Me.UserGetFormattedValue(NameOf(ActivityRate_ActivityPlanType), Result) = False Then
                If ActivityRate_ActivityPlanType Is Nothing Then Return ""
                Select Case ActivityRate_ActivityPlanType
                    Case "C" : Return "Classroom Lesson"
                    Case "F" : Return "First Period"
                    Case "G" : Return "Group Lesson"
                    Case "I" : Return "Individual Lesson"
                    Case "M" : Return "Misc"
                    Case "S" : Return "Shared Lesson"
                    Case "U" : Return "Undefined"
                    Case Else : Return ""
                End Select
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_Label As String
        Get
            Dim Result As String = ""

            If Me.UserGetLabelDsc(NameOf(ActivityRate_ActivityPlanType), Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(ActivityRate_ActivityPlanType))

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.UpdateExisting
                            If ActivityRate_ActivityPlanType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_ClassroomLesson_Visible As Boolean
        Get

            ' Each plan-type option is shown in every view mode unless user code returns Hide for
            ' its key.
            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityPlanType_ClassroomLesson")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_FirstPeriod_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityPlanType_FirstPeriod")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_GroupLesson_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityPlanType_GroupLesson")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_IndividualLesson_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityPlanType_IndividualLesson")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_Misc_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Misc")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_SharedLesson_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityPlanType_SharedLesson")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_Undefined_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Undefined")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

#End Region

#Region "Database Table Fields"

    ''' <summary>
    '''     VATValue
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATValue")> Public Property VATValue As Decimal
        Get
            'Return fields values.
            If IsDesignMode Then
                ' Sources are tried in order: the designer value 1, the loaded item, the lookup
                ' model's VATValue column read by name, and last Nothing, which as a Decimal is 0.
                ' A line known only through its lookup therefore still shows its VAT.
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.VATValue
            ElseIf Me.LKDLInvoiceLineViewModel IsNot Nothing Then
                Return Me.LKDLInvoiceLineViewModel.GetValue(Of Decimal)(NameOf(VATValue))
            Else
                Return Nothing
            End If
        End Get
        Set(value As Decimal)

        ' Without a loaded ItemModel the assignment is dropped, with no change event and no
        ' modified flag, so a lookup-only line cannot be edited through this property.
        If Me.ItemModel IsNot Nothing Then

            ' The old value is taken before ChangePropertyValue writes the new one into the model,
            ' because PropertyModified needs it at the end.
            Dim oldValue As Decimal = Me.ItemModel.VATValue 'Store old data
            Dim VMValueHasChanged As Boolean = Me.ChangePropertyValue(Me.ItemModel.VATValue, value, NameOf(VATValue)) 'Copy changes to the model (VMValueHasChanged is set of the viewmodels value is different)

            ' Notifications go out only when the value really differs, for both the raw and the
            ' formatted binding.
            If VMValueHasChanged Then
                'The value HAS changed - Update any UI
                Me.RaisePropertyChanged(NameOf(VATValue))
                    Me.RaisePropertyChanged(NameOf(VATValue_Formatted))
            End If

            'Ensure the ViewModelBase and CollectionViewModel know that their is data to save, 
            Me.ItemModel.MarkAsModified()
            ' These flags, like MarkAsModified above, are set even when the value is unchanged, so
            ' assigning the same VAT still marks the line for saving. Only an attached line passes
            ' the flag up to its collection.
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True 'This viewmodel needs saving (And any parent viewmodel)


            'Call Property Change  - ensures code to check for related changes to other 
            'properties is called (recalculating one filed when another changes)
            Me.PropertyModified(NameOf(VATValue), oldValue)

        End If

        End Set
    End Property

    Public ReadOnly Property VATValue_Label As String
        Get
            Dim Result As String = ""

            If Me.UserGetLabelDsc(NameOf(VATValue), Result) = False Then
                Result = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property VATValue_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(VATValue))

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.UpdateExisting
                            ' Example: while an existing line is edited, a VAT of 0 hides the
                            ' field and any non-zero amount shows it. A new line always shows it.
                            If VATValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    '''     Return the tooltip for this property.
    ''' </summary>
    ''' <returns>String</returns>
    Public ReadOnly Property VATValue_ToolTip As String
        Get
            ' A user-defined tooltip takes precedence. An empty result, or Nothing (which equals
            ' "" in VB), falls back to the language string for "VATValue_ToolTip".
            Dim Result As String = Me.UserDefinedToolTip(NameOf(VATValue))

            If Result = "" Then Result = XperiosLanguage.GetLanguageString("VATValue_ToolTip", "Enter VATValue")

            Return Result
        End Get
    End Property

#End Region

#Region "Other Methods - NOT GENERATED"

    ''' <summary>
    '''     Return the correctly cast Lookup ViewModel.
    ''' </summary>
    Public ReadOnly Property LKDLInvoiceLineViewModel As LKDLInvoiceLineViewModel
        Get

            ' CType throws InvalidCastException if LKViewModel holds another kind of lookup, and
            ' passes Nothing through unchanged; the Is Nothing checks elsewhere in this class rely
            ' on that.
            Return CType(Me.LKViewModel, LKDLInvoiceLineViewModel)

        End Get
    End Property

    ''' <summary>
    ''' The line's multi-activity and sibling discount types and values stand on its lookup model
    ''' only (DLInvoiceLineModel has no such columns); without a lookup they read Nothing or 0.
    ''' </summary>
    Public ReadOnly Property MultiDiscountType As String
        Get
            Return LKDLInvoiceLineViewModel?.MultiDiscountType
        End Get
    End Property

    Public ReadOnly Property MultiDiscountValue As Single
        Get
            ' ?. gives an empty nullable Single when there is no lookup, and If turns that into 0.
            ' SiblingDiscountValue below works the same way.
            Return If(LKDLInvoiceLineViewModel?.MultiDiscountValue, 0)
        End Get
    End Property

    Public ReadOnly Property SiblingDiscountType As String
        Get
            Return LKDLInvoiceLineViewModel?.SiblingDiscountType
        End Get
    End Property

    Public ReadOnly Property SiblingDiscountValue As Single
        Get
            Return If(LKDLInvoiceLineViewModel?.SiblingDiscountValue, 0)
        End Get
    End Property

#End Region

End Class
