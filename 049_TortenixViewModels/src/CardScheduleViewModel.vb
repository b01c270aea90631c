' Presents one card schedule record to the UI as bindable properties, pairing each editable field
' with label, visibility, tooltip and sometimes formatted text that consult user code before
' falling back to fixed defaults. Edits go into the model behind the item and raise a modified
' flag on either the owning collection or the item itself, depending on how the constructor
' attached it. Invoice and debtor details come from two held lookups. Their getters refresh them
' in the background whenever the held lookup's ID differs from InvoiceTransID or Debtor, and the
' two Ensure methods store the reply and raise notices. GetItem fetches the model by ID, and Save
' runs checks, the server update and a sync push through UpdateLKData. The email commands rely on
' LoadCardScheduleLines or LoadLookupCardScheduleLines having filled the line collection first.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Threading.Tasks
Imports Zendevio.ViewModels
Imports System.Collections.ObjectModel

''' <summary>
''' View model for one card schedule row. Field getters read ItemModel first and fall back to the
''' lookup model when no model is loaded. Setters write to ItemModel and flag the item, or its
''' collection when attached, as modified. The invoice and debtor lookups load on demand in the
''' background.
''' </summary>
Public Class CardScheduleViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Backing field for ParentCollection. The setter compares new values against it, and every
    ''' attached field setter, the toolbar refresh, the email commands and both line loaders reach
    ''' through it to the record card and container.
    ''' </summary>
    Private m_ParentCollection As CardScheduleViewModelCollection

    ''' <summary>
    ''' The owning collection, which gives access to the record card and container above this item.
    ''' It is Nothing for an item built without one.
    ''' </summary>
    Public Property ParentCollection As CardScheduleViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As CardScheduleViewModelCollection)
            ' Only a real change updates the base ParentListCollection and raises the notice, so
            ' reassigning the same collection does nothing.
            If ChangePropertyValue(m_ParentCollection, value, "") Then
                RaisePropertyChanged(NameOf(ParentCollection))
                ' ParentCollection and the base ParentListCollection are kept pointing at the same
                ' collection. The constructor assigns through this property so the base side is
                ' set too.
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property

#Region "Overriden Parent Properties"
#Region "RecordCard ViewModel"
    ''' <summary>
    ''' Typed view of ItemModelBase; all field getters and setters go through it.
    ''' </summary>
    Public Property ItemModel As CardScheduleModel
        Get
            ' ItemModel and ItemModelBase are the same object seen through two types. The
            ' design-mode factory assigns ItemModelBase directly and still makes ItemModel
            ' non-Nothing.
            Return MyBase.ItemModelBase
        End Get
        Set(value As CardScheduleModel)
            ' GetItem assigns through this setter after a successful load, replacing whatever
            ' model the item held. No change notice is raised here; GetItem raises the
            ' all-properties notice afterwards.
            MyBase.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' The attribute names the source table and column; a third argument, where present, is the
    ''' column length.
    ''' </summary>
    <VSEditor("tblCardSchedule", "CardSchedule")> _
