' Wraps one VisionAssignment_Select_VisionAssignmentByPartnerModel row as a bindable list item in
' its parent collection view model. Each model field is exposed as a property, with companion
' _Label, _Visible and _ToolTip properties, and _IsChecked and _Formatted companions for some
' nullable fields. Getters read straight from ItemModel. Every setter runs the same steps in
' order: capture the old value, let ChangePropertyValue decide whether to raise a notification,
' mark the model and this item as modified, flag the parent collection when attached, then pass
' the old value to PropertyModified. Captions, visibility, tooltips, formatted dates and form size
' each ask a User* hook first and fall back to built-in defaults when the hook declines. The
' constructor links the item to its ParentCollection, optionally adds it to that collection's
' vmList, and initialises it; in design mode the parent wiring is skipped and getters return
' placeholder values.
Imports System.Threading
Imports Tortenix.ClientFramework.Common
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Functions
Imports Tortenix.Models

Partial Public Class VisionAssignment_Select_VisionAssignmentByPartnerViewModel
    Inherits ListItemBaseViewModel
    'Declare the members to hold the reference to the parent collection
    Public Property ParentCollection As VisionAssignment_Select_VisionAssignmentByPartnerViewModelCollection

    ''' <summary>
    ''' The ItemModel have been passed from the ParentCollection (to the parent Model collection),
    ''' which have been push it into the list
    ''' </summary>
    Public Overloads Property ItemModel As VisionAssignment_Select_VisionAssignmentByPartnerModel
        Get
            ' The typed ItemModel has no storage of its own. Both accessors go through the base
            ' class's ItemModelBase, so a model assigned under either name is seen under the
            ' other, and every field property below reads and writes that same object.
            Return MyBase.ItemModelBase
        End Get
        Set(value As VisionAssignment_Select_VisionAssignmentByPartnerModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

#Region "Auto generated Properties - DO NOT MODIFY"


    ''' <summary>
    ''' The editor attribute carries table and column metadata for this field. The getter returns a
    ''' design-mode placeholder, the model's value when ItemModel is set, and Nothing otherwise.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "VisionAssignment")>
    Public Property VisionAssignment() As System.Guid
        Get
            ' In design mode there is normally no model, so a fixed parsed Guid is returned to let
            ' the designer render the binding.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.VisionAssignment
            ' Because Guid is a value type, Nothing becomes the type's default value here rather
            ' than a null reference, so callers cannot tell a missing model apart from a default
            ' Guid.
            Return Nothing
        End Get
        Set(value As System.Guid)
            ' The old value is read before ChangePropertyValue so that PropertyModified receives
            ' the value as it was before the change. This read dereferences ItemModel, so any
            ' setter called before a model is assigned throws a NullReferenceException.
            Dim old = ItemModel.VisionAssignment
            ' A notification is raised only when ChangePropertyValue returns True. The dirty flags
            ' on the following lines are set regardless, so assigning the same Guid again still
            ' marks the model, this item and an attached parent as modified.
            If ChangePropertyValue(ItemModel.VisionAssignment, value, "VisionAssignment") Then RaisePropertyChanged("VisionAssignment")
            ItemModel.MarkAsModified()
            ' Only an attached item passes its dirty state up to ParentCollection. An item built
            ' with Attach False keeps the change in its own Modified flag and model only.
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' PropertyModified runs last, after the model and all flags already hold the new
            ' state. It receives the field name and the value captured before the change.
            PropertyModified(Of Guid)("VisionAssignment", old, True)
        End Set
    End Property
    Public ReadOnly Property VisionAssignment_Label As String
        Get
            Dim coreLabelDsc As String = ""
            ' UserGetLabelDsc fills coreLabelDsc and returns True when a custom caption applies.
            ' On False, the language lookup gets the field key and a spaced caption, and anything
            ' the hook wrote to coreLabelDsc is discarded.
            If Not UserGetLabelDsc("VisionAssignment", coreLabelDsc) Then Return (Language.GetLanguageString("VisionAssignment", "Vision Assignment"))
            Return coreLabelDsc
        End Get
    End Property
    Public ReadOnly Property VisionAssignment_Visible() As Boolean
        Get
            ' The visibility hook decides first. False always hides the field and True always
            ' shows it. InView makes the answer depend on ViewMode and, for some fields, on
            ' whether a value is present.
            Select Case (UserCodeCheckVisibility("VisionAssignment"))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
            End Select
            ' Reached only when the hook returns a value not handled by the three cases above, and
            ' such a field is then hidden.
            Return False
        End Get
    End Property
    Public ReadOnly Property VisionAssignment_ToolTip() As String
        Get
            ' UserDefinedToolTip supplies any custom text. An empty result, or Nothing, since VB's
            ' string = treats Nothing as equal to "", is replaced by a generic Enter prompt built
            ' from the field name.
            Dim tooltip As String = UserDefinedToolTip("VisionAssignment")
            If tooltip = "" Then tooltip = "Enter VisionAssignment"
            Return tooltip
        End Get
    End Property
    ''' <summary>
    ''' Same accessor pattern as VisionAssignment. VisionPeriod, VisionWorkflow and TeacherID are
    ''' non-nullable Guids, so they have no _IsChecked companion and can only be overwritten, never
    ''' cleared to null.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "VisionPeriod")>
    Public Property VisionPeriod() As System.Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.VisionPeriod
            Return Nothing
        End Get
        Set(value As System.Guid)
            Dim old = ItemModel.VisionPeriod
            ' As in every setter, only the RaisePropertyChanged call depends on the result of
            ' ChangePropertyValue. The three dirty-flag steps and PropertyModified run whether or
            ' not the value actually differed.
            If ChangePropertyValue(ItemModel.VisionPeriod, value, "VisionPeriod") Then RaisePropertyChanged("VisionPeriod")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of Guid)("VisionPeriod", old, True)
        End Set
    End Property
    Public ReadOnly Property VisionPeriod_Label As String
        Get
            Dim coreLabelDsc As String = ""
            ' The key here is VisionPeriod with the caption Vision Period. VisionPeriodDsc below
            ' uses its own key with the same caption text, so both fields show the same caption
            ' unless a hook or translation separates them.
            If Not UserGetLabelDsc("VisionPeriod", coreLabelDsc) Then Return (Language.GetLanguageString("VisionPeriod", "Vision Period"))
            Return coreLabelDsc
        End Get
    End Property
    Public ReadOnly Property VisionPeriod_Visible() As Boolean
        Get
            ' The InView case for these Guid fields does not test the value, because Guid cannot
            ' be empty in the nullable sense that the later HasValue checks rely on.
            Select Case (UserCodeCheckVisibility("VisionPeriod"))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property VisionPeriod_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("VisionPeriod")
            If tooltip = "" Then tooltip = "Enter VisionPeriod"
            Return tooltip
        End Get
    End Property
    ''' <summary>
    ''' The third non-nullable Guid key on the row. Its getter, setter and companions follow the
    ''' VisionAssignment pattern step for step.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "VisionWorkflow")>
    Public Property VisionWorkflow() As System.Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.VisionWorkflow
            Return Nothing
        End Get
        Set(value As System.Guid)
            Dim old = ItemModel.VisionWorkflow
            If ChangePropertyValue(ItemModel.VisionWorkflow, value, "VisionWorkflow") Then RaisePropertyChanged("VisionWorkflow")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of Guid)("VisionWorkflow", old, True)
        End Set
    End Property
    Public ReadOnly Property VisionWorkflow_Label As String
        Get
            Dim coreLabelDsc As String = ""
            ' With no custom caption, the lookup receives key VisionWorkflow and caption Vision
            ' Workflow.
            If Not UserGetLabelDsc("VisionWorkflow", coreLabelDsc) Then Return (Language.GetLanguageString("VisionWorkflow", "Vision Workflow"))
            Return coreLabelDsc
        End Get
    End Property
    Public ReadOnly Property VisionWorkflow_Visible() As Boolean
        Get
            Select Case (UserCodeCheckVisibility("VisionWorkflow"))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property VisionWorkflow_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("VisionWorkflow")
            If tooltip = "" Then tooltip = "Enter VisionWorkflow"
            Return tooltip
        End Get
    End Property
    ''' <summary>
    ''' Unlike the other fields, this editor attribute names no table. MaxLength 358 is attribute
    ''' metadata only, and the setter below stores a longer string unchanged.
    ''' </summary>
    <VSEditor("", "VisionPeriodDsc", MaxLength:=358)>
    Public Property VisionPeriodDsc() As String
        Get
            ' String fields return a bracketed placeholder naming the field in design mode, so the
            ' designer shows where each value binds.
            If Bootstrapper.isDesignMode Then Return "(VisionPeriodDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.VisionPeriodDsc
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored completely, with no value change, no dirty flags and
            ' no PropertyModified call. To blank the field, assign an empty string, which goes
            ' through the full path.
            If value Is Nothing Then Return
            Dim old = ItemModel.VisionPeriodDsc
            ' For strings, ChangePropertyValue is the only step that can skip the notification.
            ' Assigning "" over "" still marks the row modified.
            If ChangePropertyValue(ItemModel.VisionPeriodDsc, value, "VisionPeriodDsc") Then RaisePropertyChanged("VisionPeriodDsc")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of String)("VisionPeriodDsc", old, True)
        End Set
    End Property
    Public ReadOnly Property VisionPeriodDsc_Label As String
        Get
            Dim coreLabelDsc As String = ""
            If Not UserGetLabelDsc("VisionPeriodDsc", coreLabelDsc) Then Return (Language.GetLanguageString("VisionPeriodDsc", "Vision Period"))
            Return coreLabelDsc
        End Get
    End Property
    Public ReadOnly Property VisionPeriodDsc_Visible() As Boolean
        Get
            Select Case (UserCodeCheckVisibility("VisionPeriodDsc"))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    ' In View mode an empty description hides the field, and Nothing hides it too
                    ' because VB's = treats it as "". In any other view mode the field stays
                    ' visible even when it is empty.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If VisionPeriodDsc = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property VisionPeriodDsc_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("VisionPeriodDsc")
            If tooltip = "" Then tooltip = "Enter VisionPeriodDsc"
            Return tooltip
        End Get
    End Property
    ''' <summary>
    ''' This description field carries tblVisionWorkflow metadata with a 100-character MaxLength.
    ''' Length is not checked in the setter.
    ''' </summary>
    <VSEditor("tblVisionWorkflow", "VisionWorkflowDsc", MaxLength:=100)>
    Public Property VisionWorkflowDsc() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(VisionWorkflowDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.VisionWorkflowDsc
            Return Nothing
        End Get
        Set(value As String)
            ' As with VisionPeriodDsc, a Nothing value returns before the old value is read, so
            ' the ItemModel dereference never happens for it.
            If value Is Nothing Then Return
            Dim old = ItemModel.VisionWorkflowDsc
            If ChangePropertyValue(ItemModel.VisionWorkflowDsc, value, "VisionWorkflowDsc") Then RaisePropertyChanged("VisionWorkflowDsc")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of String)("VisionWorkflowDsc", old, True)
        End Set
    End Property
    Public ReadOnly Property VisionWorkflowDsc_Label As String
        Get
            Dim coreLabelDsc As String = ""
            If Not UserGetLabelDsc("VisionWorkflowDsc", coreLabelDsc) Then Return (Language.GetLanguageString("VisionWorkflowDsc", "Vision Workflow"))
            Return coreLabelDsc
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowDsc_Visible() As Boolean
        Get
            Select Case (UserCodeCheckVisibility("VisionWorkflowDsc"))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For example, with the hook returning InView, ViewMode set to View and
                        ' VisionWorkflowDsc equal to "", the getter returns False. The same state
                        ' outside View mode returns True.
                        If VisionWorkflowDsc = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowDsc_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("VisionWorkflowDsc")
            If tooltip = "" Then tooltip = "Enter VisionWorkflowDsc"
            Return tooltip
        End Get
    End Property
    ''' <summary>
    ''' TeacherID follows the non-nullable Guid pattern. When no model is set it reads as the Guid
    ''' default, and it has no checkbox companion.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "TeacherID")>
    Public Property TeacherID() As System.Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.TeacherID
            Return Nothing
        End Get
        Set(value As System.Guid)
            ' Reading ItemModel.TeacherID here is what makes the setter require a model, as in
            ' every other setter.
            Dim old = ItemModel.TeacherID
            If ChangePropertyValue(ItemModel.TeacherID, value, "TeacherID") Then RaisePropertyChanged("TeacherID")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of Guid)("TeacherID", old, True)
        End Set
    End Property
    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim coreLabelDsc As String = ""
            ' The fallback caption is Teacher ID, and the key stays TeacherID.
            If Not UserGetLabelDsc("TeacherID", coreLabelDsc) Then Return (Language.GetLanguageString("TeacherID", "Teacher ID"))
            Return coreLabelDsc
        End Get
    End Property
    Public ReadOnly Property TeacherID_Visible() As Boolean
        Get
            Select Case (UserCodeCheckVisibility("TeacherID"))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property TeacherID_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("TeacherID")
            If tooltip = "" Then tooltip = "Enter TeacherID"
            Return tooltip
        End Get
    End Property
    ''' <summary>
    ''' Partner is a Guid?, so Return Nothing in the getter yields a real null here, unlike the
    ''' non-nullable Guid fields above. HasValue then reports False.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "Partner")>
    Public Property Partner() As System.Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.Partner
            Return Nothing
        End Get
        Set(value As System.Guid?)
            ' The old value is captured as a Guid?, so PropertyModified can receive a null when
            ' the field was previously empty.
            Dim old = ItemModel.Partner
            If ChangePropertyValue(ItemModel.Partner, value, "Partner") Then RaisePropertyChanged("Partner")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of System.Guid?)("Partner", old, True)
        End Set
    End Property
    Public ReadOnly Property Partner_Label As String
        Get
            Dim coreLabelDsc As String = ""
            If Not UserGetLabelDsc("Partner", coreLabelDsc) Then Return (Language.GetLanguageString("Partner", "Partner"))
            Return coreLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' The checked state is not stored anywhere. It is computed on each read as Partner.HasValue,
    ''' so it follows any direct assignment to Partner.
    ''' </summary>
    Public Property Partner_IsChecked() As Boolean
        Get
            Return Partner.HasValue
        End Get
        Set(value As Boolean)
            Dim old = Partner.HasValue
            If value = False Then
                Partner = Nothing
            Else
                Partner = Nothing
            End If
            ' The checkbox and visibility notifications are raised here, because the Partner
            ' setter raises only the Partner name. Bindings on Partner_IsChecked and
            ' Partner_Visible would not otherwise refresh.
            RaisePropertyChanged("Partner_IsChecked")
            RaisePropertyChanged("Partner_Visible")
            ' This call reports the checkbox's previous Boolean state under its own name. It is
            ' separate from the PropertyModified call that the Partner setter has already made for
            ' the Guid.
            PropertyModified(Of Boolean)("Partner_IsChecked", old, True)
        End Set
    End Property
    Public ReadOnly Property Partner_Visible() As Boolean
        Get
            Select Case (UserCodeCheckVisibility("Partner"))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a null Partner hides the field. In edit modes it stays
                        ' visible so a value can be entered.
                        If Not Partner.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Partner_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("Partner")
            If tooltip = "" Then tooltip = "Enter Partner"
            Return tooltip
        End Get
    End Property
    ''' <summary>
    ''' The formatting hook gets the first say through its ByRef argument. When the hook declines
    ''' and a date exists, String.Format renders it with the current UI culture as a two-digit day,
    ''' the culture's abbreviated month name and a two-digit year, joined by hyphens. A missing date
    ''' yields "", never Nothing.
    ''' </summary>
    Public ReadOnly Property PartnerRequested_Formatted() As String
        Get
            Dim formattedValue As String = ""
            If (Not UserGetFormattedValue("PartnerRequested", formattedValue)) Then
                If PartnerRequested.HasValue Then
                    ' CurrentUICulture rather than CurrentCulture picks the month abbreviation, so
                    ' the text follows the user's interface language.
                    formattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PartnerRequested)
                End If
            End If
            Return formattedValue
        End Get
    End Property
    <VSEditor("tblVisionAssignment", "PartnerRequested")>
    Public Property PartnerRequested() As Date?
        Get
            ' The design-time sample date lets the designer show formatted date text without a
            ' model.
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then Return ItemModel.PartnerRequested
            Return Nothing
        End Get
        Set(value As Date?)
            Dim old = ItemModel.PartnerRequested
            ' The _Formatted companion is notified together with the value, because its text is
            ' recomputed from PartnerRequested on each read and has no change event of its own.
            If ChangePropertyValue(ItemModel.PartnerRequested, value, "PartnerRequested") Then
                RaisePropertyChanged("PartnerRequested")
                RaisePropertyChanged("PartnerRequested_Formatted")
            End If
            ' As with the other setters, the model and item are marked modified even when
            ' ChangePropertyValue returned False.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of Date?)("PartnerRequested", old, True)
        End Set
    End Property
    Public ReadOnly Property PartnerRequested_Label As String
        Get
            Dim coreLabelDsc As String = ""
            If Not UserGetLabelDsc("PartnerRequested", coreLabelDsc) Then Return (Language.GetLanguageString("PartnerRequested", "Partner Requested"))
            Return coreLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' The checkbox reflects PartnerRequested.HasValue. Its setter turns a Boolean into either a
    ''' cleared date or a default date.
    ''' </summary>
    Public Property PartnerRequested_IsChecked() As Boolean
        Get
            Return PartnerRequested.HasValue
        End Get
        Set(value As Boolean)
            Dim old = PartnerRequested.HasValue
            ' Unchecking clears the date. Checking assigns today's date with the time of day
            ' removed, so checking an already-checked box replaces any earlier date with today.
            ' Both paths go through the PartnerRequested setter and so mark the row modified and
            ' notify the formatted text.
            If value = False Then
                PartnerRequested = Nothing
            Else
                PartnerRequested = Date.Now.Date
            End If
            ' The dependent names are raised after the date assignment, so bindings read the new
            ' HasValue state.
            RaisePropertyChanged("PartnerRequested_IsChecked")
            RaisePropertyChanged("PartnerRequested_Visible")
            PropertyModified(Of Boolean)("PartnerRequested_IsChecked", old, True)
        End Set
    End Property
    Public ReadOnly Property PartnerRequested_Visible() As Boolean
        Get
            Select Case (UserCodeCheckVisibility("PartnerRequested"))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a missing request date hides the field. In other modes it
                        ' stays visible, which also keeps its checkbox reachable.
                        If Not PartnerRequested.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property PartnerRequested_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("PartnerRequested")
            If tooltip = "" Then tooltip = "Enter PartnerRequested"
            Return tooltip
        End Get
    End Property
    ''' <summary>
    ''' Same two-step formatting as PartnerRequested_Formatted: hook first, then the culture-aware
    ''' dd-MMM-yy pattern, and "" when no date is set.
    ''' </summary>
    Public ReadOnly Property PartnerResponseDate_Formatted() As String
        Get
            Dim formattedValue As String = ""
            If (Not UserGetFormattedValue("PartnerResponseDate", formattedValue)) Then
                If PartnerResponseDate.HasValue Then
                    formattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PartnerResponseDate)
                End If
            End If
            Return formattedValue
        End Get
    End Property
    <VSEditor("tblVisionAssignment", "PartnerResponseDate")>
    Public Property PartnerResponseDate() As Date?
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then Return ItemModel.PartnerResponseDate
            Return Nothing
        End Get
        Set(value As Date?)
            ' Capturing the nullable old value lets PropertyModified see a transition from no date
            ' to a date as a null old value.
            Dim old = ItemModel.PartnerResponseDate
            If ChangePropertyValue(ItemModel.PartnerResponseDate, value, "PartnerResponseDate") Then
                RaisePropertyChanged("PartnerResponseDate")
                RaisePropertyChanged("PartnerResponseDate_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of Date?)("PartnerResponseDate", old, True)
        End Set
    End Property
    Public ReadOnly Property PartnerResponseDate_Label As String
        Get
            Dim coreLabelDsc As String = ""
            If Not UserGetLabelDsc("PartnerResponseDate", coreLabelDsc) Then Return (Language.GetLanguageString("PartnerResponseDate", "Partner Response Date"))
            Return coreLabelDsc
        End Get
    End Property
    Public Property PartnerResponseDate_IsChecked() As Boolean
        Get
            Return PartnerResponseDate.HasValue
        End Get
        Set(value As Boolean)
            Dim old = PartnerResponseDate.HasValue
            ' Checking sets today's date without a time component through the PartnerResponseDate
            ' setter, which also refreshes PartnerResponseDate_Formatted. Unchecking clears it.
            If value = False Then
                PartnerResponseDate = Nothing
            Else
                PartnerResponseDate = Date.Now.Date
            End If
            RaisePropertyChanged("PartnerResponseDate_IsChecked")
            RaisePropertyChanged("PartnerResponseDate_Visible")
            PropertyModified(Of Boolean)("PartnerResponseDate_IsChecked", old, True)
        End Set
    End Property
    Public ReadOnly Property PartnerResponseDate_Visible() As Boolean
        Get
            Select Case (UserCodeCheckVisibility("PartnerResponseDate"))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A response date that is null hides this field only in View mode.
                        If Not PartnerResponseDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property PartnerResponseDate_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("PartnerResponseDate")
            If tooltip = "" Then tooltip = "Enter PartnerResponseDate"
            Return tooltip
        End Get
    End Property
    ''' <summary>
    ''' PartnerResponse is a nullable Byte with a design-mode sample of 1. The string-only early
    ''' return for Nothing does not apply, so assigning Nothing here really clears the value.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "PartnerResponse")>
    Public Property PartnerResponse() As Byte?
        Get
            If Bootstrapper.isDesignMode Then Return CByte(1)
            If ItemModel IsNot Nothing Then Return ItemModel.PartnerResponse
            Return Nothing
        End Get
        Set(value As Byte?)
            ' The old nullable Byte is kept for PropertyModified, so a cleared response reports
            ' its previous number.
            Dim old = ItemModel.PartnerResponse
            If ChangePropertyValue(ItemModel.PartnerResponse, value, "PartnerResponse") Then RaisePropertyChanged("PartnerResponse")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of Byte?)("PartnerResponse", old, True)
        End Set
    End Property
    Public ReadOnly Property PartnerResponse_Label As String
        Get
            Dim coreLabelDsc As String = ""
            If Not UserGetLabelDsc("PartnerResponse", coreLabelDsc) Then Return (Language.GetLanguageString("PartnerResponse", "Partner Response"))
            Return coreLabelDsc
        End Get
    End Property
    Public Property PartnerResponse_IsChecked() As Boolean
        Get
            ' The checked state is derived from PartnerResponse.HasValue, so assigning any Byte
            ' through the main property checks the box.
            Return PartnerResponse.HasValue
        End Get
        Set(value As Boolean)
            Dim old = PartnerResponse.HasValue
            If value = False Then
                ' Clearing through the checkbox goes through the PartnerResponse setter and so
                ' marks the row modified like a direct edit.
                PartnerResponse = Nothing
            Else
                'Default Value if checked
            End If
            RaisePropertyChanged("PartnerResponse_IsChecked")
            RaisePropertyChanged("PartnerResponse_Visible")
            PropertyModified(Of Boolean)("PartnerResponse_IsChecked", old, True)
        End Set
    End Property
    Public ReadOnly Property PartnerResponse_Visible() As Boolean
        Get
            Select Case (UserCodeCheckVisibility("PartnerResponse"))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property PartnerResponse_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("PartnerResponse")
            If tooltip = "" Then tooltip = "Enter PartnerResponse"
            Return tooltip
        End Get
    End Property
    ''' <summary>
    ''' The note has a 255-character MaxLength in the attribute only. The setter stores whatever
    ''' non-Nothing string it receives.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "PartnerResponseNote", MaxLength:=255)>
    Public Property PartnerResponseNote() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(PartnerResponseNote Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.PartnerResponseNote
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing leaves the note untouched. Assign "" to clear it.
            If value Is Nothing Then Return
            Dim old = ItemModel.PartnerResponseNote
            If ChangePropertyValue(ItemModel.PartnerResponseNote, value, "PartnerResponseNote") Then RaisePropertyChanged("PartnerResponseNote")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of String)("PartnerResponseNote", old, True)
        End Set
    End Property
    Public ReadOnly Property PartnerResponseNote_Label As String
        Get
            Dim coreLabelDsc As String = ""
            If Not UserGetLabelDsc("PartnerResponseNote", coreLabelDsc) Then Return (Language.GetLanguageString("PartnerResponseNote", "Partner Response Note"))
            Return coreLabelDsc
        End Get
    End Property
    Public ReadOnly Property PartnerResponseNote_Visible() As Boolean
        Get
            Select Case (UserCodeCheckVisibility("PartnerResponseNote"))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an empty or Nothing note hides the field. In edit modes it
                        ' stays visible.
                        If PartnerResponseNote = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property PartnerResponseNote_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("PartnerResponseNote")
            If tooltip = "" Then tooltip = "Enter PartnerResponseNote"
            Return tooltip
        End Get
    End Property
    ''' <summary>
    ''' Moderator is a nullable Guid like Partner. With no model, Return Nothing gives a null and
    ''' Moderator.HasValue reads False.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "Moderator")>
    Public Property Moderator() As System.Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.Moderator
            Return Nothing
        End Get
        Set(value As System.Guid?)
            ' Reading ItemModel.Moderator first makes this setter, like every other one, require
            ' an assigned model.
            Dim old = ItemModel.Moderator
            If ChangePropertyValue(ItemModel.Moderator, value, "Moderator") Then RaisePropertyChanged("Moderator")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of System.Guid?)("Moderator", old, True)
        End Set
    End Property
    Public ReadOnly Property Moderator_Label As String
        Get
            Dim coreLabelDsc As String = ""
            If Not UserGetLabelDsc("Moderator", coreLabelDsc) Then Return (Language.GetLanguageString("Moderator", "Moderator"))
            Return coreLabelDsc
        End Get
    End Property
    Public Property Moderator_IsChecked() As Boolean
        Get
            ' Checked means Moderator has a value. The state is recomputed on each read, so it
            ' stays in step with direct assignments.
            Return Moderator.HasValue
        End Get
        Set(value As Boolean)
            Dim old = Moderator.HasValue
            If value = False Then
                Moderator = Nothing
            Else
                Moderator = Nothing
            End If
            ' These notifications are raised here because the Moderator setter raises only the
            ' Moderator name.
            RaisePropertyChanged("Moderator_IsChecked")
            RaisePropertyChanged("Moderator_Visible")
            PropertyModified(Of Boolean)("Moderator_IsChecked", old, True)
        End Set
    End Property
    Public ReadOnly Property Moderator_Visible() As Boolean
        Get
            Select Case (UserCodeCheckVisibility("Moderator"))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a null moderator hides the field. In other modes the field
                        ' shows regardless.
                        If Not Moderator.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Moderator_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("Moderator")
            If tooltip = "" Then tooltip = "Enter Moderator"
            Return tooltip
        End Get
    End Property
    ''' <summary>
    ''' Hook first, then the dd-MMM-yy pattern in the current UI culture. An unset request date
    ''' gives an empty string.
    ''' </summary>
    Public ReadOnly Property ModeratorRequested_Formatted() As String
        Get
            Dim formattedValue As String = ""
            If (Not UserGetFormattedValue("ModeratorRequested", formattedValue)) Then
                If ModeratorRequested.HasValue Then
                    formattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ModeratorRequested)
                End If
            End If
            Return formattedValue
        End Get
    End Property
    <VSEditor("tblVisionAssignment", "ModeratorRequested")>
    Public Property ModeratorRequested() As Date?
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then Return ItemModel.ModeratorRequested
            Return Nothing
        End Get
        Set(value As Date?)
            Dim old = ItemModel.ModeratorRequested
            ' The formatted companion is refreshed only when the value actually changed, because
            ' both notifications sit inside the ChangePropertyValue check.
            If ChangePropertyValue(ItemModel.ModeratorRequested, value, "ModeratorRequested") Then
                RaisePropertyChanged("ModeratorRequested")
                RaisePropertyChanged("ModeratorRequested_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of Date?)("ModeratorRequested", old, True)
        End Set
    End Property
    Public ReadOnly Property ModeratorRequested_Label As String
        Get
            Dim coreLabelDsc As String = ""
            If Not UserGetLabelDsc("ModeratorRequested", coreLabelDsc) Then Return (Language.GetLanguageString("ModeratorRequested", "Moderator Requested"))
            Return coreLabelDsc
        End Get
    End Property
    Public Property ModeratorRequested_IsChecked() As Boolean
        Get
            Return ModeratorRequested.HasValue
        End Get
        Set(value As Boolean)
            Dim old = ModeratorRequested.HasValue
            ' Unchecking clears ModeratorRequested. Checking stamps today's date with no time
            ' part. The two dependent notifications follow after the assignment.
            If value = False Then
                ModeratorRequested = Nothing
            Else
                ModeratorRequested = Date.Now.Date
            End If
            RaisePropertyChanged("ModeratorRequested_IsChecked")
            RaisePropertyChanged("ModeratorRequested_Visible")
            PropertyModified(Of Boolean)("ModeratorRequested_IsChecked", old, True)
        End Set
    End Property
    Public ReadOnly Property ModeratorRequested_Visible() As Boolean
        Get
            Select Case (UserCodeCheckVisibility("ModeratorRequested"))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A missing moderator request date hides the field only in View mode.
                        If Not ModeratorRequested.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ModeratorRequested_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("ModeratorRequested")
            If tooltip = "" Then tooltip = "Enter ModeratorRequested"
            Return tooltip
        End Get
    End Property
    ''' <summary>
    ''' Mirrors the other date formatters, returning "" when ModeratorResponseDate is null and the
    ''' hook declines.
    ''' </summary>
    Public ReadOnly Property ModeratorResponseDate_Formatted() As String
        Get
            Dim formattedValue As String = ""
            If (Not UserGetFormattedValue("ModeratorResponseDate", formattedValue)) Then
                If ModeratorResponseDate.HasValue Then
                    formattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ModeratorResponseDate)
                End If
            End If
            Return formattedValue
        End Get
    End Property
    <VSEditor("tblVisionAssignment", "ModeratorResponseDate")>
    Public Property ModeratorResponseDate() As Date?
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then Return ItemModel.ModeratorResponseDate
            Return Nothing
        End Get
        Set(value As Date?)
            Dim old = ItemModel.ModeratorResponseDate
            ' Both the raw date and its formatted text are notified on a real change. The dirty
            ' flags below are set either way.
            If ChangePropertyValue(ItemModel.ModeratorResponseDate, value, "ModeratorResponseDate") Then
                RaisePropertyChanged("ModeratorResponseDate")
                RaisePropertyChanged("ModeratorResponseDate_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of Date?)("ModeratorResponseDate", old, True)
        End Set
    End Property
    Public ReadOnly Property ModeratorResponseDate_Label As String
        Get
            Dim coreLabelDsc As String = ""
            If Not UserGetLabelDsc("ModeratorResponseDate", coreLabelDsc) Then Return (Language.GetLanguageString("ModeratorResponseDate", "Moderator Response Date"))
            Return coreLabelDsc
        End Get
    End Property
    Public Property ModeratorResponseDate_IsChecked() As Boolean
        Get
            Return ModeratorResponseDate.HasValue
        End Get
        Set(value As Boolean)
            Dim old = ModeratorResponseDate.HasValue
            ' For example, with ModeratorResponseDate null and IsChecked set to True, the date
            ' becomes today's date at midnight, HasValue turns True, and PropertyModified reports
            ' False as the old checkbox state.
            If value = False Then
                ModeratorResponseDate = Nothing
            Else
                ModeratorResponseDate = Date.Now.Date
            End If
            RaisePropertyChanged("ModeratorResponseDate_IsChecked")
            RaisePropertyChanged("ModeratorResponseDate_Visible")
            PropertyModified(Of Boolean)("ModeratorResponseDate_IsChecked", old, True)
        End Set
    End Property
    Public ReadOnly Property ModeratorResponseDate_Visible() As Boolean
        Get
            Select Case (UserCodeCheckVisibility("ModeratorResponseDate"))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The field hides in View mode when no response date exists, and is shown
                        ' in every other mode.
                        If Not ModeratorResponseDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ModeratorResponseDate_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("ModeratorResponseDate")
            If tooltip = "" Then tooltip = "Enter ModeratorResponseDate"
            Return tooltip
        End Get
    End Property
    ''' <summary>
    ''' ModeratorResponse is a plain Byte, unlike the nullable PartnerResponse. With no model,
    ''' Return Nothing yields 0, and there is no _IsChecked companion because the value cannot be
    ''' absent.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "ModeratorResponse")>
    Public Property ModeratorResponse() As Byte
        Get
            If Bootstrapper.isDesignMode Then Return CByte(1)
            If ItemModel IsNot Nothing Then Return ItemModel.ModeratorResponse
            ' 0 is returned both when the model holds 0 and when ItemModel is Nothing, so callers
            ' cannot tell these cases apart.
            Return Nothing
        End Get
        Set(value As Byte)
            ' A non-nullable Byte is captured as the old value, so PropertyModified never sees a
            ' null for this field.
            Dim old = ItemModel.ModeratorResponse
            If ChangePropertyValue(ItemModel.ModeratorResponse, value, "ModeratorResponse") Then RaisePropertyChanged("ModeratorResponse")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of Byte)("ModeratorResponse", old, True)
        End Set
    End Property
    Public ReadOnly Property ModeratorResponse_Label As String
        Get
            Dim coreLabelDsc As String = ""
            If Not UserGetLabelDsc("ModeratorResponse", coreLabelDsc) Then Return (Language.GetLanguageString("ModeratorResponse", "Moderator Response"))
            Return coreLabelDsc
        End Get
    End Property
    Public ReadOnly Property ModeratorResponse_Visible() As Boolean
        Get
            Select Case (UserCodeCheckVisibility("ModeratorResponse"))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    ' A Byte always has a value, so the InView case does not test the value for
                    ' this field.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ModeratorResponse_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("ModeratorResponse")
            If tooltip = "" Then tooltip = "Enter ModeratorResponse"
            Return tooltip
        End Get
    End Property
    ''' <summary>
    ''' The moderator's note has a 255-character MaxLength in the attribute only, and the setter
    ''' does not trim or check it.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "ModeratorResponseNote", MaxLength:=255)>
    Public Property ModeratorResponseNote() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ModeratorResponseNote Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.ModeratorResponseNote
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored rather than clearing the note, which keeps the model's existing
            ' text.
            If value Is Nothing Then Return
            Dim old = ItemModel.ModeratorResponseNote
            If ChangePropertyValue(ItemModel.ModeratorResponseNote, value, "ModeratorResponseNote") Then RaisePropertyChanged("ModeratorResponseNote")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of String)("ModeratorResponseNote", old, True)
        End Set
    End Property
    Public ReadOnly Property ModeratorResponseNote_Label As String
        Get
            Dim coreLabelDsc As String = ""
            If Not UserGetLabelDsc("ModeratorResponseNote", coreLabelDsc) Then Return (Language.GetLanguageString("ModeratorResponseNote", "Moderator Response Note"))
            Return coreLabelDsc
        End Get
    End Property
    Public ReadOnly Property ModeratorResponseNote_Visible() As Boolean
        Get
            Select Case (UserCodeCheckVisibility("ModeratorResponseNote"))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an empty note hides the field, and a Nothing note hides it
                        ' too because VB compares Nothing equal to "".
                        If ModeratorResponseNote = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ModeratorResponseNote_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("ModeratorResponseNote")
            If tooltip = "" Then tooltip = "Enter ModeratorResponseNote"
            Return tooltip
        End Get
    End Property
    ''' <summary>
    ''' The name fields carry tblContact metadata with a 30-character MaxLength. Their setters store
    ''' any non-Nothing string without checking its length.
    ''' </summary>
    <VSEditor("tblContact", "ModeratorFirstName", MaxLength:=30)>
    Public Property ModeratorFirstName() As String
        Get
            ' The design-mode placeholder is the same FirstName text used for the partner and
            ' teacher first names, so the three fields look identical in the designer.
            If Bootstrapper.isDesignMode Then Return "(FirstName Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.ModeratorFirstName
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value leaves the first name unchanged and does not mark the row dirty.
            If value Is Nothing Then Return
            Dim old = ItemModel.ModeratorFirstName
            If ChangePropertyValue(ItemModel.ModeratorFirstName, value, "ModeratorFirstName") Then RaisePropertyChanged("ModeratorFirstName")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of String)("ModeratorFirstName", old, True)
        End Set
    End Property
    Public ReadOnly Property ModeratorFirstName_Label As String
        Get
            Dim coreLabelDsc As String = ""
            If Not UserGetLabelDsc("ModeratorFirstName", coreLabelDsc) Then Return (Language.GetLanguageString("ModeratorFirstName", "Moderator First Name"))
            Return coreLabelDsc
        End Get
    End Property
    Public ReadOnly Property ModeratorFirstName_Visible() As Boolean
        Get
            Select Case (UserCodeCheckVisibility("ModeratorFirstName"))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty moderator first name hides the field in View mode only.
                        If ModeratorFirstName = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ModeratorFirstName_ToolTip() As String
        Get
            ' The tooltip key is FirstName rather than ModeratorFirstName, so one custom tooltip
            ' serves the moderator, partner and teacher first-name fields, and the default prompt
            ' reads Enter FirstName.
            Dim tooltip As String = UserDefinedToolTip("FirstName")
            If tooltip = "" Then tooltip = "Enter FirstName"
            Return tooltip
        End Get
    End Property
    <VSEditor("tblContact", "ModeratorLastName", MaxLength:=30)>
    Public Property ModeratorLastName() As String
        Get
            ' Design mode shows the shared LastName placeholder, the same one used by the partner
            ' and teacher last names.
            If Bootstrapper.isDesignMode Then Return "(LastName Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.ModeratorLastName
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Return
            Dim old = ItemModel.ModeratorLastName
            If ChangePropertyValue(ItemModel.ModeratorLastName, value, "ModeratorLastName") Then RaisePropertyChanged("ModeratorLastName")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of String)("ModeratorLastName", old, True)
        End Set
    End Property
    Public ReadOnly Property ModeratorLastName_Label As String
        Get
            Dim coreLabelDsc As String = ""
            ' The label keeps the specific ModeratorLastName key even though the tooltip below
            ' uses the shared LastName key.
            If Not UserGetLabelDsc("ModeratorLastName", coreLabelDsc) Then Return (Language.GetLanguageString("ModeratorLastName", "Moderator Last Name"))
            Return coreLabelDsc
        End Get
    End Property
    Public ReadOnly Property ModeratorLastName_Visible() As Boolean
        Get
            Select Case (UserCodeCheckVisibility("ModeratorLastName"))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For example, with ModeratorLastName equal to "" under an InView hook
                        ' result, the field is hidden in View mode and shown otherwise.
                        If ModeratorLastName = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ModeratorLastName_ToolTip() As String
        Get
            ' This tooltip is shared under the LastName key with the other two last-name fields.
            Dim tooltip As String = UserDefinedToolTip("LastName")
            If tooltip = "" Then tooltip = "Enter LastName"
            Return tooltip
        End Get
    End Property
    ''' <summary>
    ''' PartnerFirstName follows the same string pattern: a design placeholder, a model read, and a
    ''' setter that ignores Nothing.
    ''' </summary>
    <VSEditor("tblContact", "PartnerFirstName", MaxLength:=30)>
    Public Property PartnerFirstName() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(FirstName Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.PartnerFirstName
            Return Nothing
        End Get
        Set(value As String)
            ' Returning early on Nothing also skips the ItemModel dereference, so a Nothing
            ' assignment does not throw even when no model is set.
            If value Is Nothing Then Return
            Dim old = ItemModel.PartnerFirstName
            If ChangePropertyValue(ItemModel.PartnerFirstName, value, "PartnerFirstName") Then RaisePropertyChanged("PartnerFirstName")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of String)("PartnerFirstName", old, True)
        End Set
    End Property
    Public ReadOnly Property PartnerFirstName_Label As String
        Get
            Dim coreLabelDsc As String = ""
            If Not UserGetLabelDsc("PartnerFirstName", coreLabelDsc) Then Return (Language.GetLanguageString("PartnerFirstName", "Partner First Name"))
            Return coreLabelDsc
        End Get
    End Property
    Public ReadOnly Property PartnerFirstName_Visible() As Boolean
        Get
            Select Case (UserCodeCheckVisibility("PartnerFirstName"))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode the partner's first name hides when empty or Nothing.
                        If PartnerFirstName = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property PartnerFirstName_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("FirstName")
            If tooltip = "" Then tooltip = "Enter FirstName"
            Return tooltip
        End Get
    End Property
    ''' <summary>
    ''' The property, its model member and its label key all spell this name with a lower-case n in
    ''' Lastname, while its tooltip lookup below uses LastName. The label hook and the tooltip hook
    ''' are therefore queried under different spellings.
    ''' </summary>
    <VSEditor("tblContact", "PartnerLastname", MaxLength:=30)>
    Public Property PartnerLastname() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LastName Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.PartnerLastname
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Return
            Dim old = ItemModel.PartnerLastname
            If ChangePropertyValue(ItemModel.PartnerLastname, value, "PartnerLastname") Then RaisePropertyChanged("PartnerLastname")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of String)("PartnerLastname", old, True)
        End Set
    End Property
    Public ReadOnly Property PartnerLastname_Label As String
        Get
            Dim coreLabelDsc As String = ""
            ' The fallback caption keeps that spelling and reads Partner Lastname.
            If Not UserGetLabelDsc("PartnerLastname", coreLabelDsc) Then Return (Language.GetLanguageString("PartnerLastname", "Partner Lastname"))
            Return coreLabelDsc
        End Get
    End Property
    Public ReadOnly Property PartnerLastname_Visible() As Boolean
        Get
            Select Case (UserCodeCheckVisibility("PartnerLastname"))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PartnerLastname = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property PartnerLastname_ToolTip() As String
        Get
            ' The shared LastName tooltip key applies here despite the different spelling of the
            ' property.
            Dim tooltip As String = UserDefinedToolTip("LastName")
            If tooltip = "" Then tooltip = "Enter LastName"
            Return tooltip
        End Get
    End Property
    ''' <summary>
    ''' The teacher's first name uses the same contact metadata and string pattern as the moderator
    ''' and partner first names.
    ''' </summary>
    <VSEditor("tblContact", "TeacherFirstName", MaxLength:=30)>
    Public Property TeacherFirstName() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(FirstName Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.TeacherFirstName
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Return
            Dim old = ItemModel.TeacherFirstName
            If ChangePropertyValue(ItemModel.TeacherFirstName, value, "TeacherFirstName") Then RaisePropertyChanged("TeacherFirstName")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of String)("TeacherFirstName", old, True)
        End Set
    End Property
    Public ReadOnly Property TeacherFirstName_Label As String
        Get
            Dim coreLabelDsc As String = ""
            ' The default caption is Teacher First Name, under the TeacherFirstName key.
            If Not UserGetLabelDsc("TeacherFirstName", coreLabelDsc) Then Return (Language.GetLanguageString("TeacherFirstName", "Teacher First Name"))
            Return coreLabelDsc
        End Get
    End Property
    Public ReadOnly Property TeacherFirstName_Visible() As Boolean
        Get
            Select Case (UserCodeCheckVisibility("TeacherFirstName"))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If TeacherFirstName = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property TeacherFirstName_ToolTip() As String
        Get
            ' The tooltip comes from the shared FirstName key, so changing that custom tooltip
            ' affects all three first-name fields at once.
            Dim tooltip As String = UserDefinedToolTip("FirstName")
            If tooltip = "" Then tooltip = "Enter FirstName"
            Return tooltip
        End Get
    End Property
    ''' <summary>
    ''' TeacherLastname uses the lower-case n spelling in its property, model member and label key,
    ''' like PartnerLastname.
    ''' </summary>
    <VSEditor("tblContact", "TeacherLastname", MaxLength:=30)>
    Public Property TeacherLastname() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LastName Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.TeacherLastname
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is discarded before any state changes. An empty string still passes through
            ' and marks the row modified.
            If value Is Nothing Then Return
            Dim old = ItemModel.TeacherLastname
            If ChangePropertyValue(ItemModel.TeacherLastname, value, "TeacherLastname") Then RaisePropertyChanged("TeacherLastname")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of String)("TeacherLastname", old, True)
        End Set
    End Property
    Public ReadOnly Property TeacherLastname_Label As String
        Get
            Dim coreLabelDsc As String = ""
            If Not UserGetLabelDsc("TeacherLastname", coreLabelDsc) Then Return (Language.GetLanguageString("TeacherLastname", "Teacher Lastname"))
            Return coreLabelDsc
        End Get
    End Property
    Public ReadOnly Property TeacherLastname_Visible() As Boolean
        Get
            Select Case (UserCodeCheckVisibility("TeacherLastname"))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty teacher last name hides the field in View mode only.
                        If TeacherLastname = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property TeacherLastname_ToolTip() As String
        Get
            ' As for the other last names, the tooltip lookup uses the shared LastName key.
            Dim tooltip As String = UserDefinedToolTip("LastName")
            If tooltip = "" Then tooltip = "Enter LastName"
            Return tooltip
        End Get
    End Property

#End Region

#Region "Manual Code - Click Edit -> Formatting to Unlock"


    ''' <summary>
    ''' Any positive hook value is used, and zero or a negative value falls back to 800. For
    ''' example, a hook result of 0 gives 800, and 1024 gives 1024. When the value is positive the
    ''' hook is called twice, so both calls should return the same number.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
            Return 800
        End Get
    End Property

    Public ReadOnly Property FormHeight As Integer
        Get
            ' Same rule as FormWidth with a default of 300. A hook result of -1 gives 300, and 450
            ' gives 450.
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
            Return 300
        End Get
    End Property
    ''' <summary>
    ''' Forwarded from the parent collection. An item with no ParentCollection, such as one built in
    ''' design mode, returns Nothing instead of throwing.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As Core.ViewModels.IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentRecordCardViewModel
            End If
        End Get
    End Property
    ''' <summary>
    ''' Forwarded in the same way as ParentRecordCardViewModel, and Nothing when no parent
    ''' collection is set.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As Core.ViewModels.IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' ParentCollection is stored before Attached is set, so setters that test Attached can always
    ''' reach the collection. With Attach True the item adds itself to vmList, so constructing it is
    ''' what places it in the list, and constructing twice against one collection adds two entries.
    ''' </summary>
    Public Sub New(ParentCollection As VisionAssignment_Select_VisionAssignmentByPartnerViewModelCollection, Attach As Boolean)
        ' In design mode the parent, the Attached flag and the list registration are all skipped.
        ' Only the initialisation below runs.
        If Not Bootstrapper.isDesignMode Then
            Me.ParentCollection = ParentCollection
            Attached = Attach
            If Attach Then
                Me.ParentCollection.vmList.Add(Me)
            End If
        End If
        ' Initialisation runs in both modes and comes after the parent wiring.
        ViewModelInitialisation()
    End Sub

    Private Sub ViewModelInitialisation()
        ' Every item starts on its first tab and with a fixed item type description. Menu and
        ' toolbar setup is done only outside design mode.
        SelectedTabIndex = 0
        ItemTypeDsc = "VisionAssignment_Select_VisionAssignmentByPartners"
        If Not Bootstrapper.isDesignMode Then DefineMenuToolBar()
    End Sub


    ''' <summary>
    ''' Each read builds a new collection, a new attached item and an empty model, so two reads
    ''' never return the same object. Outside design mode the constructor also registers the item in
    ''' that new collection's vmList and defines its menu toolbar.
    ''' </summary>
    Public Shared ReadOnly Property VisionAssignment_Select_VisionAssignmentByPartnerViewModel_DesignMode As VisionAssignment_Select_VisionAssignmentByPartnerViewModel
        Get
            Dim vm As New VisionAssignment_Select_VisionAssignmentByPartnerViewModel(New VisionAssignment_Select_VisionAssignmentByPartnerViewModelCollection(), True)
            Dim vmm As New VisionAssignment_Select_VisionAssignmentByPartnerModel
            ' The empty model is assigned only after construction, so nothing here may call a
            ' field setter earlier, because every setter reads ItemModel.
            vm.ItemModel = vmm
            Return vm
        End Get
    End Property

#End Region

End Class
