' Wraps one ReportPupil_SelectByVenueModel record for data binding. Each model field is exposed as
' a property with companion _Label, _Visible and _ToolTip properties, and the two optional Guid
' fields also get an _IsChecked tick-box. Getters read straight from ItemModel, return fixed
' placeholders while Bootstrapper.IsDesignMode is set, and fall back to Nothing when no model is
' attached. Every setter that passes its guards follows one sequence: capture the old value, hand
' the change to ChangePropertyValue, raise notifications, mark the model, this item and, when
' attached, the parent collection as modified, then report the old value to PropertyModified. The
' constructor links the item to its collection, whose Modified flag and parent view models the
' item relies on later.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Provides a view model object
''' </summary>
Partial Public Class ReportPupil_SelectByVenueViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Reference to Parent Collection
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As ReportPupil_SelectByVenueViewModelCollection
        Get
            ' Returns the same reference held in the base ParentListCollection, typed as this
            ' item's collection. It stays Nothing until the constructor assigns
            ' ParentListCollection, and the constructor skips that step in design mode.
            Return MyBase.ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Provides the item model for ReportPupil_SelectByVenue
    ''' </summary>
    Public Overloads Property ItemModel As ReportPupil_SelectByVenueModel
        Get
            ' ItemModel and ItemModelBase are one storage slot. Every field property below reads
            ' and writes through this typed view, so replacing the model changes every field value
            ' at once; this accessor adds no notification of its own.
            Return MyBase.ItemModelBase
        End Get
        Set(Value As ReportPupil_SelectByVenueModel)
            ' Assigning here swaps the whole record the view model edits. Nothing is captured or
            ' reported to PropertyModified for this swap.
            MyBase.ItemModelBase = Value
        End Set
    End Property

    ''' <summary>
    ''' Provides an activity plan ID (optional)
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ActivityPlan")>
    Public Property ActivityPlan As Guid?
        Get
            ' In the designer a fixed Guid is returned so bound controls have something to show;
            ' the model is not consulted.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' An absent model and an absent ActivityPlan both give Nothing, so callers only need
            ' HasValue to know whether a plan is set.
            If ItemModel IsNot Nothing AndAlso ItemModel.ActivityPlan IsNot Nothing Then
                Return ItemModel.ActivityPlan
            Else
                Return Nothing
            End If
        End Get
        Set(Value As Guid?)
            ' Unlike the String setters, Nothing is accepted here, which is how
            ' ActivityPlan_IsChecked clears the plan. Without a model the assignment is dropped
            ' and nothing is marked modified.
            If ItemModel IsNot Nothing Then
                ' The old value is taken before ChangePropertyValue runs, so PropertyModified
                ' receives the value as it was rather than the new one.
                Dim OldValue As Guid? = ItemModel.ActivityPlan
                ' Notifications are raised only when ChangePropertyValue returns True.
                ' ActivityPlan_Visible is included because, in SimpleEntry mode, its result
                ' depends on whether a plan is present.
                If ChangePropertyValue(ItemModel.ActivityPlan, Value, "ActivityPlan") Then
                    RaisePropertyChanged("ActivityPlan")
                    RaisePropertyChanged("ActivityPlan_Visible")
                End If
                ' These flags sit outside the If, so they are set even when ChangePropertyValue
                ' returned False. Assigning the same value again still marks the model, this item
                ' and, if attached, the collection as modified.
                ItemModel.MarkAsModified()
                ' The collection is flagged only for attached items. A detached item records its
                ' change on itself and its model alone.
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                ' This call comes after all modified flags are set, so code that reacts to
                ' PropertyModified already sees the item and its collection as modified.
                PropertyModified("ActivityPlan", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Provides a label / description for ActivityPlan
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Label As String
        Get
            ' Result starts as an empty string so UserGetLabelDsc has a defined value to work
            ' with. When that call returns True, whatever it left in Result becomes the label.
            Dim Result As String = ""
            ' A False return means there is no user label. The language lookup then supplies one,
            ' with "Activity Plan" as its default text.
            If UserGetLabelDsc("ActivityPlan", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Tick-box view of ActivityPlan, where ticked means a plan Guid is present. Reading it returns
    ''' HasValue; writing it can clear the plan but never supplies one.
    ''' </summary>
    Public Property ActivityPlan_IsChecked As Boolean
        Get
            Return ActivityPlan.HasValue
        End Get
        Set(value As Boolean)
            ' The current state is captured before any assignment so PropertyModified gets the
            ' pre-change state. For example, unticking an item that has a plan passes True as the
            ' old value.
            Dim CurValue = ActivityPlan.HasValue
            Select Case value
                ' Unticking clears the plan through the ActivityPlan setter, which raises its own
                ' notifications and marks the item and collection modified.
                Case False
                    ActivityPlan = Nothing
                Case True
                    ' Ticking when a plan already exists changes nothing. When no plan exists it
                    ' assigns Nothing again; that runs through the setter and marks the item
                    ' modified while HasValue stays False.
                    If Not CurValue Then ActivityPlan = Nothing
            End Select
            ' These notifications are raised on every assignment, whether or not the value
            ' changed, so bindings re-read both the tick state and the visibility.
            RaisePropertyChanged("ActivityPlan_IsChecked")
            RaisePropertyChanged("ActivityPlan_Visible")

            PropertyModified("ActivityPlan_IsChecked", CurValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility follows UserCodeCheckVisibility: Hidden gives False, Visible gives True, and
    ''' Conditional depends on ViewMode. Any other result gives False.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' Under Conditional, SimpleEntry mode hides an empty field and every other
                    ' view mode shows it. For example, Conditional plus SimpleEntry gives False
                    ' with no plan and True once a plan Guid is set.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SimpleEntry
                            If ActivityPlan Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                ' Any visibility value other than the three handled above hides the field, so a
                ' new enum member defaults to hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ToolTip As String
        Get
            ' A user-defined tooltip, when one exists, wins over the fixed prompt.
            Dim UserToolTip As String = Me.UserDefinedToolTip("ActivityPlan")
            ' In Visual Basic, comparing Nothing with "" gives True, so a missing tooltip and an
            ' empty one both fall back to "Enter ActivityPlan".
            If UserToolTip = "" Then UserToolTip = "Enter ActivityPlan"
            Return UserToolTip
        End Get
    End Property


    ''' <summary>
    ''' ActivityPlan Description
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public Property ActivityPlanDsc As String
        Get
            ' Design mode returns non-empty placeholder text, so Conditional visibility in
            ' SimpleEntry mode shows the field in the designer.
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityPlanDsc Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ActivityPlanDsc
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' Nothing is ignored here, so the description can be emptied only with "" and never
            ' reset to Nothing. An absent model also drops the assignment.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.ActivityPlanDsc
                ' Only this property's own notification is raised on a change, and only when
                ' ChangePropertyValue reports one.
                If ChangePropertyValue(ItemModel.ActivityPlanDsc, Value, "ActivityPlanDsc") Then RaisePropertyChanged("ActivityPlanDsc")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                PropertyModified("ActivityPlanDsc", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Provides a label / description for ActivityPlanDsc
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_Label As String
        Get
            Dim Result As String = ""
            ' The fallback uses the key "ActivityPlanDsc" with default text "Activity Plan", the
            ' same default text as the ActivityPlan label.
            If UserGetLabelDsc("ActivityPlanDsc", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' This follows the same visibility rules as ActivityPlan_Visible, but here "empty" means a
    ''' blank string rather than a missing Guid.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SimpleEntry
                            ' Visual Basic string equality treats Nothing as equal to "". An
                            ' absent model, which makes the getter return Nothing, and an empty
                            ' description are therefore both hidden in SimpleEntry mode.
                            If ActivityPlanDsc = "" Then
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

    Public ReadOnly Property ActivityPlanDsc_ToolTip As String
        Get
            Dim UserToolTip As String = Me.UserDefinedToolTip("ActivityPlanDsc")
            ' An empty or Nothing user tooltip becomes the fixed prompt "Enter ActivityPlanDsc".
            If UserToolTip = "" Then UserToolTip = "Enter ActivityPlanDsc"
            Return UserToolTip
        End Get
    End Property


    ''' <summary>
    ''' FirstName, LastName, TeacherFirstName and TeacherLastName pass an empty first VSEditor
    ''' argument, whereas every other field here names a table.
    ''' </summary>
    <VSEditor("", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.FirstName
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' This is the guard every String setter here uses: a Nothing value or an absent model
            ' leaves FirstName untouched and marks nothing modified.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' The stored value is read before the change so it can be handed to
                ' PropertyModified afterwards.
                Dim OldValue As String = ItemModel.FirstName
                If ChangePropertyValue(ItemModel.FirstName, Value, "FirstName") Then RaisePropertyChanged("FirstName")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                PropertyModified("FirstName", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Provides a label / description for FirstName
    ''' </summary>
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim Result As String = ""
            ' The fallback default text is "First Name", used when UserGetLabelDsc returns False.
            If UserGetLabelDsc("FirstName", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Guid fields, a text field's emptiness is judged by comparison with "".
    ''' </summary>
    Public ReadOnly Property FirstName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SimpleEntry
                            ' In SimpleEntry mode a blank or Nothing first name hides the field,
                            ' and any non-empty text shows it.
                            If FirstName = "" Then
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

    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim UserToolTip As String = Me.UserDefinedToolTip("FirstName")
            ' Falls back to "Enter FirstName" when no user tooltip exists.
            If UserToolTip = "" Then UserToolTip = "Enter FirstName"
            Return UserToolTip
        End Get
    End Property


    ''' <summary>
    ''' Same pattern as FirstName: placeholder text in design mode, Nothing without a model.
    ''' </summary>
    <VSEditor("", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.LastName
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' A Nothing value or an absent model is ignored; "" is accepted and clears the name.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.LastName
                If ChangePropertyValue(ItemModel.LastName, Value, "LastName") Then RaisePropertyChanged("LastName")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                PropertyModified("LastName", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Provides a label / description for LastName
    ''' </summary>
    Public ReadOnly Property LastName_Label As String
        Get
            Dim Result As String = ""
            ' The fallback default text is "Last Name".
            If UserGetLabelDsc("LastName", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property LastName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SimpleEntry
                            ' A blank or Nothing last name is hidden under Conditional in
                            ' SimpleEntry mode; other view modes always show it.
                            If LastName = "" Then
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

    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim UserToolTip As String = Me.UserDefinedToolTip("LastName")
            If UserToolTip = "" Then UserToolTip = "Enter LastName"
            Return UserToolTip
        End Get
    End Property


    ''' <summary>
    ''' Provides a record that identifies the Authorised By
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportAuthorisedBy")>
    Public Property ReportAuthorisedBy As Guid?
        Get
            ' Design mode returns a fixed Guid for ReportAuthorisedBy, as ActivityPlan does.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Returns Nothing both when there is no model and when the model holds no authoriser.
            If ItemModel IsNot Nothing AndAlso ItemModel.ReportAuthorisedBy IsNot Nothing Then
                Return ItemModel.ReportAuthorisedBy
            Else
                Return Nothing
            End If
        End Get
        Set(Value As Guid?)
            ' Nothing is accepted here; ReportAuthorisedBy_IsChecked relies on that to clear the
            ' authoriser.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.ReportAuthorisedBy
                ' ReportAuthorisedBy_Visible is raised as well, because SimpleEntry visibility
                ' depends on HasValue.
                If ChangePropertyValue(ItemModel.ReportAuthorisedBy, Value, "ReportAuthorisedBy") Then
                    RaisePropertyChanged("ReportAuthorisedBy")
                    RaisePropertyChanged("ReportAuthorisedBy_Visible")
                End If
                ' The item is marked modified even when the value did not change, as in every
                ' setter here.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                PropertyModified("ReportAuthorisedBy", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Provides a label / description for ReportAuthorisedBy
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ReportAuthorisedBy", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ReportAuthorisedBy", "Report Authorised By")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Tick-box over ReportAuthorisedBy, following the same rules as ActivityPlan_IsChecked: ticked
    ''' means a Guid is present, and setting it can only clear the value.
    ''' </summary>
    Public Property ReportAuthorisedBy_IsChecked As Boolean
        Get
            Return ReportAuthorisedBy.HasValue
        End Get
        Set(value As Boolean)
            ' The prior HasValue is stored so PropertyModified receives the old tick state rather
            ' than the new one.
            Dim CurValue = ReportAuthorisedBy.HasValue
            Select Case value
                Case False
                    ' Unticking routes Nothing through the ReportAuthorisedBy setter, which raises
                    ' its own notifications and sets the modified flags.
                    ReportAuthorisedBy = Nothing
                Case True
                    ' When nothing is set, ticking reassigns Nothing, which marks the item
                    ' modified while the getter still returns False.
                    If Not CurValue Then ReportAuthorisedBy = Nothing
            End Select
            RaisePropertyChanged("ReportAuthorisedBy_IsChecked")
            RaisePropertyChanged("ReportAuthorisedBy_Visible")

            ' The old value passed here is the Boolean tick state, not the Guid that was cleared.
            PropertyModified("ReportAuthorisedBy_IsChecked", CurValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Hidden gives False, Visible gives True, and Conditional in SimpleEntry mode shows the field
    ''' only while an authoriser is set.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportAuthorisedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SimpleEntry
                            ' A Nothing authoriser, including the case where no model is attached,
                            ' hides the field in SimpleEntry mode.
                            If ReportAuthorisedBy Is Nothing Then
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

    Public ReadOnly Property ReportAuthorisedBy_ToolTip As String
        Get
            Dim UserToolTip As String = Me.UserDefinedToolTip("ReportAuthorisedBy")
            If UserToolTip = "" Then UserToolTip = "Enter ReportAuthorisedBy"
            Return UserToolTip
        End Get
    End Property


    ''' <summary>
    ''' Free-text annotation field; it follows the same String guard and notification pattern as the
    ''' name fields.
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportManagerAnnotation", MaxLength:=4000)>
    Public Property ReportManagerAnnotation As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ReportManagerAnnotation Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ReportManagerAnnotation
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' Nothing is ignored, so the annotation is cleared by assigning "" rather than
            ' Nothing.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.ReportManagerAnnotation
                If ChangePropertyValue(ItemModel.ReportManagerAnnotation, Value, "ReportManagerAnnotation") Then RaisePropertyChanged("ReportManagerAnnotation")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                PropertyModified("ReportManagerAnnotation", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Provides a label / description for ReportManagerAnnotation
    ''' </summary>
    Public ReadOnly Property ReportManagerAnnotation_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ReportManagerAnnotation", Result) = False Then
                ' The fallback default text is "Report Manager Annotation".
                Result = XperiosLanguage.GetLanguageString("ReportManagerAnnotation", "Report Manager Annotation")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ReportManagerAnnotation_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportManagerAnnotation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SimpleEntry
                            ' Under Conditional in SimpleEntry mode, an empty or Nothing
                            ' annotation hides the field.
                            If ReportManagerAnnotation = "" Then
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

    Public ReadOnly Property ReportManagerAnnotation_ToolTip As String
        Get
            Dim UserToolTip As String = Me.UserDefinedToolTip("ReportManagerAnnotation")
            If UserToolTip = "" Then UserToolTip = "Enter ReportManagerAnnotation"
            Return UserToolTip
        End Get
    End Property


    ''' <summary>
    ''' Follows the same pattern as ReportManagerAnnotation.
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportManagerComment", MaxLength:=4000)>
    Public Property ReportManagerComment As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ReportManagerComment Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ReportManagerComment
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' An absent model or a Nothing value drops the assignment without marking anything
            ' modified.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.ReportManagerComment
                If ChangePropertyValue(ItemModel.ReportManagerComment, Value, "ReportManagerComment") Then RaisePropertyChanged("ReportManagerComment")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                PropertyModified("ReportManagerComment", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Provides a label / description for ReportManagerComment
    ''' </summary>
    Public ReadOnly Property ReportManagerComment_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ReportManagerComment", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ReportManagerComment", "Report Manager Comment")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ReportManagerComment_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportManagerComment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SimpleEntry
                            ' An empty or Nothing comment hides the field in SimpleEntry mode;
                            ' every other view mode shows it.
                            If ReportManagerComment = "" Then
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

    Public ReadOnly Property ReportManagerComment_ToolTip As String
        Get
            Dim UserToolTip As String = Me.UserDefinedToolTip("ReportManagerComment")
            If UserToolTip = "" Then UserToolTip = "Enter ReportManagerComment"
            Return UserToolTip
        End Get
    End Property


    ''' <summary>
    ''' An identifier for the report period
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportPeriod")>
    Public Property ReportPeriod As Guid
        Get
            ' ReportPeriod is a non-nullable Guid, so it has no _IsChecked companion and no empty
            ' state the visibility check can test.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ReportPeriod
            Else
                ' Returning Nothing from a Guid property yields Guid's default value rather than a
                ' null, so without a model callers get an ordinary Guid value back.
                Return Nothing
            End If
        End Get
        Set(Value As Guid)
            ' There is no Nothing check because a Guid cannot be Nothing; only a missing model
            ' blocks the assignment.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.ReportPeriod
                ' Only ReportPeriod is raised on a change; its visibility does not depend on its
                ' value, so no _Visible notification is needed.
                If ChangePropertyValue(ItemModel.ReportPeriod, Value, "ReportPeriod") Then RaisePropertyChanged("ReportPeriod")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                PropertyModified("ReportPeriod", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Provides a label / description for ReportPeriod
    ''' </summary>
    Public ReadOnly Property ReportPeriod_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ReportPeriod", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ReportPeriod", "Report Period")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Hidden gives False and Visible gives True. Conditional always gives True, because the
    ''' ViewMode selection below has only a Case Else branch.
    ''' </summary>
    Public ReadOnly Property ReportPeriod_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' Every view mode, SimpleEntry included, lands in this Case Else, so a
                    ' Conditional ReportPeriod is never hidden by its value.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReportPeriod_ToolTip As String
        Get
            Dim UserToolTip As String = Me.UserDefinedToolTip("ReportPeriod")
            If UserToolTip = "" Then UserToolTip = "Enter ReportPeriod"
            Return UserToolTip
        End Get
    End Property


    ''' <summary>
    ''' Provides a reference to the report record
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportPupil")>
    Public Property ReportPupil As Guid
        Get
            ' Design mode returns the same fixed Guid used by the other Guid fields.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ReportPupil
            Else
                ' As with ReportPeriod, this yields Guid's default value rather than a null when
                ' no model is attached.
                Return Nothing
            End If
        End Get
        Set(Value As Guid)
            ' Only an absent model blocks the assignment; every other value goes to
            ' ChangePropertyValue.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.ReportPupil
                If ChangePropertyValue(ItemModel.ReportPupil, Value, "ReportPupil") Then RaisePropertyChanged("ReportPupil")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                PropertyModified("ReportPupil", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Provides a label / description for ReportPupil
    ''' </summary>
    Public ReadOnly Property ReportPupil_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ReportPupil", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ReportPupil", "Report Pupil")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The rules match ReportPeriod_Visible: Conditional always shows the field whatever its value.
    ''' </summary>
    Public ReadOnly Property ReportPupil_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportPupil")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' A single Case Else, so ViewMode has no effect on the result.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReportPupil_ToolTip As String
        Get
            Dim UserToolTip As String = Me.UserDefinedToolTip("ReportPupil")
            If UserToolTip = "" Then UserToolTip = "Enter ReportPupil"
            Return UserToolTip
        End Get
    End Property


    ''' <summary>
    ''' ReportStatus is a String field with its own label, visibility and tooltip.
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportStatus", MaxLength:=1)>
    Public Property ReportStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ReportStatus Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ReportStatus
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' Nothing is ignored, so the status can be blanked only with "".
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.ReportStatus
                If ChangePropertyValue(ItemModel.ReportStatus, Value, "ReportStatus") Then RaisePropertyChanged("ReportStatus")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                PropertyModified("ReportStatus", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Provides a label / description for ReportStatus
    ''' </summary>
    Public ReadOnly Property ReportStatus_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ReportStatus", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ReportStatus", "Report Status")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ReportStatus_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SimpleEntry
                            ' A blank or Nothing status hides the field under Conditional in
                            ' SimpleEntry mode.
                            If ReportStatus = "" Then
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

    Public ReadOnly Property ReportStatus_ToolTip As String
        Get
            Dim UserToolTip As String = Me.UserDefinedToolTip("ReportStatus")
            If UserToolTip = "" Then UserToolTip = "Enter ReportStatus"
            Return UserToolTip
        End Get
    End Property


    ''' <summary>
    ''' Free-text teacher comment field; it follows the same String pattern as the manager comment.
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportTeacherComment", MaxLength:=4000)>
    Public Property ReportTeacherComment As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ReportTeacherComment Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ReportTeacherComment
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' A Nothing value or a missing model leaves the comment untouched.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.ReportTeacherComment
                If ChangePropertyValue(ItemModel.ReportTeacherComment, Value, "ReportTeacherComment") Then RaisePropertyChanged("ReportTeacherComment")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                PropertyModified("ReportTeacherComment", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Provides a label / description for ReportTeacherComment
    ''' </summary>
    Public ReadOnly Property ReportTeacherComment_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ReportTeacherComment", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ReportTeacherComment", "Report Teacher Comment")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ReportTeacherComment_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportTeacherComment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SimpleEntry
                            ' An empty or Nothing comment is hidden in SimpleEntry mode and shown
                            ' in every other view mode.
                            If ReportTeacherComment = "" Then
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

    Public ReadOnly Property ReportTeacherComment_ToolTip As String
        Get
            Dim UserToolTip As String = Me.UserDefinedToolTip("ReportTeacherComment")
            If UserToolTip = "" Then UserToolTip = "Enter ReportTeacherComment"
            Return UserToolTip
        End Get
    End Property


    ''' <summary>
    ''' The teacher ID
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportTeacherID")>
    Public Property ReportTeacherID As Guid
        Get
            ' Design mode returns the same fixed Guid used for the other Guid fields.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ReportTeacherID
            Else
                ' With no model this returns Guid's default value, not a null.
                Return Nothing
            End If
        End Get
        Set(Value As Guid)
            ' Only a missing model blocks the assignment, since a Guid value cannot be Nothing.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.ReportTeacherID
                If ChangePropertyValue(ItemModel.ReportTeacherID, Value, "ReportTeacherID") Then RaisePropertyChanged("ReportTeacherID")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                PropertyModified("ReportTeacherID", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Provides a label / description for ReportTeacherID
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ReportTeacherID", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ReportTeacherID", "Report Teacher ID")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ReportTeacherID_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportTeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' A single Case Else, so Conditional shows the teacher ID in every view mode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReportTeacherID_ToolTip As String
        Get
            Dim UserToolTip As String = Me.UserDefinedToolTip("ReportTeacherID")
            If UserToolTip = "" Then UserToolTip = "Enter ReportTeacherID"
            Return UserToolTip
        End Get
    End Property


    ''' <summary>
    ''' The ID of the source (starter, pupil, etc)
    ''' </summary>
    <VSEditor("tblReportPupil", "SourceID")>
    Public Property SourceID As Guid
        Get
            ' SourceID is a non-nullable Guid and follows the same getter rules as
            ' ReportTeacherID.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.SourceID
            Else
                Return Nothing
            End If
        End Get
        Set(Value As Guid)
            ' Assignment proceeds whenever a model exists; the same-value case still marks the
            ' item modified.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.SourceID
                If ChangePropertyValue(ItemModel.SourceID, Value, "SourceID") Then RaisePropertyChanged("SourceID")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                PropertyModified("SourceID", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Provides a label / description for SourceID
    ''' </summary>
    Public ReadOnly Property SourceID_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("SourceID", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property SourceID_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' A single Case Else, so Conditional visibility does not depend on the
                    ' SourceID value.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceID_ToolTip As String
        Get
            Dim UserToolTip As String = Me.UserDefinedToolTip("SourceID")
            If UserToolTip = "" Then UserToolTip = "Enter SourceID"
            Return UserToolTip
        End Get
    End Property


    ''' <summary>
    ''' SourceType is the only Integer field here; its emptiness test below compares with 0.
    ''' </summary>
    <VSEditor("tblReportPupil", "SourceType")>
    Public Property SourceType As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, which is non-zero, so Conditional visibility in
                ' SimpleEntry mode shows the field in the designer.
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.SourceType
            Else
                ' Nothing converted to Integer is 0. Without a model the getter therefore returns
                ' 0, and SourceType_Visible hides the field in SimpleEntry mode.
                Return Nothing
            End If
        End Get
        Set(Value As Integer)
            ' Any Integer is accepted once a model exists; no range check is applied here.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Integer = ItemModel.SourceType
                If ChangePropertyValue(ItemModel.SourceType, Value, "SourceType") Then RaisePropertyChanged("SourceType")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                ' OldValue is the Integer read before the change, for example 2 when the type
                ' changes from 2 to 3.
                PropertyModified("SourceType", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Provides a label / description for SourceType
    ''' </summary>
    Public ReadOnly Property SourceType_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("SourceType", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property SourceType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SimpleEntry
                            ' Zero counts as empty: under Conditional in SimpleEntry mode,
                            ' SourceType 0 hides the field and any other value, including
                            ' negatives, shows it.
                            If SourceType = 0 Then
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

    Public ReadOnly Property SourceType_ToolTip As String
        Get
            Dim UserToolTip As String = Me.UserDefinedToolTip("SourceType")
            If UserToolTip = "" Then UserToolTip = "Enter SourceType"
            Return UserToolTip
        End Get
    End Property


    ''' <summary>
    ''' Teacher name fields follow the same pattern as the pupil name fields.
    ''' </summary>
    <VSEditor("", "TeacherFirstName", MaxLength:=30)>
    Public Property TeacherFirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TeacherFirstName Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.TeacherFirstName
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' A Nothing value or a missing model is ignored; "" clears the name.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.TeacherFirstName
                If ChangePropertyValue(ItemModel.TeacherFirstName, Value, "TeacherFirstName") Then RaisePropertyChanged("TeacherFirstName")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                PropertyModified("TeacherFirstName", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Provides a label / description for TeacherFirstName
    ''' </summary>
    Public ReadOnly Property TeacherFirstName_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("TeacherFirstName", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property TeacherFirstName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TeacherFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SimpleEntry
                            ' A blank or Nothing teacher first name hides the field under
                            ' Conditional in SimpleEntry mode.
                            If TeacherFirstName = "" Then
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

    Public ReadOnly Property TeacherFirstName_ToolTip As String
        Get
            Dim UserToolTip As String = Me.UserDefinedToolTip("TeacherFirstName")
            If UserToolTip = "" Then UserToolTip = "Enter TeacherFirstName"
            Return UserToolTip
        End Get
    End Property


    ''' <summary>
    ''' Mirrors TeacherFirstName, reading and writing the model's TeacherLastName.
    ''' </summary>
    <VSEditor("", "TeacherLastName", MaxLength:=30)>
    Public Property TeacherLastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TeacherLastName Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.TeacherLastName
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' The same guard applies: Nothing values are dropped rather than stored.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.TeacherLastName
                If ChangePropertyValue(ItemModel.TeacherLastName, Value, "TeacherLastName") Then RaisePropertyChanged("TeacherLastName")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                PropertyModified("TeacherLastName", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Provides a label / description for TeacherLastName
    ''' </summary>
    Public ReadOnly Property TeacherLastName_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("TeacherLastName", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property TeacherLastName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TeacherLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SimpleEntry
                            ' A blank or Nothing teacher last name hides the field in SimpleEntry
                            ' mode.
                            If TeacherLastName = "" Then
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

    Public ReadOnly Property TeacherLastName_ToolTip As String
        Get
            Dim UserToolTip As String = Me.UserDefinedToolTip("TeacherLastName")
            If UserToolTip = "" Then UserToolTip = "Enter TeacherLastName"
            Return UserToolTip
        End Get
    End Property


    ''' <summary>
    ''' Provides a reference to the updateable viewmodel that 'owns' the ReportPupil_SelectByVenueViewModel item
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' A Nothing ParentCollection, such as after construction in design mode, yields
            ' Nothing rather than failing; otherwise the collection's own reference is passed
            ' through.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            ' Like ParentUpdateableViewModel, this returns Nothing when the item has no collection
            ' and otherwise defers to the collection.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' Attach controls whether the item joins the collection's VmList and whether later setters
    ''' raise the collection's Modified flag. In design mode the collection argument and Attach are
    ''' both ignored.
    ''' </summary>
    Public Sub New(ParentCollection As ReportPupil_SelectByVenueViewModelCollection, Attach As Boolean)
        'This line of code must preceed all others....

        If Bootstrapper.IsDesignMode = False Then
            ' This must come before the VmList.Add below, because Me.ParentCollection reads this
            ' base field back; assigned later, that call would see Nothing.
            MyBase.ParentListCollection = ParentCollection
            Attached = Attach
            If Attach Then

                ' Me is needed here because the parameter named ParentCollection hides the
                ' property. After the assignment above, both refer to the same collection.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' ItemTypeDsc is set before InitialiseViewModel and DefineMenuToolBar run, so it is
        ' already in place during those calls.
        ItemTypeDsc = "ReportPupil_SelectByVenues"

        ' Initialisation runs last, after the parent link and list membership are in place, and it
        ' runs in design mode as well.
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Shared ReadOnly Property ReportPupil_SelectByVenueViewModel_DesignMode As ReportPupil_SelectByVenueViewModel
        Get
            ' In design mode the constructor skips parenting, so the new collection and the True
            ' flag have no effect. Outside design mode the item would be added to this fresh
            ' collection's VmList.
            Dim tmp As New ReportPupil_SelectByVenueViewModel(New ReportPupil_SelectByVenueViewModelCollection, True)
            Dim mdl As New ReportPupil_SelectByVenueModel
            ' A blank model is assigned through ItemModelBase so ItemModel is not Nothing. The
            ' getters still return their placeholders while design mode is set.
            tmp.ItemModelBase = mdl

            Return tmp
        End Get
    End Property


End Class