Public Property CardSchedule As Guid
        Get
            ' The design surface gets fixed placeholder values; no model or server is touched.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Once a model is loaded, the lookup model is not consulted at all, even when the
            ' model's value is the default for its type.
            If Not ItemModel Is Nothing Then Return ItemModel.CardSchedule
            ' With no model loaded, the value comes from the lookup model, where this key is its
            ' ID.
            If Not LKCardScheduleViewModel Is Nothing Then Return LKCardScheduleViewModel.ID
            ' For a Guid, Nothing is the empty Guid.
            Return Nothing
        End Get
        Set(value As Guid)
            ' OldValue is read from ItemModel, so setting needs a loaded model even though the
            ' getter can fall back to the lookup model.
            Dim OldValue As Guid = ItemModel.CardSchedule
            ' The change notice for the property is raised only when ChangePropertyValue reports a
            ' change.
            If ChangePropertyValue(ItemModel.CardSchedule, value, NameOf(CardSchedule)) Then
                ' Only CardSchedule is announced. Unlike TotalDue, DueBy and Status, it has no
                ' formatted companion to refresh.
                RaisePropertyChanged(NameOf(CardSchedule))
            End If
            ' Runs whether or not the value changed, so assigning the current value still marks
            ' the model and its list modified.
            ItemModel.MarkAsModified()
            ' An attached item reports edits to its collection, so ParentCollection must be set
            ' whenever Attached is True. A detached item sets its own Modified flag instead.
            If Attached Then
                ' The owning list's flag is the one raised for attached items; this item's own
                ' Modified is not set on this branch.
                ParentCollection.Modified = True
            Else
                ' Detached items, built with Attach False, track their own edits here. GetItem
                ' clears this flag after a load, and Save clears it after a successful update and
                ' after-update step.
                Modified = True
            End If
            ' Called even for an unchanged value, in which case OldValue equals the new value.
            PropertyModified(NameOf(CardSchedule), OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc gets the property name and the local variable. When it returns True, the
    ''' text held in sLabelDsc after the call is the label; otherwise the language text under the
    ''' same name is used.
    ''' </summary>
    Public ReadOnly Property CardSchedule_Label() As String
        Get
            Dim sLabelDsc As String = ""
            ' A label the user has defined wins. Otherwise the text comes from GetTextString, with
            ' the English default as a fallback.
            If Not UserGetLabelDsc(NameOf(CardSchedule), sLabelDsc) Then
                sLabelDsc = GetTextString(NameOf(CardSchedule), "Card Schedule")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Maps the result of UserCodeCheckVisibility for the CardSchedule name onto a Boolean that the
    ''' view binds to.
    ''' </summary>
    Public ReadOnly Property CardSchedule_Visible() As Boolean
        Get
            ' Invisible hides the field and Visible shows it. VisibleEditMode shows it, except
            ' that in card view some fields hide when empty. Any other result hides the field.
            Select Case UserCodeCheckVisibility(NameOf(CardSchedule))
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    ' For CardSchedule both branches return True, so VisibleEditMode always shows
                    ' it, even when empty.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        Return True
                    End If
                    Return True
            End Select
            ' Reached only when the user code returns a value outside the three handled cases.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' UserDefinedToolTip is keyed by NameOf(CardSchedule), so renaming the property also changes
    ''' which user tooltip applies.
    ''' </summary>
    Public ReadOnly Property CardSchedule_ToolTip() As String
        Get
            ' A user-defined tooltip is used unless it is empty, in which case the fixed prompt
            ' below is used.
            Dim sToolTip As String = UserDefinedToolTip(NameOf(CardSchedule))
            ' VB string equality treats Nothing and "" as equal, so a Nothing result from
            ' UserDefinedToolTip also gets the fixed prompt.
            If sToolTip = "" Then
                sToolTip = "Enter CardSchedule"
            End If
            Return sToolTip
        End Get
    End Property


    ''' <summary>
    ''' The attribute points at the InvoiceTransID column of tblCardSchedule and carries no length,
    ''' like the other Guid, Decimal and Date fields here.
    ''' </summary>
    <VSEditor("tblCardSchedule", "InvoiceTransID")> _
Public Property InvoiceTransID As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A loaded model wins even when the lookup model holds a different InvoiceTransID.
            If Not ItemModel Is Nothing Then Return ItemModel.InvoiceTransID
            ' The lookup model is read by column name, so the string must match the column
            ' exactly.
            If Not LKCardScheduleViewModel Is Nothing Then Return LKCardScheduleViewModel.GetValue(Of Guid)("InvoiceTransID")
            ' Returning Nothing as a Guid makes InvoiceTransID_DLInvoiceLK skip its background
            ' load, since that getter only loads when the ID is not Nothing.
            Return Nothing
        End Get
        Set(value As Guid)
            ' Captured before ChangePropertyValue runs, so PropertyModified later receives the
            ' value as it was before this assignment: for a change from ID A to ID B it gets A.
            Dim OldValue As Guid = ItemModel.InvoiceTransID
            ' As in the CardSchedule setter, ItemModel must be loaded before InvoiceTransID is
            ' assigned.
            If ChangePropertyValue(ItemModel.InvoiceTransID, value, NameOf(InvoiceTransID)) Then
                ' Bindings to InvoiceTransID_DisplayName and the other InvoiceTransID_ fields are
                ' not notified here. They pick up the new invoice when the background lookup load
                ' raises its own notices.
                RaisePropertyChanged(NameOf(InvoiceTransID))
            End If
            ' Changing InvoiceTransID does not clear the held invoice lookup. The lookup getter
            ' notices the new ID on its next read.
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            ' Called after the flags are set, so by the time PropertyModified runs, the model and
            ' the item or list are already marked modified.
            PropertyModified(NameOf(InvoiceTransID), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property InvoiceTransID_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(InvoiceTransID), sLabelDsc) Then
                sLabelDsc = GetTextString(NameOf(InvoiceTransID), "Invoice Trans ID")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Unlike the string fields, InvoiceTransID has no empty test. Under VisibleEditMode it stays
    ''' visible in card view as in every other view.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The default prompt uses the raw property name, not the spaced label text shown by
    ''' InvoiceTransID_Label.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_ToolTip() As String
        Get
            Dim sToolTip As String = UserDefinedToolTip(NameOf(InvoiceTransID))
            If sToolTip = "" Then
                sToolTip = "Enter InvoiceTransID"
            End If
            Return sToolTip
        End Get
    End Property


    ''' <summary>
    ''' The TotalDue setter raises a change for this property whenever the amount really changes, so
    ''' bound text stays in step with the value.
    ''' </summary>
    Public ReadOnly Property TotalDue_Formatted() As String
        Get
            Dim sFormatted As String = ""
            ' A user-supplied format wins. The standard format below is used only when
            ' UserGetFormattedValue returns False.
            If Not UserGetFormattedValue(NameOf(TotalDue), sFormatted) Then
                ' The currency format uses the current thread culture rather than ActiveCulture,
                ' which the date fields use. For example, 125.5 under en-GB shows as £125.50.
                sFormatted = String.Format("{0:c}", TotalDue)
            End If
            Return sFormatted
        End Get
    End Property
    ''' <summary>
    ''' The attribute points at TotalDue in tblCardSchedule with no length. The value is a Decimal,
    ''' and neither the getter nor the setter rounds it.
    ''' </summary>
    <VSEditor("tblCardSchedule", "TotalDue")> _
Public Property TotalDue As Decimal
        Get
            ' The design placeholder is 1, which TotalDue_Formatted shows as one currency unit,
            ' for example £1.00 under en-GB.
            If Bootstrapper.isDesignMode Then Return 1
            If Not ItemModel Is Nothing Then Return ItemModel.TotalDue
            ' Read by column name from the lookup model as a Decimal, the same way as the other
            ' non-key fields.
            If Not LKCardScheduleViewModel Is Nothing Then Return LKCardScheduleViewModel.GetValue(Of Decimal)("TotalDue")
            ' For Decimal, Nothing is 0, which TotalDue_Visible treats as no amount in card view.
            Return Nothing
        End Get
        Set(value As Decimal)
            ' For an edit from 125.50 to 99.00, PropertyModified receives 125.50 as the old value.
            Dim OldValue As Decimal = ItemModel.TotalDue
            If ChangePropertyValue(ItemModel.TotalDue, value, NameOf(TotalDue)) Then
                RaisePropertyChanged(NameOf(TotalDue))
                ' The formatted text depends on TotalDue, so it is announced along with it.
                RaisePropertyChanged(NameOf(TotalDue_Formatted))
            End If
            ' The model keeps its own modified mark, separate from the view model flags set just
            ' below; the setter sets both.
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified(NameOf(TotalDue), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property TotalDue_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(TotalDue), sLabelDsc) Then
                sLabelDsc = GetTextString(NameOf(TotalDue), "Total Due")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Under VisibleEditMode in card view, a total of 0 hides the field and 0.01 shows it. In any
    ''' other view both are shown.
    ''' </summary>
    Public ReadOnly Property TotalDue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TotalDue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' In card view a zero total is hidden under VisibleEditMode. Other views
                        ' show it even when it is zero.
                        If TotalDue = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TotalDue_ToolTip() As String
        Get
            Dim sToolTip As String = UserDefinedToolTip(NameOf(TotalDue))
            If sToolTip = "" Then
                sToolTip = "Enter TotalDue"
            End If
            Return sToolTip
        End Get
    End Property


    ''' <summary>
    ''' The format provider passed is the current thread's UI culture, so month abbreviations follow
    ''' the UI language; under en-GB a March due date shows its month as Mar.
    ''' </summary>
    Public ReadOnly Property DueBy_Formatted() As String
        Get
            Dim sFormatted As String = ""
            If Not UserGetFormattedValue(NameOf(DueBy), sFormatted) Then
                ' Uses ActiveCulture for the month name: a two-digit day, an abbreviated month
                ' name and a two-digit year, separated by hyphens.
                sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DueBy)
            End If
            Return sFormatted
        End Get
    End Property
    <VSEditor("tblCardSchedule", "DueBy")> _
Public Property DueBy As Date
        Get
            ' CDate parses this literal under the current culture's date rules to give the fixed
            ' placeholder shown on the design surface.
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            If Not ItemModel Is Nothing Then Return ItemModel.DueBy
            If Not LKCardScheduleViewModel Is Nothing Then Return LKCardScheduleViewModel.GetValue(Of Date)("DueBy")
            ' For Date, Nothing is Date.MinValue, which DueBy_Visible treats as no date.
            Return Nothing
        End Get
        Set(value As Date)
            Dim OldValue As Date = ItemModel.DueBy
            If ChangePropertyValue(ItemModel.DueBy, value, NameOf(DueBy)) Then
                ' DueBy_Visible depends on DueBy but is not announced here, so a binding to it
                ' refreshes only when some other notice makes the view read it again.
                RaisePropertyChanged(NameOf(DueBy))
                ' DueBy_Formatted depends on DueBy, so both are announced together.
                RaisePropertyChanged(NameOf(DueBy_Formatted))
            End If
            ' The model is marked even when the new date equals the stored one.
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified(NameOf(DueBy), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property DueBy_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(DueBy), sLabelDsc) Then
                sLabelDsc = GetTextString(NameOf(DueBy), "Due By")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property DueBy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DueBy))
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' Date.MinValue, which an unloaded value reads as, hides the field in card
                        ' view.
                        If DueBy = Nothing Then Return False
                        Return True
                    End If
                    ' Outside card view, a DueBy that reads as Date.MinValue is still shown under
                    ' VisibleEditMode.
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DueBy_ToolTip() As String
        Get
            Dim sToolTip As String = UserDefinedToolTip(NameOf(DueBy))
            If sToolTip = "" Then
                sToolTip = "Enter DueBy"
            End If
            Return sToolTip
        End Get
    End Property


    ''' <summary>
    ''' The length of 255 is carried by the attribute. The setter stores the text as given, without
    ''' trimming or cutting it.
    ''' </summary>
    <VSEditor("tblCardSchedule", "Notes", MaxLength:=255)> _
Public Property Notes As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Notes Value)"
            If Not ItemModel Is Nothing Then Return ItemModel.Notes
            If Not LKCardScheduleViewModel Is Nothing Then Return LKCardScheduleViewModel.GetValue(Of String)("Notes")
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored rather than stored, so a binding that pushes Nothing cannot clear
            ' Notes, and the item is not marked modified. Assign "" to empty it.
            If value Is Nothing Then
                ' Leaving here also skips PropertyModified, so a Nothing assignment leaves no
                ' record at all.
                Exit Property
            End If
            ' Read only after the Nothing test, so an ignored assignment never touches ItemModel.
            ' For an edit from "a" to "ab", PropertyModified receives "a".
            Dim OldValue As String = ItemModel.Notes
            If ChangePropertyValue(ItemModel.Notes, value, NameOf(Notes)) Then
                ' Notes has no formatted companion, so only Notes itself is announced, and
                ' Notes_Visible is not.
                RaisePropertyChanged(NameOf(Notes))
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified(NameOf(Notes), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Notes_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(Notes), sLabelDsc) Then
                sLabelDsc = GetTextString(NameOf(Notes), "Notes")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property Notes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Notes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' In VB, comparing a Nothing string with "" gives True, so a missing note
                        ' also hides the field in card view.
                        If Notes = "" Then Return False
                        Return True
                    End If
                    ' Outside card view, VisibleEditMode shows Notes even when it is empty or
                    ' Nothing.
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Notes_ToolTip() As String
        Get
            Dim sToolTip As String = UserDefinedToolTip(NameOf(Notes))
            If sToolTip = "" Then
                sToolTip = "Enter Notes"
            End If
            Return sToolTip
        End Get
    End Property


    ''' <summary>
    ''' The attribute points at Debtor in tblCardSchedule. This Guid is also the ID that
    ''' Debtor_DebtorLK compares its held lookup against.
    ''' </summary>
    <VSEditor("tblCardSchedule", "Debtor")> _
Public Property Debtor As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not ItemModel Is Nothing Then Return ItemModel.Debtor
            If Not LKCardScheduleViewModel Is Nothing Then Return LKCardScheduleViewModel.GetValue(Of Guid)("Debtor")
            Return Nothing
        End Get
        Set(value As Guid)
            ' If ItemModel is Nothing, this read throws before any flag or notice is touched.
            Dim OldValue As Guid = ItemModel.Debtor
            If ChangePropertyValue(ItemModel.Debtor, value, NameOf(Debtor)) Then
                ' Debtor_DisplayName and the Debtor_ detail fields are not announced here. They
                ' refresh when EnsureDebtor_DebtorLKLoaded raises its notices after a reload for
                ' the new ID.
                RaisePropertyChanged(NameOf(Debtor))
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified(NameOf(Debtor), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Debtor_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor), sLabelDsc) Then
                sLabelDsc = GetTextString(NameOf(Debtor), "Debtor")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' There is no empty test for Debtor, so VisibleEditMode shows it in card view as in any other
    ''' view.
    ''' </summary>
    Public ReadOnly Property Debtor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor))
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Debtor_ToolTip() As String
        Get
            Dim sToolTip As String = UserDefinedToolTip(NameOf(Debtor))
            If sToolTip = "" Then
                sToolTip = "Enter Debtor"
            End If
            Return sToolTip
        End Get
    End Property


    ''' <summary>
    ''' Turns the one-letter Status into display text. For example, P gives Processing, and an
    ''' unknown letter such as X gives an empty string.
    ''' </summary>
    Public ReadOnly Property Status_Formatted() As String
        Get
            Dim sFormatted As String = ""
            If Not UserGetFormattedValue(NameOf(Status), sFormatted) Then
                ' Without a user-supplied format, the known codes A, C, E, H and P map to display
                ' text. Nothing or any other code shows as "".
                If Status Is Nothing Then
                    sFormatted = ""
                Else
                    ' Matching is on the whole value, so a status longer than one character
                    ' matches no Case and falls to Case Else.
                    Select Case Status
                        Case "A"
                            sFormatted = "Active"
                        Case "C"
                            sFormatted = "Cancelled"
                        Case "E"
                            sFormatted = "End of SChedule"
                        Case "H"
                            sFormatted = "Hold"
                        Case "P"
                            sFormatted = "Processing"
                        Case Else
                            sFormatted = ""
                    End Select
                End If
            End If
            Return sFormatted
        End Get
    End Property
    ''' <summary>
    ''' The editor attribute gives a length of 1, so Status holds a single-letter code.
    ''' </summary>
    <VSEditor("tblCardSchedule", "Status", MaxLength:=1)> _
Public Property Status As String
        Get
            ' The design placeholder A displays as Active.
            If Bootstrapper.isDesignMode Then Return "A"
            ' With a model loaded, the model's status is returned as is, Nothing included, and the
            ' lookup model is not read.
            If Not ItemModel Is Nothing Then Return ItemModel.Status
            If Not LKCardScheduleViewModel Is Nothing Then Return LKCardScheduleViewModel.GetValue(Of String)("Status")
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing status is ignored, as for Notes, and leaves the model untouched.
            If value Is Nothing Then
                Exit Property
            End If
            ' Captured after the Nothing test, so ItemModel is read only for a real assignment.
            Dim OldValue As String = ItemModel.Status
            If ChangePropertyValue(ItemModel.Status, value, NameOf(Status)) Then
                RaisePropertyChanged(NameOf(Status))
                ' Status_Formatted depends on Status, so it is announced with it.
                RaisePropertyChanged(NameOf(Status_Formatted))
            End If
            ' Marked even when the same letter is assigned again, for example A over A.
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified(NameOf(Status), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Status_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(Status), sLabelDsc) Then
                sLabelDsc = GetTextString(NameOf(Status), "Status")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property Status_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Status))
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' As with the other strings, a Nothing status counts as empty here.
                        If Status = "" Then Return False
                        Return True
                    End If
                    ' Outside card view, VisibleEditMode shows Status whatever its value.
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Status_ToolTip() As String
        Get
            Dim sToolTip As String = UserDefinedToolTip(NameOf(Status))
            If sToolTip = "" Then
                sToolTip = "Enter Status"
            End If
            Return sToolTip
        End Get
    End Property


    ''' <summary>
    ''' The length of 50 is carried by the attribute. The setter neither trims nor cuts the text.
    ''' </summary>
    <VSEditor("tblCardSchedule", "CustomerRef", MaxLength:=50)> _
Public Property CustomerRef As String
        Get
            If Bootstrapper.isDesignMode Then Return "(CustomerRef Value)"
            If Not ItemModel Is Nothing Then Return ItemModel.CustomerRef
            If Not LKCardScheduleViewModel Is Nothing Then Return LKCardScheduleViewModel.GetValue(Of String)("CustomerRef")
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing leaves CustomerRef unchanged; assign "" to clear it.
            If value Is Nothing Then
                Exit Property
            End If
            ' Read only after the Nothing test, so assigning Nothing never reads ItemModel and
            ' cannot fail on a missing model.
            Dim OldValue As String = ItemModel.CustomerRef
            If ChangePropertyValue(ItemModel.CustomerRef, value, NameOf(CustomerRef)) Then
                ' CustomerRef_Visible depends on this value but is not announced with it.
                RaisePropertyChanged(NameOf(CustomerRef))
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified(NameOf(CustomerRef), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property CustomerRef_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(CustomerRef), sLabelDsc) Then
                sLabelDsc = GetTextString(NameOf(CustomerRef), "Customer Ref")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' In card view under VisibleEditMode, a CustomerRef of "" or Nothing hides the field. Any
    ''' other text, even a single space, shows it.
    ''' </summary>
    Public ReadOnly Property CustomerRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CustomerRef))
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        If CustomerRef = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property CustomerRef_ToolTip() As String
        Get
            Dim sToolTip As String = UserDefinedToolTip(NameOf(CustomerRef))
            If sToolTip = "" Then
                sToolTip = "Enter CustomerRef"
            End If
            Return sToolTip
        End Get
    End Property


    ''' <summary>
    ''' The length of 100 is carried by the attribute only.
    ''' </summary>
    <VSEditor("tblCardSchedule", "CardTransRef", MaxLength:=100)> _
