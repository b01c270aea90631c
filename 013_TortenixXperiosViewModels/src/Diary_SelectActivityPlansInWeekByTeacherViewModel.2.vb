' Wraps one row model of activity plans and exposes each column to a bound view as a value
' property plus companion Label, Visible and ToolTip properties, with Formatted and IsChecked
' companions for some columns. Reads go through ItemModel, which is the base's ItemModelBase.
' Writes go into the model through ChangePropertyValue, raise notifications for the value and the
' companions that depend on it, flag the model, the row and, when attached, the parent collection
' as modified, and then report the old value through PropertyModified. Labels, visibility,
' tooltips and formatted text first ask user hooks and fall back to built-in defaults. In design
' mode the getters return placeholders, and the constructor links no collection.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Row view model; ParentCollection and ItemModel are typed views over the base's
''' ParentListCollection and ItemModelBase.
''' </summary>
Public Class Diary_SelectActivityPlansInWeekByTeacherViewModel
    Inherits ListItemBaseViewModel
    Public ReadOnly Property ParentCollection As Diary_SelectActivityPlansInWeekByTeacherViewModelCollection
        Get
            ' The constructor here sets ParentListCollection only outside design mode, so callers
            ' reached from design-mode instances should expect this to be whatever the base holds.
            Return ParentListCollection
        End Get
    End Property

    Public Property ItemModel As Diary_SelectActivityPlansInWeekByTeacherModel
        Get
            Return ItemModelBase
        End Get
        Set(value As Diary_SelectActivityPlansInWeekByTeacherModel)
            ' Assigning the model directly raises no property notifications and sets no modified
            ' flags; only the column setters below do that.
            ItemModelBase = value
        End Set
    End Property


    <VSEditor("tblActivityPlan", "ActivityPlan")>
    Public Property [ActivityPlan] As Guid
        Get
            ' Design mode returns a fixed placeholder so the designer can render without a model.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ActivityPlan
            Else
                ' ActivityPlan is a non-nullable Guid, so Nothing yields the type's default value
                ' and a row without a model reads like a default plan id.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' With no model attached, the assignment is dropped: no notification, no modified
            ' flag, no PropertyModified call.
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue so PropertyModified receives the pre-change
                ' value.
                Dim currentValue = ItemModel.ActivityPlan
                ' Only the notification depends on ChangePropertyValue returning True; the four
                ' steps after it run regardless, so assigning the same value still marks the
                ' model, row and collection as modified.
                If ChangePropertyValue(ItemModel.ActivityPlan, value, NameOf(ActivityPlan)) Then RaisePropertyChanged(NameOf(ActivityPlan))
                ItemModel.MarkAsModified()
                ' A row built with Attach False can be edited without flagging the collection,
                ' although the row itself is still marked Modified.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(ActivityPlan), currentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property [ActivityPlan_Label] As String
        Get
            Dim Label As String = ""
            ' When UserGetLabelDsc returns False, the caption comes from XperiosLanguage by key
            ' with the English text as default; when it returns True, whatever it left in Label is
            ' used.
            If Not UserGetLabelDsc(NameOf(ActivityPlan), Label) Then
                Label = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property [ActivityPlan_Visible] As Boolean
        Get
            ' A user hook decides first; False and any enum value not listed hide the field, True
            ' shows it, and UseDefault falls through to the view-mode rule.
            Select Case UserCodeCheckVisibility(NameOf(ActivityPlan))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Both branches return True, so under UseDefault ActivityPlan is shown in
                    ' every view mode, whereas the other columns hide empty values during
                    ' search-string entry.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SearchStringEntry Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [ActivityPlan_ToolTip] As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip(NameOf(ActivityPlan))
            ' In Visual Basic a Nothing string compares equal to "", so a missing user tooltip and
            ' an empty one both fall back to the fixed text.
            If ToolTipText = "" Then ToolTipText = "Enter ActivityPlan"
            Return ToolTipText
        End Get
    End Property

    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public Property [ActivityPlanDsc] As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityPlanDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ActivityPlanDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored entirely: the model keeps its text and nothing is
            ' flagged. An empty string is still stored.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim currentValue = ItemModel.ActivityPlanDsc
                    If ChangePropertyValue(ItemModel.ActivityPlanDsc, value, NameOf(ActivityPlanDsc)) Then RaisePropertyChanged(NameOf(ActivityPlanDsc))
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(NameOf(ActivityPlanDsc), currentValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property [ActivityPlanDsc_Label] As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(ActivityPlanDsc), Label) Then
                ' The default text matches ActivityPlan's, so both fields show the same caption
                ' unless the language lookup or a user override tells them apart.
                Label = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property [ActivityPlanDsc_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityPlanDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SearchStringEntry Then
                        ' Because Nothing equals "" in this comparison, during search-string entry
                        ' a description that is Nothing or empty hides the field, and any other
                        ' text shows it.
                        If ActivityPlanDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [ActivityPlanDsc_ToolTip] As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip(NameOf(ActivityPlanDsc))
            If ToolTipText = "" Then ToolTipText = "Enter ActivityPlanDsc"
            Return ToolTipText
        End Get
    End Property

    <VSEditor("tblDiary", "ActivityPlanYear")>
    Public Property [ActivityPlanYear] As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Passes the model's nullable value straight through; an empty model value and a
                ' missing model both read as no value.
                If ItemModel.ActivityPlanYear.HasValue Then
                    Return ItemModel.ActivityPlanYear
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim currentValue = ItemModel.ActivityPlanYear
                ' Visibility is raised too because in search-string entry mode
                ' ActivityPlanYear_Visible depends on whether the year has a value.
                If ChangePropertyValue(ItemModel.ActivityPlanYear, value, NameOf(ActivityPlanYear)) Then RaisePropertyChanged(NameOf(ActivityPlanYear)) : RaisePropertyChanged(NameOf(ActivityPlanYear_Visible))
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(ActivityPlanYear), currentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label key and default text follow the same user-override-then-language pattern as the other
    ''' columns.
    ''' </summary>
    Public ReadOnly Property [ActivityPlanYear_Label] As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(ActivityPlanYear), Label) Then
                Label = XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
            End If
            Return Label
        End Get
    End Property

    Public Property [ActivityPlanYear_IsChecked] As Boolean
        Get
            ' Derived from ActivityPlanYear, so it reads False whenever the model has no year or
            ' there is no model.
            Return ActivityPlanYear.HasValue
        End Get
        Set(value As Boolean)
            ' Both branches assign Nothing, so setting this to either True or False clears
            ' ActivityPlanYear through its setter, which flags the row modified; the getter then
            ' reads False.
            Dim currentValue = ActivityPlanYear.HasValue
            If value = False Then
                ActivityPlanYear = Nothing
            Else
                ActivityPlanYear = Nothing
            End If
            RaisePropertyChanged(NameOf(ActivityPlanYear_IsChecked))
            RaisePropertyChanged(NameOf(ActivityPlanYear_Visible))
            ' The previous checked state, not the previous year, is reported as the old value.
            PropertyModified(NameOf(ActivityPlanYear_IsChecked), currentValue, True)
        End Set
    End Property

    Public ReadOnly Property [ActivityPlanYear_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityPlanYear))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SearchStringEntry Then
                        ' In search-string entry an unset year hides the field, so only criteria
                        ' the user actually filled in stay visible.
                        If Not ActivityPlanYear.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [ActivityPlanYear_ToolTip] As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip(NameOf(ActivityPlanYear))
            If ToolTipText = "" Then ToolTipText = "Enter ActivityPlanYear"
            Return ToolTipText
        End Get
    End Property

    Public ReadOnly Property [EarliestStartDate_Formatted] As String
        Get
            Dim Value As String = ""
            If Not UserGetFormattedValue(NameOf(EarliestStartDate), Value) Then
                ' If no user format exists, a set date is shown as day, abbreviated month and
                ' two-digit year in the current UI culture; an unset date leaves "".
                If EarliestStartDate.HasValue Then Value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EarliestStartDate)
            End If
            Return Value
        End Get
    End Property

    <VSEditor("", "EarliestStartDate")>
    Public Property [EarliestStartDate] As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses the placeholder text using the current culture when the designer
                ' renders.
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.EarliestStartDate.HasValue Then
                    Return ItemModel.EarliestStartDate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim currentValue = ItemModel.EarliestStartDate
                ' Also refreshes the formatted text and visibility, both of which are computed
                ' from EarliestStartDate.
                If ChangePropertyValue(ItemModel.EarliestStartDate, value, NameOf(EarliestStartDate)) Then RaisePropertyChanged(NameOf(EarliestStartDate)) : RaisePropertyChanged(NameOf([EarliestStartDate_Formatted])) : RaisePropertyChanged(NameOf(EarliestStartDate_Visible))
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(EarliestStartDate), currentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property [EarliestStartDate_Label] As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(EarliestStartDate), Label) Then
                Label = XperiosLanguage.GetLanguageString("EarliestStartDate", "Earliest Start Date")
            End If
            Return Label
        End Get
    End Property

    Public Property [EarliestStartDate_IsChecked] As Boolean
        Get
            Return EarliestStartDate.HasValue
        End Get
        Set(value As Boolean)
            Dim currentValue = EarliestStartDate.HasValue
            If value = False Then
                EarliestStartDate = Nothing
            Else
                ' Checking fills in today's local date at midnight and unchecking clears it; both
                ' go through the EarliestStartDate setter, so model, row and collection are
                ' flagged.
                EarliestStartDate = Now.Date
            End If
            RaisePropertyChanged(NameOf(EarliestStartDate_IsChecked))
            RaisePropertyChanged(NameOf(EarliestStartDate_Visible))
            ' Old value reported is the previous checked state.
            PropertyModified(NameOf(EarliestStartDate_IsChecked), currentValue, True)
        End Set
    End Property

    Public ReadOnly Property [EarliestStartDate_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EarliestStartDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SearchStringEntry Then
                        ' During search-string entry the field shows only while a date is set.
                        If Not EarliestStartDate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [EarliestStartDate_ToolTip] As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip(NameOf(EarliestStartDate))
            If ToolTipText = "" Then ToolTipText = "Enter EarliestStartDate"
            Return ToolTipText
        End Get
    End Property

    Public ReadOnly Property [StartDateTime_Formatted] As String
        Get
            Dim Value As String = ""
            If Not UserGetFormattedValue(NameOf(StartDateTime), Value) Then
                ' There is no HasValue guard here because StartDateTime is non-nullable; a row
                ' with no start therefore formats the Date type's default value instead of
                ' returning "".
                Value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
            End If
            Return Value
        End Get
    End Property

    <VSEditor("tblDiary", "StartDateTime")>
    Public Property [StartDateTime] As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                ' An empty model StartDateTime reads as Nothing, the same as a row with no model.
                Return ItemModel.StartDateTime.GetValueOrDefault()
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                ' The old value is read the same way, so an empty StartDateTime reports Nothing.
                Dim currentValue = ItemModel.StartDateTime.GetValueOrDefault()
                ' The explicit Date? type argument matches the model's nullable field; the
                ' incoming Date is wrapped as a value, so assigning Nothing to this property
                ' stores the default Date rather than clearing the field.
                If ChangePropertyValue(Of Date?)(ItemModel.StartDateTime, value, NameOf(StartDateTime)) Then RaisePropertyChanged(NameOf(StartDateTime)) : RaisePropertyChanged(NameOf([StartDateTime_Formatted]))
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(StartDateTime), currentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property [StartDateTime_Label] As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(StartDateTime), Label) Then
                ' Same user-override-then-language lookup as the other labels.
                Label = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property [StartDateTime_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StartDateTime))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SearchStringEntry Then
                        ' Nothing here is the default Date, so search-string entry hides the field
                        ' when the start is empty in the model or equal to that default.
                        If StartDateTime = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [StartDateTime_ToolTip] As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip(NameOf(StartDateTime))
            If ToolTipText = "" Then ToolTipText = "Enter StartDateTime"
            Return ToolTipText
        End Get
    End Property

    <VSEditor("tblActivityPlan", "VenueID")>
    Public Property [VenueID] As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Passes the model's nullable value straight through; no model and no venue both
                ' read as Nothing.
                If ItemModel.VenueID.HasValue Then
                    Return ItemModel.VenueID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim currentValue = ItemModel.VenueID
                ' Visibility is raised too because in search-string entry mode it depends on
                ' VenueID.HasValue.
                If ChangePropertyValue(ItemModel.VenueID, value, NameOf(VenueID)) Then RaisePropertyChanged(NameOf(VenueID)) : RaisePropertyChanged(NameOf(VenueID_Visible))
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(VenueID), currentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property [VenueID_Label] As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(VenueID), Label) Then
                Label = XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
            End If
            Return Label
        End Get
    End Property

    Public Property [VenueID_IsChecked] As Boolean
        Get
            ' Derived from VenueID, so it reads False whenever no venue is set.
            Return VenueID.HasValue
        End Get
        Set(value As Boolean)
            ' Both branches assign Nothing, so setting this to either value clears VenueID through
            ' its setter; the old checked state is what PropertyModified receives.
            Dim currentValue = VenueID.HasValue
            If value = False Then
                VenueID = Nothing
            Else
                VenueID = Nothing
            End If
            RaisePropertyChanged(NameOf(VenueID_IsChecked))
            RaisePropertyChanged(NameOf(VenueID_Visible))
            PropertyModified(NameOf(VenueID_IsChecked), currentValue, True)
        End Set
    End Property

    Public ReadOnly Property [VenueID_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SearchStringEntry Then
                        ' During search-string entry the field shows only while a venue is set.
                        If Not VenueID.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [VenueID_ToolTip] As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip(NameOf(VenueID))
            If ToolTipText = "" Then ToolTipText = "Enter VenueID"
            Return ToolTipText
        End Get
    End Property

    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Guards a row with no collection linked; callers must handle a Nothing parent.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            ' Same guard as above, delegating to the collection's container view model.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property
    ''' <summary>
    ''' Links the row to its collection and, when Attach is True, registers it in the collection's
    ''' VmList; with Attach False the collection link is kept but the row is not listed.
    ''' </summary>
    Public Sub New(ParentCollection As Diary_SelectActivityPlansInWeekByTeacherViewModelCollection, Attach As Boolean)
        MyBase.New()
        If Not Bootstrapper.IsDesignMode Then
            ' Must precede the VmList.Add below, because Me.ParentCollection there reads the
            ' property backed by this field, not the constructor parameter of the same name.
            ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' Type description and initialisation run in every mode, including design mode, after the
        ' parent link is in place.
        Me.ItemTypeDsc = "Diary_SelectActivityPlansInWeekByTeachers"
        Me.InitialiseViewModel()
        ' Add any toolbars or menus for this class
        Me.DefineMenuToolBar()
    End Sub

    ' This section is used to support build the design mode view models.
    Public Shared ReadOnly Property [Diary_SelectActivityPlansInWeekByTeacherViewModel_DesignMode] As Diary_SelectActivityPlansInWeekByTeacherViewModel
        Get
            ' The collection passed here is ignored, because the constructor skips linking in
            ' design mode.
            Dim DesignMode As New Diary_SelectActivityPlansInWeekByTeacherViewModel(New Diary_SelectActivityPlansInWeekByTeacherViewModelCollection, True)
            Dim ItemModel As New Diary_SelectActivityPlansInWeekByTeacherModel()
            ' The empty model is set through ItemModelBase, so no setter runs and nothing is
            ' flagged modified; the getters still take their design-mode branches.
            DesignMode.ItemModelBase = ItemModel
            Return DesignMode
        End Get
    End Property
End Class
