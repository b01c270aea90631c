' A list-item view model that wraps one diary row for a teacher's lessons and exposes the activity
' plan, plan description, plan year, start date, venue id and venue name to a bound UI. Every
' field has the same parts: a getter that reads ItemModel, or returns a fixed placeholder in
' design mode, and a setter that writes through ChangePropertyValue, raises change notifications
' and records the edit. Each field also has label, visibility and tooltip helpers that try
' user-defined overrides before falling back to defaults. The constructor links the item to its
' parent collection, and the parent updateable and container view models are reached only through
' that collection. Option Strict Off lets the design-mode date getter assign a string literal to a
' DateTime.
Option Strict Off
Option Explicit On

Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Xperios.Models


Partial Public Class Diary_SelectTeacherLessonsByAcademicYearViewModel
    Inherits ListItemBaseViewModel
    ''' <summary>
    ''' Casts the base ParentListCollection to the typed collection. It returns Nothing when no
    ''' parent was linked, as in design mode, and CType throws if the base holds a collection of
    ''' another type.
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection As Diary_SelectTeacherLessonsByAcademicYearViewModelCollection
        Get
            Return CType(MyBase.ParentListCollection, Diary_SelectTeacherLessonsByAcademicYearViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view of ItemModelBase. Every field getter and setter below reads or writes through
    ''' this one object, so replacing it swaps the whole row at once.
    ''' </summary>
    Public Overloads Property ItemModel As Diary_SelectTeacherLessonsByAcademicYearModel
        Get
            Return CType(ItemModelBase, Diary_SelectTeacherLessonsByAcademicYearModel)
        End Get
        Set(ByVal value As Diary_SelectTeacherLessonsByAcademicYearModel)
            ItemModelBase = value
        End Set
    End Property

#Region "Properties"

#Region "ActivityPlan"

    ''' <summary>
    ''' In design mode this returns a parsed all-zero Guid. When no model is attached it returns the
    ''' default Guid instead of throwing.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlan")> Public Overloads Property ActivityPlan As System.Guid
        Get
            Dim ReturnValue As System.Guid
            If Bootstrapper.IsDesignMode = True Then
                ReturnValue = System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ReturnValue = ItemModel.ActivityPlan
            End If
            Return ReturnValue
        End Get
        Set(ByVal value As System.Guid)
            Dim CurrentValue As System.Guid
            ' The setter does nothing at all when no model is attached, so the edit is silently
            ' dropped.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' at the end receives the value from before the edit.
                CurrentValue = ItemModel.ActivityPlan
                ' The result of ChangePropertyValue only decides whether the notification fires.
                ' The modified flags and the PropertyModified call below run even when it returns
                ' False.
                If ChangePropertyValue(ItemModel.ActivityPlan, value, "ActivityPlan") = True Then
                    RaisePropertyChanged("ActivityPlan")
                End If
                ItemModel.MarkAsModified()
                ' Only attached items flag their parent collection as modified. A detached item
                ' (Attach = False in the constructor) records the change on itself only.
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ActivityPlan", CurrentValue, True)
            End If
        End Set
    End Property
    Public Overloads ReadOnly Property ActivityPlan_Label As String
        Get
            Dim ReturnValue As String = ""
            ' UserGetLabelDsc fills ReturnValue when a user label exists and returns True.
            ' Otherwise the localised string for the key is used, with the English text as its
            ' fallback.
            If UserGetLabelDsc("ActivityPlan", ReturnValue) = False Then ReturnValue = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            Return ReturnValue
        End Get
    End Property

    Public Overloads ReadOnly Property ActivityPlan_Visible As Boolean
        Get
            ' A user visibility override wins when it is Hidden or Shown. For UseDefault this
            ' field is visible in every view mode. Any other enum value reaches the final Return
            ' False.
            Select Case UserCodeCheckVisibility("ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Overloads ReadOnly Property ActivityPlan_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("ActivityPlan")
            ' An empty user tooltip is treated as no override, so a fixed prompt text is shown
            ' instead.
            If ReturnValue = "" Then ReturnValue = "Enter ActivityPlan"
            Return ReturnValue
        End Get
    End Property

#End Region

#Region "ActivityPlanDsc"

    ''' <summary>
    ''' The MaxLength of 100 is carried only as attribute metadata. The setter below does not
    ''' enforce it.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)> Public Overloads Property ActivityPlanDsc As String
        Get
            Dim ReturnValue As String
            ' When not in design mode and no model is attached, ReturnValue is never assigned, so
            ' the getter returns Nothing.
            If Bootstrapper.IsDesignMode = True Then
                ReturnValue = "(ActivityPlanDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                ReturnValue = ItemModel.ActivityPlanDsc
            End If
            Return ReturnValue
        End Get
        Set(ByVal value As String)
            Dim CurrentValue As String
            ' A Nothing value is ignored, so this property cannot set the description to Nothing.
            ' An empty string is still accepted and flows through the usual change tracking.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                CurrentValue = ItemModel.ActivityPlanDsc
                If ChangePropertyValue(ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc") = True Then
                    RaisePropertyChanged("ActivityPlanDsc")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ActivityPlanDsc", CurrentValue, True)
            End If
        End Set
    End Property
    Public Overloads ReadOnly Property ActivityPlanDsc_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("ActivityPlanDsc", ReturnValue) = False Then ReturnValue = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            Return ReturnValue
        End Get
    End Property

    Public Overloads ReadOnly Property ActivityPlanDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Unlike ActivityPlan, the default here depends on the data as well as the
                    ' mode. In Create mode the field is hidden while the description is empty, and
                    ' it is shown in every other mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' In VB a Nothing string compares equal to "", so a new row whose
                            ' model has no description yet also hides the field.
                            If ActivityPlanDsc = "" Then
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

    Public Overloads ReadOnly Property ActivityPlanDsc_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("ActivityPlanDsc")
            If ReturnValue = "" Then ReturnValue = "Enter ActivityPlanDsc"
            Return ReturnValue
        End Get
    End Property

#End Region

#Region "ActivityPlanYear"

    <VSEditor("tblActivityPlanYear", "ActivityPlanYear")> Public Overloads Property ActivityPlanYear As System.Guid
        Get
            Dim ReturnValue As System.Guid
            ' Same pattern as ActivityPlan: the design-mode value and the no-model value are both
            ' the all-zero Guid.
            If Bootstrapper.IsDesignMode = True Then
                ReturnValue = System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ReturnValue = ItemModel.ActivityPlanYear
            End If
            Return ReturnValue
        End Get
        Set(ByVal value As System.Guid)
            Dim CurrentValue As System.Guid
            If ItemModel IsNot Nothing Then
                CurrentValue = ItemModel.ActivityPlanYear
                ' As with the other fields, the modified flags below are set whether or not
                ' ChangePropertyValue reports a change.
                If ChangePropertyValue(ItemModel.ActivityPlanYear, value, "ActivityPlanYear") = True Then
                    RaisePropertyChanged("ActivityPlanYear")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ActivityPlanYear", CurrentValue, True)
            End If
        End Set
    End Property
    Public Overloads ReadOnly Property ActivityPlanYear_Label As String
        Get
            Dim ReturnValue As String = ""
            ' The key passed to UserGetLabelDsc and GetLanguageString matches the property name,
            ' so user labels are looked up by field name.
            If UserGetLabelDsc("ActivityPlanYear", ReturnValue) = False Then ReturnValue = XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
            Return ReturnValue
        End Get
    End Property

    Public Overloads ReadOnly Property ActivityPlanYear_Visible As Boolean
        Get
            ' For UseDefault the Create and Edit branches and the fall-through all return True, so
            ' the plan year is visible by default in every view mode.
            Select Case UserCodeCheckVisibility("ActivityPlanYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Overloads ReadOnly Property ActivityPlanYear_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("ActivityPlanYear")
            ' The fallback tooltip uses the raw property name, not the localised label.
            If ReturnValue = "" Then ReturnValue = "Enter ActivityPlanYear"
            Return ReturnValue
        End Get
    End Property

#End Region

#Region "StartDateTime"

    Public Overloads ReadOnly Property StartDateTime_Formatted As String
        Get
            Dim ReturnValue As String = ""
            ' A user formatter wins when UserGetFormattedValue returns True. Otherwise the date is
            ' formatted as day-abbreviated-month-two-digit-year in the current UI culture. For
            ' example, the design-mode value 01-Jan-2000 renders as "01-Jan-00" under an English
            ' culture, and the month abbreviation changes with the culture.
            If UserGetFormattedValue("StartDateTime", ReturnValue) = False Then ReturnValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
            Return ReturnValue
        End Get
    End Property

    <VSEditor("tblDiary", "StartDateTime")> Public Overloads Property StartDateTime As DateTime
        Get
            Dim ReturnValue As System.DateTime
            If Bootstrapper.IsDesignMode = True Then
                ' The string literal is converted to a DateTime implicitly, which Option Strict
                ' Off permits.
                ReturnValue = "01-Jan-2000"
            ElseIf ItemModel IsNot Nothing Then
                ' CDate converts whatever type the model stores for the start date. With no model
                ' the getter returns the default DateTime.
                ReturnValue = CDate(ItemModel.StartDateTime)
            End If
            Return ReturnValue
        End Get
        Set(ByVal value As DateTime)
            Dim CurrentValue As System.DateTime
            If ItemModel IsNot Nothing Then
                CurrentValue = ItemModel.StartDateTime
                ' Both the raw value and StartDateTime_Formatted are notified, so bound display
                ' text refreshes along with the editor.
                If ChangePropertyValue(ItemModel.StartDateTime, value, "StartDateTime") = True Then
                    RaisePropertyChanged("StartDateTime")
                    RaisePropertyChanged("StartDateTime_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("StartDateTime", CurrentValue, True)
            End If
        End Set
    End Property
    Public Overloads ReadOnly Property StartDateTime_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("StartDateTime", ReturnValue) = False Then ReturnValue = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' In Create mode the date is hidden while unset. Comparing a DateTime to Nothing in VB checks
    ''' against DateTime.MinValue, so a new row with no start date hides the field. In other modes
    ''' the date is always shown by default.
    ''' </summary>
    Public Overloads ReadOnly Property StartDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            If StartDateTime = Nothing Then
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

    Public Overloads ReadOnly Property StartDateTime_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("StartDateTime")
            If ReturnValue = "" Then ReturnValue = "Enter StartDateTime"
            Return ReturnValue
        End Get
    End Property

#End Region

#Region "ContactID"

    ''' <summary>
    ''' The editor attribute maps this property to the tblContact table even though the property is
    ''' named for a venue. The getter and setter follow the same Guid pattern as ActivityPlan.
    ''' </summary>
    <VSEditor("tblContact", "VenueID")> Public Overloads Property VenueID As System.Guid
        Get
            Dim ReturnValue As System.Guid
            If Bootstrapper.IsDesignMode = True Then
                ReturnValue = System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ReturnValue = ItemModel.VenueID
            End If
            Return ReturnValue
        End Get
        Set(ByVal value As System.Guid)
            Dim CurrentValue As System.Guid
            If ItemModel IsNot Nothing Then
                CurrentValue = ItemModel.VenueID
                ' Notification fires only on a reported change. The model, the item and (when
                ' attached) the collection are marked modified either way.
                If ChangePropertyValue(ItemModel.VenueID, value, "VenueID") = True Then
                    RaisePropertyChanged("VenueID")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("VenueID", CurrentValue, True)
            End If
        End Set
    End Property
    Public Overloads ReadOnly Property VenueID_Label As String
        Get
            Dim ReturnValue As String = ""
            ' Defaults to the localised "Venue ID" label unless a user label exists for the
            ' VenueID key.
            If UserGetLabelDsc("VenueID", ReturnValue) = False Then ReturnValue = XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
            Return ReturnValue
        End Get
    End Property

    Public Overloads ReadOnly Property VenueID_Visible As Boolean
        Get
            ' Like the other Guid fields, the venue id is visible under UseDefault in every view
            ' mode.
            Select Case UserCodeCheckVisibility("VenueID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Overloads ReadOnly Property VenueID_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("VenueID")
            ' The fallback tooltip is a fixed prompt built from the property name.
            If ReturnValue = "" Then ReturnValue = "Enter VenueID"
            Return ReturnValue
        End Get
    End Property

#End Region

#Region "ContactName"

    <VSEditor("tblContact", "VenueName", MaxLength:=100)> Public Overloads Property VenueName As String
        Get
            Dim ReturnValue As String
            ' The design-mode placeholder text differs from the property name. No-model reads
            ' return Nothing, as with ActivityPlanDsc.
            If Bootstrapper.IsDesignMode = True Then
                ReturnValue = "(ContactName Value)"
            ElseIf ItemModel IsNot Nothing Then
                ReturnValue = ItemModel.VenueName
            End If
            Return ReturnValue
        End Get
        Set(ByVal value As String)
            Dim CurrentValue As String
            ' Nothing is rejected here as well, so the venue name can only be replaced by a
            ' non-null string.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                CurrentValue = ItemModel.VenueName
                If ChangePropertyValue(ItemModel.VenueName, value, "VenueName") = True Then
                    RaisePropertyChanged("VenueName")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("VenueName", CurrentValue, True)
            End If
        End Set
    End Property
    Public Overloads ReadOnly Property VenueName_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("VenueName", ReturnValue) = False Then ReturnValue = XperiosLanguage.GetLanguageString("VenueName", "Venue Name")
            Return ReturnValue
        End Get
    End Property

    Public Overloads ReadOnly Property VenueName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' In Create mode the venue name stays hidden until it holds text. A
                            ' Nothing or "" value both count as empty.
                            If VenueName = "" Then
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

    Public Overloads ReadOnly Property VenueName_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("VenueName")
            ' An empty string from UserDefinedToolTip means no override, so the default prompt is
            ' used.
            If ReturnValue = "" Then ReturnValue = "Enter VenueName"
            Return ReturnValue
        End Get
    End Property

#End Region

#End Region


    ''' <summary>
    ''' Returns Nothing instead of failing when the item has no parent collection, as happens for
    ''' items built in design mode. Otherwise it delegates to the collection.
    ''' </summary>
    Public Overloads ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Same null-guarded delegation as ParentUpdateableViewModel, but for the container view model.
    ''' </summary>
    Public Overloads ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' Outside design mode the item is bound to its parent and, if Attach is True, added to the
    ''' parent's VmList. In design mode none of this linking happens, so ParentCollection stays
    ''' Nothing and Attached keeps its default.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As Diary_SelectTeacherLessonsByAcademicYearViewModelCollection, ByVal Attach As Boolean)
        MyBase.New()
        If Bootstrapper.IsDesignMode = False Then
            MyBase.ParentListCollection = ParentCollection
            ' Attached is set before the VmList add and before any setter can run. The setters
            ' read it to decide whether to flag the parent collection.
            Me.Attached = Attach
            If Attach = True Then
                ' Only attached items join the parent's VmList. A detached item refers to its
                ' parent but is not listed in it.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' ItemTypeDsc is assigned before InitialiseViewModel and DefineMenuToolBar run, so it
        ' already holds its value during both calls.
        ItemTypeDsc = "Diary_SelectTeacherLessonsByAcademicYears"
        Me.InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Builds a sample item for the designer from a new empty collection and a blank model. Because
    ''' the field getters return placeholders in design mode, the blank model's values are not what
    ''' the designer shows.
    ''' </summary>
    Public Shared ReadOnly Property Diary_SelectTeacherLessonsByAcademicYearViewModel_DesignMode As Diary_SelectTeacherLessonsByAcademicYearViewModel
        Get
            Dim ParentCollection As New Diary_SelectTeacherLessonsByAcademicYearViewModelCollection
            Dim ReturnValue As New Diary_SelectTeacherLessonsByAcademicYearViewModel(ParentCollection, True)
            Dim ItemModel As New Diary_SelectTeacherLessonsByAcademicYearModel
            ' The model is assigned through ItemModelBase directly. This is the same storage the
            ' typed ItemModel property reads.
            ReturnValue.ItemModelBase = ItemModel
            Return ReturnValue
        End Get
    End Property

End Class