Public Property CardTransRef As String
        Get
            If Bootstrapper.isDesignMode Then Return "(CardTransRef Value)"
            If Not ItemModel Is Nothing Then Return ItemModel.CardTransRef
            If Not LKCardScheduleViewModel Is Nothing Then Return LKCardScheduleViewModel.GetValue(Of String)("CardTransRef")
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing leaves CardTransRef unchanged; assign "" to clear it.
            If value Is Nothing Then
                Exit Property
            End If
            Dim OldValue As String = ItemModel.CardTransRef
            If ChangePropertyValue(ItemModel.CardTransRef, value, NameOf(CardTransRef)) Then
                ' Only CardTransRef is announced, even though CardTransRef_Visible reads the same
                ' value.
                RaisePropertyChanged(NameOf(CardTransRef))
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified(NameOf(CardTransRef), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property CardTransRef_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(CardTransRef), sLabelDsc) Then
                sLabelDsc = GetTextString(NameOf(CardTransRef), "Card Trans Ref")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' In card view under VisibleEditMode, a stored reference such as "TX1" shows the field, and
    ''' Nothing or "" hides it.
    ''' </summary>
    Public ReadOnly Property CardTransRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CardTransRef))
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        If CardTransRef = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            ' Also reached when the user code returns a value outside the three handled cases,
            ' which hides the field.
            Return False
        End Get
    End Property

    Public ReadOnly Property CardTransRef_ToolTip() As String
        Get
            Dim sToolTip As String = UserDefinedToolTip(NameOf(CardTransRef))
            If sToolTip = "" Then
                sToolTip = "Enter CardTransRef"
            End If
            Return sToolTip
        End Get
    End Property


    ''' <summary>
    ''' The editor length is 4, so the field holds at most four characters.
    ''' </summary>
    <VSEditor("tblCardSchedule", "Last4Digits", MaxLength:=4)> _
Public Property Last4Digits As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Last4Digits Value)"
            ' Read straight from the model, so a value longer than four characters is shown in
            ' full if the model holds one.
            If Not ItemModel Is Nothing Then Return ItemModel.Last4Digits
            If Not LKCardScheduleViewModel Is Nothing Then Return LKCardScheduleViewModel.GetValue(Of String)("Last4Digits")
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing leaves Last4Digits unchanged; assign "" to clear it.
            If value Is Nothing Then
                Exit Property
            End If
            Dim OldValue As String = ItemModel.Last4Digits
            ' Text compared here is the whole string, so "1234" over "1234" reports no change, yet
            ' the model and flags below are still marked.
            If ChangePropertyValue(ItemModel.Last4Digits, value, NameOf(Last4Digits)) Then
                RaisePropertyChanged(NameOf(Last4Digits))
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified(NameOf(Last4Digits), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Last4Digits_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(Last4Digits), sLabelDsc) Then
                sLabelDsc = GetTextString(NameOf(Last4Digits), "Last 4Digits")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' In card view under VisibleEditMode, "1234" shows the field, while Nothing or "" hides it.
    ''' Outside card view it is shown either way.
    ''' </summary>
    Public ReadOnly Property Last4Digits_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Last4Digits))
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        If Last4Digits = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Last4Digits_ToolTip() As String
        Get
            Dim sToolTip As String = UserDefinedToolTip(NameOf(Last4Digits))
            If sToolTip = "" Then
                sToolTip = "Enter Last4Digits"
            End If
            Return sToolTip
        End Get
    End Property


    ''' <summary>
    ''' The length of 50 is carried by the attribute. The setter stores whatever text it is given.
    ''' </summary>
    <VSEditor("tblCardSchedule", "CardType", MaxLength:=50)> _
Public Property CardType As String
        Get
            If Bootstrapper.isDesignMode Then Return "(CardType Value)"
            If Not ItemModel Is Nothing Then Return ItemModel.CardType
            If Not LKCardScheduleViewModel Is Nothing Then Return LKCardScheduleViewModel.GetValue(Of String)("CardType")
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing leaves CardType unchanged; assign "" to clear it.
            If value Is Nothing Then
                Exit Property
            End If
            ' Captured after the Nothing test; an edit from "Visa" to "Amex" passes "Visa" to
            ' PropertyModified.
            Dim OldValue As String = ItemModel.CardType
            If ChangePropertyValue(ItemModel.CardType, value, NameOf(CardType)) Then
                RaisePropertyChanged(NameOf(CardType))
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified(NameOf(CardType), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property CardType_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(CardType), sLabelDsc) Then
                sLabelDsc = GetTextString(NameOf(CardType), "Card Type")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' In card view under VisibleEditMode, an empty or Nothing CardType hides the field; any
    ''' non-empty text shows it.
    ''' </summary>
    Public ReadOnly Property CardType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CardType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        If CardType = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property CardType_ToolTip() As String
        Get
            Dim sToolTip As String = UserDefinedToolTip(NameOf(CardType))
            If sToolTip = "" Then
                sToolTip = "Enter CardType"
            End If
            Return sToolTip
        End Get
    End Property


    ''' <summary>
    ''' The editor length is 5 characters.
    ''' </summary>
    <VSEditor("tblCardSchedule", "Expires", MaxLength:=5)> _
Public Property Expires As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Expires Value)"
            ' A loaded model's Expires is returned as stored, and no date parsing is done on this
            ' string.
            If Not ItemModel Is Nothing Then Return ItemModel.Expires
            If Not LKCardScheduleViewModel Is Nothing Then Return LKCardScheduleViewModel.GetValue(Of String)("Expires")
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing leaves Expires unchanged; assign "" to clear it.
            If value Is Nothing Then
                Exit Property
            End If
            ' Read only after the Nothing test, like the other string setters.
            Dim OldValue As String = ItemModel.Expires
            If ChangePropertyValue(ItemModel.Expires, value, NameOf(Expires)) Then
                RaisePropertyChanged(NameOf(Expires))
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified(NameOf(Expires), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Expires_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(Expires), sLabelDsc) Then
                sLabelDsc = GetTextString(NameOf(Expires), "Expires")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Expires is a string, so the card-view test is for empty text rather than for a date value;
    ''' "" or Nothing hides it under VisibleEditMode.
    ''' </summary>
    Public ReadOnly Property Expires_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Expires))
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        If Expires = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Expires_ToolTip() As String
        Get
            Dim sToolTip As String = UserDefinedToolTip(NameOf(Expires))
            If sToolTip = "" Then
                sToolTip = "Enter Expires"
            End If
            Return sToolTip
        End Get
    End Property

#End Region
#End Region

#Region "Fixed Code"
    ''' <summary>
    ''' A user width of zero or less falls back to 800. UserGetFormWidth is called a second time to
    ''' return a positive value.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            ' For a user width of 1024 this returns 1024. For 0 or -1 it returns 800.
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
            Return 800
        End Get
    End Property

    Public ReadOnly Property FormHeight As Integer
        Get
            ' A user height of zero or less falls back to 560.
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
            ' For a user height of 720 the form uses 720. For 0 it falls back to 560.
            Return 560
        End Get
    End Property

    Private Property vmLK As ObservableCollection(Of ILKCardScheduleViewModel)
    ''' <summary>
    ''' Returns the object InitLookupViewModel stored in LKViewModel, typed so that field getters
    ''' can call ID and GetValue on it.
    ''' </summary>
    Public ReadOnly Property LKCardScheduleViewModel() As LKCardScheduleViewModel
        Get
            ' Typed access to the base LKViewModel, which InitLookupViewModel fills.
            Return Me.LKViewModel
        End Get
    End Property
    ''' <summary>
    ''' Passes through to the collection, so when a collection is set this always equals
    ''' ParentCollection.ParentRecordCardViewModel.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            ' Nothing when the item has no collection, rather than an error.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property
    ''' <summary>
    ''' The same pass-through for the container. ProcessCommandAsync reaches the container through
    ''' ParentCollection directly rather than through this property.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#Region "Constructors"

    ''' <summary>
    ''' Builds an item tied to a collection. With Attach True the item joins ParentCollection.vmList
    ''' and routes edits to the collection's flag, so ParentCollection must then be non-Nothing.
    ''' With Attach False it is only linked and keeps its own Modified flag. No model is loaded
    ''' here, so field setters need GetItem or an assigned ItemModel first.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As CardScheduleViewModelCollection, ByVal Attach As Boolean)
        MyBase.New()
        ' Assigned through the property so the base ParentListCollection is set as well, before
        ' the item is added to the list.
        Me.ParentCollection = ParentCollection
        ' Attached must be set before any field setter runs, because each setter picks which flag
        ' to raise from it.
        Me.Attached = Attach
        ' Only attached items join the collection's vmList; a detached item keeps its own Modified
        ' flag.
        If Attach = True Then
            Me.ParentCollection.vmList.Add(Me)
        End If
        ' Runs last, once ParentCollection and Attached are set.
        ViewModelInitialisation()
    End Sub

#End Region

    ''' <summary>
    ''' Called from the constructor after the parent links and Attached are set, so
    ''' DefineMenuToolBar runs with both in place.
    ''' </summary>
    Private Sub ViewModelInitialisation()
        ' Each new item opens on the first tab.
        SelectedTabIndex = 0
        ItemTypeDsc = "CardSchedules"
        ' In design mode the toolbar is not built.
        If isDesignMode Then Exit Sub
        DefineMenuToolBar()
    End Sub

#Region "Server Related Methods"

    ''' <summary>
    ''' This item has no linked tables. GetItem still calls it after every load, in a fixed order.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
    End Sub
    ''' <summary>
    ''' Replaces LKViewModel with a fresh lookup wrapping a new, empty LKCardScheduleModel, so any
    ''' earlier lookup data is dropped.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        ' Starts with an empty lookup model. Field getters read from it only while ItemModel is
        ' Nothing.
        Dim vmLK As New LKCardScheduleViewModel
        ' Assigned before the lookup is stored in LKViewModel, so the lookup is not exposed
        ' without its model.
        vmLK.LKCardScheduleModel = New LKCardScheduleModel
        LKViewModel = vmLK
    End Sub

#Region "Server Calls"

