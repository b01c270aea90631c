' Presents one row of a teacher's vision-assignment selection as a bindable list item. Each model
' column is exposed as a value property with _Label, _Visible and _ToolTip companions, and
' optional dates also get _Formatted and _IsChecked. Reads go to ItemModel, except in design mode,
' where fixed sample values are returned. Every write follows one sequence: capture the old value,
' call ChangePropertyValue and raise PropertyChanged if it returns True, mark the model, the item
' and (when attached) the parent collection as modified, then report to PropertyModified.
' Construction links the item to its collection before initialisation runs.
#Region "Imports"

Imports System.ComponentModel

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Imports Tortenix.Models

#End Region

#Region "VisionAssignment_Select_VisionAssignmentByTeacherViewModel"

''' <summary>
''' List item view model that adds no state of its own beyond ParentCollection. Every column
''' property reads and writes through ItemModel and asks the hooks UserGetLabelDsc,
''' UserCodeCheckVisibility, UserDefinedToolTip and UserGetFormattedValue for user overrides.
''' Setters dereference ItemModel without a check. ItemModel must therefore be assigned before any
''' column is written, and ParentCollection must be set whenever Attached is True.
''' </summary>
Public Class VisionAssignment_Select_VisionAssignmentByTeacherViewModel

    Inherits ListItemBaseViewModel

#Region "Parent Collection Property"

    ''' <summary>
    ''' Back-reference to the owning collection. The constructor stores it only outside design mode.
    ''' Setters raise its Modified flag only while Attached is True. ParentRecordCardViewModel and
    ''' ParentContainerViewModel read through it and return Nothing while it is unset.
    ''' </summary>
    Public Property ParentCollection As VisionAssignment_Select_VisionAssignmentByTeacherViewModelCollection

#End Region

#Region "Model Property"

    ''' <summary>
    ''' Typed view over ItemModelBase with no storage of its own, so assigning either name changes
    ''' what every column property in this class reads and writes.
    ''' </summary>
    Public Property ItemModel As VisionAssignment_Select_VisionAssignmentByTeacherModel
        Get
            Return ItemModelBase
        End Get
        Set(value As VisionAssignment_Select_VisionAssignmentByTeacherModel)
            ItemModelBase = value
        End Set
    End Property

#End Region

#Region "Selectable List Property"

#End Region

#Region "Properties"

