' Exposes one vision assignment record to a bound editor form. Each column gets a value property
' plus companion label, tooltip, visibility, formatted-text and check-box properties. Values come
' from the wrapped VisionAssignmentModel when one is attached, otherwise from the
' LKVisionAssignmentViewModel lookup row, and from fixed samples in design mode. Setters write
' only through the model, announce the value and any companions computed from it, then flag the
' model, this item and, when attached, the parent collection as modified. Companion properties
' first ask the base class's user-code hooks and fall back to language strings and default rules
' when a hook supplies nothing.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class VisionAssignmentViewModel
    Inherits ListModifyItemBaseViewModel

    Private _VisionAssignmentItemViewModelCollection As VisionAssignmentItemViewModelCollection
    ''' <summary>
    ''' Lookup lists of teachers, vision periods, workflows and workflow items, followed by fields
    ''' that each hold one selected entry of those lookup types.
    ''' </summary>
    Private m_TeacherLK As List(Of LKTeacherViewModel)
    Private m_VisionPeriodLK As List(Of LKVisionPeriodViewModel)
    Private m_VisionWorkflowLK As List(Of LKVisionWorkflowViewModel)
    Private m_VisionWorkflowItemLK As List(Of LKVisionWorkflowItemViewModel)
    Private m_TeacherID_TeacherLK As LKTeacherViewModel
    Private m_Moderator_TeacherLK As LKTeacherViewModel
    Private m_Partner_TeacherLK As LKTeacherViewModel
    Private m_VisionPeriod_VisionPeriodLK As LKVisionPeriodViewModel
    Private m_VisionWorkflow_VisionWorkflowLK As LKVisionWorkflowViewModel

    ''' <summary>
    ''' Casts the base class's generic parent list to this record's collection type. DirectCast
    ''' throws if the parent is another collection type and yields Nothing when there is no parent,
    ''' which is why the setters touch ParentCollection only when Attached is True.
    ''' </summary>
    Public ReadOnly Property ParentCollection As VisionAssignmentViewModelCollection
        Get
            Return DirectCast(Me.ParentListCollection, VisionAssignmentViewModelCollection)
        End Get
    End Property
    ''' <summary>
    ''' Typed view of ItemModelBase. The getters prefer it over the lookup row, and every value
    ''' setter requires it, so a view model holding only a lookup row silently ignores assignments
    ''' to its value properties.
    ''' </summary>
    Public Property ItemModel() As VisionAssignmentModel
        Get
            Return DirectCast(Me.ItemModelBase, VisionAssignmentModel)
        End Get
        Set(ByVal value As VisionAssignmentModel)
            Me.ItemModelBase = value
        End Set
    End Property
    ''' <summary>
    ''' Getter order is design-mode sample, then model, then lookup row, else Nothing. A model with
    ''' no moderator yields Nothing exactly as a missing model does, so callers cannot tell the two
    ''' apart from this value.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "Moderator")>
    Public Property Moderator() As Guid?
        Get
            ' Design-mode short-circuit so a designer surface can render a sample without any
            ' model or lookup row being present.
            If IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Once a model is attached the lookup row is never consulted, even when the model's
            ' value is empty.
            If Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.Moderator.HasValue = True Then
                    Return Me.ItemModel.Moderator
                Else
                    Return Nothing
                End If
            ElseIf Me.LKVisionAssignmentViewModel IsNot Nothing Then
                ' Reads the column by its name from the lookup row, so the string must match the
                ' column name used by the lookup source.
                Return Me.LKVisionAssignmentViewModel.GetValue(Of Guid?)("Moderator")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            ' Assignments are dropped when no model is attached; no notices or modified flags are
            ' raised in that case.
            If Me.ItemModel IsNot Nothing Then
                ' Captured before the change so PropertyModified can be given the previous value.
                Dim oldValue As Guid? = Me.ItemModel.Moderator
                ' ChangePropertyValue reports True when the stored value changed. Only then are
                ' the value, Moderator_Visible (which hides an empty moderator in read-only mode)
                ' and the related lookup property re-announced.
                If ChangePropertyValue(Me.ItemModel.Moderator, value, "Moderator") = True Then
                    RaisePropertyChanged("Moderator")
                    RaisePropertyChanged("Moderator_Visible")
                    RaisePropertyChanged("Moderator_ModeratorLK")
                End If
                ' These steps run whether or not the value changed, so assigning the current value
                ' still marks the model, this item and the attached parent collection as modified
                ' and still calls PropertyModified.
                Me.ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Moderator", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' User code may supply the label through UserGetLabelDsc. Only when that returns False is the
    ''' language string for key "Moderator" used, with "Moderator" as its fallback text.
    ''' </summary>
    Public ReadOnly Property Moderator_Label() As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("Moderator", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("Moderator", "Moderator")
            End If
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' Check-box view of whether a moderator is set. Unchecking clears Moderator. Checking does not
    ''' assign Moderator directly; it selects the first available teacher through
    ''' Moderator_TeacherLK.
    ''' </summary>
    Public Property Moderator_IsChecked() As Boolean
        Get
            Return Moderator.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Moderator.HasValue

            If value = False Then
                Moderator = Nothing
            Else
                ' With no teachers available, nothing is assigned and a message is shown. The
                ' notices below still fire, so a bound check box re-reads Moderator_IsChecked and
                ' finds it still False.
                If AvailableTeacherLK.Count = 0 Then
                    DisplayMessage("Select " & Moderator_Label, "No 'Teachers' found. Please close this form and define at least one 'Teacher' in order to select this option")
                Else
                    Moderator_TeacherLK = AvailableTeacherLK(0)
                    RaisePropertyChanged("Moderator_TeacherLK")
                End If
            End If
            RaisePropertyChanged("Moderator_IsChecked")
            RaisePropertyChanged("Moderator_Visible")
            ' oldValue is the HasValue state before the change, so switching from unchecked to
            ' checked is reported with an old value of False.
            PropertyModified("Moderator_IsChecked", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' User code decides first: Hide and Show are final. When it specifies nothing, a read-only
    ''' view hides an empty moderator and every other view mode shows the field. Any other enum
    ''' value falls through to False.
    ''' </summary>
    Public ReadOnly Property Moderator_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Moderator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        If Me.Moderator Is Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' An empty string from UserDefinedToolTip means no user tooltip. In VB a Nothing string also
    ''' compares equal to "", so Nothing takes the language-string fallback as well.
    ''' </summary>
    Public ReadOnly Property Moderator_ToolTip() As String
        Get
            Dim tooltip As String = Me.UserDefinedToolTip("Moderator")
            If tooltip = "" Then tooltip = XperiosLanguage.GetLanguageString("Moderator_ToolTip", "Enter Moderator")
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' User code can supply the text through UserGetFormattedValue. Otherwise a set date is written
    ''' as a two-digit day, the culture's abbreviated month name and a two-digit year, joined by
    ''' hyphens and using the current UI culture. An empty date gives "".
    ''' </summary>
    Public ReadOnly Property ModeratorRequested_Formatted As String
        Get
            Dim formatted As String = ""

            If Not UserGetFormattedValue("ModeratorRequested", formatted) Then
                If ModeratorRequested.HasValue Then
                    ' A Date? that has a value boxes as a plain Date, so the custom format string
                    ' applies to it as it would to a non-nullable date.
                    formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ModeratorRequested)
                End If
            End If

            Return formatted
        End Get
    End Property
    ''' <summary>
    ''' Same read order as Moderator. A change re-announces the formatted text and the visibility,
    ''' because both are computed from this value.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "ModeratorRequested")>
    Public Property ModeratorRequested() As Date?
        Get
            If IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If

            If Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.ModeratorRequested.HasValue = True Then
                    Return Me.ItemModel.ModeratorRequested
                Else
                    Return Nothing
                End If
            ElseIf Me.LKVisionAssignmentViewModel IsNot Nothing Then
                Return Me.LKVisionAssignmentViewModel.GetValue(Of Date?)("ModeratorRequested")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Date?)
            ' Like every value setter here, it writes only when a model is attached, and it sets
            ' the modified flags even when ChangePropertyValue reports no change.
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Date? = Me.ItemModel.ModeratorRequested
                If ChangePropertyValue(Me.ItemModel.ModeratorRequested, value, "ModeratorRequested") = True Then
                    RaisePropertyChanged("ModeratorRequested")
                    RaisePropertyChanged("ModeratorRequested_Formatted")
                    RaisePropertyChanged("ModeratorRequested_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ModeratorRequested", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ModeratorRequested_Label() As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ModeratorRequested", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ModeratorRequested", "Moderator Requested")
            End If
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' Unchecking clears the date. Checking stores today's local date with the time part cut off by
    ''' Date.Now.Date. A True assignment overwrites any stored date, so setting it True again
    ''' replaces an earlier request date with today.
    ''' </summary>
    Public Property ModeratorRequested_IsChecked() As Boolean
        Get
            Return ModeratorRequested.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = ModeratorRequested.HasValue
            If value = False Then
                ModeratorRequested = Nothing
            Else
                ModeratorRequested = Date.Now.Date
            End If
            RaisePropertyChanged("ModeratorRequested_IsChecked")
            RaisePropertyChanged("ModeratorRequested_Visible")
            PropertyModified("ModeratorRequested_IsChecked", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' A read-only view hides this field while no request date is stored; the setter re-announces
    ''' this property whenever the date changes.
    ''' </summary>
    Public ReadOnly Property ModeratorRequested_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ModeratorRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        If Me.ModeratorRequested Is Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ModeratorRequested_ToolTip() As String
        Get
            Dim tooltip As String = Me.UserDefinedToolTip("ModeratorRequested")
            If tooltip = "" Then tooltip = XperiosLanguage.GetLanguageString("ModeratorRequested_ToolTip", "Enter Moderator Requested")
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Unlike PartnerResponse this is a non-nullable Byte. Return Nothing in the getter therefore
    ''' yields 0, so a view model with neither a model nor a lookup row reads 0 here. In design mode
    ''' it reads 1.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "ModeratorResponse")>
    Public Property ModeratorResponse() As Byte
        Get
            If IsDesignMode = True Then
                Return CByte(1)
            End If

            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ModeratorResponse
            ElseIf Me.LKVisionAssignmentViewModel IsNot Nothing Then
                Return Me.LKVisionAssignmentViewModel.GetValue(Of Byte)("ModeratorResponse")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Byte)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Byte = Me.ItemModel.ModeratorResponse
                ' Only the value is re-announced, because ModeratorResponse_Visible does not
                ' depend on it.
                If ChangePropertyValue(Me.ItemModel.ModeratorResponse, value, "ModeratorResponse") = True Then
                    RaisePropertyChanged("ModeratorResponse")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ModeratorResponse", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ModeratorResponse_Label() As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ModeratorResponse", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ModeratorResponse", "Moderator Response")
            End If
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' When user code specifies nothing, both branches return True, so this field is shown in every
    ''' view mode. A Byte always holds a value to display.
    ''' </summary>
    Public ReadOnly Property ModeratorResponse_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ModeratorResponse")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ModeratorResponse_ToolTip() As String
        Get
            Dim tooltip As String = Me.UserDefinedToolTip("ModeratorResponse")
            If tooltip = "" Then tooltip = XperiosLanguage.GetLanguageString("ModeratorResponse_ToolTip", "Enter Moderator Response")
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Same rule as ModeratorRequested_Formatted. The ModeratorResponseDate setter re-announces
    ''' this property so bound text follows the date.
    ''' </summary>
    Public ReadOnly Property ModeratorResponseDate_Formatted As String
        Get
            Dim formatted As String = ""

            If Not UserGetFormattedValue("ModeratorResponseDate", formatted) Then
                If ModeratorResponseDate.HasValue Then
                    formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ModeratorResponseDate)
                End If
            End If

            Return formatted
        End Get
    End Property
    ''' <summary>
    ''' Same read order and setter sequence as ModeratorRequested. A change re-announces the
    ''' formatted text and the visibility, both computed from this date.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "ModeratorResponseDate")>
    Public Property ModeratorResponseDate() As Date?
        Get
            If IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If

            If Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.ModeratorResponseDate.HasValue = True Then
                    Return Me.ItemModel.ModeratorResponseDate
                Else
                    Return Nothing
                End If
            ElseIf Me.LKVisionAssignmentViewModel IsNot Nothing Then
                Return Me.LKVisionAssignmentViewModel.GetValue(Of Date?)("ModeratorResponseDate")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Date?)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Date? = Me.ItemModel.ModeratorResponseDate
                If ChangePropertyValue(Me.ItemModel.ModeratorResponseDate, value, "ModeratorResponseDate") = True Then
                    RaisePropertyChanged("ModeratorResponseDate")
                    RaisePropertyChanged("ModeratorResponseDate_Formatted")
                    RaisePropertyChanged("ModeratorResponseDate_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ModeratorResponseDate", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ModeratorResponseDate_Label() As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ModeratorResponseDate", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ModeratorResponseDate", "Moderator Response Date")
            End If
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' Checking stamps today's date with no time part, replacing any stored response date.
    ''' Unchecking clears it, and ModeratorResponseDate_Visible then hides the field in read-only
    ''' mode.
    ''' </summary>
    Public Property ModeratorResponseDate_IsChecked() As Boolean
        Get
            Return ModeratorResponseDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = ModeratorResponseDate.HasValue
            If value = False Then
                ModeratorResponseDate = Nothing
            Else
                ModeratorResponseDate = Date.Now.Date
            End If
            RaisePropertyChanged("ModeratorResponseDate_IsChecked")
            RaisePropertyChanged("ModeratorResponseDate_Visible")
            PropertyModified("ModeratorResponseDate_IsChecked", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property ModeratorResponseDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ModeratorResponseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        If Me.ModeratorResponseDate Is Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ModeratorResponseDate_ToolTip() As String
        Get
            Dim tooltip As String = Me.UserDefinedToolTip("ModeratorResponseDate")
            If tooltip = "" Then tooltip = XperiosLanguage.GetLanguageString("ModeratorResponseDate_ToolTip", "Enter Moderator Response Date")
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute limits the note to 255 characters. The getter returns the model's
    ''' string as stored, which may be Nothing.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "ModeratorResponseNote", MaxLength:=255)>
    Public Property ModeratorResponseNote() As String
        Get
            If IsDesignMode = True Then
                Return "(ModeratorResponseNote Value)"
            End If

            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ModeratorResponseNote
            ElseIf Me.LKVisionAssignmentViewModel IsNot Nothing Then
                Return Me.LKVisionAssignmentViewModel.GetValue(Of String)("ModeratorResponseNote")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing assignment is ignored entirely: nothing is stored, no notice fires and no
            ' modified flag is set. Assigning "" is the way to empty the note through this setter.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim oldValue As String = Me.ItemModel.ModeratorResponseNote
                    If ChangePropertyValue(Me.ItemModel.ModeratorResponseNote, value, "ModeratorResponseNote") = True Then
                        RaisePropertyChanged("ModeratorResponseNote")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Attached = True Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("ModeratorResponseNote", oldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ModeratorResponseNote_Label() As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ModeratorResponseNote", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ModeratorResponseNote", "Moderator Response Note")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property ModeratorResponseNote_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ModeratorResponseNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        ' In VB a Nothing string equals "", so a note that is either Nothing or
                        ' empty is hidden in read-only mode.
                        If Me.ModeratorResponseNote = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ModeratorResponseNote_ToolTip() As String
        Get
            Dim tooltip As String = Me.UserDefinedToolTip("ModeratorResponseNote")
            If tooltip = "" Then tooltip = XperiosLanguage.GetLanguageString("ModeratorResponseNote_ToolTip", "Enter Moderator Response Note")
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Mirrors Moderator. A change re-announces the value, Partner_Visible (which hides an empty
    ''' partner in read-only mode) and the related lookup property.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "Partner")>
    Public Property Partner() As Guid?
        Get
            If IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.Partner.HasValue = True Then
                    Return Me.ItemModel.Partner
                Else
                    Return Nothing
                End If
            ElseIf Me.LKVisionAssignmentViewModel IsNot Nothing Then
                Return Me.LKVisionAssignmentViewModel.GetValue(Of Guid?)("Partner")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = Me.ItemModel.Partner
                If ChangePropertyValue(Me.ItemModel.Partner, value, "Partner") = True Then
                    RaisePropertyChanged("Partner")
                    RaisePropertyChanged("Partner_Visible")
                    RaisePropertyChanged("Partner_PartnerLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Partner", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Partner_Label() As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("Partner", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("Partner", "Partner")
            End If
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' Mirrors Moderator_IsChecked. Checking picks the first available teacher through
    ''' Partner_TeacherLK, and with no teachers a message is shown and nothing is assigned. The
    ''' IsChecked notice still fires, so the check box shows the unchanged state.
    ''' </summary>
    Public Property Partner_IsChecked() As Boolean
        Get
            Return Partner.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Partner.HasValue

            If value = False Then
                Partner = Nothing
            Else
                If AvailableTeacherLK.Count = 0 Then
                    DisplayMessage("Select " & Partner_Label, "No 'Teachers' found. Please close this form and define at least one 'Teacher' in order to select this option")
                Else
                    Partner_TeacherLK = AvailableTeacherLK(0)
                    RaisePropertyChanged("Partner_TeacherLK")
                End If
            End If
            RaisePropertyChanged("Partner_IsChecked")
            RaisePropertyChanged("Partner_Visible")
            PropertyModified("Partner_IsChecked", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Same rule as Moderator_Visible: user-code Hide or Show wins; otherwise only a read-only view
    ''' with no partner hides the field.
    ''' </summary>
    Public ReadOnly Property Partner_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        If Me.Partner Is Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the language string "Partner_ToolTip" when user code returns an empty or
    ''' Nothing tooltip.
    ''' </summary>
    Public ReadOnly Property Partner_ToolTip() As String
        Get
            Dim tooltip As String = Me.UserDefinedToolTip("Partner")
            If tooltip = "" Then tooltip = XperiosLanguage.GetLanguageString("Partner_ToolTip", "Enter Partner")
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Same hook-then-culture-format rule as the other date fields. A missing PartnerRequested
    ''' gives "".
    ''' </summary>
    Public ReadOnly Property PartnerRequested_Formatted As String
        Get
            Dim formatted As String = ""

            If Not UserGetFormattedValue("PartnerRequested", formatted) Then
                If PartnerRequested.HasValue Then
                    formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PartnerRequested)
                End If
            End If

            Return formatted
        End Get
    End Property
    ''' <summary>
    ''' Same read order as the other nullable columns. A change re-announces the formatted text and
    ''' the visibility, both derived from this date.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "PartnerRequested")>
    Public Property PartnerRequested() As Date?
        Get
            If IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If

            If Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.PartnerRequested.HasValue = True Then
                    Return Me.ItemModel.PartnerRequested
                Else
                    Return Nothing
                End If
            ElseIf Me.LKVisionAssignmentViewModel IsNot Nothing Then
                Return Me.LKVisionAssignmentViewModel.GetValue(Of Date?)("PartnerRequested")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Date?)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Date? = Me.ItemModel.PartnerRequested
                If ChangePropertyValue(Me.ItemModel.PartnerRequested, value, "PartnerRequested") = True Then
                    RaisePropertyChanged("PartnerRequested")
                    RaisePropertyChanged("PartnerRequested_Formatted")
                    RaisePropertyChanged("PartnerRequested_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("PartnerRequested", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PartnerRequested_Label() As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PartnerRequested", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("PartnerRequested", "Partner Requested")
            End If
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' Checking always stores today's date without time, even over an existing request date.
    ''' Unchecking clears it to Nothing.
    ''' </summary>
    Public Property PartnerRequested_IsChecked() As Boolean
        Get
            Return PartnerRequested.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = PartnerRequested.HasValue
            If value = False Then
                PartnerRequested = Nothing
            Else
                PartnerRequested = Date.Now.Date
            End If
            RaisePropertyChanged("PartnerRequested_IsChecked")
            RaisePropertyChanged("PartnerRequested_Visible")
            PropertyModified("PartnerRequested_IsChecked", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' In read-only mode an empty request date hides the field unless user code forces Show.
    ''' </summary>
    Public ReadOnly Property PartnerRequested_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PartnerRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        If Me.PartnerRequested Is Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property PartnerRequested_ToolTip() As String
        Get
            Dim tooltip As String = Me.UserDefinedToolTip("PartnerRequested")
            If tooltip = "" Then tooltip = XperiosLanguage.GetLanguageString("PartnerRequested_ToolTip", "Enter Partner Requested")
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Nullable Byte, so an unset partner response reads as Nothing rather than 0. In design mode
    ''' it reads 1.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "PartnerResponse")>
    Public Property PartnerResponse() As Byte?
        Get
            If IsDesignMode = True Then
                Return CByte(1)
            End If

            If Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.PartnerResponse.HasValue = True Then
                    Return Me.ItemModel.PartnerResponse
                Else
                    Return Nothing
                End If
            ElseIf Me.LKVisionAssignmentViewModel IsNot Nothing Then
                Return Me.LKVisionAssignmentViewModel.GetValue(Of Byte?)("PartnerResponse")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Byte?)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Byte? = Me.ItemModel.PartnerResponse
                ' PartnerResponse_Visible is re-announced with the value, although its current
                ' rule does not look at the value.
                If ChangePropertyValue(Me.ItemModel.PartnerResponse, value, "PartnerResponse") = True Then
                    RaisePropertyChanged("PartnerResponse")
                    RaisePropertyChanged("PartnerResponse_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("PartnerResponse", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PartnerResponse_Label() As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PartnerResponse", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("PartnerResponse", "Partner Response")
            End If
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' Unchecking clears to Nothing. Checking fills in a value only when none exists, using New
    ''' Byte(), which is 0. For example, a stored 3 stays 3 when checked again, while an empty
    ''' response becomes 0.
    ''' </summary>
    Public Property PartnerResponse_IsChecked() As Boolean
        Get
            Return PartnerResponse.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = PartnerResponse.HasValue
            If value = False Then
                PartnerResponse = Nothing
            ElseIf Not PartnerResponse.HasValue Then
                PartnerResponse = New Byte()
            End If
            RaisePropertyChanged("PartnerResponse_IsChecked")
            RaisePropertyChanged("PartnerResponse_Visible")
            PropertyModified("PartnerResponse_IsChecked", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' When user code specifies nothing, the field is shown in every view mode even while
    ''' PartnerResponse is Nothing, unlike the date and teacher fields, which hide empty values in
    ''' read-only mode.
    ''' </summary>
    Public ReadOnly Property PartnerResponse_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PartnerResponse")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the language string "PartnerResponse_ToolTip" when user code returns an empty
    ''' or Nothing tooltip.
    ''' </summary>
    Public ReadOnly Property PartnerResponse_ToolTip() As String
        Get
            Dim tooltip As String = Me.UserDefinedToolTip("PartnerResponse")
            If tooltip = "" Then tooltip = XperiosLanguage.GetLanguageString("PartnerResponse_ToolTip", "Enter Partner Response")
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the other formatted dates: a user-code value wins, otherwise a set
    ''' PartnerResponseDate is formatted in the current UI culture, and an empty one gives "".
    ''' </summary>
    Public ReadOnly Property PartnerResponseDate_Formatted As String
        Get
            Dim formatted As String = ""

            If Not UserGetFormattedValue("PartnerResponseDate", formatted) Then
                If PartnerResponseDate.HasValue Then
                    formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PartnerResponseDate)
                End If
            End If

            Return formatted
        End Get
    End Property

End Class