#Region "InvoiceTransID DLInvoice Look-up"
    ''' <summary>
    ''' Held invoice lookup. It changes only through the property setter or a successful
    ''' EnsureInvoiceTransID_DLInvoiceLKLoaded, and its ID is what the getter compares with
    ''' InvoiceTransID.
    ''' </summary>
    Private m_InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
    ''' <summary>
    ''' InvoiceTransID_DisplayName and every InvoiceTransID_ detail property read through this
    ''' getter. It is the one place in this class that calls EnsureInvoiceTransID_DLInvoiceLKLoaded.
    ''' </summary>
    Public Overloads Property InvoiceTransID_DLInvoiceLK() As LKDLInvoiceViewModel
        Get
            Dim TaskID As Task
            ' An empty Guid starts no load, and whatever lookup is already held is returned
            ' unchanged.
            If InvoiceTransID <> Nothing Then
                ' The held lookup counts as current only while its ID equals InvoiceTransID, so
                ' changing InvoiceTransID makes the next read fetch again.
                If m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse Not m_InvoiceTransID_DLInvoiceLK.ID = InvoiceTransID Then
                    ' The load runs in the background and is not awaited, so this read returns the
                    ' lookup already held. That is Nothing, or a lookup for an earlier
                    ' InvoiceTransID, until the reply arrives.
                    ' EnsureInvoiceTransID_DLInvoiceLKLoaded then raises a change for this
                    ' property so bindings read it again. No flag records a load in progress, so
                    ' every read made before the reply arrives starts another request.
                    TaskID = Task.Run(Async Function() As Task
                                          ' A failed fetch reports through DisplayErrorMessage
                                          ' inside the Ensure method; this getter never sees the
                                          ' outcome of the task it starts.
                                          Await EnsureInvoiceTransID_DLInvoiceLKLoaded()
                                      End Function)

                End If
            End If
            ' Returned without waiting, so the first read after InvoiceTransID changes gives back
            ' the previous lookup, whose ID no longer matches.
            Return m_InvoiceTransID_DLInvoiceLK
        End Get
        Set(value As LKDLInvoiceViewModel)
            ' Assigning Nothing only drops the held lookup. InvoiceTransID keeps its value, and
            ' the next read of the getter loads it again.
            m_InvoiceTransID_DLInvoiceLK = value
            If Not m_InvoiceTransID_DLInvoiceLK Is Nothing Then
                ' Compared with the current InvoiceTransID, so assigning a lookup for the ID
                ' already set replaces the held lookup and changes nothing else.
                If Not InvoiceTransID = m_InvoiceTransID_DLInvoiceLK.ID Then
                    ' Copying the lookup's ID goes through the full InvoiceTransID setter, which
                    ' marks the model and list modified and records the old value. The Modified
                    ' lines that follow set the same flag again.
                    InvoiceTransID = m_InvoiceTransID_DLInvoiceLK.ID
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property InvoiceTransID_DisplayName() As String
        Get
            ' Design mode returns a fixed placeholder without touching the lookup, so no fetch
            ' starts on the design surface.
            If isDesignMode Then Return "(DisplayName)"
            ' Reading the lookup may start a background load, so the display name is Nothing until
            ' the reply arrives.
            If Me.InvoiceTransID_DLInvoiceLK Is Nothing Then Return Nothing
            ' DisplayName comes from the held lookup. If that lookup is for an older
            ' InvoiceTransID, the older name is returned until the reply arrives.
            Return Me.InvoiceTransID_DLInvoiceLK.DisplayName
        End Get
    End Property
    ''' <summary>
    ''' The attribute names tblDLInvoice, so this editor describes the invoice's TransNo column, not
    ''' a column of the schedule table.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransNo")> _
Public ReadOnly Property InvoiceTransID_TransNo As Integer
        Get
            If isDesignMode Then Return 1
            ' Without a loaded invoice lookup an Integer Nothing is 0, which the visibility check
            ' in card view treats as no value.
            If InvoiceTransID_DLInvoiceLK Is Nothing Then Return Nothing
            ' Read straight from the held lookup with no conversion.
            Return InvoiceTransID_DLInvoiceLK.TransNo
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransNo_Label() As String
        Get
            Dim sLabelDsc As String = ""
            ' The user label key is the prefixed name InvoiceTransID_TransNo, while the text
            ' fallback key is the bare TransNo. The language text is therefore shared with any
            ' other field that asks for TransNo.
            If Not UserGetLabelDsc("InvoiceTransID_TransNo", sLabelDsc) Then
                sLabelDsc = GetTextString("TransNo", "Trans No")
            End If
            Return sLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' For a loaded invoice whose TransNo is 0, card view under VisibleEditMode hides the field
    ''' exactly as it does before the lookup arrives.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        If InvoiceTransID_TransNo = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDLInvoice", "TransDate")> _
Public ReadOnly Property InvoiceTransID_TransDate As Date
        Get
            If isDesignMode Then Return CDate("01-Jan-2000")
            ' Returns Date.MinValue while no lookup is held.
            If InvoiceTransID_DLInvoiceLK Is Nothing Then Return Nothing
            Return InvoiceTransID_DLInvoiceLK.TransDate
        End Get
    End Property
    ''' <summary>
    ''' Uses the current UI culture as provider, like DueBy_Formatted. Before the lookup arrives it
    ''' formats Date.MinValue rather than returning empty text, as the nullable debtor dates do.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransDate_Formatted() As String
        Get
            Dim sFormatted As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_TransDate", sFormatted) Then
                ' Dates are formatted in the same day, abbreviated month and two-digit year
                ' pattern as DueBy, using ActiveCulture.
                sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InvoiceTransID_TransDate)
            End If
            Return sFormatted
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransDate_Label() As String
        Get
            Dim sLabelDsc As String = ""
            ' The user label is keyed by the prefixed name, and the language text by the bare
            ' TransDate.
            If Not UserGetLabelDsc("InvoiceTransID_TransDate", sLabelDsc) Then
                sLabelDsc = GetTextString("TransDate", "Trans Date")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' An invoice not yet loaded reads as Date.MinValue and is hidden in card
                        ' view.
                        If InvoiceTransID_TransDate = Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The debtor recorded on the invoice is read separately from this schedule's own Debtor field,
    ''' and nothing in this class keeps the two equal.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Debtor")> _
Public ReadOnly Property InvoiceTransID_Debtor As Guid
        Get
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If InvoiceTransID_DLInvoiceLK Is Nothing Then Return Nothing
            Return InvoiceTransID_DLInvoiceLK.Debtor
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Debtor_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_Debtor", sLabelDsc) Then
                sLabelDsc = GetTextString("Debtor", "Debtor")
            End If
            Return sLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Always shown under VisibleEditMode, like the schedule's own Debtor, even before the invoice
    ''' lookup arrives.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Debtor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDLInvoice", "TransValue")> _
Public ReadOnly Property InvoiceTransID_TransValue As Decimal
        Get
            If isDesignMode Then Return 1
            ' Returns 0 while no lookup is held.
            If InvoiceTransID_DLInvoiceLK Is Nothing Then Return Nothing
            Return InvoiceTransID_DLInvoiceLK.TransValue
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransValue_Formatted() As String
        Get
            Dim sFormatted As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_TransValue", sFormatted) Then
                ' Currency uses the current thread culture, as TotalDue does.
                sFormatted = String.Format("{0:c}", InvoiceTransID_TransValue)
            End If
            Return sFormatted
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransValue_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransValue", sLabelDsc) Then
                sLabelDsc = GetTextString("TransValue", "Trans Value")
            End If
            Return sLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' A zero TransValue, including the 0 read before the lookup arrives, hides the field in card
    ''' view under VisibleEditMode.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        If InvoiceTransID_TransValue = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDLInvoice", "PaidValue")> _
Public ReadOnly Property InvoiceTransID_PaidValue As Decimal
        Get
            If isDesignMode Then Return 1
            If InvoiceTransID_DLInvoiceLK Is Nothing Then Return Nothing
            ' Read straight from the lookup; no arithmetic with TransValue or TotalDue happens
            ' here.
            Return InvoiceTransID_DLInvoiceLK.PaidValue
        End Get
    End Property
    ''' <summary>
    ''' Formatted with the thread's current culture, so 40 under en-GB reads £40.00.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_PaidValue_Formatted() As String
        Get
            Dim sFormatted As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_PaidValue", sFormatted) Then
                sFormatted = String.Format("{0:c}", InvoiceTransID_PaidValue)
            End If
            Return sFormatted
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_PaidValue_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_PaidValue", sLabelDsc) Then
                sLabelDsc = GetTextString("PaidValue", "Paid Value")
            End If
            Return sLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' For a loaded invoice with TransValue 100 and PaidValue 0, card view under VisibleEditMode
    ''' shows the value field but hides this one.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_PaidValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        If InvoiceTransID_PaidValue = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDLInvoice", "Status", MaxLength:=1)> _
Public ReadOnly Property InvoiceTransID_Status As String
        Get
            ' The design placeholder D is shown by InvoiceTransID_Status_Formatted as Disputed.
            If isDesignMode Then Return "D"
            If InvoiceTransID_DLInvoiceLK Is Nothing Then Return Nothing
            Return InvoiceTransID_DLInvoiceLK.Status
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Status_Formatted() As String
        Get
            Dim sFormatted As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_Status", sFormatted) Then
                ' Invoice status codes D, N and R have display text. Nothing or any other code
                ' shows as "".
                If InvoiceTransID_Status Is Nothing Then
                    sFormatted = ""
                Else
                    ' For N the text is Normal. For A, which is a schedule status code, it is
                    ' empty, because invoice and schedule statuses are mapped separately.
                    Select Case InvoiceTransID_Status
                        Case "D"
                            sFormatted = "Disputed"
                        Case "N"
                            sFormatted = "Normal"
                        Case "R"
                            sFormatted = "Review"
                        Case Else
                            sFormatted = ""
                    End Select
                End If
            End If
            Return sFormatted
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Status_Label() As String
        Get
            Dim sLabelDsc As String = ""
            ' The text fallback key is the bare Status, the same key Status_Label uses, so both
            ' share one language text unless a user label for InvoiceTransID_Status overrides it.
            If Not UserGetLabelDsc("InvoiceTransID_Status", sLabelDsc) Then
                sLabelDsc = GetTextString("Status", "Status")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Status_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' A Nothing status from an unloaded lookup compares equal to "" and hides
                        ' the field in card view.
                        If InvoiceTransID_Status = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)> _
Public ReadOnly Property InvoiceTransID_OrderNo As String
        Get
            If isDesignMode Then Return "(OrderNo Value)"
            If InvoiceTransID_DLInvoiceLK Is Nothing Then Return Nothing
            ' The order number is passed through as text, with no trimming.
            Return InvoiceTransID_DLInvoiceLK.OrderNo
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_OrderNo_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_OrderNo", sLabelDsc) Then
                sLabelDsc = GetTextString("OrderNo", "Order No")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_OrderNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_OrderNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' In card view under VisibleEditMode, an order number such as "PO1" shows
                        ' the field, and empty or missing text hides it.
                        If InvoiceTransID_OrderNo = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)> _
Public ReadOnly Property InvoiceTransID_InvoiceHeading As String
        Get
            If isDesignMode Then Return "(InvoiceHeading Value)"
            If InvoiceTransID_DLInvoiceLK Is Nothing Then Return Nothing
            ' Passed through unchanged. The attribute length of 255 is not applied here.
            Return InvoiceTransID_DLInvoiceLK.InvoiceHeading
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_InvoiceHeading", sLabelDsc) Then
                sLabelDsc = GetTextString("InvoiceHeading", "Invoice Heading")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceHeading")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' Empty or missing heading text hides the field in card view under
                        ' VisibleEditMode; other views show it.
                        If InvoiceTransID_InvoiceHeading = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDLInvoice", "AcademicYear")> _