#Region "Core"

    ''' <summary>
    ''' Key column of the row; the VSEditor attribute records the tblVisionAssignment table and the
    ''' VisionAssignment column. The getter has three outcomes: a Guid parsed from a fixed literal
    ''' in design mode, the model's value when a model exists, and otherwise Nothing. For the
    ''' non-nullable Guid type, Nothing becomes the type's default value rather than a null.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "VisionAssignment")>
    Public Property VisionAssignment As System.Guid
        Get
            ' Design mode is tested before the model, so in design mode the model is never read,
            ' even when one is assigned, as the shared design-mode instance does.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.[VisionAssignment]
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            ' cur is captured before ChangePropertyValue runs, so PropertyModified receives the
            ' value the column held before this assignment rather than anything
            ' ChangePropertyValue may have updated. This line throws if ItemModel is Nothing,
            ' which makes an assigned model a precondition for writing.
            Dim cur = ItemModel.[VisionAssignment]
            ' PropertyChanged for the column is raised only when ChangePropertyValue returns True.
            ' The steps below run on every assignment, so writing the current value again still
            ' marks the model, this item and an attached collection as modified.
            If ChangePropertyValue(Of Guid)(ItemModel.[VisionAssignment], Value, "VisionAssignment") Then RaisePropertyChanged("VisionAssignment")
            ItemModel.MarkAsModified()
            ' The collection is flagged only while Attached is True. A detached item records its
            ' own Modified state but leaves the collection's flag untouched.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' Last step of every write: the column name, the value captured before the change and
            ' True are passed on after the model has already been updated and all modified flags
            ' are set.
            PropertyModified(Of Guid)("VisionAssignment", cur, True)
        End Set
    End Property
    ''' <summary>
    ''' UserGetLabelDsc fills label when user code supplies one and returns True. Only when it
    ''' returns False does Language.GetLanguageString run, keyed by the column name with an English
    ''' default. For example, with no override, the key VisionAssignment resolves to whatever the
    ''' language table holds, or Vision Assignment.
    ''' </summary>
    Public ReadOnly Property VisionAssignment_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("VisionAssignment", label) Then label = Language.GetLanguageString("VisionAssignment", "Vision Assignment")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Maps UserCodeCheckVisibility to a Boolean. Hidden gives False and Visible gives True.
    ''' UserCodeDefined gives True in Normal view mode and in every other view mode alike for this
    ''' column. Any result outside these three cases falls through to False.
    ''' </summary>
    Public ReadOnly Property VisionAssignment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionAssignment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeDefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' UserDefinedToolTip is consulted first. In Visual Basic a Nothing string compares equal to an
    ''' empty one, so both an empty and a Nothing result fall back to the fixed, unlocalised English
    ''' prompt Enter VisionAssignment.
    ''' </summary>
    Public ReadOnly Property VisionAssignment_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("VisionAssignment")
            If result = "" Then result = "Enter VisionAssignment"
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Period reference of the assignment, read and written through the same three-outcome getter
    ''' and modification sequence as VisionAssignment, against the VisionPeriod column of
    ''' tblVisionAssignment.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "VisionPeriod")>
    Public Property VisionPeriod As System.Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.[VisionPeriod]
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            ' Same precondition as the other setters: ItemModel must be assigned, or reading the
            ' old value throws before anything is changed.
            Dim cur = ItemModel.[VisionPeriod]
            If ChangePropertyValue(Of Guid)(ItemModel.[VisionPeriod], Value, "VisionPeriod") Then RaisePropertyChanged("VisionPeriod")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid)("VisionPeriod", cur, True)
        End Set
    End Property
    Public ReadOnly Property VisionPeriod_Label As String
        Get
            Dim label As String = ""
            ' The fallback text Vision Period is also the fallback for VisionPeriodDsc_Label, so
            ' with no overrides both columns show the same caption.
            If Not UserGetLabelDsc("VisionPeriod", label) Then label = Language.GetLanguageString("VisionPeriod", "Vision Period")
            Return label
        End Get
    End Property
    Public ReadOnly Property VisionPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeDefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property VisionPeriod_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("VisionPeriod")
            If result = "" Then result = "Enter VisionPeriod"
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Workflow reference of the assignment. Its VSEditor names the VisionWorkflow column of
    ''' tblVisionAssignment, while the matching description below names a different table.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "VisionWorkflow")>
    Public Property VisionWorkflow As System.Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.[VisionWorkflow]
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            Dim cur = ItemModel.[VisionWorkflow]
            ' The Guid type argument matches the non-nullable model column, so this setter can
            ' never store a null; assigning Nothing writes the Guid default instead.
            If ChangePropertyValue(Of Guid)(ItemModel.[VisionWorkflow], Value, "VisionWorkflow") Then RaisePropertyChanged("VisionWorkflow")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid)("VisionWorkflow", cur, True)
        End Set
    End Property
    Public ReadOnly Property VisionWorkflow_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("VisionWorkflow", label) Then label = Language.GetLanguageString("VisionWorkflow", "Vision Workflow")
            Return label
        End Get
    End Property
    Public ReadOnly Property VisionWorkflow_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflow")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeDefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property VisionWorkflow_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("VisionWorkflow")
            If result = "" Then result = "Enter VisionWorkflow"
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Description text whose VSEditor attribute gives no table name, only the column and a
    ''' MaxLength of 358. In design mode the getter returns a literal carrying the column name, so
    ''' the designer shows readable text in place of data.
    ''' </summary>
    <VSEditor("", "VisionPeriodDsc", MaxLength:=358)>
    Public Property VisionPeriodDsc As System.String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(VisionPeriodDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.[VisionPeriodDsc]
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            ' Assigning Nothing is ignored outright because the check wraps the whole body: there
            ' is no model change, no notification and no modified flag. To clear the text, assign
            ' an empty string, which passes the check.
            If Value IsNot Nothing Then
                Dim cur = ItemModel.[VisionPeriodDsc]
                If ChangePropertyValue(Of String)(ItemModel.[VisionPeriodDsc], Value, "VisionPeriodDsc") Then RaisePropertyChanged("VisionPeriodDsc")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("VisionPeriodDsc", cur, True)
            End If
        End Set
    End Property
    Public ReadOnly Property VisionPeriodDsc_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("VisionPeriodDsc", label) Then label = Language.GetLanguageString("VisionPeriodDsc", "Vision Period")
            Return label
        End Get
    End Property
    Public ReadOnly Property VisionPeriodDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionPeriodDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeDefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Under UserCodeDefined in Normal view mode the field hides when the
                        ' description is empty. Because Nothing compares equal to an empty string,
                        ' a row with no description also returns False. Any other view mode shows
                        ' the field regardless.
                        If VisionPeriodDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property VisionPeriodDsc_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("VisionPeriodDsc")
            If result = "" Then result = "Enter VisionPeriodDsc"
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Unlike VisionPeriodDsc, this description's VSEditor names the tblVisionWorkflow table, with
    ''' MaxLength 100. The value is still read from and written to the same row model as the
    ''' assignment columns.
    ''' </summary>
    <VSEditor("tblVisionWorkflow", "VisionWorkflowDsc", MaxLength:=100)>
    Public Property VisionWorkflowDsc As System.String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(VisionWorkflowDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.[VisionWorkflowDsc]
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            ' As with VisionPeriodDsc, a Nothing assignment leaves the model, the notifications
            ' and every modified flag untouched.
            If Value IsNot Nothing Then
                Dim cur = ItemModel.[VisionWorkflowDsc]
                If ChangePropertyValue(Of String)(ItemModel.[VisionWorkflowDsc], Value, "VisionWorkflowDsc") Then RaisePropertyChanged("VisionWorkflowDsc")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("VisionWorkflowDsc", cur, True)
            End If
        End Set
    End Property
    Public ReadOnly Property VisionWorkflowDsc_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("VisionWorkflowDsc", label) Then label = Language.GetLanguageString("VisionWorkflowDsc", "Vision Workflow")
            Return label
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeDefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If VisionWorkflowDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowDsc_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("VisionWorkflowDsc")
            If result = "" Then result = "Enter VisionWorkflowDsc"
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Teacher reference of the row. It is a non-nullable Guid like the other key columns, so a
    ''' missing model reads as the Guid default rather than a null.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "TeacherID")>
    Public Property TeacherID As System.Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.[TeacherID]
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            Dim cur = ItemModel.[TeacherID]
            If ChangePropertyValue(Of Guid)(ItemModel.[TeacherID], Value, "TeacherID") Then RaisePropertyChanged("TeacherID")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid)("TeacherID", cur, True)
        End Set
    End Property
    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim label As String = ""
            ' The fallback caption Teacher ID is used only when user code supplies no label and
            ' the language lookup has no entry for the TeacherID key.
            If Not UserGetLabelDsc("TeacherID", label) Then label = Language.GetLanguageString("TeacherID", "Teacher ID")
            Return label
        End Get
    End Property
    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeDefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property TeacherID_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("TeacherID")
            If result = "" Then result = "Enter TeacherID"
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Optional reference stored as Nullable(Of Guid). Design mode yields a Guid from a fixed
    ''' literal. A model whose value HasValue returns that value. Both a model without a value and a
    ''' missing model return Nothing, which here is a real null because the type is nullable.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "Partner")>
    Public Property Partner As Global.System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' The HasValue test means a null in the model is returned as a fresh Nothing,
                    ' not as the model's own nullable instance.
                    If ItemModel.[Partner].HasValue Then
                        Return ItemModel.[Partner]
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            Dim cur = ItemModel.[Partner]
            ' Both ChangePropertyValue and PropertyModified below use the nullable type argument,
            ' so null can be written and reported as an old value.
            If ChangePropertyValue(Of Global.System.Nullable(Of System.Guid))(ItemModel.[Partner], Value, "Partner") Then RaisePropertyChanged("Partner")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Global.System.Nullable(Of System.Guid))("Partner", cur, True)
        End Set
    End Property
    Public ReadOnly Property Partner_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Partner", label) Then label = Language.GetLanguageString("Partner", "Partner")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Checkbox view of whether Partner holds a value. The getter reads through the Partner
    ''' property, so in design mode it reports True, because the design-mode getter always returns a
    ''' Guid.
    ''' </summary>
    Public Property Partner_IsChecked() As Boolean
        Get
            Return Partner.HasValue
        End Get
        Set
            ' cur records the checked state before the change. Partner is assigned through its own
            ' property, so the full Partner setter sequence (model update, modified flags,
            ' PropertyModified for Partner) completes before the checkbox-level notifications
            ' below.
            Dim cur = Partner.HasValue
            If Value = False Then
                Partner = Nothing
            Else
                Partner = Nothing
            End If
            ' Partner_Visible is re-announced because, under UserCodeDefined in Normal mode, its
            ' result depends on Partner.HasValue, which the assignment above can change.
            RaisePropertyChanged("Partner_IsChecked")
            RaisePropertyChanged("Partner_Visible")
            ' Reported under the name Partner_IsChecked with the Boolean state from before the
            ' change, separately from the PropertyModified call the Partner setter already made.
            PropertyModified(Of Boolean)("Partner_IsChecked", cur, True)
        End Set
    End Property
    Public ReadOnly Property Partner_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeDefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Under UserCodeDefined in Normal mode a null Partner hides the field;
                        ' outside Normal mode it stays visible whether or not a value is set.
                        If Partner.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Partner_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("Partner")
            If result = "" Then result = "Enter Partner"
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Display string for PartnerRequested. A user override from UserGetFormattedValue takes
    ''' precedence. Otherwise a date is rendered with the pattern dd-MMM-yy in the current thread's
    ''' UI culture: two-digit day, the culture's abbreviated month name, two-digit year. A null date
    ''' leaves the empty string.
    ''' </summary>
    Public ReadOnly Property PartnerRequested_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("PartnerRequested", result) = False Then
                If PartnerRequested.HasValue Then result = PartnerRequested.Value.ToString("dd-MMM-yy", System.Threading.Thread.CurrentThread.CurrentUICulture)
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Optional date column. In design mode the string literal is converted to a Date by Visual
    ''' Basic's implicit conversion, giving the designer a sample. Outside design mode a null in the
    ''' model stays null.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "PartnerRequested")>
    Public Property PartnerRequested As Global.System.Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode Then
                Return "01-Jan-2000"
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.[PartnerRequested].HasValue Then
                        Return ItemModel.[PartnerRequested]
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            Dim cur = ItemModel.[PartnerRequested]
            ' On a change, both the raw date and PartnerRequested_Formatted are announced, because
            ' the formatted string is computed from this value and a bound display would otherwise
            ' keep showing the old text.
            If ChangePropertyValue(Of Global.System.Nullable(Of Date))(ItemModel.[PartnerRequested], Value, "PartnerRequested") Then
                RaisePropertyChanged("PartnerRequested")
                RaisePropertyChanged("PartnerRequested_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Global.System.Nullable(Of Date))("PartnerRequested", cur, True)
        End Set
    End Property
    Public ReadOnly Property PartnerRequested_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PartnerRequested", label) Then label = Language.GetLanguageString("PartnerRequested", "Partner Requested")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Checkbox view of whether PartnerRequested is set. Checking stamps today's date with the time
    ''' cut to midnight through Now.Date; for example, checking at mid-afternoon stores that day at
    ''' 00:00. Unchecking clears the date. Both paths go through the PartnerRequested setter, which
    ''' also announces the formatted text.
    ''' </summary>
    Public Property PartnerRequested_IsChecked() As Boolean
        Get
            Return PartnerRequested.HasValue
        End Get
        Set
            Dim cur = PartnerRequested.HasValue
            If Value = False Then
                PartnerRequested = Nothing
            Else
                PartnerRequested = Now.Date
            End If
            ' Visibility is re-announced because a null date hides the field under UserCodeDefined
            ' in Normal mode, so toggling the checkbox can show or hide it.
            RaisePropertyChanged("PartnerRequested_IsChecked")
            RaisePropertyChanged("PartnerRequested_Visible")
            PropertyModified(Of Boolean)("PartnerRequested_IsChecked", cur, True)
        End Set
    End Property
    Public ReadOnly Property PartnerRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PartnerRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeDefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Under UserCodeDefined in Normal mode the field hides while no request
                        ' date is set; other view modes always show it.
                        If PartnerRequested.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property PartnerRequested_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("PartnerRequested")
            If result = "" Then result = "Enter PartnerRequested"
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Same rendering rule as PartnerRequested_Formatted: a user override first, otherwise
    ''' dd-MMM-yy in the UI culture, and an empty string for a null date.
    ''' </summary>
    Public ReadOnly Property PartnerResponseDate_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("PartnerResponseDate", result) = False Then
                If PartnerResponseDate.HasValue Then result = PartnerResponseDate.Value.ToString("dd-MMM-yy", System.Threading.Thread.CurrentThread.CurrentUICulture)
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Optional date of the partner's response. Its setter announces both the date and
    ''' PartnerResponseDate_Formatted, keeping the two in step.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "PartnerResponseDate")>
    Public Property PartnerResponseDate As Global.System.Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode Then
                Return "01-Jan-2000"
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.[PartnerResponseDate].HasValue Then
                        Return ItemModel.[PartnerResponseDate]
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            Dim cur = ItemModel.[PartnerResponseDate]
            If ChangePropertyValue(Of Global.System.Nullable(Of Date))(ItemModel.[PartnerResponseDate], Value, "PartnerResponseDate") Then
                RaisePropertyChanged("PartnerResponseDate")
                RaisePropertyChanged("PartnerResponseDate_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Global.System.Nullable(Of Date))("PartnerResponseDate", cur, True)
        End Set
    End Property
    Public ReadOnly Property PartnerResponseDate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PartnerResponseDate", label) Then label = Language.GetLanguageString("PartnerResponseDate", "Partner Response Date")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Checking sets the response date to today at midnight and unchecking clears it. Because both
    ''' go through the PartnerResponseDate setter, the model, the modified flags and the formatted
    ''' text are all updated.
    ''' </summary>
    Public Property PartnerResponseDate_IsChecked() As Boolean
        Get
            Return PartnerResponseDate.HasValue
        End Get
        Set
            Dim cur = PartnerResponseDate.HasValue
            If Value = False Then
                PartnerResponseDate = Nothing
            Else
                PartnerResponseDate = Now.Date
            End If
            RaisePropertyChanged("PartnerResponseDate_IsChecked")
            RaisePropertyChanged("PartnerResponseDate_Visible")
            PropertyModified(Of Boolean)("PartnerResponseDate_IsChecked", cur, True)
        End Set
    End Property
    Public ReadOnly Property PartnerResponseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PartnerResponseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeDefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If PartnerResponseDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property PartnerResponseDate_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("PartnerResponseDate")
            If result = "" Then result = "Enter PartnerResponseDate"
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Optional byte-sized response code. The design-mode sample 1 is widened implicitly to
    ''' Nullable(Of Byte). Outside design mode a null in the model is returned as null.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "PartnerResponse")>
    Public Property PartnerResponse As Global.System.Nullable(Of Byte)
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.[PartnerResponse].HasValue Then
                        Return ItemModel.[PartnerResponse]
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            Dim cur = ItemModel.[PartnerResponse]
            If ChangePropertyValue(Of Global.System.Nullable(Of Byte))(ItemModel.[PartnerResponse], Value, "PartnerResponse") Then RaisePropertyChanged("PartnerResponse")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Global.System.Nullable(Of Byte))("PartnerResponse", cur, True)
        End Set
    End Property
    Public ReadOnly Property PartnerResponse_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PartnerResponse", label) Then label = Language.GetLanguageString("PartnerResponse", "Partner Response")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Unchecking clears PartnerResponse through its setter, so the model and modified flags are
    ''' updated as for any other write. The checkbox and visibility notifications follow.
    ''' </summary>
    Public Property PartnerResponse_IsChecked() As Boolean
        Get
            Return PartnerResponse.HasValue
        End Get
        Set
            Dim cur = PartnerResponse.HasValue
            If Value = False Then
                PartnerResponse = Nothing
            Else

            End If
            RaisePropertyChanged("PartnerResponse_IsChecked")
            RaisePropertyChanged("PartnerResponse_Visible")
            PropertyModified(Of Boolean)("PartnerResponse_IsChecked", cur, True)
        End Set
    End Property
    ''' <summary>
    ''' Unlike the other nullable columns, a null response does not hide this field: UserCodeDefined
    ''' yields True whatever the view mode and value.
    ''' </summary>
    Public ReadOnly Property PartnerResponse_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PartnerResponse")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeDefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property PartnerResponse_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("PartnerResponse")
            If result = "" Then result = "Enter PartnerResponse"
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Free-text note of up to 255 characters by its VSEditor MaxLength. A Nothing assignment is
    ''' ignored by the setter, and an empty or Nothing note hides the field under UserCodeDefined in
    ''' Normal mode.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "PartnerResponseNote", MaxLength:=255)>
    Public Property PartnerResponseNote As System.String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PartnerResponseNote Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.[PartnerResponseNote]
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            If Value IsNot Nothing Then
                Dim cur = ItemModel.[PartnerResponseNote]
                If ChangePropertyValue(Of String)(ItemModel.[PartnerResponseNote], Value, "PartnerResponseNote") Then RaisePropertyChanged("PartnerResponseNote")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("PartnerResponseNote", cur, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PartnerResponseNote_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PartnerResponseNote", label) Then label = Language.GetLanguageString("PartnerResponseNote", "Partner Response Note")
            Return label
        End Get
    End Property
    Public ReadOnly Property PartnerResponseNote_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PartnerResponseNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeDefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If PartnerResponseNote = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property PartnerResponseNote_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("PartnerResponseNote")
            If result = "" Then result = "Enter PartnerResponseNote"
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Optional moderator reference, handled like Partner: a real null when unset, and a Guid from
    ''' a fixed literal in design mode.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "Moderator")>
    Public Property Moderator As Global.System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.[Moderator].HasValue Then
                        Return ItemModel.[Moderator]
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            Dim cur = ItemModel.[Moderator]
            If ChangePropertyValue(Of Global.System.Nullable(Of System.Guid))(ItemModel.[Moderator], Value, "Moderator") Then RaisePropertyChanged("Moderator")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Global.System.Nullable(Of System.Guid))("Moderator", cur, True)
        End Set
    End Property
    Public ReadOnly Property Moderator_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Moderator", label) Then label = Language.GetLanguageString("Moderator", "Moderator")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Checkbox view of whether Moderator holds a value. It reads through the Moderator property,
    ''' so in design mode it reports True.
    ''' </summary>
    Public Property Moderator_IsChecked() As Boolean
        Get
            Return Moderator.HasValue
        End Get
        Set
            Dim cur = Moderator.HasValue
            If Value = False Then
                Moderator = Nothing
            Else
                Moderator = Nothing
            End If
            ' Announced for the same reason as for Partner: Moderator_Visible depends on
            ' Moderator.HasValue under UserCodeDefined in Normal mode.
            RaisePropertyChanged("Moderator_IsChecked")
            RaisePropertyChanged("Moderator_Visible")
            PropertyModified(Of Boolean)("Moderator_IsChecked", cur, True)
        End Set
    End Property
    Public ReadOnly Property Moderator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeDefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Moderator.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Moderator_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("Moderator")
            If result = "" Then result = "Enter Moderator"
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Display string for ModeratorRequested, with the same override-then-dd-MMM-yy rule and an
    ''' empty result for a null date.
    ''' </summary>
    Public ReadOnly Property ModeratorRequested_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("ModeratorRequested", result) = False Then
                If ModeratorRequested.HasValue Then result = ModeratorRequested.Value.ToString("dd-MMM-yy", System.Threading.Thread.CurrentThread.CurrentUICulture)
            End If
            Return result
        End Get
    End Property
    <VSEditor("tblVisionAssignment", "ModeratorRequested")>
    Public Property ModeratorRequested As Global.System.Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode Then
                Return "01-Jan-2000"
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.[ModeratorRequested].HasValue Then
                        Return ItemModel.[ModeratorRequested]
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            Dim cur = ItemModel.[ModeratorRequested]
            If ChangePropertyValue(Of Global.System.Nullable(Of Date))(ItemModel.[ModeratorRequested], Value, "ModeratorRequested") Then
                RaisePropertyChanged("ModeratorRequested")
                RaisePropertyChanged("ModeratorRequested_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Global.System.Nullable(Of Date))("ModeratorRequested", cur, True)
        End Set
    End Property
    Public ReadOnly Property ModeratorRequested_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ModeratorRequested", label) Then label = Language.GetLanguageString("ModeratorRequested", "Moderator Requested")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Checking stamps today at midnight and unchecking clears. Assigning through the property also
    ''' raises ModeratorRequested_Formatted whenever ChangePropertyValue reports a change.
    ''' </summary>
    Public Property ModeratorRequested_IsChecked() As Boolean
        Get
            Return ModeratorRequested.HasValue
        End Get
        Set
            Dim cur = ModeratorRequested.HasValue
            If Value = False Then
                ModeratorRequested = Nothing
            Else
                ModeratorRequested = Now.Date
            End If
            RaisePropertyChanged("ModeratorRequested_IsChecked")
            RaisePropertyChanged("ModeratorRequested_Visible")
            PropertyModified(Of Boolean)("ModeratorRequested_IsChecked", cur, True)
        End Set
    End Property
    Public ReadOnly Property ModeratorRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ModeratorRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeDefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If ModeratorRequested.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ModeratorRequested_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("ModeratorRequested")
            If result = "" Then result = "Enter ModeratorRequested"
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Display string for ModeratorResponseDate, computed on each read from the current value, so
    ''' it is only as fresh as the last PropertyChanged raised for it.
    ''' </summary>
    Public ReadOnly Property ModeratorResponseDate_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("ModeratorResponseDate", result) = False Then
                If ModeratorResponseDate.HasValue Then result = ModeratorResponseDate.Value.ToString("dd-MMM-yy", System.Threading.Thread.CurrentThread.CurrentUICulture)
            End If
            Return result
        End Get
    End Property
    <VSEditor("tblVisionAssignment", "ModeratorResponseDate")>
    Public Property ModeratorResponseDate As Global.System.Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode Then
                Return "01-Jan-2000"
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.[ModeratorResponseDate].HasValue Then
                        Return ItemModel.[ModeratorResponseDate]
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            Dim cur = ItemModel.[ModeratorResponseDate]
            If ChangePropertyValue(Of Global.System.Nullable(Of Date))(ItemModel.[ModeratorResponseDate], Value, "ModeratorResponseDate") Then
                RaisePropertyChanged("ModeratorResponseDate")
                RaisePropertyChanged("ModeratorResponseDate_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Global.System.Nullable(Of Date))("ModeratorResponseDate", cur, True)
        End Set
    End Property
    Public ReadOnly Property ModeratorResponseDate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ModeratorResponseDate", label) Then label = Language.GetLanguageString("ModeratorResponseDate", "Moderator Response Date")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Mirrors PartnerResponseDate_IsChecked: checking writes today's date at midnight, unchecking
    ''' writes Nothing, both through the ModeratorResponseDate setter.
    ''' </summary>
    Public Property ModeratorResponseDate_IsChecked() As Boolean
        Get
            Return ModeratorResponseDate.HasValue
        End Get
        Set
            Dim cur = ModeratorResponseDate.HasValue
            If Value = False Then
                ModeratorResponseDate = Nothing
            Else
                ModeratorResponseDate = Now.Date
            End If
            RaisePropertyChanged("ModeratorResponseDate_IsChecked")
            RaisePropertyChanged("ModeratorResponseDate_Visible")
            PropertyModified(Of Boolean)("ModeratorResponseDate_IsChecked", cur, True)
        End Set
    End Property
    Public ReadOnly Property ModeratorResponseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ModeratorResponseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeDefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If ModeratorResponseDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ModeratorResponseDate_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("ModeratorResponseDate")
            If result = "" Then result = "Enter ModeratorResponseDate"
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Unlike PartnerResponse, this is a plain Byte, so there is no null state. A missing model
    ''' makes the getter's Nothing read as 0, and the design-mode sample is 1.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "ModeratorResponse")>
    Public Property ModeratorResponse As System.Byte
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.[ModeratorResponse]
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            Dim cur = ItemModel.[ModeratorResponse]
            If ChangePropertyValue(Of Byte)(ItemModel.[ModeratorResponse], Value, "ModeratorResponse") Then RaisePropertyChanged("ModeratorResponse")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Byte)("ModeratorResponse", cur, True)
        End Set
    End Property
    Public ReadOnly Property ModeratorResponse_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ModeratorResponse", label) Then label = Language.GetLanguageString("ModeratorResponse", "Moderator Response")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' A plain Byte always has a value, so under UserCodeDefined the field is shown whatever the
    ''' view mode.
    ''' </summary>
    Public ReadOnly Property ModeratorResponse_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ModeratorResponse")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeDefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ModeratorResponse_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("ModeratorResponse")
            If result = "" Then result = "Enter ModeratorResponse"
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Moderator's note of up to 255 characters, guarded against Nothing in the setter like the
    ''' other text columns.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "ModeratorResponseNote", MaxLength:=255)>
    Public Property ModeratorResponseNote As System.String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ModeratorResponseNote Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.[ModeratorResponseNote]
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            If Value IsNot Nothing Then
                Dim cur = ItemModel.[ModeratorResponseNote]
                If ChangePropertyValue(Of String)(ItemModel.[ModeratorResponseNote], Value, "ModeratorResponseNote") Then RaisePropertyChanged("ModeratorResponseNote")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("ModeratorResponseNote", cur, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ModeratorResponseNote_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ModeratorResponseNote", label) Then label = Language.GetLanguageString("ModeratorResponseNote", "Moderator Response Note")
            Return label
        End Get
    End Property
    Public ReadOnly Property ModeratorResponseNote_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ModeratorResponseNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeDefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If ModeratorResponseNote = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ModeratorResponseNote_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("ModeratorResponseNote")
            If result = "" Then result = "Enter ModeratorResponseNote"
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Name columns from tblContact, each limited to 30 characters by VSEditor. In design mode this
    ''' getter returns a literal naming FirstName rather than the ModeratorFirstName column.
    ''' </summary>
    <VSEditor("tblContact", "ModeratorFirstName", MaxLength:=30)>
    Public Property ModeratorFirstName As System.String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.[ModeratorFirstName]
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            If Value IsNot Nothing Then
                Dim cur = ItemModel.[ModeratorFirstName]
                If ChangePropertyValue(Of String)(ItemModel.[ModeratorFirstName], Value, "ModeratorFirstName") Then RaisePropertyChanged("ModeratorFirstName")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("ModeratorFirstName", cur, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ModeratorFirstName_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ModeratorFirstName", label) Then label = Language.GetLanguageString("ModeratorFirstName", "Moderator First Name")
            Return label
        End Get
    End Property
    Public ReadOnly Property ModeratorFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ModeratorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeDefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' An empty or Nothing first name hides the field under UserCodeDefined in
                        ' Normal mode.
                        If ModeratorFirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The tooltip is looked up under the shared key FirstName, not ModeratorFirstName. One
    ''' user-defined FirstName tooltip therefore applies to the moderator, partner and teacher first
    ''' names alike, with Enter FirstName as the common fallback.
    ''' </summary>
    Public ReadOnly Property ModeratorFirstName_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("FirstName")
            If result = "" Then result = "Enter FirstName"
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Moderator surname from tblContact, limited to 30 characters, with a design-mode literal
    ''' naming LastName.
    ''' </summary>
    <VSEditor("tblContact", "ModeratorLastName", MaxLength:=30)>
    Public Property ModeratorLastName As System.String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.[ModeratorLastName]
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            If Value IsNot Nothing Then
                Dim cur = ItemModel.[ModeratorLastName]
                If ChangePropertyValue(Of String)(ItemModel.[ModeratorLastName], Value, "ModeratorLastName") Then RaisePropertyChanged("ModeratorLastName")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("ModeratorLastName", cur, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ModeratorLastName_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ModeratorLastName", label) Then label = Language.GetLanguageString("ModeratorLastName", "Moderator Last Name")
            Return label
        End Get
    End Property
    Public ReadOnly Property ModeratorLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ModeratorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeDefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If ModeratorLastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Uses the shared LastName key, so this tooltip is the same as those of PartnerLastname and
    ''' TeacherLastname unless user code distinguishes them by some other means.
    ''' </summary>
    Public ReadOnly Property ModeratorLastName_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("LastName")
            If result = "" Then result = "Enter LastName"
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Partner first name from tblContact; Nothing assignments are ignored, and an empty value
    ''' hides the field under UserCodeDefined in Normal mode.
    ''' </summary>
    <VSEditor("tblContact", "PartnerFirstName", MaxLength:=30)>
    Public Property PartnerFirstName As System.String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.[PartnerFirstName]
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            If Value IsNot Nothing Then
                Dim cur = ItemModel.[PartnerFirstName]
                If ChangePropertyValue(Of String)(ItemModel.[PartnerFirstName], Value, "PartnerFirstName") Then RaisePropertyChanged("PartnerFirstName")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("PartnerFirstName", cur, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PartnerFirstName_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PartnerFirstName", label) Then label = Language.GetLanguageString("PartnerFirstName", "Partner First Name")
            Return label
        End Get
    End Property
    Public ReadOnly Property PartnerFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PartnerFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeDefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If PartnerFirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property PartnerFirstName_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("FirstName")
            If result = "" Then result = "Enter FirstName"
            Return result
        End Get
    End Property
    ''' <summary>
    ''' The property, the VSEditor column, the label key and the fallback caption Partner Lastname
    ''' all use the spelling PartnerLastname, while the tooltip uses the shared LastName key.
    ''' </summary>
    <VSEditor("tblContact", "PartnerLastname", MaxLength:=30)>
    Public Property PartnerLastname As System.String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.[PartnerLastname]
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            If Value IsNot Nothing Then
                Dim cur = ItemModel.[PartnerLastname]
                If ChangePropertyValue(Of String)(ItemModel.[PartnerLastname], Value, "PartnerLastname") Then RaisePropertyChanged("PartnerLastname")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("PartnerLastname", cur, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PartnerLastname_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PartnerLastname", label) Then label = Language.GetLanguageString("PartnerLastname", "Partner Lastname")
            Return label
        End Get
    End Property
    Public ReadOnly Property PartnerLastname_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PartnerLastname")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeDefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If PartnerLastname = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property PartnerLastname_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("LastName")
            If result = "" Then result = "Enter LastName"
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Teacher first name from tblContact, 30 characters by VSEditor, sharing the FirstName tooltip
    ''' key with the other first-name columns.
    ''' </summary>
    <VSEditor("tblContact", "TeacherFirstName", MaxLength:=30)>
    Public Property TeacherFirstName As System.String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.[TeacherFirstName]
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            If Value IsNot Nothing Then
                Dim cur = ItemModel.[TeacherFirstName]
                If ChangePropertyValue(Of String)(ItemModel.[TeacherFirstName], Value, "TeacherFirstName") Then RaisePropertyChanged("TeacherFirstName")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("TeacherFirstName", cur, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TeacherFirstName_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TeacherFirstName", label) Then label = Language.GetLanguageString("TeacherFirstName", "Teacher First Name")
            Return label
        End Get
    End Property
    Public ReadOnly Property TeacherFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeDefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If TeacherFirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property TeacherFirstName_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("FirstName")
            If result = "" Then result = "Enter FirstName"
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Teacher surname, spelled TeacherLastname throughout its own key and label, and sharing the
    ''' LastName tooltip key.
    ''' </summary>
    <VSEditor("tblContact", "TeacherLastname", MaxLength:=30)>
    Public Property TeacherLastname As System.String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.[TeacherLastname]
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            If Value IsNot Nothing Then
                Dim cur = ItemModel.[TeacherLastname]
                If ChangePropertyValue(Of String)(ItemModel.[TeacherLastname], Value, "TeacherLastname") Then RaisePropertyChanged("TeacherLastname")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("TeacherLastname", cur, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TeacherLastname_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TeacherLastname", label) Then label = Language.GetLanguageString("TeacherLastname", "Teacher Lastname")
            Return label
        End Get
    End Property
    Public ReadOnly Property TeacherLastname_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherLastname")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeDefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If TeacherLastname = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property TeacherLastname_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("LastName")
            If result = "" Then result = "Enter LastName"
            Return result
        End Get
    End Property

#End Region

#End Region

#Region "Overridables"

    ''' <summary>
    ''' UserGetFormWidth is called twice, once to test and once to return. Any result of zero or
    ''' below falls back to 800; for example, an override of 0 gives 800 and 650 gives 650.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth() Else Return 800
        End Get
    End Property
    ''' <summary>
    ''' Same rule with a fallback of 300: a positive UserGetFormHeight result wins, anything else
    ''' gives 300.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight() Else Return 300
        End Get
    End Property
    ''' <summary>
    ''' Returns Nothing when the item has no parent collection, which is always the case for items
    ''' built in design mode. Otherwise the collection's own value is passed through.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property
    ''' <summary>
    ''' Same as ParentRecordCardViewModel, with the same Nothing result for an item without a
    ''' collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property


#End Region


#Region "Custom"
    ''' <summary>
    ''' Outside design mode, stores the collection and the Attach choice. When Attach is True the
    ''' item is appended to the collection's vmList at once. With Attach False the item stays out of
    ''' vmList and its setters never flag the collection. In design mode ParentCollection stays
    ''' Nothing, Attached is not set here, and only initialisation runs.
    ''' </summary>
    Public Sub New(ParentCollection As VisionAssignment_Select_VisionAssignmentByTeacherViewModelCollection, Attach As Boolean)

        If Bootstrapper.isDesignMode = False Then
            'Set the CollectionParent property.
            Me.ParentCollection = ParentCollection
            ' Attached mirrors the Attach argument; every setter tests it before setting
            ' ParentCollection.Modified.
            Me.Attached = Attach
            'Define if we want to attach now or later.
            If Attach Then Me.ParentCollection.vmList.Add(Me)
        End If

        ' Runs in both modes, after the parent link is in place and before ItemModel is assigned
        ' by any caller.
        ViewModelInitialisation()
    End Sub

    Private Sub ViewModelInitialisation()
        ' Each new item starts on the first tab, index 0.
        SelectedTabIndex = 0

        ' Fixed type description for this kind of item, set on every construction.
        Me.ItemTypeDsc = "VisionAssignment_Select_VisionAssignmentByTeachers"

        ' The menu toolbar is defined only outside design mode, so the design-mode instance has
        ' none.
        If Bootstrapper.isDesignMode = False Then
            DefineMenuToolBar()
        End If
    End Sub

    ''' <summary>
    ''' Each read builds a new item with a freshly constructed collection and a new model, so two
    ''' reads never return the same instance. In design mode the constructor neither stores nor
    ''' joins that collection. The getters also return design-mode samples before consulting the
    ''' assigned model.
    ''' </summary>
    Public Shared ReadOnly Property VisionAssignment_Select_VisionAssignmentByTeacherViewModel_DesignMode() As VisionAssignment_Select_VisionAssignmentByTeacherViewModel
        Get
            Dim p = New VisionAssignment_Select_VisionAssignmentByTeacherViewModel(New VisionAssignment_Select_VisionAssignmentByTeacherViewModelCollection, True)
            Dim m = New VisionAssignment_Select_VisionAssignmentByTeacherModel
            ' The model is assigned after construction, so ViewModelInitialisation runs while
            ' ItemModel is still unset.
            p.ItemModel = m
            Return p
        End Get
    End Property
#End Region

End Class

#End Region
