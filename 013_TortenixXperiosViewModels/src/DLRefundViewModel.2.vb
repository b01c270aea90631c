' Partial view model for a debtor refund. It loads and saves the refund item through base-class
' helpers, owns a collection of refund line view models, and exposes read-only debtor fields for
' binding. Construction wires up the parents and the lookup view model, creates the line
' collection and then initialises. Saving writes the refund first and then each line in list
' order, stopping at the first failure. Outside design mode every debtor value property reads this
' view model's Debtor_DebtorLK lookup, and each has Label and Visible companions, some with a
' Formatted one. Those companions ask user-defined overrides first and otherwise fall back to
' language strings or built-in rules.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLRefundViewModel
    Inherits ContactLedgerViewModel


#Region "Properties"


#Region "Model Properties"
    ''' <summary>
    ''' Label for TransValue. A user-defined label wins when UserGetLabelDsc returns True and fills
    ''' Lbl; otherwise the language table is asked for the TransValue key, with "Trans Value" as the
    ''' fallback text.
    ''' </summary>
    Public Overrides ReadOnly Property TransValue_Label As String
        Get
            Dim Lbl As String = ""

            If UserGetLabelDsc(NameOf(TransValue), Lbl) = False Then
                Lbl = XperiosLanguage.GetLanguageString(NameOf(TransValue), "Trans Value")
            End If
            Return Lbl
        End Get
    End Property
    ''' <summary>
    ''' Tooltip for TransValue. An empty result from UserDefinedToolTip means no override. Because
    ''' VB string equality treats Nothing as "", a Nothing result also falls through to the language
    ''' string under the literal key TransValue_ToolTip.
    ''' </summary>
    Public Overrides ReadOnly Property TransValue_ToolTip As String
        Get
            Dim TT As String = UserDefinedToolTip(NameOf(TransValue))
            If TT = "" Then
                TT = XperiosLanguage.GetLanguageString("TransValue_ToolTip", "Enter Trans Value")
            End If
            Return TT
        End Get
    End Property
#End Region


    'List of refund lines
    Public Property DLRefundLineViewModelCollection As DLRefundLineViewModelCollection

    ''' <summary>
    ''' The current line is held by the collection, not by this view model, so both getter and
    ''' setter go straight to CurrentListViewModel. DLRefundLineViewModelCollection must already
    ''' exist, which the constructor ensures before any binding can read this.
    ''' </summary>
    Public Property CurrentDLRefundLineViewModel As DLRefundLineViewModel
        Get
            Return DLRefundLineViewModelCollection.CurrentListViewModel
        End Get
        Set(value As DLRefundLineViewModel)
            ' Change notification is raised only when ChangePropertyValue reports True, so
            ' assigning the line that is already current raises no event here.
            If ChangePropertyValue(DLRefundLineViewModelCollection.CurrentListViewModel, value, "") Then
                RaisePropertyChanged(NameOf(CurrentDLRefundLineViewModel))
            End If
        End Set
    End Property


    ' wrap around the LKViewModel to provide LKDLRefundViewModel properties
    Public ReadOnly Property LKDLRefundViewModel As LKDLRefundViewModel
        Get
            ' CType throws if LKViewModel holds some other type and gives Nothing when LKViewModel
            ' is Nothing. InitLookupViewModel is what installs an LKDLRefundViewModel here.
            Return CType(LKViewModel, LKDLRefundViewModel)
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Builds a refund view model around ItemModel and, when Attach is True, adds it to the parent
    ''' collection's list. The order matters: parents and lookup are set, then the line collection
    ''' is built, and only then InitialiseViewModel runs.
    ''' </summary>
    Public Sub New(ParentCollection As ContactLedgerViewModelCollection,
                   Attach As Boolean,
                   ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing,
                   Optional ComplexViewModel As Boolean = False)

        ParentListCollection = ParentCollection
        ' The null-conditional read means a Nothing ParentCollection leaves ParentViewModel as
        ' Nothing instead of throwing.
        ParentViewModel = ParentCollection?.ParentViewModel
        ItemModelBase = ItemModel
        ' Me. is required because the parameters LKViewModel and ComplexViewModel shadow the
        ' properties of the same names; without it each parameter would be assigned to itself and
        ' the properties left unset.
        Me.LKViewModel = LKViewModel
        Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Only attached instances join VmList, so a detached view model is not iterated by code
        ' that walks the parent list.
        If Attach = True Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        ItemTypeDsc = "DLRefunds"
        ' The line collection is given RootViewModel and this view model as its parent before
        ' InitialiseViewModel runs, so the collection already exists when initialisation starts.
        ' CurrentDLRefundLineViewModel, AddDLRefundLine and SaveDataAsync all dereference it.
        DLRefundLineViewModelCollection = New DLRefundLineViewModelCollection(RootViewModel, Me, True)
        InitialiseViewModel()
    End Sub