Public ReadOnly Property InvoiceTransID_AcademicYear As Guid?
        Get
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The property is nullable, so with no lookup it has no value and HasValue is False.
            If InvoiceTransID_DLInvoiceLK Is Nothing Then Return Nothing
            Return InvoiceTransID_DLInvoiceLK.AcademicYear
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_AcademicYear_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_AcademicYear", sLabelDsc) Then
                sLabelDsc = GetTextString("AcademicYear", "Academic Year")
            End If
            Return sLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' HasValue is False while no invoice lookup is held, which hides the field in card view under
    ''' VisibleEditMode.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_AcademicYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        If Not InvoiceTransID_AcademicYear.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDLInvoice", "InvoiceType")> _
Public ReadOnly Property InvoiceTransID_InvoiceType As Byte?
        Get
            ' The design placeholder 1 is shown by InvoiceTransID_InvoiceType_Formatted as Pupil
            ' Charge.
            If isDesignMode Then Return 1
            If InvoiceTransID_DLInvoiceLK Is Nothing Then Return Nothing
            Return InvoiceTransID_DLInvoiceLK.InvoiceType
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceType_Formatted() As String
        Get
            Dim sFormatted As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_InvoiceType", sFormatted) Then
                ' A null InvoiceType matches no Case and falls to Case Else, giving "". Only the
                ' codes 1, 2, 3, 11, 12, 13 and 15 have display text.
                Select Case InvoiceTransID_InvoiceType
                    Case 1
                        sFormatted = "Pupil Charge"
                    Case 11
                        sFormatted = "Audition"
                    Case 12
                        sFormatted = "Event"
                    Case 13
                        sFormatted = "Study"
                    Case 15
                        sFormatted = "Exams Sessions"
                    Case 2
                        sFormatted = "Group Membership"
                    Case 3
                        sFormatted = "Hire Charge"

                    Case Else
                        sFormatted = ""
                End Select
            End If
            Return sFormatted
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceType_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_InvoiceType", sLabelDsc) Then
                sLabelDsc = GetTextString("InvoiceType", "Invoice Type")
            End If
            Return sLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' There is no value test for InvoiceType, so VisibleEditMode shows it in card view even when
    ''' it has no value.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#End Region
#End Region

#Region "Add User Code Here"
#Region "CardSchedule Debtor Debtor"
    ''' <summary>
    ''' Held debtor lookup. It is replaced by the property setter or by a successful
    ''' EnsureDebtor_DebtorLKLoaded, and the getter compares its ID with Debtor.
    ''' </summary>
    Private m_Debtor_DebtorLK As LKDebtorViewModel
    ''' <summary>
    ''' Debtor_DisplayName and every Debtor_ detail property read through this getter, so it is the
    ''' one place where the debtor fetch is triggered.
    ''' </summary>
    Public Overloads Property Debtor_DebtorLK() As LKDebtorViewModel
        Get
            Dim TaskID As Task
            ' An empty Debtor Guid starts no load and returns whatever lookup is held.
            If Debtor <> Nothing Then
                ' With Debtor set to ID B while the held lookup is for ID A, the test is True and
                ' a fetch for B starts. Once B's lookup is held, the test is False and reads just
                ' return it.
                If m_Debtor_DebtorLK Is Nothing OrElse Not m_Debtor_DebtorLK.ID = Debtor Then
                    ' Same pattern as the invoice lookup: the load is started in the background
                    ' and not awaited. Reads before the reply return Nothing or an older debtor's
                    ' lookup, and each such read may start another request.
                    TaskID = Task.Run(Async Function() As Task
                                          ' EnsureDebtor_DebtorLKLoaded reads Debtor again when it
                                          ' runs, so if Debtor changes before the task starts, the
                                          ' newer ID is the one fetched.
                                          Await EnsureDebtor_DebtorLKLoaded()
                                      End Function)

                End If
            End If
            ' Returned without waiting for the task started above.
            Return m_Debtor_DebtorLK
        End Get
        Set(value As LKDebtorViewModel)
            ' Assigning Nothing only clears the held lookup; Debtor is unchanged and is reloaded
            ' on the next read.
            m_Debtor_DebtorLK = value
            If Not m_Debtor_DebtorLK Is Nothing Then
                ' Only a lookup for a different ID writes back to Debtor. Assigning a lookup for
                ' the debtor already set leaves the model untouched.
                If Not Debtor = m_Debtor_DebtorLK.ID Then
                    ' Goes through the Debtor setter, so the item is marked modified and
                    ' PropertyModified records the old Guid.
                    Debtor = m_Debtor_DebtorLK.ID
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property Debtor_DisplayName() As String
        Get
            If isDesignMode Then Return "(DisplayName)"
            ' Reading Debtor_DebtorLK may start a load, so this returns Nothing until the reply
            ' arrives and the change notice makes bindings read it again.
            If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
            ' Returns the held lookup's DisplayName, which is the older debtor's name while a
            ' fetch for a new Debtor is outstanding.
            Return Me.Debtor_DebtorLK.DisplayName
        End Get
    End Property
    ''' <summary>
    ''' The attribute names tblDebtor with a length of 30. The value itself comes from the debtor
    ''' lookup.
    ''' </summary>
    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)> _
Public ReadOnly Property Debtor_AccountNo As String
        Get
            If isDesignMode Then Return "(AccountNo Value)"
            ' Every debtor field reads Debtor_DebtorLK, so each read can trigger the background
            ' load. Until it finishes each field returns its type's default: Nothing for strings,
            ' 0 for numbers, False for Booleans, no value for nullables.
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.AccountNo
        End Get
    End Property
    Public ReadOnly Property Debtor_AccountNo_Label() As String
        Get
            Dim sLabelDsc As String = ""
            ' The user label key is Debtor_AccountNo, and the language text key is the bare
            ' AccountNo.
            If Not UserGetLabelDsc("Debtor_AccountNo", sLabelDsc) Then
                sLabelDsc = GetTextString("AccountNo", "Account No")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_AccountNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' In card view under VisibleEditMode, an account number such as "A100"
                        ' shows the field, while empty or missing text hides it.
                        If Debtor_AccountNo = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)> _
Public ReadOnly Property Debtor_DebtorStatus As String
        Get
            ' The design placeholder C is shown by Debtor_DebtorStatus_Formatted as Closed.
            If isDesignMode Then Return "C"
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.DebtorStatus
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Formatted() As String
        Get
            Dim sFormatted As String = ""
            If Not UserGetFormattedValue("Debtor_DebtorStatus", sFormatted) Then
                ' Debtor status codes C, H and N have display text. Nothing or any other code
                ' shows as "".
                If Debtor_DebtorStatus Is Nothing Then
                    sFormatted = ""
                Else
                    ' For H the text is Held. For P, a schedule status code, it is empty, since
                    ' debtor and schedule statuses are mapped separately.
                    Select Case Debtor_DebtorStatus
                        Case "C"
                            sFormatted = "Closed"
                        Case "H"
                            sFormatted = "Held"
                        Case "N"
                            sFormatted = "Normal"
                        Case Else
                            sFormatted = ""
                    End Select
                End If
            End If
            Return sFormatted
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor_DebtorStatus", sLabelDsc) Then
                sLabelDsc = GetTextString("DebtorStatus", "Debtor Status")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' A Nothing status before the debtor loads compares equal to "" and hides
                        ' the field in card view.
                        If Debtor_DebtorStatus = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDebtor", "DebtAllowance")> _
Public ReadOnly Property Debtor_DebtAllowance As Boolean
        Get
            If isDesignMode Then Return False
            ' A Boolean Nothing is False, so a debtor not yet loaded reads as having no allowance.
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.DebtAllowance
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowance_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor_DebtAllowance", sLabelDsc) Then
                sLabelDsc = GetTextString("DebtAllowance", "Debt Allowance")
            End If
            Return sLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' A Boolean has no empty state here, so VisibleEditMode shows DebtAllowance in every view,
    ''' False included.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowance_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDebtor", "DebtAllowanceDate")> _
Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
        Get
            ' CDate returns a Date, which widens to Date? for this return.
            If isDesignMode Then Return CDate("01-Jan-2000")
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.DebtAllowanceDate
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted() As String
        Get
            Dim sFormatted As String = ""
            If Not UserGetFormattedValue("Debtor_DebtAllowanceDate", sFormatted) Then
                ' A date with no value formats as "". Otherwise the same day, abbreviated month
                ' and two-digit year pattern is used in ActiveCulture.
                If Debtor_DebtAllowanceDate.HasValue Then
                    ' Boxing a Date? that has a value boxes the Date itself, so String.Format
                    ' applies the date pattern to it.
                    sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
                End If
            End If
            Return sFormatted
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceDate_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor_DebtAllowanceDate", sLabelDsc) Then
                sLabelDsc = GetTextString("DebtAllowanceDate", "Debt Allowance Date")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' A debt allowance date with no value, including the no-value read before
                        ' the debtor loads, hides the field in card view.
                        If Not Debtor_DebtAllowanceDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)> _
Public ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            If isDesignMode Then Return "(DebtAllowanceNotes Value)"
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            ' Passed through unchanged; the attribute length of 4000 is not applied here.
            Return Debtor_DebtorLK.DebtAllowanceNotes
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor_DebtAllowanceNotes", sLabelDsc) Then
                sLabelDsc = GetTextString("DebtAllowanceNotes", "Debt Allowance Notes")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' Empty or missing notes hide the field in card view under
                        ' VisibleEditMode.
                        If Debtor_DebtAllowanceNotes = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)> _
Public ReadOnly Property Debtor_DDSortCode As String
        Get
            If isDesignMode Then Return "(DDSortCode Value)"
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            ' Passed through as text, so any separators in the stored sort code are kept.
            Return Debtor_DebtorLK.DDSortCode
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSortCode_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor_DDSortCode", sLabelDsc) Then
                sLabelDsc = GetTextString("DDSortCode", "DDSort Code")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSortCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSortCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' In card view under VisibleEditMode, an empty or missing sort code hides
                        ' the field; any stored text shows it.
                        If Debtor_DDSortCode = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)> _
Public ReadOnly Property Debtor_DDAccountNo As String
        Get
            If isDesignMode Then Return "(DDAccountNo Value)"
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            ' Passed through as text, so leading zeros in the stored value are kept.
            Return Debtor_DebtorLK.DDAccountNo
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountNo_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor_DDAccountNo", sLabelDsc) Then
                sLabelDsc = GetTextString("DDAccountNo", "DDAccount No")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' Empty or missing text hides the field in card view under
                        ' VisibleEditMode.
                        If Debtor_DDAccountNo = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)> _
Public ReadOnly Property Debtor_DDAccountName As String
        Get
            If isDesignMode Then Return "(DDAccountName Value)"
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            ' The attribute length of 60 is not applied here; the lookup's text is returned as is.
            Return Debtor_DebtorLK.DDAccountName
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountName_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor_DDAccountName", sLabelDsc) Then
                sLabelDsc = GetTextString("DDAccountName", "DDAccount Name")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' Empty or missing account name text hides the field in card view under
                        ' VisibleEditMode.
                        If Debtor_DDAccountName = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDebtor", "DDAmount")> _
Public ReadOnly Property Debtor_DDAmount As Decimal
        Get
            If isDesignMode Then Return 1
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            ' Returns 0 while no debtor lookup is held.
            Return Debtor_DebtorLK.DDAmount
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Formatted() As String
        Get
            Dim sFormatted As String = ""
            If Not UserGetFormattedValue("Debtor_DDAmount", sFormatted) Then
                ' Currency uses the current thread culture, not ActiveCulture.
                sFormatted = String.Format("{0:c}", Debtor_DDAmount)
            End If
            Return sFormatted
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor_DDAmount", sLabelDsc) Then
                sLabelDsc = GetTextString("DDAmount", "DDAmount")
            End If
            Return sLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' In card view under VisibleEditMode, a DDAmount of 0 hides the field and 12.50 shows it.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAmount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        If Debtor_DDAmount = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDebtor", "DDRef", MaxLength:=50)> _
Public ReadOnly Property Debtor_DDRef As String
        Get
            If isDesignMode Then Return "(DDRef Value)"
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            ' Passed through unchanged from the debtor lookup.
            Return Debtor_DebtorLK.DDRef
        End Get
    End Property
    Public ReadOnly Property Debtor_DDRef_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor_DDRef", sLabelDsc) Then
                sLabelDsc = GetTextString("DDRef", "DDRef")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_DDRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' Empty or missing reference text hides the field in card view under
                        ' VisibleEditMode.
                        If Debtor_DDRef = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDebtor", "DDStartDate")> _
Public ReadOnly Property Debtor_DDStartDate As Date?
        Get
            If isDesignMode Then Return CDate("01-Jan-2000")
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            ' The nullable value from the lookup is returned as is; before the lookup loads it has
            ' no value.
            Return Debtor_DebtorLK.DDStartDate
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Formatted() As String
        Get
            Dim sFormatted As String = ""
            If Not UserGetFormattedValue("Debtor_DDStartDate", sFormatted) Then
                ' Formatted only when a start date is present; otherwise "".
                If Debtor_DDStartDate.HasValue Then
                    sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
                End If
            End If
            Return sFormatted
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor_DDStartDate", sLabelDsc) Then
                sLabelDsc = GetTextString("DDStartDate", "DDStart Date")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDStartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' A start date with no value hides the field in card view under
                        ' VisibleEditMode; other views show it.
                        If Not Debtor_DDStartDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDebtor", "GiftAidAgreementDate")> _
Public ReadOnly Property Debtor_GiftAidAgreementDate As Date?
        Get
            If isDesignMode Then Return CDate("01-Jan-2000")
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.GiftAidAgreementDate
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted() As String
        Get
            Dim sFormatted As String = ""
            If Not UserGetFormattedValue("Debtor_GiftAidAgreementDate", sFormatted) Then
                ' Without a value, the formatted text stays at its initial empty value.
                If Debtor_GiftAidAgreementDate.HasValue Then
                    sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
                End If
            End If
            Return sFormatted
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor_GiftAidAgreementDate", sLabelDsc) Then
                sLabelDsc = GetTextString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' No value hides the field in card view; any date value shows it.
                        If Not Debtor_GiftAidAgreementDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The attribute names tblContact rather than tblDebtor, yet the value still comes from the
    ''' debtor lookup, which carries these contact columns too.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)> _
