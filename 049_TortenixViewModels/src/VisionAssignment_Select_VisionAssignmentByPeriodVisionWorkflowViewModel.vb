' Wraps one VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowModel for display in a
' list. Each column becomes a bindable property with _Label, _Visible and _ToolTip companions, and
' some also have _IsChecked and _Formatted companions. Reads go through ItemModel, which casts the
' base class's ItemModelBase. Every write follows one order: capture the old value, call
' ChangePropertyValue, raise change notifications, mark the model, this item and (when Attached)
' the parent collection as modified, then call PropertyModified. The base class's User* hooks are
' asked first for labels, visibility, tooltips, formatting and form size, with built-in defaults
' behind them. ItemModel must be assigned before any setter runs.
Imports Zendevio.ViewModels.Generated
Imports Zendevio.ViewModels.Helper
Imports Tortenix.Models
Imports Tortenix.ViewModels.Helper
Imports Tortenix.Core.Enums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Zendevio.Models

Partial public Class VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Owning collection, and also the route to the parent record card and container view models
    ''' further down. Only the constructor sets it, and only outside design mode. Every setter
    ''' writes its Modified flag whenever Attached is True, so an attached item must have a
    ''' collection.
    ''' </summary>
    Public Property ParentCollection As VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModelCollection

    ''' <summary>
    ''' Typed view of the base class's ItemModelBase. Every value property reads and writes through
    ''' it, so assigning a new model changes the data the whole item shows.
    ''' </summary>
    Public Property ItemModel As VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowModel
        Get
            ' CType on a reference type passes Nothing through unchanged, and throws
            ' InvalidCastException if ItemModelBase holds an object of some other type.
            Return CType(ItemModelBase, VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowModel)
        End Get
        Set(value As VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowModel)
            ' This setter only stores into ItemModelBase and raises no PropertyChanged of its own.
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' First of the Guid key columns. The attribute pairs it with 'tblVisionAssignment' and
    ''' 'VisionAssignment'. Its getter, setter and companion properties set the pattern that the
    ''' other value properties repeat with different names.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "VisionAssignment")>
    Public Property VisionAssignment() As Guid
        Get
            ' In design mode the getter returns a parsed constant before touching ItemModel, so a
            ' designer surface can render the property with no model attached.
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Guid is a structure, so Return Nothing here yields the default Guid rather than a
            ' null reference when no model is attached.
            If ItemModel IsNot Nothing Then Return ItemModel.VisionAssignment Else Return Nothing
        End Get
        Set(value As Guid)
            ' The old value is read before ChangePropertyValue runs, so that PropertyModified at
            ' the end receives the state from before the change. Unlike the getter, the setter
            ' does not test ItemModel for Nothing, so a model must be assigned first.
            Dim pOldValue As Guid = ItemModel.VisionAssignment
            ' PropertyChanged for 'VisionAssignment' is raised only when ChangePropertyValue
            ' returns True. The flagging steps that follow run either way.
            If ChangePropertyValue(ItemModel.VisionAssignment, value, "VisionAssignment") Then RaisePropertyChanged("VisionAssignment")
            ' This runs even when ChangePropertyValue returned False, so assigning the value the
            ' property already has still marks the model, the item and, if Attached, the
            ' collection as modified.
            ItemModel.MarkAsModified()
            ' The Attached guard keeps a detached item from writing to ParentCollection, which may
            ' not be set.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' Called last, after every modified flag is set, with the property name and the
            ' captured old value. Anything that reacts to it therefore already sees the item
            ' flagged.
            PropertyModified("VisionAssignment", pOldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Caption for the field. UserGetLabelDsc is asked first, and the language table is consulted
    ''' only when it returns False, using key 'VisionAssignment' and fallback text 'Vision
    ''' Assignment'.
    ''' </summary>
    Public ReadOnly Property VisionAssignment_Label As String
        Get
            ' pLabel starts as an empty string, so a hook that returns True without providing text
            ' yields "" rather than Nothing.
            Dim pLabel As String = ""
            If UserGetLabelDsc("VisionAssignment", pLabel) = False Then pLabel = Language.GetLanguageString("VisionAssignment", "Vision Assignment") ' Call a base function to give it a chance to overwrite it
            Return pLabel
        End Get
    End Property

    ''' <summary>
    ''' Visibility resolves in two stages. UserCodeCheckVisibility decides first: ForceInVisible
    ''' hides the field, ForceVisible shows it, and Default falls through to the view-mode rule. Any
    ''' other result reaches the final Return False.
    ''' </summary>
    Public ReadOnly Property VisionAssignment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionAssignment")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    ' For this key column both view-mode branches return True, so under Default it
                    ' is shown in ReadOnly mode and in every other mode alike. Only the hook can
                    ' hide it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If

            End Select
            ' Reached only when the hook returns something other than the three handled cases.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip text. A non-empty string from UserDefinedToolTip wins; otherwise the fixed English
    ''' text 'Enter VisionAssignment' is used, with no language lookup as the label has.
    ''' </summary>
    Public ReadOnly Property VisionAssignment_ToolTip As String
        Get
            Dim pToolTip As String = UserDefinedToolTip("VisionAssignment")
            ' Under VB string comparison Nothing = "" is True, so a hook that returns Nothing also
            ' gets the default text.
            If pToolTip = "" Then pToolTip = "Enter VisionAssignment"
            Return pToolTip
        End Get
    End Property
    ''' <summary>
    ''' Period key. It uses the same getter, setter and companion pattern as VisionAssignment,
    ''' paired with 'tblVisionAssignment' and 'VisionPeriod'.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "VisionPeriod")>
    Public Property VisionPeriod() As Guid
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Falls back to the Guid default when no model is attached.
            If ItemModel IsNot Nothing Then Return ItemModel.VisionPeriod Else Return Nothing
        End Get
        Set(value As Guid)
            ' Same write order as VisionAssignment: capture the old value, call
            ' ChangePropertyValue, mark the model, the collection (if Attached) and the item, then
            ' call PropertyModified. ItemModel must be set beforehand.
            Dim pOldValue As Guid = ItemModel.VisionPeriod
            If ChangePropertyValue(ItemModel.VisionPeriod, value, "VisionPeriod") Then RaisePropertyChanged("VisionPeriod")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("VisionPeriod", pOldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The default caption 'Vision Period' is the same text VisionPeriodDsc_Label falls back to.
    ''' The two fields show identical captions unless a hook or a language entry tells them apart.
    ''' </summary>
    Public ReadOnly Property VisionPeriod_Label As String
        Get
            Dim pLabel As String = ""
            If UserGetLabelDsc("VisionPeriod", pLabel) = False Then pLabel = Language.GetLanguageString("VisionPeriod", "Vision Period") ' Call a base function to give it a chance to overwrite it
            Return pLabel
        End Get
    End Property

    ''' <summary>
    ''' Under Default this key shows in every view mode; only the hook result can hide it.
    ''' </summary>
    Public ReadOnly Property VisionPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the literal 'Enter VisionPeriod' when the hook gives an empty string or
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property VisionPeriod_ToolTip As String
        Get
            Dim pToolTip As String = UserDefinedToolTip("VisionPeriod")
            If pToolTip = "" Then pToolTip = "Enter VisionPeriod"
            Return pToolTip
        End Get
    End Property
    ''' <summary>
    ''' Workflow key, the third non-nullable Guid in the set. It follows the same read, write and
    ''' companion pattern, paired with 'tblVisionAssignment' and 'VisionWorkflow'.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "VisionWorkflow")>
    Public Property VisionWorkflow() As Guid
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.VisionWorkflow Else Return Nothing
        End Get
        Set(value As Guid)
            Dim pOldValue As Guid = ItemModel.VisionWorkflow
            ' A True result raises only 'VisionWorkflow'. No _Formatted or _Visible property of
            ' this class reads this value, so nothing else needs notifying.
            If ChangePropertyValue(ItemModel.VisionWorkflow, value, "VisionWorkflow") Then RaisePropertyChanged("VisionWorkflow")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("VisionWorkflow", pOldValue, True)
        End Set
    End Property

    Public ReadOnly Property VisionWorkflow_Label As String
        Get
            Dim pLabel As String = ""
            ' The fallback caption 'Vision Workflow' is shared with VisionWorkflowDsc_Label.
            If UserGetLabelDsc("VisionWorkflow", pLabel) = False Then pLabel = Language.GetLanguageString("VisionWorkflow", "Vision Workflow") ' Call a base function to give it a chance to overwrite it
            Return pLabel
        End Get
    End Property

    ''' <summary>
    ''' Under Default this key is shown in both ReadOnly and other view modes.
    ''' </summary>
    Public ReadOnly Property VisionWorkflow_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflow")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Key 'VisionWorkflow' is passed to the hook, and 'Enter VisionWorkflow' is the fallback.
    ''' </summary>
    Public ReadOnly Property VisionWorkflow_ToolTip As String
        Get
            Dim pToolTip As String = UserDefinedToolTip("VisionWorkflow")
            If pToolTip = "" Then pToolTip = "Enter VisionWorkflow"
            Return pToolTip
        End Get
    End Property
    ''' <summary>
    ''' Period description text. Its attribute gives an empty table name and a MaxLength of 358.
    ''' Nothing in this setter checks the length.
    ''' </summary>
    <VSEditor("", "VisionPeriodDsc", MaxLength:=358)>
    Public Property VisionPeriodDsc() As String
        Get
            ' Design mode shows a literal marker string built from the property name instead of
            ' model data.
            If Bootstrapper.isDesignMode Then Return "(VisionPeriodDsc Value)"
            ' Returns Nothing, not an empty string, when no model is attached. The visibility rule
            ' below treats both alike.
            If ItemModel IsNot Nothing Then Return ItemModel.VisionPeriodDsc Else Return Nothing
        End Get
        Set(value As String)
            ' An incoming Nothing is ignored entirely: no old value is captured, no notification
            ' is raised and no modified flag is set. Through this setter the text can be emptied
            ' to "" but never set to Nothing.
            If value IsNot Nothing Then
                Dim pOldValue As String = ItemModel.VisionPeriodDsc
                If ChangePropertyValue(ItemModel.VisionPeriodDsc, value, "VisionPeriodDsc") Then RaisePropertyChanged("VisionPeriodDsc")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("VisionPeriodDsc", pOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VisionPeriodDsc_Label As String
        Get
            Dim pLabel As String = ""
            ' The label key is 'VisionPeriodDsc', but the fallback caption 'Vision Period' matches
            ' VisionPeriod_Label.
            If UserGetLabelDsc("VisionPeriodDsc", pLabel) = False Then pLabel = Language.GetLanguageString("VisionPeriodDsc", "Vision Period") ' Call a base function to give it a chance to overwrite it
            Return pLabel
        End Get
    End Property

    Public ReadOnly Property VisionPeriodDsc_Visible As Boolean
        Get
            ' Same three-way hook check as the key columns, but the Default branch below depends
            ' on content.
            Select Case UserCodeCheckVisibility("VisionPeriodDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    ' In ReadOnly view the description is hidden when empty. Because Nothing = ""
                    ' is True in VB, a missing model value hides it as well. In every other view
                    ' mode it is shown regardless of content.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If VisionPeriodDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Fallback tooltip is 'Enter VisionPeriodDsc'.
    ''' </summary>
    Public ReadOnly Property VisionPeriodDsc_ToolTip As String
        Get
            Dim pToolTip As String = UserDefinedToolTip("VisionPeriodDsc")
            If pToolTip = "" Then pToolTip = "Enter VisionPeriodDsc"
            Return pToolTip
        End Get
    End Property
    ''' <summary>
    ''' Workflow description. It is attributed to 'tblVisionWorkflow' rather than
    ''' tblVisionAssignment, with MaxLength 100, and otherwise mirrors VisionPeriodDsc.
    ''' </summary>
    <VSEditor("tblVisionWorkflow", "VisionWorkflowDsc", MaxLength:=100)>
    Public Property VisionWorkflowDsc() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(VisionWorkflowDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.VisionWorkflowDsc Else Return Nothing
        End Get
        Set(value As String)
            ' Same Nothing guard as VisionPeriodDsc: assigning Nothing is a no-op that leaves
            ' every modified flag untouched.
            If value IsNot Nothing Then
                Dim pOldValue As String = ItemModel.VisionWorkflowDsc
                If ChangePropertyValue(ItemModel.VisionWorkflowDsc, value, "VisionWorkflowDsc") Then RaisePropertyChanged("VisionWorkflowDsc")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("VisionWorkflowDsc", pOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VisionWorkflowDsc_Label As String
        Get
            Dim pLabel As String = ""
            ' Fallback caption 'Vision Workflow', shared with VisionWorkflow_Label.
            If UserGetLabelDsc("VisionWorkflowDsc", pLabel) = False Then pLabel = Language.GetLanguageString("VisionWorkflowDsc", "Vision Workflow") ' Call a base function to give it a chance to overwrite it
            Return pLabel
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Empty or Nothing hides the description in ReadOnly mode; editable modes
                        ' always show it.
                        If VisionWorkflowDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowDsc_ToolTip As String
        Get
            Dim pToolTip As String = UserDefinedToolTip("VisionWorkflowDsc")
            If pToolTip = "" Then pToolTip = "Enter VisionWorkflowDsc"
            Return pToolTip
        End Get
    End Property
    ''' <summary>
    ''' Teacher key, a non-nullable Guid like the other keys, so unlike Partner and Moderator it has
    ''' no IsChecked companion and cannot be cleared to an empty state.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "TeacherID")>
    Public Property TeacherID() As Guid
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.TeacherID Else Return Nothing
        End Get
        Set(value As Guid)
            ' Same precondition as the other setters: ItemModel must already be assigned.
            Dim pOldValue As Guid = ItemModel.TeacherID
            If ChangePropertyValue(ItemModel.TeacherID, value, "TeacherID") Then RaisePropertyChanged("TeacherID")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("TeacherID", pOldValue, True)
        End Set
    End Property

    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim pLabel As String = ""
            ' Fallback caption 'Teacher ID', looked up under key 'TeacherID'.
            If UserGetLabelDsc("TeacherID", pLabel) = False Then pLabel = Language.GetLanguageString("TeacherID", "Teacher ID") ' Call a base function to give it a chance to overwrite it
            Return pLabel
        End Get
    End Property

    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    ' Under Default the teacher key shows in both view modes.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TeacherID_ToolTip As String
        Get
            Dim pToolTip As String = UserDefinedToolTip("TeacherID")
            If pToolTip = "" Then pToolTip = "Enter TeacherID"
            Return pToolTip
        End Get
    End Property
    ''' <summary>
    ''' Optional partner key as Guid?. Unlike the non-nullable keys it can hold Nothing, and it has
    ''' a Partner_IsChecked companion. Partner_Visible also looks at it.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "Partner")>
    Public Property Partner() As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The nested checks return Nothing both when the model is missing and when the model's
            ' Partner has no value, so callers see one empty state for both cases.
            If ItemModel IsNot Nothing Then
                If ItemModel.Partner IsNot Nothing Then
                    Return ItemModel.Partner
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Nothing is a legal value here, unlike in the string setters. Clearing Partner goes
            ' through the full path and marks the model, item and collection as modified.
            Dim pOldValue As Guid? = ItemModel.Partner
            If ChangePropertyValue(ItemModel.Partner, value, "Partner") Then RaisePropertyChanged("Partner")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Partner", pOldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Fallback caption 'Partner' for key 'Partner'.
    ''' </summary>
    Public ReadOnly Property Partner_Label As String
        Get
            Dim pLabel As String = ""
            If UserGetLabelDsc("Partner", pLabel) = False Then pLabel = Language.GetLanguageString("Partner", "Partner") ' Call a base function to give it a chance to overwrite it
            Return pLabel
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of Partner. The getter is True exactly when Partner has a value.
    ''' </summary>
    Public Property Partner_IsChecked As Boolean
        Get
            Return Partner IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The old checkbox state is computed before Partner is reassigned, so PropertyModified
            ' below reports the state from before the change.
            Dim pOldValue As Boolean = Partner IsNot Nothing
            If value = False Then
                Partner = Nothing
            Else
                Partner = Nothing
            End If
            ' The checkbox and visibility names are raised on every set, whether or not Partner
            ' changed. Partner_Visible reads Partner in ReadOnly mode, so it has to be refreshed
            ' with the box.
            RaisePropertyChanged("Partner_IsChecked")
            RaisePropertyChanged("Partner_Visible")
            PropertyModified("Partner_IsChecked", pOldValue, True)
        End Set
    End Property


    ''' <summary>
    ''' Under Default in ReadOnly mode the field is hidden when Partner is Nothing; editable modes
    ''' always show it.
    ''' </summary>
    Public ReadOnly Property Partner_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Partner Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Fallback tooltip 'Enter Partner'.
    ''' </summary>
    Public ReadOnly Property Partner_ToolTip As String
        Get
            Dim pToolTip As String = UserDefinedToolTip("Partner")
            If pToolTip = "" Then pToolTip = "Enter Partner"
            Return pToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display text for PartnerRequested. UserGetFormattedValue may supply it; otherwise a stored
    ''' date is formatted. With no hook text and no date, the result stays "".
    ''' </summary>
    Public ReadOnly Property PartnerRequested_Formatted As String
        Get
            Dim pFormatted As String = ""
            If UserGetFormattedValue("PartnerRequested", pFormatted) = False Then
                If PartnerRequested.HasValue Then
                    ' 'dd' pads the day to two digits (day 5 prints as 05), 'MMM' is the
                    ' abbreviated month name of the current thread's UI culture, and 'yy' is the
                    ' two-digit year. The same date can therefore read differently under different
                    ' UI cultures.
                    pFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PartnerRequested)
                End If
            End If
            Return pFormatted
        End Get
    End Property

    ''' <summary>
    ''' Optional date. Its setter also announces PartnerRequested_Formatted, because that text is
    ''' computed from this property on each read.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "PartnerRequested")>
    Public Property PartnerRequested() As Date?
        Get
            ' Design mode returns a literal date parsed by CDate, which interprets the string
            ' using the current culture's rules.
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                ' When the model holds no date, or there is no model at all, the getter returns
                ' Nothing.
                If ItemModel.PartnerRequested IsNot Nothing Then
                    Return ItemModel.PartnerRequested
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Nothing is accepted and clears the date; the old value is captured first for
            ' PropertyModified.
            Dim pOldValue As Date? = ItemModel.PartnerRequested
            ' Both the date and its _Formatted text are announced on a real change. _Formatted is
            ' not stored, so a binding to it would otherwise keep showing the old text.
            If ChangePropertyValue(ItemModel.PartnerRequested, value, "PartnerRequested") Then
                RaisePropertyChanged("PartnerRequested")
                RaisePropertyChanged("PartnerRequested_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("PartnerRequested", pOldValue, True)
        End Set
    End Property

    Public ReadOnly Property PartnerRequested_Label As String
        Get
            Dim pLabel As String = ""
            ' Fallback caption 'Partner Requested'.
            If UserGetLabelDsc("PartnerRequested", pLabel) = False Then pLabel = Language.GetLanguageString("PartnerRequested", "Partner Requested") ' Call a base function to give it a chance to overwrite it
            Return pLabel
        End Get
    End Property

    ''' <summary>
    ''' Checkbox over PartnerRequested. The getter is True whenever a date is stored.
    ''' </summary>
    Public Property PartnerRequested_IsChecked As Boolean
        Get
            Return PartnerRequested IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim pOldValue As Boolean = PartnerRequested IsNot Nothing
            If value = False Then
                ' Unchecking clears the date through the PartnerRequested setter, so the model and
                ' item are flagged and _Formatted is refreshed when the value changed.
                PartnerRequested = Nothing
            Else
                ' Checking stores today's date from DateTime.Now.Date, which is the local clock
                ' with the time part at midnight. It overwrites any existing date, so checking an
                ' already checked box resets it to today.
                PartnerRequested = System.DateTime.Now.Date
            End If
            ' IsChecked and _Visible are raised on every set. 'PartnerRequested' and its
            ' _Formatted text were already raised inside the setter, but only when
            ' ChangePropertyValue reported a change.
            RaisePropertyChanged("PartnerRequested_IsChecked")
            RaisePropertyChanged("PartnerRequested_Visible")
            ' The prior checkbox state goes to PropertyModified as a Boolean. The setter has
            ' already made its own date-level PropertyModified call, so one checkbox change
            ' produces two reports.
            PropertyModified("PartnerRequested_IsChecked", pOldValue, True)
        End Set
    End Property


    Public ReadOnly Property PartnerRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PartnerRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Under Default in ReadOnly mode a missing date hides the field.
                        If PartnerRequested Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PartnerRequested_ToolTip As String
        Get
            Dim pToolTip As String = UserDefinedToolTip("PartnerRequested")
            If pToolTip = "" Then pToolTip = "Enter PartnerRequested"
            Return pToolTip
        End Get
    End Property

    ''' <summary>
    ''' Same rule as PartnerRequested_Formatted, applied to the response date. The hook wins, a
    ''' stored date is formatted as dd-MMM-yy in the UI culture, and otherwise the result is "".
    ''' </summary>
    Public ReadOnly Property PartnerResponseDate_Formatted As String
        Get
            Dim pFormatted As String = ""
            If UserGetFormattedValue("PartnerResponseDate", pFormatted) = False Then
                If PartnerResponseDate.HasValue Then
                    pFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PartnerResponseDate)
                End If
            End If
            Return pFormatted
        End Get
    End Property

    ''' <summary>
    ''' Optional response date. It follows the PartnerRequested pattern, including the _Formatted
    ''' notification on a real change.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "PartnerResponseDate")>
    Public Property PartnerResponseDate() As Date?
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.PartnerResponseDate IsNot Nothing Then
                    Return ItemModel.PartnerResponseDate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Nothing clears the date; the full modified path runs either way.
            Dim pOldValue As Date? = ItemModel.PartnerResponseDate
            If ChangePropertyValue(ItemModel.PartnerResponseDate, value, "PartnerResponseDate") Then
                RaisePropertyChanged("PartnerResponseDate")
                RaisePropertyChanged("PartnerResponseDate_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("PartnerResponseDate", pOldValue, True)
        End Set
    End Property

    Public ReadOnly Property PartnerResponseDate_Label As String
        Get
            Dim pLabel As String = ""
            If UserGetLabelDsc("PartnerResponseDate", pLabel) = False Then pLabel = Language.GetLanguageString("PartnerResponseDate", "Partner Response Date") ' Call a base function to give it a chance to overwrite it
            Return pLabel
        End Get
    End Property

    ''' <summary>
    ''' Checkbox over PartnerResponseDate, True whenever a date is present.
    ''' </summary>
    Public Property PartnerResponseDate_IsChecked As Boolean
        Get
            Return PartnerResponseDate IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim pOldValue As Boolean = PartnerResponseDate IsNot Nothing
            If value = False Then
                PartnerResponseDate = Nothing
            Else
                ' Checking stamps the current local date at midnight, replacing any date already
                ' stored.
                PartnerResponseDate = System.DateTime.Now.Date
            End If
            ' Refreshes the box and the visibility binding, since PartnerResponseDate_Visible
            ' depends on whether a date exists in ReadOnly mode.
            RaisePropertyChanged("PartnerResponseDate_IsChecked")
            RaisePropertyChanged("PartnerResponseDate_Visible")
            PropertyModified("PartnerResponseDate_IsChecked", pOldValue, True)
        End Set
    End Property


    Public ReadOnly Property PartnerResponseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PartnerResponseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' A missing response date hides the field in ReadOnly view.
                        If PartnerResponseDate Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PartnerResponseDate_ToolTip As String
        Get
            Dim pToolTip As String = UserDefinedToolTip("PartnerResponseDate")
            If pToolTip = "" Then pToolTip = "Enter PartnerResponseDate"
            Return pToolTip
        End Get
    End Property
    ''' <summary>
    ''' Optional response code as Byte?. It has an IsChecked companion but no _Formatted text, so
    ''' the setter raises only 'PartnerResponse'.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "PartnerResponse")>
    Public Property PartnerResponse() As Byte?
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                If ItemModel.PartnerResponse IsNot Nothing Then
                    Return ItemModel.PartnerResponse
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Byte?)
            ' Nothing is accepted and clears the code.
            Dim pOldValue As Byte? = ItemModel.PartnerResponse
            If ChangePropertyValue(ItemModel.PartnerResponse, value, "PartnerResponse") Then RaisePropertyChanged("PartnerResponse")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("PartnerResponse", pOldValue, True)
        End Set
    End Property

    Public ReadOnly Property PartnerResponse_Label As String
        Get
            Dim pLabel As String = ""
            ' Fallback caption 'Partner Response'.
            If UserGetLabelDsc("PartnerResponse", pLabel) = False Then pLabel = Language.GetLanguageString("PartnerResponse", "Partner Response") ' Call a base function to give it a chance to overwrite it
            Return pLabel
        End Get
    End Property

    ''' <summary>
    ''' The getter reports whether PartnerResponse currently has a value.
    ''' </summary>
    Public Property PartnerResponse_IsChecked As Boolean
        Get
            Return PartnerResponse IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim pOldValue As Boolean = PartnerResponse IsNot Nothing
            If value = False Then
                PartnerResponse = Nothing
            Else
            End If
            ' Box and visibility notifications are raised on every set, regardless of whether
            ' PartnerResponse changed.
            RaisePropertyChanged("PartnerResponse_IsChecked")
            RaisePropertyChanged("PartnerResponse_Visible")
            PropertyModified("PartnerResponse_IsChecked", pOldValue, True)
        End Set
    End Property


    ''' <summary>
    ''' There is no empty check here, unlike the date fields: under Default the response shows in
    ''' every view mode even when it is Nothing.
    ''' </summary>
    Public ReadOnly Property PartnerResponse_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PartnerResponse")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PartnerResponse_ToolTip As String
        Get
            Dim pToolTip As String = UserDefinedToolTip("PartnerResponse")
            If pToolTip = "" Then pToolTip = "Enter PartnerResponse"
            Return pToolTip
        End Get
    End Property
    ''' <summary>
    ''' Free-text partner note. Its attribute gives MaxLength 255, the setter does not check it, and
    ''' assigning Nothing is ignored.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "PartnerResponseNote", MaxLength:=255)>
    Public Property PartnerResponseNote() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(PartnerResponseNote Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.PartnerResponseNote Else Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim pOldValue As String = ItemModel.PartnerResponseNote
                If ChangePropertyValue(ItemModel.PartnerResponseNote, value, "PartnerResponseNote") Then RaisePropertyChanged("PartnerResponseNote")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("PartnerResponseNote", pOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PartnerResponseNote_Label As String
        Get
            Dim pLabel As String = ""
            ' Fallback caption 'Partner Response Note'.
            If UserGetLabelDsc("PartnerResponseNote", pLabel) = False Then pLabel = Language.GetLanguageString("PartnerResponseNote", "Partner Response Note") ' Call a base function to give it a chance to overwrite it
            Return pLabel
        End Get
    End Property

    Public ReadOnly Property PartnerResponseNote_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PartnerResponseNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' An empty or Nothing note is hidden in ReadOnly view and shown otherwise.
                        If PartnerResponseNote = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PartnerResponseNote_ToolTip As String
        Get
            Dim pToolTip As String = UserDefinedToolTip("PartnerResponseNote")
            If pToolTip = "" Then pToolTip = "Enter PartnerResponseNote"
            Return pToolTip
        End Get
    End Property
    ''' <summary>
    ''' Optional moderator key. It has the same shape as Partner, including Moderator_IsChecked and
    ''' the empty-hides rule in ReadOnly mode.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "Moderator")>
    Public Property Moderator() As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Moderator IsNot Nothing Then
                    Return ItemModel.Moderator
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Old value captured before the change; Nothing clears the moderator key.
            Dim pOldValue As Guid? = ItemModel.Moderator
            If ChangePropertyValue(ItemModel.Moderator, value, "Moderator") Then RaisePropertyChanged("Moderator")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Moderator", pOldValue, True)
        End Set
    End Property

    Public ReadOnly Property Moderator_Label As String
        Get
            Dim pLabel As String = ""
            If UserGetLabelDsc("Moderator", pLabel) = False Then pLabel = Language.GetLanguageString("Moderator", "Moderator") ' Call a base function to give it a chance to overwrite it
            Return pLabel
        End Get
    End Property

    Public Property Moderator_IsChecked As Boolean
        Get
            ' True whenever a moderator key is stored.
            Return Moderator IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim pOldValue As Boolean = Moderator IsNot Nothing
            If value = False Then
                Moderator = Nothing
            Else
                Moderator = Nothing
            End If
            ' Both names are raised on every set, so bindings to the checkbox and to
            ' Moderator_Visible re-read the current state.
            RaisePropertyChanged("Moderator_IsChecked")
            RaisePropertyChanged("Moderator_Visible")
            PropertyModified("Moderator_IsChecked", pOldValue, True)
        End Set
    End Property


    Public ReadOnly Property Moderator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Under Default in ReadOnly mode a missing moderator key hides the field.
                        If Moderator Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Moderator_ToolTip As String
        Get
            Dim pToolTip As String = UserDefinedToolTip("Moderator")
            If pToolTip = "" Then pToolTip = "Enter Moderator"
            Return pToolTip
        End Get
    End Property

    ''' <summary>
    ''' Moderator request date as text: the hook result if one is given, otherwise dd-MMM-yy in the
    ''' current UI culture, or "" when no date is stored.
    ''' </summary>
    Public ReadOnly Property ModeratorRequested_Formatted As String
        Get
            Dim pFormatted As String = ""
            If UserGetFormattedValue("ModeratorRequested", pFormatted) = False Then
                If ModeratorRequested.HasValue Then
                    pFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ModeratorRequested)
                End If
            End If
            Return pFormatted
        End Get
    End Property

    ''' <summary>
    ''' Optional request date that mirrors PartnerRequested, including the _Formatted notification.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "ModeratorRequested")>
    Public Property ModeratorRequested() As Date?
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.ModeratorRequested IsNot Nothing Then
                    Return ItemModel.ModeratorRequested
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            Dim pOldValue As Date? = ItemModel.ModeratorRequested
            ' Both the date and ModeratorRequested_Formatted are announced only on a real change.
            If ChangePropertyValue(ItemModel.ModeratorRequested, value, "ModeratorRequested") Then
                RaisePropertyChanged("ModeratorRequested")
                RaisePropertyChanged("ModeratorRequested_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ModeratorRequested", pOldValue, True)
        End Set
    End Property

    Public ReadOnly Property ModeratorRequested_Label As String
        Get
            Dim pLabel As String = ""
            If UserGetLabelDsc("ModeratorRequested", pLabel) = False Then pLabel = Language.GetLanguageString("ModeratorRequested", "Moderator Requested") ' Call a base function to give it a chance to overwrite it
            Return pLabel
        End Get
    End Property

    Public Property ModeratorRequested_IsChecked As Boolean
        Get
            Return ModeratorRequested IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim pOldValue As Boolean = ModeratorRequested IsNot Nothing
            If value = False Then
                ' Clears the date through the setter, so the modified flags are set too.
                ModeratorRequested = Nothing
            Else
                ' Today's local date at midnight replaces whatever date was there.
                ModeratorRequested = System.DateTime.Now.Date
            End If
            RaisePropertyChanged("ModeratorRequested_IsChecked")
            RaisePropertyChanged("ModeratorRequested_Visible")
            PropertyModified("ModeratorRequested_IsChecked", pOldValue, True)
        End Set
    End Property


    Public ReadOnly Property ModeratorRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ModeratorRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Hidden in ReadOnly view when no request date exists.
                        If ModeratorRequested Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ModeratorRequested_ToolTip As String
        Get
            Dim pToolTip As String = UserDefinedToolTip("ModeratorRequested")
            If pToolTip = "" Then pToolTip = "Enter ModeratorRequested"
            Return pToolTip
        End Get
    End Property

    ''' <summary>
    ''' Same formatting rule for the moderator response date; the result is "" when there is neither
    ''' hook text nor a date.
    ''' </summary>
    Public ReadOnly Property ModeratorResponseDate_Formatted As String
        Get
            Dim pFormatted As String = ""
            If UserGetFormattedValue("ModeratorResponseDate", pFormatted) = False Then
                If ModeratorResponseDate.HasValue Then
                    pFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ModeratorResponseDate)
                End If
            End If
            Return pFormatted
        End Get
    End Property

    ''' <summary>
    ''' Optional moderator response date with the same pattern as PartnerResponseDate.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "ModeratorResponseDate")>
    Public Property ModeratorResponseDate() As Date?
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.ModeratorResponseDate IsNot Nothing Then
                    Return ItemModel.ModeratorResponseDate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            Dim pOldValue As Date? = ItemModel.ModeratorResponseDate
            ' A real change raises both the date and its formatted text.
            If ChangePropertyValue(ItemModel.ModeratorResponseDate, value, "ModeratorResponseDate") Then
                RaisePropertyChanged("ModeratorResponseDate")
                RaisePropertyChanged("ModeratorResponseDate_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ModeratorResponseDate", pOldValue, True)
        End Set
    End Property

    Public ReadOnly Property ModeratorResponseDate_Label As String
        Get
            Dim pLabel As String = ""
            If UserGetLabelDsc("ModeratorResponseDate", pLabel) = False Then pLabel = Language.GetLanguageString("ModeratorResponseDate", "Moderator Response Date") ' Call a base function to give it a chance to overwrite it
            Return pLabel
        End Get
    End Property

    Public Property ModeratorResponseDate_IsChecked As Boolean
        Get
            Return ModeratorResponseDate IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim pOldValue As Boolean = ModeratorResponseDate IsNot Nothing
            If value = False Then
                ModeratorResponseDate = Nothing
            Else
                ' Checking stamps today's local date at midnight, even if a date was already set.
                ModeratorResponseDate = System.DateTime.Now.Date
            End If
            RaisePropertyChanged("ModeratorResponseDate_IsChecked")
            RaisePropertyChanged("ModeratorResponseDate_Visible")
            PropertyModified("ModeratorResponseDate_IsChecked", pOldValue, True)
        End Set
    End Property


    Public ReadOnly Property ModeratorResponseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ModeratorResponseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' A missing date hides the field in ReadOnly mode under Default.
                        If ModeratorResponseDate Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ModeratorResponseDate_ToolTip As String
        Get
            Dim pToolTip As String = UserDefinedToolTip("ModeratorResponseDate")
            If pToolTip = "" Then pToolTip = "Enter ModeratorResponseDate"
            Return pToolTip
        End Get
    End Property
    ''' <summary>
    ''' Moderator response as a non-nullable Byte, unlike the nullable PartnerResponse. It therefore
    ''' has no IsChecked companion and cannot be cleared to Nothing.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "ModeratorResponse")>
    Public Property ModeratorResponse() As Byte
        Get
            If Bootstrapper.isDesignMode Then Return 1
            ' Byte is a value type, so Return Nothing yields 0 when no model is attached.
            If ItemModel IsNot Nothing Then Return ItemModel.ModeratorResponse Else Return Nothing
        End Get
        Set(value As Byte)
            ' The old value is captured before ChangePropertyValue; ItemModel must be assigned.
            Dim pOldValue As Byte = ItemModel.ModeratorResponse
            If ChangePropertyValue(ItemModel.ModeratorResponse, value, "ModeratorResponse") Then RaisePropertyChanged("ModeratorResponse")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ModeratorResponse", pOldValue, True)
        End Set
    End Property

    Public ReadOnly Property ModeratorResponse_Label As String
        Get
            Dim pLabel As String = ""
            If UserGetLabelDsc("ModeratorResponse", pLabel) = False Then pLabel = Language.GetLanguageString("ModeratorResponse", "Moderator Response") ' Call a base function to give it a chance to overwrite it
            Return pLabel
        End Get
    End Property

    Public ReadOnly Property ModeratorResponse_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ModeratorResponse")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    ' Both branches show the field, so under Default it is visible even when the
                    ' value is 0.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ModeratorResponse_ToolTip As String
        Get
            Dim pToolTip As String = UserDefinedToolTip("ModeratorResponse")
            If pToolTip = "" Then pToolTip = "Enter ModeratorResponse"
            Return pToolTip
        End Get
    End Property
    ''' <summary>
    ''' Moderator note text, MaxLength 255 by its attribute. Assigning Nothing does nothing.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "ModeratorResponseNote", MaxLength:=255)>
    Public Property ModeratorResponseNote() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ModeratorResponseNote Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.ModeratorResponseNote Else Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim pOldValue As String = ItemModel.ModeratorResponseNote
                If ChangePropertyValue(ItemModel.ModeratorResponseNote, value, "ModeratorResponseNote") Then RaisePropertyChanged("ModeratorResponseNote")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ModeratorResponseNote", pOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ModeratorResponseNote_Label As String
        Get
            Dim pLabel As String = ""
            If UserGetLabelDsc("ModeratorResponseNote", pLabel) = False Then pLabel = Language.GetLanguageString("ModeratorResponseNote", "Moderator Response Note") ' Call a base function to give it a chance to overwrite it
            Return pLabel
        End Get
    End Property

    Public ReadOnly Property ModeratorResponseNote_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ModeratorResponseNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' An empty note hides the field in ReadOnly view.
                        If ModeratorResponseNote = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ModeratorResponseNote_ToolTip As String
        Get
            Dim pToolTip As String = UserDefinedToolTip("ModeratorResponseNote")
            If pToolTip = "" Then pToolTip = "Enter ModeratorResponseNote"
            Return pToolTip
        End Get
    End Property

    ''' <summary>
    ''' Moderator's first name, attributed to 'tblContact' with MaxLength 30. Design mode shows the
    ''' generic '(FirstName Value)' marker, which the partner and teacher first names share.
    ''' </summary>
    <VSEditor("tblContact", "ModeratorFirstName", MaxLength:=30)>
    Public Property ModeratorFirstName() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(FirstName Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.ModeratorFirstName Else Return Nothing
        End Get
        Set(value As String)
            ' As with the other strings, Nothing is ignored and leaves the modified flags alone.
            If value IsNot Nothing Then
                Dim pOldValue As String = ItemModel.ModeratorFirstName
                If ChangePropertyValue(ItemModel.ModeratorFirstName, value, "ModeratorFirstName") Then RaisePropertyChanged("ModeratorFirstName")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ModeratorFirstName", pOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ModeratorFirstName_Label As String
        Get
            Dim pLabel As String = ""
            ' The label uses the specific key 'ModeratorFirstName' with fallback 'Moderator First
            ' Name', even though the tooltip below uses a shared key.
            If UserGetLabelDsc("ModeratorFirstName", pLabel) = False Then pLabel = Language.GetLanguageString("ModeratorFirstName", "Moderator First Name") ' Call a base function to give it a chance to overwrite it
            Return pLabel
        End Get
    End Property

    Public ReadOnly Property ModeratorFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ModeratorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' An empty first name is hidden in ReadOnly view.
                        If ModeratorFirstName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ModeratorFirstName_ToolTip As String
        Get
            ' The tooltip key is the generic 'FirstName', not 'ModeratorFirstName'. One
            ' UserDefinedToolTip entry therefore serves ModeratorFirstName, PartnerFirstName and
            ' TeacherFirstName, and changing it changes all three.
            Dim pToolTip As String = UserDefinedToolTip("FirstName")
            If pToolTip = "" Then pToolTip = "Enter FirstName"
            Return pToolTip
        End Get
    End Property

    ''' <summary>
    ''' Moderator's last name, 'tblContact', MaxLength 30. It follows the same pattern as
    ''' ModeratorFirstName.
    ''' </summary>
    <VSEditor("tblContact", "ModeratorLastName", MaxLength:=30)>
    Public Property ModeratorLastName() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LastName Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.ModeratorLastName Else Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim pOldValue As String = ItemModel.ModeratorLastName
                If ChangePropertyValue(ItemModel.ModeratorLastName, value, "ModeratorLastName") Then RaisePropertyChanged("ModeratorLastName")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ModeratorLastName", pOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ModeratorLastName_Label As String
        Get
            Dim pLabel As String = ""
            If UserGetLabelDsc("ModeratorLastName", pLabel) = False Then pLabel = Language.GetLanguageString("ModeratorLastName", "Moderator Last Name") ' Call a base function to give it a chance to overwrite it
            Return pLabel
        End Get
    End Property

    Public ReadOnly Property ModeratorLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ModeratorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Hidden in ReadOnly view when empty or Nothing.
                        If ModeratorLastName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ModeratorLastName_ToolTip As String
        Get
            ' The tooltip key 'LastName' is shared with PartnerLastname and TeacherLastname.
            Dim pToolTip As String = UserDefinedToolTip("LastName")
            If pToolTip = "" Then pToolTip = "Enter LastName"
            Return pToolTip
        End Get
    End Property

    ''' <summary>
    ''' Partner's first name, 'tblContact', MaxLength 30. Design mode shows the shared '(FirstName
    ''' Value)' marker.
    ''' </summary>
    <VSEditor("tblContact", "PartnerFirstName", MaxLength:=30)>
    Public Property PartnerFirstName() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(FirstName Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.PartnerFirstName Else Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim pOldValue As String = ItemModel.PartnerFirstName
                If ChangePropertyValue(ItemModel.PartnerFirstName, value, "PartnerFirstName") Then RaisePropertyChanged("PartnerFirstName")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("PartnerFirstName", pOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PartnerFirstName_Label As String
        Get
            Dim pLabel As String = ""
            If UserGetLabelDsc("PartnerFirstName", pLabel) = False Then pLabel = Language.GetLanguageString("PartnerFirstName", "Partner First Name") ' Call a base function to give it a chance to overwrite it
            Return pLabel
        End Get
    End Property

    Public ReadOnly Property PartnerFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PartnerFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' An empty partner first name is hidden in ReadOnly view.
                        If PartnerFirstName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PartnerFirstName_ToolTip As String
        Get
            ' Shares the 'FirstName' tooltip key with the moderator and teacher first names.
            Dim pToolTip As String = UserDefinedToolTip("FirstName")
            If pToolTip = "" Then pToolTip = "Enter FirstName"
            Return pToolTip
        End Get
    End Property

    ''' <summary>
    ''' The property-change name, the label key and the visibility key all use the exact string
    ''' 'PartnerLastname', so bindings and hook overrides must match that spelling. Only the tooltip
    ''' uses 'LastName'.
    ''' </summary>
    <VSEditor("tblContact", "PartnerLastname", MaxLength:=30)>
    Public Property PartnerLastname() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LastName Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.PartnerLastname Else Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim pOldValue As String = ItemModel.PartnerLastname
                If ChangePropertyValue(ItemModel.PartnerLastname, value, "PartnerLastname") Then RaisePropertyChanged("PartnerLastname")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("PartnerLastname", pOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PartnerLastname_Label As String
        Get
            Dim pLabel As String = ""
            ' Fallback caption 'Partner Lastname'.
            If UserGetLabelDsc("PartnerLastname", pLabel) = False Then pLabel = Language.GetLanguageString("PartnerLastname", "Partner Lastname") ' Call a base function to give it a chance to overwrite it
            Return pLabel
        End Get
    End Property

    Public ReadOnly Property PartnerLastname_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PartnerLastname")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Empty or Nothing hides the field in ReadOnly view.
                        If PartnerLastname = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PartnerLastname_ToolTip As String
        Get
            ' Shared 'LastName' tooltip key, the same one the moderator and teacher last names
            ' use.
            Dim pToolTip As String = UserDefinedToolTip("LastName")
            If pToolTip = "" Then pToolTip = "Enter LastName"
            Return pToolTip
        End Get
    End Property

    ''' <summary>
    ''' Teacher's first name, 'tblContact', MaxLength 30. Same string pattern and Nothing guard as
    ''' the other name fields.
    ''' </summary>
    <VSEditor("tblContact", "TeacherFirstName", MaxLength:=30)>
    Public Property TeacherFirstName() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(FirstName Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.TeacherFirstName Else Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim pOldValue As String = ItemModel.TeacherFirstName
                If ChangePropertyValue(ItemModel.TeacherFirstName, value, "TeacherFirstName") Then RaisePropertyChanged("TeacherFirstName")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("TeacherFirstName", pOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TeacherFirstName_Label As String
        Get
            Dim pLabel As String = ""
            If UserGetLabelDsc("TeacherFirstName", pLabel) = False Then pLabel = Language.GetLanguageString("TeacherFirstName", "Teacher First Name") ' Call a base function to give it a chance to overwrite it
            Return pLabel
        End Get
    End Property

    Public ReadOnly Property TeacherFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Hidden in ReadOnly view when empty.
                        If TeacherFirstName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TeacherFirstName_ToolTip As String
        Get
            ' Shared 'FirstName' tooltip key.
            Dim pToolTip As String = UserDefinedToolTip("FirstName")
            If pToolTip = "" Then pToolTip = "Enter FirstName"
            Return pToolTip
        End Get
    End Property

    ''' <summary>
    ''' The notification, label and visibility keys use the exact string 'TeacherLastname'; the
    ''' tooltip key is 'LastName'.
    ''' </summary>
    <VSEditor("tblContact", "TeacherLastname", MaxLength:=30)>
    Public Property TeacherLastname() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LastName Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.TeacherLastname Else Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim pOldValue As String = ItemModel.TeacherLastname
                If ChangePropertyValue(ItemModel.TeacherLastname, value, "TeacherLastname") Then RaisePropertyChanged("TeacherLastname")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("TeacherLastname", pOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TeacherLastname_Label As String
        Get
            Dim pLabel As String = ""
            If UserGetLabelDsc("TeacherLastname", pLabel) = False Then pLabel = Language.GetLanguageString("TeacherLastname", "Teacher Lastname") ' Call a base function to give it a chance to overwrite it
            Return pLabel
        End Get
    End Property

    Public ReadOnly Property TeacherLastname_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherLastname")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' An empty teacher last name is hidden in ReadOnly view.
                        If TeacherLastname = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TeacherLastname_ToolTip As String
        Get
            ' Shared 'LastName' tooltip key.
            Dim pToolTip As String = UserDefinedToolTip("LastName")
            If pToolTip = "" Then pToolTip = "Enter LastName"
            Return pToolTip
        End Get
    End Property


    ''' <summary>
    ''' Suggested form width. A positive result from UserGetFormWidth wins: 640 gives 640, while 0
    ''' or a negative value gives 800. The hook is called twice when it returns a positive value, so
    ''' it must return the same number both times.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth() Else Return 800
        End Get
    End Property

    ''' <summary>
    ''' Same rule for height: a positive UserGetFormHeight result is used as given, otherwise 300.
    ''' For example, 0 gives 300 and 450 gives 450.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight() Else Return 300
        End Get
    End Property


    ''' <summary>
    ''' Forwarded from ParentCollection. It is Nothing when the item has no collection, as after
    ''' design-mode construction.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property

    ''' <summary>
    ''' The container view model is forwarded the same way and is Nothing without a collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' Outside design mode, stores the collection and the Attach flag and, when attaching, adds
    ''' this item to the collection's vmList. In design mode both arguments are ignored.
    ''' Initialisation runs in both cases.
    ''' </summary>
    Public Sub New(ParentCollection As VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModelCollection, Attach As Boolean)
        If Bootstrapper.isDesignMode = False Then
            Me.ParentCollection = ParentCollection
            Me.Attached = Attach
            ' This constructor assigns no ItemModel, so an attached item enters vmList before any
            ' caller can give it a model.
            If Attach Then Me.ParentCollection.vmList.Add(Me)
        End If
        ' Runs after ParentCollection and Attached are assigned, so initialisation sees the item
        ' already linked when not in design mode.
        ViewModelInitialisation()
    End Sub

    ''' <summary>
    ''' Puts the item on its first tab, sets its type description and, outside design mode, builds
    ''' the menu and tool bar.
    ''' </summary>
    Private Sub ViewModelInitialisation()
        'code to create or initialise other objects needed by the class
        SelectedTabIndex = 0

        ' ItemTypeDsc is the same fixed literal for every instance of this class.
        ItemTypeDsc = "VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflows"

        ' DefineMenuToolBar is skipped in design mode, matching the constructor's design-mode
        ' bypass.
        If Bootstrapper.isDesignMode = False Then DefineMenuToolBar()


    End Sub

    ''' <summary>
    ''' Sample item for designers. Each read builds a new collection, a new item with Attach True
    ''' and an empty model, so no instance is shared between reads. When isDesignMode is True the
    ''' constructor drops the collection, leaving ParentCollection as Nothing.
    ''' </summary>
    Public Shared ReadOnly Property VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModel_DesignMode As VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModel
        Get
            Dim pParentCollection As New VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModelCollection
            Dim pNewVM As New VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModel(pParentCollection, True)
            ' The model is assigned after construction, so the constructor never sees it. From
            ' here on ItemModel is not Nothing, and the setters can run on this instance.
            pNewVM.ItemModel = New VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowModel
            Return pNewVM
        End Get
    End Property

End Class