#Region "Public Methods"


    ' Retrieve Item from server
    Public Overloads Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)

        ' Skips the server round trip when the item is already loaded, returning a fresh success
        ' reply so callers can check ReplySuccess the same way on both paths.
        If ItemIsEmpty = True Then
            Return Await GetItemAsync()
        Else
            Return New ServerReplyContext With {
            .ReplySuccess = True
        }
        End If
    End Function

    ''' <summary>
    ''' Reloads the item using the ID of the model currently held, delegating to the ID overload
    ''' below.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await GetItemAsync(ItemModel.ID, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim SR As ServerReplyContext

        ' Loading goes through SetupItemAsync, and its reply is returned unchanged so the caller
        ' decides what a failure means.
        SR = Await SetupItemAsync(ID, True, False)

        Return SR
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Dim SR As ServerReplyContext

        Return SR
    End Function

    ''' <summary>
    ''' Override that delegates to GetLinkedTablesAsync and hands back its reply as is.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Dim SR As ServerReplyContext

        SR = Await GetLinkedTablesAsync()

        Return SR
    End Function

    ''' <summary>
    ''' Adds a refund line. The refund model creates the line model first, then a view model is
    ''' wrapped around it against the line collection with Attach set to True and no lookup view
    ''' model.
    ''' </summary>
    Public Function AddDLRefundLine() As DLRefundLineViewModel
        Dim VM As DLRefundLineViewModel
        Dim M As DLRefundLineModel

        M = ItemModel.AddDLRefundLine
        VM = New DLRefundLineViewModel(DLRefundLineViewModelCollection, True, M, Nothing, False)
        ' Flags the refund as changed, so the new line counts as an unsaved edit of the refund.
        Modified = True
        ' The list is refreshed only after the new view model exists, and the Last option is
        ' passed so the refresh chooses the last record as current.
        DLRefundLineViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Last)


        Return VM
    End Function

    ''' <summary>
    ''' Saves the refund and then its lines, returning the first failing reply or, when all succeed,
    ''' the refund's own reply.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim Saved As ServerReplyContext
        Dim LineSaved As ServerReplyContext

        ' The refund itself is saved first. If that fails, its reply is returned at once and no
        ' line is saved.
        Saved = Await MyBase.SaveDataAsync
        If Saved.ReplySuccess = False _
        Then
            Return Saved
        End If

        ' Lines are saved one at a time in VmList order. The first failing line ends the loop and
        ' its reply is returned; lines saved earlier in the loop are not undone here. With no
        ' lines the loop does nothing and the refund's reply is returned.
        For Each DVM In DLRefundLineViewModelCollection.VmList
            LineSaved = Await DVM.SaveDataAsync
            If LineSaved.ReplySuccess = False _
                                Then
                Return LineSaved
            End If

        Next

        Return Saved
    End Function
    ''' <summary>
    ''' Fills the LKDLRefundModel held by the lookup view model through the proxy's
    ''' GetBasicDataAsync. The cast requires LKViewModel to be an LKDLRefundViewModel, which
    ''' InitLookupViewModel sets up.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(DLRefundProxy As DLRefundProxy) As Task
        Await DLRefundProxy.GetBasicDataAsync("", CType(LKViewModel, LKDLRefundViewModel).LKDLRefundModel)
    End Function
#End Region


#Region "Private Methods"

    ''' <summary>
    ''' Installs a new lookup view model carrying an empty LKDLRefundModel. This is the type that
    ''' LKDLRefundViewModel and UpdateLKDataAsync cast LKViewModel to, and the model that
    ''' UpdateLKDataAsync later fills.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()

        Dim LKVM As New LKDLRefundViewModel
        LKVM.LKDLRefundModel = New LKDLRefundModel
        LKViewModel = LKVM
    End Sub


    ''' <summary>
    ''' Awaits the debtor lookup load for the lines and then returns True, the value Loaded starts
    ''' with.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Dim Loaded As Boolean = True

        Await EnsureDebtor_DebtorLKLoadedAsync()

        Return Loaded
    End Function

    ''' <summary>
    ''' Loads debtor lookups for the refund lines in one batch. LoadSetAsync is called only when at
    ''' least one line has no Debtor_DebtorLK, and then it receives the whole line list rather than
    ''' just the missing ones. An empty list, or one where every line already has its lookup, makes
    ''' no call.
    ''' </summary>
    Public Async Function EnsureDebtor_DebtorLKLoadedAsync() As Task
        Dim SR As ServerReplyContext

        If DLRefundLineViewModelCollection.VmList.Any(Function(DLCB As DLRefundLineViewModel) DLCB.Debtor_DebtorLK Is Nothing) = True Then
            SR = Await LKDebtorViewModel.LoadSetAsync(DLRefundLineViewModelCollection.VmList)
        End If

    End Function