Public ReadOnly Property Debtor_ContactName As String
        Get
            If isDesignMode Then Return "(ContactName Value)"
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.ContactName
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactName_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor_ContactName", sLabelDsc) Then
                sLabelDsc = GetTextString("ContactName", "Contact Name")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' Empty or missing name text hides the field in card view under
                        ' VisibleEditMode.
                        If Debtor_ContactName = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "Individual")> _
Public ReadOnly Property Debtor_Individual As Boolean
        Get
            If isDesignMode Then Return False
            ' A Boolean Nothing is False while the debtor is not loaded.
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            ' Read straight from the debtor lookup once it is held.
            Return Debtor_DebtorLK.Individual
        End Get
    End Property
    Public ReadOnly Property Debtor_Individual_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor_Individual", sLabelDsc) Then
                sLabelDsc = GetTextString("Individual", "Individual")
            End If
            Return sLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Like DebtAllowance, a Boolean is always shown under VisibleEditMode, False included.
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "ContactCategory")> _
Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            ' The design placeholder 1 keeps the field visible in card view, where 0 would hide
            ' it.
            If isDesignMode Then Return 1
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.ContactCategory
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactCategory_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor_ContactCategory", sLabelDsc) Then
                sLabelDsc = GetTextString("ContactCategory", "Contact Category")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' A category of 0, which is also what an unloaded debtor reads as, hides
                        ' the field in card view under VisibleEditMode; 3 shows it.
                        If Debtor_ContactCategory = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "Title", MaxLength:=10)> _
Public ReadOnly Property Debtor_Title As String
        Get
            If isDesignMode Then Return "(Title Value)"
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            ' The attribute length of 10 is not applied here.
            Return Debtor_DebtorLK.Title
        End Get
    End Property
    Public ReadOnly Property Debtor_Title_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor_Title", sLabelDsc) Then
                sLabelDsc = GetTextString("Title", "Title")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_Title_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' Empty or missing title text hides the field in card view under
                        ' VisibleEditMode.
                        If Debtor_Title = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "FirstName", MaxLength:=30)> _
Public ReadOnly Property Debtor_FirstName As String
        Get
            If isDesignMode Then Return "(FirstName Value)"
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            ' Passed through from the debtor lookup.
            Return Debtor_DebtorLK.FirstName
        End Get
    End Property
    Public ReadOnly Property Debtor_FirstName_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor_FirstName", sLabelDsc) Then
                sLabelDsc = GetTextString("FirstName", "First Name")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' Empty or missing first name text hides the field in card view under
                        ' VisibleEditMode.
                        If Debtor_FirstName = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "LastName", MaxLength:=30)> _
Public ReadOnly Property Debtor_LastName As String
        Get
            If isDesignMode Then Return "(LastName Value)"
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.LastName
        End Get
    End Property
    Public ReadOnly Property Debtor_LastName_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor_LastName", sLabelDsc) Then
                sLabelDsc = GetTextString("LastName", "Last Name")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' Empty or missing last name text hides the field in card view under
                        ' VisibleEditMode.
                        If Debtor_LastName = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)> _
Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            If isDesignMode Then Return "(AddressLine1 Value)"
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.AddressLine1
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine1_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor_AddressLine1", sLabelDsc) Then
                ' The language text key is the bare AddressLine1, so it is shared with any other
                ' field that asks for that key.
                sLabelDsc = GetTextString("AddressLine1", "Address Line 1")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' In card view each address line is hidden on its own when empty, so a
                        ' debtor with only a first line shows that line alone.
                        If Debtor_AddressLine1 = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)> _
Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            If isDesignMode Then Return "(AddressLine2 Value)"
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.AddressLine2
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine2_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor_AddressLine2", sLabelDsc) Then
                sLabelDsc = GetTextString("AddressLine2", "Address Line 2")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' Empty or missing text hides this second line in card view, independently
                        ' of the first line.
                        If Debtor_AddressLine2 = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "Town", MaxLength:=50)> _
Public ReadOnly Property Debtor_Town As String
        Get
            If isDesignMode Then Return "(Town Value)"
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.Town
        End Get
    End Property
    Public ReadOnly Property Debtor_Town_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor_Town", sLabelDsc) Then
                sLabelDsc = GetTextString("Town", "Town")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_Town_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' Empty or missing town text hides the field in card view under
                        ' VisibleEditMode.
                        If Debtor_Town = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "County", MaxLength:=50)> _
Public ReadOnly Property Debtor_County As String
        Get
            If isDesignMode Then Return "(County Value)"
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.County
        End Get
    End Property
    Public ReadOnly Property Debtor_County_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor_County", sLabelDsc) Then
                sLabelDsc = GetTextString("County", "County")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_County_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' Empty or missing county text hides the field in card view under
                        ' VisibleEditMode.
                        If Debtor_County = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "PostCode", MaxLength:=10)> _
Public ReadOnly Property Debtor_PostCode As String
        Get
            If isDesignMode Then Return "(PostCode Value)"
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            ' Passed through as text; any spacing in the stored post code is kept.
            Return Debtor_DebtorLK.PostCode
        End Get
    End Property
    Public ReadOnly Property Debtor_PostCode_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor_PostCode", sLabelDsc) Then
                sLabelDsc = GetTextString("PostCode", "Post Code")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_PostCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' Empty or missing post code text hides the field in card view under
                        ' VisibleEditMode.
                        If Debtor_PostCode = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "Email", MaxLength:=100)> _
Public ReadOnly Property Debtor_Email As String
        Get
            If isDesignMode Then Return "(Email Value)"
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            ' Passed through unchanged; nothing here checks its form.
            Return Debtor_DebtorLK.Email
        End Get
    End Property
    Public ReadOnly Property Debtor_Email_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor_Email", sLabelDsc) Then
                sLabelDsc = GetTextString("Email", "Email")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_Email_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' Empty or missing email text hides the field in card view under
                        ' VisibleEditMode.
                        If Debtor_Email = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)> _
Public ReadOnly Property Debtor_Mobile1 As String
        Get
            If isDesignMode Then Return "(Mobile1 Value)"
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.Mobile1
        End Get
    End Property
    Public ReadOnly Property Debtor_Mobile1_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor_Mobile1", sLabelDsc) Then
                sLabelDsc = GetTextString("Mobile1", "Mobile 1")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_Mobile1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' Empty or missing text hides the field in card view under
                        ' VisibleEditMode.
                        If Debtor_Mobile1 = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)> _
Public ReadOnly Property Debtor_LandLine1 As String
        Get
            If isDesignMode Then Return "(LandLine1 Value)"
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.LandLine1
        End Get
    End Property
    Public ReadOnly Property Debtor_LandLine1_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor_LandLine1", sLabelDsc) Then
                sLabelDsc = GetTextString("LandLine1", "Land Line 1")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_LandLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' Empty or missing text hides the field in card view under
                        ' VisibleEditMode.
                        If Debtor_LandLine1 = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "ZendevioContactID")> _
