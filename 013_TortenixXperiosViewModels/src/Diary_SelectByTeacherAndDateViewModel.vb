' Wraps one row of a teacher-and-date diary listing so a bound list view can show and edit it:
' each model field has a value property plus label, tooltip and visibility companions, and
' optional fields also have an IsChecked switch. Reads go through ItemModel, return fixed
' placeholder values in design mode, and return Nothing or the type's default when no model is
' set. Every write follows the same path: ChangePropertyValue, then change notifications, then the
' model, this view model and (when attached) the parent collection are flagged as modified, then
' PropertyModified gets the old value. Label, visibility, tooltip and formatting first ask user
' hooks and fall back to built-in defaults. The constructor must connect the item to its parent
' collection before InitialiseViewModel and DefineMenuToolBar run.
Option Strict Off
Imports System.Threading
Imports System.DateTime
Imports Tortenix.Core
Imports Tortenix.Core.BaseModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
''' <summary>
''' One row of a Diary_SelectByTeacherAndDateViewModelCollection. Its data lives only in the wrapped
''' model, and this class adds binding, change tracking and display rules on top.
''' </summary>
Public Class Diary_SelectByTeacherAndDateViewModel 
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Casts the base class's ParentListCollection to the concrete collection type. A Nothing
    ''' reference passes through as Nothing. CType throws an InvalidCastException if the base holds
    ''' a collection of another type. Every setter uses this to flag the collection, but only when
    ''' Attached is True.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As Diary_SelectByTeacherAndDateViewModelCollection
        Get
            Return CType(MyBase.ParentListCollection, Diary_SelectByTeacherAndDateViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view over ItemModelBase, and every field property reads and writes through it.
    ''' Assigning a different model therefore swaps all field values at once, but this setter raises
    ''' no change notifications itself.
    ''' </summary>
    Public Property ItemModel As Diary_SelectByTeacherAndDateModel
        Get
            Return CType(ItemModelBase, Diary_SelectByTeacherAndDateModel)
        End Get
        Set(value As Diary_SelectByTeacherAndDateModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' The editor attribute limits input to 250 characters; the setter below does not check the
    ''' length.
    ''' </summary>
    <VSEditor("", "ActivityPlanDsc", MaxLength:=250)>
    Public Property ActivityPlanDsc() As String
        Get
            ' Design mode returns fixed placeholder text so a designer surface can render the
            ' field without a model.
            If Bootstrapper.IsDesignMode Then Return "(ActivityPlanDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.ActivityPlanDsc
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely: no write, no notification and no modified
            ' flags. To clear the text, assign an empty string instead.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.ActivityPlanDsc
                    ' PropertyChanged for this field is raised only when ChangePropertyValue
                    ' reports True, so rebinding the same text causes no refresh.
                    If ChangePropertyValue(ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc") Then
                        RaisePropertyChanged("ActivityPlanDsc")
                    End If
                    ' These flags are set even when ChangePropertyValue returned False. For
                    ' example, re-entering identical text still marks the model and this row as
                    ' modified.
                    ItemModel.MarkAsModified()
                    ' A detached row, built with Attach = False, still holds a collection
                    ' reference but leaves that collection's Modified flag alone.
                    If Me.Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    ' OldValue was captured before ChangePropertyValue ran, so PropertyModified
                    ' receives the previous text, not the new one.
                    PropertyModified("ActivityPlanDsc", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityPlanDsc_Label As String
        Get
            Dim ReturnValue As String = ""
            ' UserGetLabelDsc fills ReturnValue through its ByRef argument and returns True when a
            ' custom label exists. Only on False is the language lookup used.
            If UserGetLabelDsc("ActivityPlanDsc", ReturnValue) = False Then
                ' The language lookup is keyed by the property name, with "Activity Plan" as the
                ' default text.
                ReturnValue = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
        Get
            ' The hook gives a three-way answer. Any result outside the three cases listed falls
            ' through to Return False at the end.
            Select Case UserCodeCheckVisibility("ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' In View mode an empty field is hidden to keep read-only layouts compact. In
                    ' every other mode it stays visible so the user can fill it in.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's = treats Nothing as equal to "". A missing model therefore hides
                        ' the field as well as empty text.
                        If Me.ActivityPlanDsc = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityPlanDsc_ToolTip As String
        Get
            ' A custom tooltip from UserDefinedToolTip wins. The comparison with "" is also True
            ' for Nothing, so either result falls back to the generic prompt.
            Dim ReturnValue As String = Me.UserDefinedToolTip("ActivityPlanDsc")
            If ReturnValue = "" Then ReturnValue = "Enter ActivityPlanDsc"
            Return ReturnValue
        End Get
    End Property

    <VSEditor("", "ActivityPlanYear")>
    Public Property ActivityPlanYear() As Nullable(Of Guid)
        Get
            ' The design-mode placeholder is an all-zero Guid rather than Nothing, so IsChecked
            ' and Visible read as present on a designer surface.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' When the model's value has no value, Nothing is returned explicitly, so callers
                ' see Nothing for both "no model" and "no year".
                If ItemModel.ActivityPlanYear.HasValue = True Then
                    Return ItemModel.ActivityPlanYear
                End If
                Return Nothing
            End If
            Return Nothing
        End Get
        Set(value As Nullable(Of Guid))
            ' Unlike the string setters, this setter accepts Nothing. That is how
            ' ActivityPlanYear_IsChecked clears the year.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Nullable(Of Guid) = ItemModel.ActivityPlanYear
                If ChangePropertyValue(ItemModel.ActivityPlanYear, value, "ActivityPlanYear") Then
                    RaisePropertyChanged("ActivityPlanYear")
                    ' Visibility in View mode depends on whether a value is present, so it is
                    ' re-announced together with the value.
                    RaisePropertyChanged("ActivityPlanYear_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("ActivityPlanYear", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityPlanYear_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("ActivityPlanYear", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Checkbox-style switch for an optional field. Its get returns True exactly when
    ''' ActivityPlanYear holds a value.
    ''' </summary>
    Public Property ActivityPlanYear_IsChecked As Boolean
        Get
            Return Not ActivityPlanYear Is Nothing
        End Get
        Set(value As Boolean)
            ' The state is captured before any clearing so PropertyModified reports the checkbox's
            ' previous state.
            Dim CurrentValue As Boolean = Not ActivityPlanYear Is Nothing
            ' Only unchecking does anything to the data. Checking leaves ActivityPlanYear as
            ' Nothing, so the getter keeps returning False until a year is actually assigned.
            If value = False Then
                ' Clearing goes through the ActivityPlanYear setter, which also raises its own
                ' notifications and sets the modified flags.
                ActivityPlanYear = Nothing
            End If
            ' These notifications are raised for both True and False, so a bound checkbox snaps
            ' back to the real state when checking had no effect.
            RaisePropertyChanged("ActivityPlanYear_IsChecked")
            RaisePropertyChanged("ActivityPlanYear_Visible")
            PropertyModified("ActivityPlanYear_IsChecked", CurrentValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityPlanYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Nothing year is hidden in View mode. An all-zero Guid still counts as
                        ' present here.
                        If ActivityPlanYear Is Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_ToolTip As String
        Get
            Dim ReturnValue As String = Me.UserDefinedToolTip("ActivityPlanYear")
            If ReturnValue = "" Then ReturnValue = "Enter ActivityPlanYear"
            Return ReturnValue
        End Get
    End Property

    <VSEditor("", "ContactName", MaxLength:=100)>
    Public Property ContactName() As String
        Get
            ' Design-mode placeholder, like the other text fields.
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.ContactName
            Return Nothing
        End Get
        Set(value As String)
            ' As with ActivityPlanDsc, a Nothing value is dropped before any flag is touched.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.ContactName
                    ' The editor attribute allows 100 characters; ChangePropertyValue receives the
                    ' value unchecked.
                    If ChangePropertyValue(ItemModel.ContactName, value, "ContactName") Then
                        RaisePropertyChanged("ContactName")
                    End If
                    ItemModel.MarkAsModified()
                    ' Flags the owning collection only when this row is in its VmList.
                    If Me.Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("ContactName", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ContactName_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("ContactName", ReturnValue) = False Then
                ' The default label text is "Contact Name" when no user label is defined.
                ReturnValue = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty or Nothing name hides the field in View mode only.
                        If Me.ContactName = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactName_ToolTip As String
        Get
            Dim ReturnValue As String = Me.UserDefinedToolTip("ContactName")
            ' The fallback tooltip is "Enter ContactName" whenever the hook returns Nothing or "".
            If ReturnValue = "" Then ReturnValue = "Enter ContactName"
            Return ReturnValue
        End Get
    End Property

    <VSEditor("", "DayNo")>
    Public Property DayNo() As Nullable(Of Integer)
        Get
            ' The design-mode placeholder is 1, a non-zero value, so DayNo_Visible shows the field
            ' in the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                If ItemModel.DayNo.HasValue = True Then
                    Return ItemModel.DayNo
                End If
                Return Nothing
            End If
            Return Nothing
        End Get
        Set(value As Nullable(Of Integer))
            ' Nullable setter: Nothing is passed on to the model, which lets DayNo_IsChecked clear
            ' the day number.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Nullable(Of Integer) = ItemModel.DayNo
                If ChangePropertyValue(ItemModel.DayNo, value, "DayNo") Then
                    RaisePropertyChanged("DayNo")
                    ' DayNo_Visible depends on the value, so it is refreshed together with DayNo.
                    RaisePropertyChanged("DayNo_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("DayNo", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DayNo_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("DayNo", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("DayNo", "Day No")
            End If
            Return ReturnValue
        End Get
    End Property

    Public Property DayNo_IsChecked As Boolean
        Get
            Return Not DayNo Is Nothing
        End Get
        Set(value As Boolean)
            ' The checked state is captured before clearing, for PropertyModified.
            Dim CurrentValue As Boolean = Not DayNo Is Nothing
            If value = False Then
                ' Clearing through the DayNo property rather than the model field makes sure
                ' DayNo's own notifications and modified flags run.
                DayNo = Nothing
            End If
            ' Raised whether or not anything changed, so the bound checkbox re-reads the real
            ' state.
            RaisePropertyChanged("DayNo_IsChecked")
            RaisePropertyChanged("DayNo_Visible")
            PropertyModified("DayNo_IsChecked", CurrentValue, True)
        End Set
    End Property

    Public ReadOnly Property DayNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DayNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' DayNo is nullable. When it is Nothing the comparison yields Nothing,
                        ' which If treats as False, so execution reaches Return True. Only an
                        ' actual 0 hides the field: DayNo = 0 gives hidden, DayNo = Nothing gives
                        ' shown.
                        If Me.DayNo = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DayNo_ToolTip As String
        Get
            Dim ReturnValue As String = Me.UserDefinedToolTip("DayNo")
            ' Generic prompt used when no user tooltip is defined.
            If ReturnValue = "" Then ReturnValue = "Enter DayNo"
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute caps this code at a single character.
    ''' </summary>
    <VSEditor("", "DiaryEntryType", MaxLength:=1)>
    Public Property DiaryEntryType() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DiaryEntryType Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.DiaryEntryType
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing entry type is ignored; assign "" to clear it.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.DiaryEntryType
                    ' PropertyChanged for DiaryEntryType is raised only when the stored value
                    ' actually differs.
                    If ChangePropertyValue(ItemModel.DiaryEntryType, value, "DiaryEntryType") Then
                        RaisePropertyChanged("DiaryEntryType")
                    End If
                    ItemModel.MarkAsModified()
                    ' Marks the owning collection dirty so a collection-level save sees this row.
                    If Me.Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("DiaryEntryType", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property DiaryEntryType_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("DiaryEntryType", ReturnValue) = False Then
                ' The default label text is "Diary Entry Type".
                ReturnValue = XperiosLanguage.GetLanguageString("DiaryEntryType", "Diary Entry Type")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property DiaryEntryType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryEntryType")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A blank entry type is hidden in View mode.
                        If Me.DiaryEntryType = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DiaryEntryType_ToolTip As String
        Get
            Dim ReturnValue As String = Me.UserDefinedToolTip("DiaryEntryType")
            ' Generic prompt used when no user tooltip is defined.
            If ReturnValue = "" Then ReturnValue = "Enter DiaryEntryType"
            Return ReturnValue
        End Get
    End Property

    <VSEditor("", "DiaryID")>
    Public Property DiaryID() As Guid
        Get
            ' All-zero Guid placeholder for the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.DiaryID
            ' DiaryID is a non-nullable Guid, so Nothing here becomes Guid.Empty.
            Return Nothing
        End Get
        Set(value As Guid)
            ' A value-type setter has no null check. Any Guid, including Guid.Empty, is written
            ' whenever a model exists.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.DiaryID
                If ChangePropertyValue(ItemModel.DiaryID, value, "DiaryID") Then
                    ' Only DiaryID itself is announced, because DiaryID_Visible does not depend on
                    ' its value.
                    RaisePropertyChanged("DiaryID")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("DiaryID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DiaryID_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("DiaryID", ReturnValue) = False Then
                ' The default label text is "Diary ID".
                ReturnValue = XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property DiaryID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Under UseDefault the identifier is shown in every view mode, even when it is
                    ' Guid.Empty. Only the hook's NotVisible hides it.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DiaryID_ToolTip As String
        Get
            Dim ReturnValue As String = Me.UserDefinedToolTip("DiaryID")
            ' Generic prompt used when no user tooltip is defined.
            If ReturnValue = "" Then ReturnValue = "Enter DiaryID"
            Return ReturnValue
        End Get
    End Property

    <VSEditor("", "Duration")>
    Public Property Duration() As Integer
        Get
            ' The non-zero placeholder keeps the field visible in the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Duration
            ' Duration is a plain Integer, so with no model this Nothing becomes 0, which
            ' Duration_Visible then hides in View mode.
            Return Nothing
        End Get
        Set(value As Integer)
            ' Any integer is accepted. The setter has no range check and does not reject
            ' negatives.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Integer = ItemModel.Duration
                ' PropertyChanged is raised only for a real change, but the modified flags below
                ' are set regardless.
                If ChangePropertyValue(ItemModel.Duration, value, "Duration") Then
                    RaisePropertyChanged("Duration")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("Duration", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Duration_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("Duration", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Duration of 0, including the 0 returned when no model is set, hides
                        ' the field in View mode.
                        If Me.Duration = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Duration_ToolTip As String
        Get
            ' Generic prompt used when no user tooltip is defined.
            Dim ReturnValue As String = Me.UserDefinedToolTip("Duration")
            If ReturnValue = "" Then ReturnValue = "Enter Duration"
            Return ReturnValue
        End Get
    End Property

    <VSEditor("", "PupilAttendedCount")>
    Public Property PupilAttendedCount() As Nullable(Of Integer)
        Get
            ' Design-mode placeholder 1.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                If ItemModel.PupilAttendedCount.HasValue = True Then
                    Return ItemModel.PupilAttendedCount
                End If
                Return Nothing
            End If
            Return Nothing
        End Get
        Set(value As Nullable(Of Integer))
            ' Accepts Nothing, which PupilAttendedCount_IsChecked relies on to clear the count.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Nullable(Of Integer) = ItemModel.PupilAttendedCount
                If ChangePropertyValue(ItemModel.PupilAttendedCount, value, "PupilAttendedCount") Then
                    RaisePropertyChanged("PupilAttendedCount")
                    ' Visibility follows the value, so it is re-announced with it.
                    RaisePropertyChanged("PupilAttendedCount_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("PupilAttendedCount", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PupilAttendedCount_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("PupilAttendedCount", ReturnValue) = False Then
                ' The default label text is "Pupil Attended Count".
                ReturnValue = XperiosLanguage.GetLanguageString("PupilAttendedCount", "Pupil Attended Count")
            End If
            Return ReturnValue
        End Get
    End Property

    Public Property PupilAttendedCount_IsChecked As Boolean
        Get
            Return Not PupilAttendedCount Is Nothing
        End Get
        Set(value As Boolean)
            Dim CurrentValue As Boolean = Not PupilAttendedCount Is Nothing
            If value = False Then
                ' Routed through the property so the count's notifications and modified flags run.
                PupilAttendedCount = Nothing
            End If
            RaisePropertyChanged("PupilAttendedCount_IsChecked")
            RaisePropertyChanged("PupilAttendedCount_Visible")
            PropertyModified("PupilAttendedCount_IsChecked", CurrentValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilAttendedCount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilAttendedCount")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Nothing count makes this comparison Nothing, which If treats as False,
                        ' so the field stays visible. Only an explicit 0 hides it.
                        If Me.PupilAttendedCount = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilAttendedCount_ToolTip As String
        Get
            Dim ReturnValue As String = Me.UserDefinedToolTip("PupilAttendedCount")
            If ReturnValue = "" Then ReturnValue = "Enter PupilAttendedCount"
            Return ReturnValue
        End Get
    End Property

    <VSEditor("", "PupilCount")>
    Public Property PupilCount() As Nullable(Of Integer)
        Get
            ' Design-mode placeholder 1.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                If ItemModel.PupilCount.HasValue = True Then
                    Return ItemModel.PupilCount
                End If
                Return Nothing
            End If
            Return Nothing
        End Get
        Set(value As Nullable(Of Integer))
            ' Nullable setter; no check ties PupilCount to PupilAttendedCount, so either can be
            ' set independently.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Nullable(Of Integer) = ItemModel.PupilCount
                If ChangePropertyValue(ItemModel.PupilCount, value, "PupilCount") Then
                    RaisePropertyChanged("PupilCount")
                    ' PupilCount_Visible depends on the value and is refreshed with it.
                    RaisePropertyChanged("PupilCount_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("PupilCount", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PupilCount_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("PupilCount", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("PupilCount", "Pupil Count")
            End If
            Return ReturnValue
        End Get
    End Property

    Public Property PupilCount_IsChecked As Boolean
        Get
            Return Not PupilCount Is Nothing
        End Get
        Set(value As Boolean)
            ' Prior checked state, captured for PropertyModified.
            Dim CurrentValue As Boolean = Not PupilCount Is Nothing
            If value = False Then
                ' Unchecking clears the count through its setter. Checking changes no data.
                PupilCount = Nothing
            End If
            RaisePropertyChanged("PupilCount_IsChecked")
            RaisePropertyChanged("PupilCount_Visible")
            PropertyModified("PupilCount_IsChecked", CurrentValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilCount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilCount")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nullable comparison: Nothing leaves the field visible and 0 hides it in
                        ' View mode.
                        If Me.PupilCount = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilCount_ToolTip As String
        Get
            Dim ReturnValue As String = Me.UserDefinedToolTip("PupilCount")
            If ReturnValue = "" Then ReturnValue = "Enter PupilCount"
            Return ReturnValue
        End Get
    End Property

    <VSEditor("", "PupilDiaryID")>
    Public Property PupilDiaryID() As Nullable(Of Guid)
        Get
            ' All-zero Guid placeholder, so IsChecked reads True in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.PupilDiaryID.HasValue = True Then
                    Return ItemModel.PupilDiaryID
                End If
                Return Nothing
            End If
            Return Nothing
        End Get
        Set(value As Nullable(Of Guid))
            ' Accepts Nothing so PupilDiaryID_IsChecked can clear the link.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Nullable(Of Guid) = ItemModel.PupilDiaryID
                If ChangePropertyValue(ItemModel.PupilDiaryID, value, "PupilDiaryID") Then
                    RaisePropertyChanged("PupilDiaryID")
                    ' Presence decides View-mode visibility, so both notifications go out
                    ' together.
                    RaisePropertyChanged("PupilDiaryID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("PupilDiaryID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PupilDiaryID_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("PupilDiaryID", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("PupilDiaryID", "Pupil Diary ID")
            End If
            Return ReturnValue
        End Get
    End Property

    Public Property PupilDiaryID_IsChecked As Boolean
        Get
            Return Not PupilDiaryID Is Nothing
        End Get
        Set(value As Boolean)
            Dim CurrentValue As Boolean = Not PupilDiaryID Is Nothing
            If value = False Then
                ' Clearing through the property raises PupilDiaryID's own notifications and sets
                ' the modified flags.
                PupilDiaryID = Nothing
            End If
            RaisePropertyChanged("PupilDiaryID_IsChecked")
            RaisePropertyChanged("PupilDiaryID_Visible")
            PropertyModified("PupilDiaryID_IsChecked", CurrentValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilDiaryID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilDiaryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Nothing link hides the field in View mode. Any Guid value, including
                        ' all zeros, shows it.
                        If PupilDiaryID Is Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilDiaryID_ToolTip As String
        Get
            Dim ReturnValue As String = Me.UserDefinedToolTip("PupilDiaryID")
            If ReturnValue = "" Then ReturnValue = "Enter PupilDiaryID"
            Return ReturnValue
        End Get
    End Property

    <VSEditor("", "RegisterKey")>
    Public Property RegisterKey() As Nullable(Of Guid)
        Get
            ' Placeholder Guid for the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.RegisterKey.HasValue = True Then
                    Return ItemModel.RegisterKey
                End If
                Return Nothing
            End If
            Return Nothing
        End Get
        Set(value As Nullable(Of Guid))
            ' Accepts Nothing, which RegisterKey_IsChecked uses to clear the key.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Nullable(Of Guid) = ItemModel.RegisterKey
                If ChangePropertyValue(ItemModel.RegisterKey, value, "RegisterKey") Then
                    RaisePropertyChanged("RegisterKey")
                    ' RegisterKey_Visible depends on presence and is refreshed alongside the
                    ' value.
                    RaisePropertyChanged("RegisterKey_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("RegisterKey", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RegisterKey_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("RegisterKey", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("RegisterKey", "Register Key")
            End If
            Return ReturnValue
        End Get
    End Property

    Public Property RegisterKey_IsChecked As Boolean
        Get
            Return Not RegisterKey Is Nothing
        End Get
        Set(value As Boolean)
            ' Checked state captured before clearing.
            Dim CurrentValue As Boolean = Not RegisterKey Is Nothing
            If value = False Then
                ' Only False clears. True leaves RegisterKey as it is, so IsChecked stays False
                ' while the key is Nothing.
                RegisterKey = Nothing
            End If
            RaisePropertyChanged("RegisterKey_IsChecked")
            RaisePropertyChanged("RegisterKey_Visible")
            PropertyModified("RegisterKey_IsChecked", CurrentValue, True)
        End Set
    End Property

    Public ReadOnly Property RegisterKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RegisterKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Nothing key hides the field in View mode.
                        If RegisterKey Is Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property RegisterKey_ToolTip As String
        Get
            Dim ReturnValue As String = Me.UserDefinedToolTip("RegisterKey")
            If ReturnValue = "" Then ReturnValue = "Enter RegisterKey"
            Return ReturnValue
        End Get
    End Property

    <VSEditor("", "ServiceTypeCategory")>
    Public Property ServiceTypeCategory() As Integer
        Get
            ' Design-mode placeholder 1.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.ServiceTypeCategory
            ' A non-nullable Integer, so with no model this returns 0.
            Return Nothing
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Integer = ItemModel.ServiceTypeCategory
                ' Only ServiceTypeCategory itself is announced on change; its visibility is
                ' re-read when the view next refreshes.
                If ChangePropertyValue(ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") Then
                    RaisePropertyChanged("ServiceTypeCategory")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("ServiceTypeCategory", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceTypeCategory_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("ServiceTypeCategory", ReturnValue) = False Then
                ' The default label text is "Service Type Category".
                ReturnValue = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Category 0, including the value returned with no model, hides the field
                        ' in View mode.
                        If Me.ServiceTypeCategory = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_ToolTip As String
        Get
            Dim ReturnValue As String = Me.UserDefinedToolTip("ServiceTypeCategory")
            ' Generic prompt used when no user tooltip is defined.
            If ReturnValue = "" Then ReturnValue = "Enter ServiceTypeCategory"
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Display text for StartDateTime. A user formatter supplied through UserGetFormattedValue
    ''' takes priority.
    ''' </summary>
    Public ReadOnly Property StartDateTime_Formatted As String
        Get
            Dim ReturnValue As String = ""
            If UserGetFormattedValue("StartDateTime", ReturnValue) = False Then
                ' The fallback pattern is a two-digit day, the culture's abbreviated month name
                ' and a two-digit year, formatted with the UI culture of the calling thread. A
                ' given date can therefore render with different month names for different users.
                ReturnValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
            End If
            Return ReturnValue
        End Get
    End Property

    <VSEditor("", "StartDateTime")>
    Public Property StartDateTime() As DateTime
        Get
            ' CDate parses this literal using the current culture's date rules.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                ' The model's value is returned as is, with no time-of-day trimming; only the
                ' _Formatted text drops the time.
                Return ItemModel.StartDateTime
            End If
            ' DateTime is a value type, so Nothing here becomes DateTime.MinValue, which
            ' StartDateTime_Visible treats as "no date".
            Return Nothing
        End Get
        Set(value As DateTime)
            If ItemModel IsNot Nothing Then
                Dim OldValue As DateTime = ItemModel.StartDateTime
                If ChangePropertyValue(ItemModel.StartDateTime, value, "StartDateTime") Then
                    RaisePropertyChanged("StartDateTime")
                    ' The formatted text is derived from this value, so it is re-announced
                    ' whenever the date actually changes.
                    RaisePropertyChanged("StartDateTime_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("StartDateTime", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property StartDateTime_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("StartDateTime", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property StartDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' DateTime.MinValue, which is what a missing model yields, hides the field
                        ' in View mode.
                        If StartDateTime = DateTime.MinValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property StartDateTime_ToolTip As String
        Get
            Dim ReturnValue As String = Me.UserDefinedToolTip("StartDateTime")
            ' Generic prompt used when no user tooltip is defined.
            If ReturnValue = "" Then ReturnValue = "Enter StartDateTime"
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute allows 30 characters for this description.
    ''' </summary>
    <VSEditor("", "TaskResultDsc", MaxLength:=30)>
    Public Property TaskResultDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TaskResultDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.TaskResultDsc
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored; assign "" to blank the result.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.TaskResultDsc
                    ' Change notification fires only on a real difference; the flags below are set
                    ' regardless.
                    If ChangePropertyValue(ItemModel.TaskResultDsc, value, "TaskResultDsc") Then
                        RaisePropertyChanged("TaskResultDsc")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("TaskResultDsc", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property TaskResultDsc_Label As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("TaskResultDsc", ReturnValue) = False Then
                ' The label defaults to "Task Result" when no user label exists.
                ReturnValue = XperiosLanguage.GetLanguageString("TaskResultDsc", "Task Result")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property TaskResultDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TaskResultDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A blank result is hidden in View mode only.
                        If Me.TaskResultDsc = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TaskResultDsc_ToolTip As String
        Get
            Dim ReturnValue As String = Me.UserDefinedToolTip("TaskResultDsc")
            ' Generic prompt used when no user tooltip is defined.
            If ReturnValue = "" Then ReturnValue = "Enter TaskResultDsc"
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Passes the request up to the owning collection. Returns Nothing when this row has no parent
    ''' collection instead of throwing.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Same delegation as ParentUpdateableViewModel, for the container view model that owns the
    ''' collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' Attach = True adds this row to the collection's VmList and lets setters flag the collection
    ''' as modified. Attach = False keeps the collection reference without listing the row.
    ''' </summary>
    Public Sub New(ParentCollection As Diary_SelectByTeacherAndDateViewModelCollection, Attach As Boolean)
        ' In design mode the GoTo skips all parent wiring. No ParentListCollection is assigned and
        ' nothing is added to VmList, but the common setup below still runs.
        If Bootstrapper.IsDesignMode Then GoTo SkipAttach
        ' Assigned first so the ParentCollection property can resolve on the next lines.
        MyBase.ParentListCollection = ParentCollection
        ' Recorded before the add; every setter reads Attached to decide whether to touch
        ' ParentCollection.Modified.
        Me.Attached = Attach
        ' The row adds itself to the collection, so callers must not add it to VmList a second
        ' time.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
SkipAttach:
        ' ItemTypeDsc is set before InitialiseViewModel, so the initialisation already sees this
        ' value.
        ItemTypeDsc = "Diary_SelectByTeacherAndDates"
        ' Runs after parent wiring, so initialisation can reach ParentCollection when attached. No
        ' model is assigned yet at this point.
        InitialiseViewModel()
        ' The menu and toolbar are defined last, after initialisation has completed.
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Sample instance for designers. Each read builds a new collection and a new blank model, so
    ''' successive reads never share state.
    ''' </summary>
    Public Shared ReadOnly Property Diary_SelectByTeacherAndDateViewModel_DesignMode As Diary_SelectByTeacherAndDateViewModel
        Get
            ' Outside design mode this constructor call attaches the sample to its fresh
            ' collection. In design mode the attach is skipped.
            Dim NewViewModel As Diary_SelectByTeacherAndDateViewModel = New Diary_SelectByTeacherAndDateViewModel(New Diary_SelectByTeacherAndDateViewModelCollection, True)
            Dim NewItem As New Diary_SelectByTeacherAndDateModel
            ' The model is assigned after construction. In design mode the field getters return
            ' their placeholders anyway, so the blank model's values are not shown.
            NewViewModel.ItemModelBase = NewItem
            Return NewViewModel
        End Get
    End Property

End Class