#End Region


#Region "Debtor Lookup Properties"

    ''' <summary>
    ''' The value comes from this view model's Debtor_DebtorLK, and the null-conditional yields
    ''' Nothing when that lookup is missing. In design mode a fixed placeholder string is returned
    ''' instead, so the designer does not read the lookup.
    ''' </summary>
    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo As String
        Get
            Dim Val As String
            If Bootstrapper.IsDesignMode Then
                Val = "(AccountNo Value)"
            Else
                Val = Debtor_DebtorLK?.AccountNo
            End If
            Return Val
        End Get
    End Property
    ''' <summary>
    ''' The user-defined label is looked up by the full property name Debtor_AccountNo, while the
    ''' language fallback uses the bare column key AccountNo, so the debtor field shares its
    ''' translation with the plain field.
    ''' </summary>
    Public ReadOnly Property Debtor_AccountNo_Label As String
        Get
            Dim Lbl As String = ""

            If UserGetLabelDsc(NameOf(Debtor_AccountNo), Lbl) = False Then
                Lbl = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return Lbl
        End Get
    End Property
    ''' <summary>
    ''' Visibility resolves in order. A user rule of Hide or Show decides outright. With no rule,
    ''' the field shows while editing, and in View mode only when it has text. Any other enum value
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
        Get
            Dim Vis As Boolean
            Select Case UserCodeCheckVisibility(NameOf(Debtor_AccountNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Vis = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Vis = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB compares Nothing equal to "", so a missing debtor lookup hides the
                        ' field in View mode just as an empty account number does.
                        If Debtor_AccountNo = "" Then
                            Vis = False
                        Else
                            Vis = True
                        End If
                    Else
                        Vis = True
                    End If
                Case Else
                    Vis = False
            End Select
            Return Vis
        End Get
    End Property

    ''' <summary>
    ''' Status is held as a one-letter code; the design-mode sample C formats as Closed through
    ''' Debtor_DebtorStatus_Formatted.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus As String
        Get
            Dim Val As String
            If Bootstrapper.IsDesignMode Then
                Val = "C"
            Else
                Val = Debtor_DebtorLK?.DebtorStatus
            End If
            Return Val
        End Get
    End Property
    ''' <summary>
    ''' Used only when UserGetFormattedValue supplies nothing. It maps C to Closed, H to Held and N
    ''' to Normal; Nothing and any other code give an empty string.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
        Get
            Dim Fmt As String = ""

            If UserGetFormattedValue(NameOf(Debtor_DebtorStatus), Fmt) = False Then
                ' Nothing is checked before the Select Case, so a missing lookup gives ""
                ' directly.
                If Debtor_DebtorStatus Is Nothing Then
                    Fmt = ""
                Else
                    Select Case Debtor_DebtorStatus
                        Case "C"
                            Fmt = "Closed"
                        Case "H"
                            Fmt = "Held"
                        Case "N"
                            Fmt = "Normal"
                        Case Else
                            Fmt = ""
                    End Select
                End If
            End If
            Return Fmt
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Label As String
        Get
            Dim Lbl As String = ""

            If UserGetLabelDsc(NameOf(Debtor_DebtorStatus), Lbl) = False Then
                Lbl = XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
            End If
            Return Lbl
        End Get
    End Property
    ''' <summary>
    ''' Same rule as Debtor_AccountNo_Visible. In View mode a Nothing or empty status code hides the
    ''' field; an unmapped code still shows it, though its formatted text is empty.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
        Get
            Dim Vis As Boolean
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DebtorStatus))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Vis = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Vis = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_DebtorStatus = "" Then
                            Vis = False
                        Else
                            Vis = True
                        End If
                    Else
                        Vis = True
                    End If
                Case Else
                    Vis = False
            End Select
            Return Vis
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Closed status option. Unlike the field-level rules, ViewMode is not
    ''' consulted: only an explicit Hide rule or an enum value outside the three handled makes it
    ''' invisible. The key is a literal string rather than NameOf.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible As Boolean
        Get
            Dim Vis As Boolean
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Closed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Vis = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Vis = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Vis = True
                Case Else
                    Vis = False
            End Select
            Return Vis
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the Closed option, keyed on the literal Debtor_DebtorStatus_Held.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Held_Visible As Boolean
        Get
            Dim Vis As Boolean
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Held")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Vis = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Vis = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Vis = True
                Case Else
                    Vis = False
            End Select
            Return Vis
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the Closed option, keyed on the literal Debtor_DebtorStatus_Normal.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Normal_Visible As Boolean
        Get
            Dim Vis As Boolean
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Normal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Vis = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Vis = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Vis = True
                Case Else
                    Vis = False
            End Select
            Return Vis
        End Get
    End Property

    ''' <summary>
    ''' A nullable date that is Nothing when the lookup is missing or holds no date; design mode
    ''' returns a fixed sample date.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
        Get
            Dim Val As Date?
            If Bootstrapper.IsDesignMode Then
                Val = CDate("01-Jan-2000")
            Else
                Val = Debtor_DebtorLK?.DebtAllowanceDate
            End If
            Return Val
        End Get
    End Property
    ''' <summary>
    ''' Outside a user override, the date is formatted with the current UI culture as two-digit day,
    ''' abbreviated month name and two-digit year. A missing date leaves the text empty.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
        Get
            Dim Fmt As String = ""

            If UserGetFormattedValue(NameOf(Debtor_DebtAllowanceDate), Fmt) = False Then
                If Debtor_DebtAllowanceDate.HasValue Then
                    Fmt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
                End If
            End If
            Return Fmt
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
        Get
            Dim Lbl As String = ""

            If UserGetLabelDsc(NameOf(Debtor_DebtAllowanceDate), Lbl) = False Then
                Lbl = XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
            End If
            Return Lbl
        End Get
    End Property
    ''' <summary>
    ''' Emptiness in View mode is tested with HasValue, because this value is a nullable date rather
    ''' than a string.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
        Get
            Dim Vis As Boolean
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DebtAllowanceDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Vis = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Vis = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not Debtor_DebtAllowanceDate.HasValue Then
                            Vis = False
                        Else
                            Vis = True
                        End If
                    Else
                        Vis = True
                    End If
                Case Else
                    Vis = False
            End Select
            Return Vis
        End Get
    End Property

    ''' <summary>
    ''' Free-text notes, following the same design-mode and lookup pattern as the other string
    ''' fields.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            Dim Val As String
            If Bootstrapper.IsDesignMode Then
                Val = "(DebtAllowanceNotes Value)"
            Else
                Val = Debtor_DebtorLK?.DebtAllowanceNotes
            End If
            Return Val
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
        Get
            Dim Lbl As String = ""

            If UserGetLabelDsc(NameOf(Debtor_DebtAllowanceNotes), Lbl) = False Then
                Lbl = XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
            End If
            Return Lbl
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the other string fields: with no user rule, empty or missing notes are hidden
    ''' only in View mode.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
        Get
            Dim Vis As Boolean
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DebtAllowanceNotes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Vis = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Vis = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_DebtAllowanceNotes = "" Then
                            Vis = False
                        Else
                            Vis = True
                        End If
                    Else
                        Vis = True
                    End If
                Case Else
                    Vis = False
            End Select
            Return Vis
        End Get
    End Property

    ''' <summary>
    ''' One-letter installment code; the design-mode sample A formats as On Application Or Offer.
    ''' </summary>
    <VSEditor("tblDebtor", "InstallmentOption", MaxLength:=1)>
    Public ReadOnly Property Debtor_InstallmentOption As String
        Get
            Dim Val As String
            If Bootstrapper.IsDesignMode Then
                Val = "A"
            Else
                Val = Debtor_DebtorLK?.InstallmentOption
            End If
            Return Val
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_Formatted As String
        Get
            Dim Fmt As String = ""

            If UserGetFormattedValue(NameOf(Debtor_InstallmentOption), Fmt) = False Then
                If Debtor_InstallmentOption Is Nothing Then
                    Fmt = ""
                Else
                    Select Case Debtor_InstallmentOption
                        Case "A"
                            Fmt = "On Application Or Offer"
                        Case "I"
                            Fmt = "On Invoice"
                        Case Else
                            Fmt = ""
                    End Select
                End If
            End If
            Return Fmt
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_Label As String
        Get
            Dim Lbl As String = ""

            If UserGetLabelDsc(NameOf(Debtor_InstallmentOption), Lbl) = False Then
                Lbl = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            End If
            Return Lbl
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the other string fields, applied to the raw installment code.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_Visible As Boolean
        Get
            Dim Vis As Boolean
            Select Case UserCodeCheckVisibility(NameOf(Debtor_InstallmentOption))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Vis = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Vis = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_InstallmentOption = "" Then
                            Vis = False
                        Else
                            Vis = True
                        End If
                    Else
                        Vis = True
                    End If
                Case Else
                    Vis = False
            End Select
            Return Vis
        End Get
    End Property
    ''' <summary>
    ''' Option-level visibility for On Application Or Offer. ViewMode is ignored here, and only a
    ''' Hide rule or an unhandled enum value hides it.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_OnApplicationOrOffer_Visible As Boolean
        Get
            Dim Vis As Boolean
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnApplicationOrOffer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Vis = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Vis = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Vis = True
                Case Else
                    Vis = False
            End Select
            Return Vis
        End Get
    End Property
    ''' <summary>
    ''' Same option-level rule for On Invoice, keyed on a literal string.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_OnInvoice_Visible As Boolean
        Get
            Dim Vis As Boolean
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Vis = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Vis = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Vis = True
                Case Else
                    Vis = False
            End Select
            Return Vis
        End Get
    End Property

    ''' <summary>
    ''' Sort code read from the debtor lookup, with a placeholder in design mode.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode As String
        Get
            Dim Val As String
            If Bootstrapper.IsDesignMode Then
                Val = "(DDSortCode Value)"
            Else
                Val = Debtor_DebtorLK?.DDSortCode
            End If
            Return Val
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSortCode_Label As String
        Get
            Dim Lbl As String = ""

            If UserGetLabelDsc(NameOf(Debtor_DDSortCode), Lbl) = False Then
                Lbl = XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
            End If
            Return Lbl
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the other string fields: with no user rule, an empty sort code is hidden only
    ''' in View mode.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
        Get
            Dim Vis As Boolean
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DDSortCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Vis = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Vis = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_DDSortCode = "" Then
                            Vis = False
                        Else
                            Vis = True
                        End If
                    Else
                        Vis = True
                    End If
                Case Else
                    Vis = False
            End Select
            Return Vis
        End Get
    End Property

    ''' <summary>
    ''' Account number read from the debtor lookup, with a placeholder in design mode.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo As String
        Get
            Dim Val As String
            If Bootstrapper.IsDesignMode Then
                Val = "(DDAccountNo Value)"
            Else
                Val = Debtor_DebtorLK?.DDAccountNo
            End If
            Return Val
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountNo_Label As String
        Get
            Dim Lbl As String = ""

            If UserGetLabelDsc(NameOf(Debtor_DDAccountNo), Lbl) = False Then
                Lbl = XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
            End If
            Return Lbl
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the other string fields, applied to the account number.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
        Get
            Dim Vis As Boolean
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DDAccountNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Vis = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Vis = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_DDAccountNo = "" Then
                            Vis = False
                        Else
                            Vis = True
                        End If
                    Else
                        Vis = True
                    End If
                Case Else
                    Vis = False
            End Select
            Return Vis
        End Get
    End Property

    ''' <summary>
    ''' Account name read from the debtor lookup, with a placeholder in design mode.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName As String
        Get
            Dim Val As String
            If Bootstrapper.IsDesignMode Then
                Val = "(DDAccountName Value)"
            Else
                Val = Debtor_DebtorLK?.DDAccountName
            End If
            Return Val
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountName_Label As String
        Get
            Dim Lbl As String = ""

            If UserGetLabelDsc(NameOf(Debtor_DDAccountName), Lbl) = False Then
                Lbl = XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
            End If
            Return Lbl
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the other string fields, applied to the account name.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
        Get
            Dim Vis As Boolean
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DDAccountName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Vis = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Vis = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_DDAccountName = "" Then
                            Vis = False
                        Else
                            Vis = True
                        End If
                    Else
                        Vis = True
                    End If
                Case Else
                    Vis = False
            End Select
            Return Vis
        End Get
    End Property

    ''' <summary>
    ''' Decimal cannot hold Nothing, so the lookup is read into a local and a missing one is mapped
    ''' explicitly to 0; design mode returns 1.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount As Decimal
        Get
            Dim Val As Decimal
            If Bootstrapper.IsDesignMode Then
                Val = 1D
            Else
                Dim LK As LKDebtorViewModel = Debtor_DebtorLK
                If LK Is Nothing Then
                    Val = 0D
                Else
                    Val = LK.DDAmount
                End If
            End If
            Return Val
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Formatted As String
        Get
            Dim Fmt As String = ""

            If UserGetFormattedValue(NameOf(Debtor_DDAmount), Fmt) = False Then
                ' No format provider is passed, so the currency symbol and decimals follow the
                ' current thread culture. A missing lookup therefore shows as a zero amount, not
                ' as empty text.
                Fmt = String.Format("{0:c}", Debtor_DDAmount)
            End If
            Return Fmt
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Label As String
        Get
            Dim Lbl As String = ""

            If UserGetLabelDsc(NameOf(Debtor_DDAmount), Lbl) = False Then
                Lbl = XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
            End If
            Return Lbl
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
        Get
            Dim Vis As Boolean
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DDAmount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Vis = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Vis = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a zero amount hides the field. Because a missing lookup
                        ' reads as 0, having no debtor lookup hides it too.
                        If Debtor_DDAmount = 0 Then
                            Vis = False
                        Else
                            Vis = True
                        End If
                    Else
                        Vis = True
                    End If
                Case Else
                    Vis = False
            End Select
            Return Vis
        End Get
    End Property

    ''' <summary>
    ''' Reference text read from the debtor lookup, with a placeholder in design mode.
    ''' </summary>
    <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
    Public ReadOnly Property Debtor_DDRef As String
        Get
            Dim Val As String
            If Bootstrapper.IsDesignMode Then
                Val = "(DDRef Value)"
            Else
                Val = Debtor_DebtorLK?.DDRef
            End If
            Return Val
        End Get
    End Property
    Public ReadOnly Property Debtor_DDRef_Label As String
        Get
            Dim Lbl As String = ""

            If UserGetLabelDsc(NameOf(Debtor_DDRef), Lbl) = False Then
                Lbl = XperiosLanguage.GetLanguageString("DDRef", "DDRef")
            End If
            Return Lbl
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the other string fields, applied to the reference.
    ''' </summary>
    Public ReadOnly Property Debtor_DDRef_Visible As Boolean
        Get
            Dim Vis As Boolean
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DDRef))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Vis = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Vis = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_DDRef = "" Then
                            Vis = False
                        Else
                            Vis = True
                        End If
                    Else
                        Vis = True
                    End If
                Case Else
                    Vis = False
            End Select
            Return Vis
        End Get
    End Property

    ''' <summary>
    ''' Nullable start date from the debtor lookup; Nothing when the lookup is missing, and a fixed
    ''' sample date in design mode.
    ''' </summary>
    <VSEditor("tblDebtor", "DDStartDate")>
    Public ReadOnly Property Debtor_DDStartDate As Date?
        Get
            Dim Val As Date?
            If Bootstrapper.IsDesignMode Then
                Val = CDate("01-Jan-2000")
            Else
                Val = Debtor_DebtorLK?.DDStartDate
            End If
            Return Val
        End Get
    End Property
    ''' <summary>
    ''' Same two-digit day, abbreviated month, two-digit year format under the UI culture as the
    ''' allowance date. No date leaves the text empty.
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Formatted As String
        Get
            Dim Fmt As String = ""

            If UserGetFormattedValue(NameOf(Debtor_DDStartDate), Fmt) = False Then
                If Debtor_DDStartDate.HasValue Then
                    Fmt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
                End If
            End If
            Return Fmt
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Label As String
        Get
            Dim Lbl As String = ""

            If UserGetLabelDsc(NameOf(Debtor_DDStartDate), Lbl) = False Then
                Lbl = XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
            End If
            Return Lbl
        End Get
    End Property
    ''' <summary>
    ''' As with the allowance date, HasValue decides emptiness in View mode.
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
        Get
            Dim Vis As Boolean
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DDStartDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Vis = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Vis = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not Debtor_DDStartDate.HasValue Then
                            Vis = False
                        Else
                            Vis = True
                        End If
                    Else
                        Vis = True
                    End If
                Case Else
                    Vis = False
            End Select
            Return Vis
        End Get
    End Property

#End Region

End Class