Public ReadOnly Property Debtor_ZendevioContactID As Guid?
        Get
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            ' The nullable Guid from the lookup is returned as is.
            Return Debtor_DebtorLK.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property Debtor_ZendevioContactID_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor_ZendevioContactID", sLabelDsc) Then
                sLabelDsc = GetTextString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_ZendevioContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        ' No value, including before the debtor lookup is held, hides the field in
                        ' card view under VisibleEditMode.
                        If Not Debtor_ZendevioContactID.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "BlockAllCommunication")> _
Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
        Get
            If isDesignMode Then Return False
            ' Reads as False until the debtor lookup has loaded.
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property Debtor_BlockAllCommunication_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor_BlockAllCommunication", sLabelDsc) Then
                sLabelDsc = GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return sLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' A Boolean is always shown under VisibleEditMode, so False is displayed too.
    ''' </summary>
    Public ReadOnly Property Debtor_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDebtor", "Archive")> _
    Public ReadOnly Property Debtor_Archive As Boolean
        Get
            If isDesignMode Then Return False
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            ' Read straight from the debtor lookup.
            Return Debtor_DebtorLK.Archive
        End Get
    End Property
    Public ReadOnly Property Debtor_Archive_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor_Archive", sLabelDsc) Then
                sLabelDsc = GetTextString("Archive", "Archive")
            End If
            Return sLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Always shown under VisibleEditMode, like the other Boolean fields.
    ''' </summary>
    Public ReadOnly Property Debtor_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.CardView Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Builds a fresh instance on each read, so two reads give two separate view models, each in
    ''' its own new collection.
    ''' </summary>
    Public Shared ReadOnly Property CardScheduleViewModel_DesignMode() As CardScheduleViewModel
        Get
            ' The design instance joins a new empty collection as attached, and is given an empty
            ' model so its setters have something to write to.
            Dim vm As New CardScheduleViewModel(New CardScheduleViewModelCollection, True)
            Dim mdl As New CardScheduleModel
            ' Assigned after construction, so ViewModelInitialisation ran while no model was
            ' present.
            vm.ItemModelBase = mdl
            Return vm
        End Get
    End Property

    ''' <summary>
    ''' Set the first time LoadCardScheduleLines or LoadLookupCardScheduleLines runs. The email
    ''' commands read the current line from it.
    ''' </summary>
    Public Property CardScheduleLineViewModelCollection As CardScheduleLineViewModelCollection

    ''' <summary>
    ''' Backing field for IsFocused, starting as False.
    ''' </summary>
    Private m_IsFocused As Boolean
    Public Property IsFocused() As Boolean
        Get
            Return m_IsFocused
        End Get
        Set(value As Boolean)
            ' Every assignment is written to the console, whether or not it changes the value.
            Console.WriteLine(value)
            ' Passes an empty name, as ParentCollection's setter does, and raises IsFocused itself
            ' on the next line.
            If ChangePropertyValue(m_IsFocused, value, "") Then
                RaisePropertyChanged(NameOf(IsFocused))
                ' Runs only on a change. It needs ParentCollection and its
                ' ParentRecordCardViewModel to be set, and neither is checked here.
                ParentCollection.ParentRecordCardViewModel.RefreshToolBar()
            End If
        End Set
    End Property

    Public ReadOnly Property ReschedulePayments_Label As String
        Get
            ' The language string wins, with the English text as the fallback; the same applies to
            ' the labels and tooltips below.
            Return Language.GetLanguageString("ReschedulePayments_Label", "Reschedule Card Payments")
        End Get
    End Property
    ''' <summary>
    ''' Its fallback text Notes matches Notes_Label's default, but it comes through
    ''' Language.GetLanguageString rather than UserGetLabelDsc.
    ''' </summary>
    Public ReadOnly Property Note_Label As String
        Get
            Return Language.GetLanguageString("Note_Label", "Notes")
        End Get
    End Property

    ''' <summary>
    ''' Refreshes this item's toolbar through the base implementation first, then asks the record
    ''' card to refresh its own.
    ''' </summary>
    Public Overrides Sub RefreshToolBar()
        MyBase.RefreshToolBar()
        ' ParentCollection itself must be set; only its record card is checked for Nothing.
        If ParentCollection.ParentRecordCardViewModel IsNot Nothing Then
            ParentCollection.ParentRecordCardViewModel.RefreshToolBar()
        End If
    End Sub

    Public ReadOnly Property Payment_ToolTip As String
        Get
            ' The key is the property name through NameOf, so renaming the property also changes
            ' the language key.
            Return Language.GetLanguageString(NameOf(Payment_ToolTip), "Notice to take payment")
        End Get
    End Property
    Public ReadOnly Property PaymentFailed1_ToolTip As String
        Get
            ' Each numbered failure tooltip has its own language key and English fallback.
            Return Language.GetLanguageString(NameOf(PaymentFailed1_ToolTip), "Notice of failed payment 1")
        End Get
    End Property
    Public ReadOnly Property PaymentFailed2_ToolTip As String
        Get
            Return Language.GetLanguageString(NameOf(PaymentFailed2_ToolTip), "Notice of failed payment 2")
        End Get
    End Property
    Public ReadOnly Property PaymentFailed3_ToolTip As String
        Get
            Return Language.GetLanguageString(NameOf(PaymentFailed3_ToolTip), "Notice of failed payment 3")
        End Get
    End Property
    Public ReadOnly Property PaymentFailed4_ToolTip As String
        Get
            Return Language.GetLanguageString(NameOf(PaymentFailed4_ToolTip), "Notice of failed payment 4")
        End Get
    End Property
    Public ReadOnly Property SuccessPayment_ToolTip As String
        Get
            Return Language.GetLanguageString(NameOf(SuccessPayment_ToolTip), "Notice of successfull payment")
        End Get
    End Property
    Public ReadOnly Property DueDate_ColLabel As String
        Get
            ' The column headings use the same scheme: the property name is the language key, and
            ' the English heading is the fallback.
            Return Language.GetLanguageString(NameOf(DueDate_ColLabel), "Due Date")
        End Get
    End Property
    Public ReadOnly Property Scheduled_ColLabel As String
        Get
            Return Language.GetLanguageString(NameOf(Scheduled_ColLabel), "Scheduled")
        End Get
    End Property
    Public ReadOnly Property Processed_ColLabel As String
        Get
            Return Language.GetLanguageString(NameOf(Processed_ColLabel), "Processed")
        End Get
    End Property
    Public ReadOnly Property Amount_ColLabel As String
        Get
            Return Language.GetLanguageString(NameOf(Amount_ColLabel), "Amount")
        End Get
    End Property
    Public ReadOnly Property Attempts_ColLabel As String
        Get
            Return Language.GetLanguageString(NameOf(Attempts_ColLabel), "Attempts")
        End Get
    End Property
    Public ReadOnly Property Status_ColLabel As String
        Get
            Return Language.GetLanguageString(NameOf(Status_ColLabel), "Status")
        End Get
    End Property
    Public ReadOnly Property Notes_ColLabel As String
        Get
            Return Language.GetLanguageString(NameOf(Notes_ColLabel), "Notes")
        End Get
    End Property
#End Region

#Region "Shared Class Methods"
#End Region

#Region "Paging Method Calls"

#Region "Item Routines"

#Region "ProcessCommandAsync Override"

    ''' <summary>
    ''' Six command names each open one stored notice from the current schedule line in the
    ''' container's display panel and report success; any other Param goes to the base. The email
    ''' branches need ParentCollection, its container, and a loaded line collection with a current
    ''' line.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of Tortenix.Xperios.Core.CommandReplyContext)
        Dim Result As CommandReplyContext
        ' A new ContactActivityManager is created in each email branch; none is kept between
        ' calls.
        Dim Mgr As ContactActivityManager
        Select Case Param
            Case "NotificationEmail"
                Mgr = New ContactActivityManager
                ' Each email command opens the notice held on the schedule line currently selected
                ' in CardScheduleLineViewModelCollection. The lines must already be loaded through
                ' LoadCardScheduleLines or LoadLookupCardScheduleLines with one line current. The
                ' item must also belong to a collection whose container has a display panel
                ' collection.
                Mgr.DisplayActivityInPanel(ParentCollection.ParentContainerViewModel.DisplayPanelCollectionViewModel, Me.CardScheduleLineViewModelCollection.CurrentListViewModel.NoticeContactActivityItem)

                ' The reply reports success once the panel call returns; nothing in the returned
                ' value reflects what the panel showed.
                Result = New Tortenix.Xperios.Core.CommandReplyContext(True)
            ' Differs from NotificationEmail only in which activity item of the current line is
            ' opened.
            Case "Fail1Email"
                Mgr = New ContactActivityManager
                ' Opens the first failed payment notice of the current line.
                Mgr.DisplayActivityInPanel(ParentCollection.ParentContainerViewModel.DisplayPanelCollectionViewModel, Me.CardScheduleLineViewModelCollection.CurrentListViewModel.Fail1ContactActivityItem)

                Result = New Tortenix.Xperios.Core.CommandReplyContext(True)
            Case "Fail2Email"
                Mgr = New ContactActivityManager
                ' Opens the second failed payment notice of the current line.
                Mgr.DisplayActivityInPanel(ParentCollection.ParentContainerViewModel.DisplayPanelCollectionViewModel, Me.CardScheduleLineViewModelCollection.CurrentListViewModel.Fail2ContactActivityItem)

                Result = New Tortenix.Xperios.Core.CommandReplyContext(True)
            Case "Fail3Email"
                Mgr = New ContactActivityManager
                ' Opens the third failed payment notice of the current line.
                Mgr.DisplayActivityInPanel(ParentCollection.ParentContainerViewModel.DisplayPanelCollectionViewModel, Me.CardScheduleLineViewModelCollection.CurrentListViewModel.Fail3ContactActivityItem)

                Result = New Tortenix.Xperios.Core.CommandReplyContext(True)
            Case "Fail4Email"
                Mgr = New ContactActivityManager
                ' Opens the fourth failed payment notice of the current line.
                Mgr.DisplayActivityInPanel(ParentCollection.ParentContainerViewModel.DisplayPanelCollectionViewModel, Me.CardScheduleLineViewModelCollection.CurrentListViewModel.Fail4ContactActivityItem)

                Result = New Tortenix.Xperios.Core.CommandReplyContext(True)
            Case "SuccessEmail"
                Mgr = New ContactActivityManager
                ' Opens the successful payment notice of the current line.
                Mgr.DisplayActivityInPanel(ParentCollection.ParentContainerViewModel.DisplayPanelCollectionViewModel, Me.CardScheduleLineViewModelCollection.CurrentListViewModel.SuccessContactActivityItem)

                Result = New Tortenix.Xperios.Core.CommandReplyContext(True)
            ' Param values that match none of the six names reach this branch.
            Case Else
                ' Any command that is not one of the six email commands is handled by the base
                ' class, and its reply is returned unchanged.
                Result = Await MyBase.ProcessCommandAsync(Param)
        End Select
        ' Every email branch sets a success reply, so only the base branch can return a failure.
        Return Result
    End Function

#End Region

    ''' <summary>
    ''' Loading by ID replaces Me.ID first, even when the load that follows is skipped by
    ''' UpdateRequired or fails.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim replyContext As ServerReplyContext
        ' Sets ID before delegating because the overload without an ID loads whatever Me.ID holds.
        Me.ID = ID
        ' The mask is passed through unchanged to the other overload, which stores it.
        replyContext = Await GetItem(IncludeDependantsMask)
        Return replyContext
    End Function

    ''' <summary>
    ''' Order: store the mask, check UpdateRequired, load lookups when standalone, run
    ''' BeforeGetItem, fetch, then, given a model, set ItemModel, run LoadLinkedTables and
    ''' AfterGetItem, announce all properties and clear Modified. A failed fetch skips every step
    ''' after BeforeGetItem.
    ''' </summary>
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' A new proxy is created for each load; none is kept on the item.
        Dim CardScheduleProxy As New Tortenix.DataProxy.CardScheduleProxy
        ' Stored before UpdateRequired is consulted, so the mask passed in is the one in force for
        ' this load.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is needed an empty reply is returned, and nothing is reloaded or raised.
        If UpdateRequired() = False Then Return New ServerReplyContext

        ' A standalone item loads its own lookups. An item inside a collection skips this step.
        If ParentCollection Is Nothing Then
            Dim bLookupsLoaded = Me.LookupsLoaded
            ' For a standalone item this sets LookupsLoaded True, since LoadLookups in this class
            ' only reports True.
            Me.LookupsLoaded = Await LoadLookups()
        End If

        ' Runs before the server call, and therefore also when that call later fails.
        BeforeGetItem()

        ' The False argument is passed through to the proxy unchanged.
        Dim replyContext As ServerModelReplyContext(Of CardScheduleModel) = Await CardScheduleProxy.GetCardScheduleAsync(ID, False)

        ' A failure from the proxy is returned as it came, with ItemModel and Modified untouched.
        If replyContext.Success = True Then
            ' A successful call with no model means no row has this ID. It is turned into a
            ' failure whose message names the ID, and the current ItemModel is kept.
            If replyContext.Model Is Nothing Then
                replyContext.ResultInformation = ""
                replyContext.Success = False
                replyContext.ErrorContext = New ErrorContext($"CardSchedule with ID {ID} not found", "", "")
                ' Converted the same way as on the success path, so callers get one reply type
                ' either way.
                Return replyContext.ToServerReplyContext
            End If
            ' Reached only on success with a model; on failure the previously loaded model stays
            ' in place.
            ItemModel = replyContext.Model

            ' Empty for this item, but kept in the order model, linked tables, then AfterGetItem.
            LoadLinkedTables()

            ' Runs after ItemModel and linked tables are in place, so code in it sees the newly
            ' loaded values.
            AfterGetItem()

            ' An empty property name tells bindings that every property changed, so all labels,
            ' values, formatted text and visibility are read again.
            RaisePropertyChanged("")
            ' Cleared last, after AfterGetItem has run, so loading a record never leaves it marked
            ' as edited.
            Modified = False
        End If
        Return replyContext.ToServerReplyContext

    End Function

    ''' <summary>
    ''' Sends ItemModel itself to the server; values held only in the lookup model are not saved.
    ''' </summary>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)

        Dim ReplyContext As ServerReplyContext

        ' Save runs its stages in order: checks, before-update code, server update, after-update
        ' code, then sync. The first reply with Success False is returned at once and every later
        ' stage is skipped.
        ReplyContext = OKToSave()
        ' A failed check returns before BeforeUpdateUserCode, so no user code and no server call
        ' run.
        If ReplyContext.Success = False Then Return ReplyContext
        ReplyContext = Await BeforeUpdateUserCode()
        If ReplyContext.Success = False Then Return ReplyContext

        Dim CardScheduleProxy As New Tortenix.DataProxy.CardScheduleProxy
        'Perform the server Call
        ReplyContext = Await CardScheduleProxy.UpdateCardScheduleAsync(Me.ItemModel, False)

        ' A failed server update is returned unchanged, with Modified still set and no sync
        ' attempted.
        If ReplyContext.Success Then
            ' ReplyContext is replaced by the AfterUpdateUserCode reply, so on success the caller
            ' gets that reply rather than the server's.
            ReplyContext = Await AfterUpdateUserCode()
            If ReplyContext.Success Then

                ' Cleared only when both the server update and AfterUpdateUserCode succeed. If
                ' AfterUpdateUserCode fails, the server already holds the change while the item
                ' stays marked modified.
                Modified = False
                'Reflect the changes in the linked server tables where required
                Await UpdateLKData(CardScheduleProxy)

            End If
        End If

        ' The sync step's outcome is not part of this reply, because UpdateLKData returns a Task
        ' with no result.
        Return ReplyContext

    End Function

    ''' <summary>
    ''' Save passes in its own proxy, so the sync calls use the same proxy instance as the update.
    ''' </summary>
    Public Async Function UpdateLKData(CardScheduleProxy As DataProxy.CardScheduleProxy) As Task
        ' An added or modified model sends all twelve schedule fields to the sync store. A deleted
        ' one removes the sync record by its CardSchedule key. A model that is neither sends
        ' nothing.
        If ItemModel.WasAddedOrModified Then
            Dim SyncModel = New syncCardScheduleModel
            ' Values are read through the view model getters, which take them from ItemModel
            ' because a model is always present after a save.
            SyncModel.CardSchedule = CardSchedule
            SyncModel.InvoiceTransID = InvoiceTransID
            SyncModel.TotalDue = TotalDue
            SyncModel.DueBy = DueBy
            SyncModel.Notes = Notes
            SyncModel.Debtor = Debtor
            SyncModel.Status = Status
            SyncModel.CustomerRef = CustomerRef
            SyncModel.CardTransRef = CardTransRef
            SyncModel.Last4Digits = Last4Digits
            SyncModel.CardType = CardType
            SyncModel.Expires = Expires
            ' Sent only for a model flagged as added or modified, so an unchanged model causes no
            ' sync call.
            Await CardScheduleProxy.UpdateCardScheduleToSyncAsync(True, SyncModel, False)
        ElseIf ItemModel.WasDeleted Then
            ' The delete needs only the CardSchedule key; the other fields are not sent.
            Await CardScheduleProxy.DeleteCardScheduleToSyncAsync(True, CardSchedule, False)
        End If

    End Function
#End Region

#End Region

#Region "LoadLookups"

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' There are no lookups to load. It marks them loaded and reports True so callers treat
        ' them as ready.
        LookupsLoaded = True
        ' Task.FromResult gives an already completed task, so the Await returns True at once.
        Return Await Task.FromResult(True)
    End Function

#End Region

#Region "LK Routines"

    ''' <summary>
    ''' InvoiceTransID is read again at the server call, so the fetch is for the value current at
    ''' that moment rather than the one the caller saw.
    ''' </summary>
    Public Async Function EnsureInvoiceTransID_DLInvoiceLKLoaded() As Task

        ' Repeats the getter's test so a direct caller makes no server call when the held lookup
        ' already matches InvoiceTransID.
        If Me.m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse Not Me.m_InvoiceTransID_DLInvoiceLK.ID = Me.InvoiceTransID Then
            ' A new proxy is created for each fetch.
            Dim DLInvoiceProxy As New Tortenix.DataProxy.DLInvoiceProxy

            'Perform the server Call
            Dim ReplyContext As Tortenix.Models.ServerLKModelReplyContext(Of Tortenix.Models.LKDLInvoiceModel) = Await DLInvoiceProxy.DLInvoiceLookupItemAsync(InvoiceTransID, False)

            'Process the server reply
            'Display the message if required
            If ReplyContext.Success = False Then
                ' On failure the held lookup is left as it was, so the next read still sees a
                ' mismatch and tries again.
                DisplayErrorMessage("Lookup DLInvoice", ReplyContext.ErrorContext, Nothing)
            Else
                ' The new lookup is stored before any notice, so handlers see it. If the reply's
                ' ID no longer matches InvoiceTransID, the next getter read starts another fetch.
                m_InvoiceTransID_DLInvoiceLK = New LKDLInvoiceViewModel With {.LKDLInvoiceModel = ReplyContext.Model}
                ' Only the lookup and its display name are announced. The other InvoiceTransID_
                ' fields read the new lookup whenever a binding next asks for them.
                RaisePropertyChanged(NameOf(InvoiceTransID_DLInvoiceLK))
                RaisePropertyChanged(NameOf(InvoiceTransID_DisplayName))
                ' Called after the change notices, once the new lookup is in place.
                LookupPopulated(NameOf(InvoiceTransID_DLInvoiceLK))
            End If
        End If
    End Function
    Public Async Function EnsureDebtor_DebtorLKLoaded() As Task

        ' Same test as the Debtor_DebtorLK getter; a matching held lookup means no server call.
        If Me.m_Debtor_DebtorLK Is Nothing OrElse Not Me.m_Debtor_DebtorLK.ID = Me.Debtor Then
            ' A new proxy is created for each fetch.
            Dim DebtorProxy As New Tortenix.DataProxy.DebtorProxy

            'Perform the server Call
            Dim ReplyContext As Tortenix.Models.ServerLKModelReplyContext(Of Tortenix.Models.LKDebtorModel) = Await DebtorProxy.DebtorLookupItemAsync(Debtor, False)

            'Process the server reply
            'Display the message if required
            If ReplyContext.Success = False Then
                ' The held debtor lookup stays as it was on failure, so a later read retries.
                DisplayErrorMessage("Lookup Debtor", ReplyContext.ErrorContext, Nothing)
            Else
                ' Replaces the held lookup with one built from the reply; the ID compared on later
                ' reads comes from this model.
                m_Debtor_DebtorLK = New LKDebtorViewModel With {.LKDebtorModel = ReplyContext.Model}
                ' Notices follow the store, so Debtor_DisplayName reads the new lookup. The
                ' Debtor_ detail fields are not announced and change only when a binding reads
                ' them again.
                RaisePropertyChanged(NameOf(Debtor_DebtorLK))
                RaisePropertyChanged(NameOf(Debtor_DisplayName))
                ' LookupPopulated receives the lookup's property name, after both notices have
                ' been raised.
                LookupPopulated(NameOf(Debtor_DebtorLK))
            End If
        End If
    End Function


#End Region

    ''' <summary>
    ''' Loads the schedule lines for this CardSchedule into CardScheduleLineViewModelCollection,
    ''' creating the collection on first use, and returns the collection's reply.
    ''' </summary>
    Public Async Function LoadCardScheduleLines() As Task(Of ServerReplyContext)
        Dim replyContext As ServerReplyContext

        ' The line collection is created once, from ParentCollection's record card, container and
        ' parent view model, so ParentCollection must be set. Later calls reuse it and only
        ' reload.
        If Me.CardScheduleLineViewModelCollection Is Nothing Then
            ' Needs ParentCollection set; for an item built without one, this line throws before
            ' any load.
            Me.CardScheduleLineViewModelCollection = New CardScheduleLineViewModelCollection(ParentCollection.ParentRecordCardViewModel, ParentCollection.ParentContainerViewModel, ParentCollection.ParentViewModel, True)
        End If
        ' Lines are fetched by this schedule's CardSchedule Guid.
        replyContext = Await Me.CardScheduleLineViewModelCollection.LoadCardScheduleLines(Me.CardSchedule)
        ' The collection's reply is returned unchanged.
        Return replyContext

    End Function

    ''' <summary>
    ''' Loads the lookup form of the schedule lines into the same collection that
    ''' LoadCardScheduleLines uses, creating it on first use.
    ''' </summary>
    Public Async Function LoadLookupCardScheduleLines() As Task(Of ServerReplyContext)
        Dim replyContext As ServerReplyContext

        If Me.CardScheduleLineViewModelCollection Is Nothing Then
            ' This is the same collection that LoadCardScheduleLines uses; whichever method runs
            ' first creates it.
            Me.CardScheduleLineViewModelCollection = New CardScheduleLineViewModelCollection(ParentCollection.ParentRecordCardViewModel, ParentCollection.ParentContainerViewModel, ParentCollection.ParentViewModel, True)
        End If
        ' Loads the lookup form of the lines for this CardSchedule into the shared collection.
        replyContext = Await Me.CardScheduleLineViewModelCollection.LoadLookupCardScheduleLines(Me.CardSchedule)
        ' The collection's reply is returned unchanged.
        Return replyContext

    End Function
#End Region

End Class
