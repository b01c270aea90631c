' Provides the editable and display-only fields of one activity plan year row, each backed by
' ItemModel when it is present, otherwise by the lookup view model, and otherwise by a blank
' value. Each field comes with companion Label, Visible, ToolTip or Formatted properties. These
' first take any user override (UserGetLabelDsc, UserCodeCheckVisibility, UserDefinedToolTip,
' UserGetFormattedValue) and then fall back to XperiosLanguage text with an English default. The
' AcademicYear_* and ActivityRate_* values are read through AcademicYear_AcademicYearLK and
' ActivityRate_ActivityRateLK, while the lookup lists themselves come from the parent collection
' whenever one exists. Both setters follow the same order: change the value, raise notifications,
' mark the model, flag the collection and the row as modified, then report the old value through
' PropertyModified.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports System.Linq
Imports System.Collections.Generic

Partial Public Class ActivityPlanYearViewModel

    Private RefreshingDiaryTermSummaryViewModelList As Boolean = False
    Private m_CalculationRequired As Boolean = True
    ''' <summary>
    ''' Fixed English heading texts kept as field initialisers; unlike the Label properties below,
    ''' they do not pass through UserGetLabelDsc or XperiosLanguage in this part of the class.
    ''' </summary>
    Private _FromDate_ColLabel As String = "From"
    Private _DayOfWeek_ColLabel As String = "Day"
    Private _StartTime_ColLabel As String = "Start"
    Private _EndTime_ColLabel As String = "End"
    Private _Duration_ColLabel As String = "Dur"
    Private _TeacherNames_ColLabel As String = "Teacher(s)"
    Private _Term_ColLabel As String = "Term"

    ''' <summary>
    ''' The getter gives ItemModel precedence over the lookup view model, so a row with an item
    ''' model never reads the lookup value, even when the item model's date is empty.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term6StartDate")>
    Public Property Term6StartDate As Date?
        Get
            ' The designer gets a fixed sample date so bound controls render without a loaded
            ' model.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If Me.ItemModel IsNot Nothing Then
                If ItemModel.Term6StartDate.HasValue Then
                    Return CDate(ItemModel.Term6StartDate)
                Else
                    Return Nothing
                End If
            ElseIf LKActivityPlanYearViewModel IsNot Nothing Then
                ' The column name passed to GetValue must match the lookup model's field name
                ' exactly, because the value is looked up by this string.
                Return LKActivityPlanYearViewModel.GetValue(Of Date?)("Term6StartDate")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Date?)
            ' Without an ItemModel the assignment is discarded: no notification is raised and no
            ' modified flag is set.
            If Me.ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so that
                ' PropertyModified at the end receives the pre-change date.
                Dim oldValue As Date? = ItemModel.Term6StartDate
                ' Notifications fire only when ChangePropertyValue returns True. The Formatted and
                ' Visible names are raised as well because Term6StartDate_Visible reads this value
                ' to decide whether to show in Details mode.
                If Me.ChangePropertyValue(Of Date?)(ItemModel.Term6StartDate, value, "Term6StartDate") Then
                    Me.RaisePropertyChanged("Term6StartDate")
                    Me.RaisePropertyChanged("Term6StartDate_Formatted") 'Ensure the Formatted value is also refreshed
                    Me.RaisePropertyChanged("Term6StartDate_Visible") 'Ensure the Visible value is also refreshed
                End If

                'Ensure the model is marked as modified to avoid a value being saved despite not 
                'having been modified.
                Me.ItemModel.MarkAsModified()
                ' The modified flags below are set even when ChangePropertyValue returned False.
                ' The cast requires an attached row's ParentCollection to be a
                ' ListBaseViewModelCollection(Of ActivityPlanYearViewModel); any other type makes
                ' CType throw.
                If Me.Attached Then
                    CType(Me.ParentCollection, ListBaseViewModelCollection(Of ActivityPlanYearViewModel)).Modified = True
                End If
                Me.Modified = True
                ' The True argument and the captured old value go to PropertyModified after all
                ' flags are set, so any handler it reaches sees the row already marked as
                ' modified.
                Me.PropertyModified(Of Date?)("Term6StartDate", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Term6StartDate_Label As String
        Get
            Dim dsc As String = ""
            ' The user override is keyed by the property name, while the language lookup is keyed
            ' by the column name. UserGetLabelDsc fills dsc only when it returns True; otherwise
            ' the translated text, or "Term 6 Start Date", is used.
            If UserGetLabelDsc("Term6StartDate", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("Term6StartDate", "Term 6 Start Date") '"Term 6 Start Date"
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Presents the nullable date as a checkbox: checked exactly when a date is present.
    ''' </summary>
    Public Property Term6StartDate_IsChecked As Boolean
        Get
            Return Term6StartDate.HasValue
        End Get
        Set(value As Boolean)
            Dim old_value As Boolean = Term6StartDate.HasValue
            ' Checking stores today's date with the time stripped, so a check made mid-afternoon
            ' stores that day at midnight. Setting True when a date already exists replaces that
            ' date with today's. Unchecking clears the date to Nothing.
            Dim NewVal As Date? = If(value, Date.Now.Date, New Date?)
            ' Assigning through the Term6StartDate property, rather than the model, runs the full
            ' setter: change tracking, the three Term6StartDate notifications and PropertyModified
            ' for the date.
            Me.Term6StartDate = NewVal

            ' The checkbox notifications come on top of those from the date setter, so a bound
            ' checkbox refreshes even though its value is derived rather than stored.
            Me.RaisePropertyChanged("Term6StartDate_IsChecked")
            Me.RaisePropertyChanged("Term6StartDate_Visible")
            ' A second PropertyModified is recorded under the checkbox name, with the Boolean
            ' state from before the change.
            Me.PropertyModified(Of Boolean)("Term6StartDate_IsChecked", old_value, True)
        End Set
    End Property

    ''' <summary>
    ''' An explicit Hide or Show from user code decides on its own. With Notspecified, Details mode
    ''' hides an empty date and every other view mode shows the field.
    ''' </summary>
    Public ReadOnly Property Term6StartDate_Visible() As Boolean
        Get
            Dim Visible As Boolean
            Select Case Me.UserCodeCheckVisibility("Term6StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Details
                            If (Term6StartDate.HasValue = False) Then
                                Visible = False
                            Else
                                Visible = True
                            End If
                        Case Else
                            Visible = True
                    End Select
                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field.
                Case Else
                    Visible = False
            End Select

            Return Visible
        End Get
    End Property

    Public ReadOnly Property Term6StartDate_ToolTip As String
        Get
            ' An override counts as present only when it is non-empty. In Visual Basic, a Nothing
            ' string also equals "", so a missing override falls through to the translated
            ' default.
            Dim tt As String = Me.UserDefinedToolTip("Term6StartDate")
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString("Term6StartDate_ToolTip", "Enter Term 6 Start Date")
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Follows the same ItemModel, then lookup view model, then default order as Term6StartDate,
    ''' with False as the blank value.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Virtual")>
    Public Property [Virtual] As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Me.ItemModel IsNot Nothing Then
                Return ItemModel.Virtual
            ElseIf LKActivityPlanYearViewModel IsNot Nothing Then
                Return LKActivityPlanYearViewModel.GetValue(Of Boolean)("Virtual")
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            ' As with Term6StartDate, the assignment is discarded when no ItemModel is present.
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.Virtual
                ' Only "Virtual" is raised, because Virtual_Visible does not depend on the value
                ' and no Formatted companion exists.
                If Me.ChangePropertyValue(Of Boolean)(ItemModel.Virtual, value, "Virtual") Then
                    Me.RaisePropertyChanged("Virtual")
                End If

                'Ensure the model is marked as modified to avoid a value being saved despite not 
                'having been modified.
                Me.ItemModel.MarkAsModified()
                ' Same cast and flagging as in the Term6StartDate setter; it runs whether or not
                ' the value actually changed.
                If Me.Attached Then
                    CType(Me.ParentCollection, ListBaseViewModelCollection(Of ActivityPlanYearViewModel)).Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Boolean)("Virtual", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Virtual_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Virtual", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("Virtual", "Virtual") '"Virtual"
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' A Boolean has no empty state, so with Notspecified the field shows in every view mode,
    ''' Details included.
    ''' </summary>
    Public ReadOnly Property Virtual_Visible() As Boolean
        Get
            Dim Visible As Boolean
            Select Case Me.UserCodeCheckVisibility("Virtual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Visible = True
                    End Select
                Case Else
                    Visible = False
            End Select
            Return Visible
        End Get
    End Property
    Public ReadOnly Property Virtual_ToolTip As String
        Get
            ' As with the Term6StartDate tooltip, a Nothing or empty override falls back to the
            ' translated "Enter Virtual" text.
            Dim tt As String = Me.UserDefinedToolTip("Virtual")
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString("Virtual_ToolTip", "Enter Virtual") 'default value.
            End If
            Return tt
        End Get
    End Property
    ''' <summary>
    ''' Typed view of LKViewModel. CType returns Nothing when LKViewModel is Nothing and throws when
    ''' it holds a different type, so the getters above rely on LKViewModel being Nothing or an
    ''' LKActivityPlanYearViewModel.
    ''' </summary>
    Public ReadOnly Property LKActivityPlanYearViewModel() As LKActivityPlanYearViewModel
        Get
            Return CType(Me.LKViewModel, LKActivityPlanYearViewModel)
        End Get
    End Property
    ''' <summary>
    ''' A row resolves its root through its collection. Without a collection there is no root, and
    ''' Nothing is returned instead of throwing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel()
        End Get
    End Property
    Public Sub New(ByVal ParentCollection As ActivityPlanYearViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)

        ' The parent collection is stored before the rest so that ParentViewModel can be taken
        ' from it. The null-conditional allows a Nothing collection here.
        MyBase.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel

        MyBase.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel

        ' Passing Attach as True also requires a non-Nothing ParentCollection, because the row is
        ' added to ParentCollection.VmList on the next line.
        Me.Attached = Attach
        MyBase.ComplexViewModel = ComplexViewModel
        ' The row joins VmList before InitialiseViewModel runs, and all constructor fields are
        ' assigned by then.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        Me.ItemTypeDsc = "ActivityPlanYears"
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' This function is called to initialise the LK View Model associated
    ''' with this Edit or Child View.  The procedure should also instantiate and assign the LK Model.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitLookupViewModel()
        ' Each call replaces LKViewModel with a new instance that holds a fresh
        ' LKActivityPlanYearModel, discarding any lookup view model assigned earlier.
        Dim vm As New LKActivityPlanYearViewModel
        vm.LKActivityPlanYearModel = New LKActivityPlanYearModel 'This is List View so add a new model object
        Me.LKViewModel = vm
    End Sub

    ''' <summary>
    ''' Rows in a collection share the collection's lookup list. The setter writes only the row's
    ''' own m_AcademicYearLK, which the getter returns only when ParentCollection is Nothing.
    ''' </summary>
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If ParentCollection Is Nothing = False Then
                Return ParentCollection.AcademicYearLK
            Else
                Return m_AcademicYearLK
            End If
        End Get
        Set(value As List(Of LKAcademicYearViewModel))
            ' ChangePropertyValue receives an empty property name, and "AcademicYear" is raised
            ' only when it reports a change.
            If Me.ChangePropertyValue(Of List(Of LKAcademicYearViewModel))(m_AcademicYearLK, value, "") Then
                Me.RaisePropertyChanged("AcademicYear")
            End If
        End Set
    End Property
    Public ReadOnly Property AvailableAcademicYearLK() As List(Of LKAcademicYearViewModel)
        Get
            ' A list from GetAvailableLK wins and is copied with ToList. Otherwise the full lookup
            ' list is filtered under the "AcademicYear" key, and Nothing comes back only when
            ' neither source exists.
            Dim lst = Me.GetAvailableLK(Of LKAcademicYearViewModel)()
            If lst IsNot Nothing Then Return lst.ToList

            If Me.AcademicYearLK IsNot Nothing Then
                Return Me.FilterLookup(Of LKAcademicYearViewModel)("AcademicYear", Me.AcademicYearLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AcademicYearDsc Value)"
            ' The null-conditional yields Nothing when no academic year lookup entry is resolved.
            Return Me.AcademicYear_AcademicYearLK?.AcademicYearDsc
        End Get
    End Property
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("AcademicYear_AcademicYearDsc", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year") '"Academic Year"
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible() As Boolean
        Get
            Dim Visible As Boolean
            Select Case Me.UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Details
                            ' A Nothing description compares equal to "" in Visual Basic, so a row
                            ' without a resolved academic year hides this field in Details mode.
                            If Me.AcademicYear_AcademicYearDsc = "" Then
                                Visible = False
                            Else
                                Visible = True
                            End If
                        Case Else
                            Visible = True
                    End Select
                Case Else
                    Visible = False
            End Select
            Return Visible
        End Get
    End Property

    ''' <summary>
    ''' The year's academic year has ended (its year end is past): a plan with such a year has a
    ''' history, and is ended rather than deleted.
    ''' </summary>
    Public ReadOnly Property HasEndDate As Boolean
        Get
            ' The comparison is strict and uses today's date without time: a YearEnd of yesterday
            ' gives True, and a YearEnd of today gives False. A missing lookup entry gives False
            ' without reading YearEnd.
            Return AcademicYear_AcademicYearLK IsNot Nothing AndAlso AcademicYear_AcademicYearLK.YearEnd < Date.Today
        End Get
    End Property

    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.AcademicYear_AcademicYearLK?.AcademicYearNo
        End Get
    End Property
    Public ReadOnly Property AcademicYear_AcademicYearNo_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("AcademicYear_AcademicYearNo", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No") '"Academic Year No"
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible() As Boolean
        Get
            Dim Visible As Boolean
            Select Case Me.UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Details
                            ' An academic year number of 0 counts as empty and is hidden in
                            ' Details mode.
                            If Me.AcademicYear_AcademicYearNo = 0 Then
                                Visible = False
                            Else
                                Visible = True
                            End If
                        Case Else
                            Visible = True
                    End Select
                Case Else
                    Visible = False
            End Select
            Return Visible
        End Get
    End Property

    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Me.AcademicYear_AcademicYearLK?.DefaultFirstSession
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted As String
        Get
            Dim dsc As String = ""
            If UserGetFormattedValue("AcademicYear_DefaultFirstSession", formattedValue:=dsc) = False Then
                ' The format gives a two-digit day, the abbreviated month name in the current UI
                ' culture and a two-digit year, separated by hyphens, so month names follow the
                ' user's interface language.
                dsc = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_DefaultFirstSession)
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("AcademicYear_DefaultFirstSession", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session") '"Default First Session"
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible() As Boolean
        Get
            Dim Visible As Boolean
            Select Case Me.UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Details
                            ' Comparing a Date with Nothing tests against the default Date value,
                            ' so only that default hides the field in Details mode.
                            If Me.AcademicYear_DefaultFirstSession = Nothing Then
                                Visible = False
                            Else
                                Visible = True
                            End If
                        Case Else
                            Visible = True
                    End Select
                Case Else
                    Visible = False
            End Select
            Return Visible
        End Get
    End Property

    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.AcademicYear_AcademicYearLK?.DefaultSessions
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultSessions_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("AcademicYear_DefaultSessions", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions") '"Default Sessions"
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Default Sessions has no empty test: with Notspecified it shows in every view mode.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultSessions_Visible() As Boolean
        Get
            Dim Visible As Boolean
            Select Case Me.UserCodeCheckVisibility("AcademicYear_DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Visible = True
                    End Select
                Case Else
                    Visible = False
            End Select
            Return Visible
        End Get
    End Property

    <VSEditor("tblAcademicYear", "OpenSchedule")>
    Public ReadOnly Property AcademicYear_OpenSchedule As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' The Boolean flag is read from the same resolved academic year lookup entry as the
            ' other AcademicYear_* values.
            Return Me.AcademicYear_AcademicYearLK?.OpenSchedule
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenSchedule_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("AcademicYear_OpenSchedule", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule") '"Open Schedule"
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' As with Default Sessions, the flag shows in every view mode unless user code says Hide.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenSchedule_Visible() As Boolean
        Get
            Dim Visible As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_OpenSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Visible = True
                    End Select
                Case Else
                    Visible = False
            End Select
            Return Visible
        End Get
    End Property

    <VSEditor("tblAcademicYear", "OpenProgression")>
    Public ReadOnly Property AcademicYear_OpenProgression As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Read the same way as OpenSchedule, from the resolved academic year lookup entry.
            Return Me.AcademicYear_AcademicYearLK?.OpenProgression
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenProgression_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("AcademicYear_OpenProgression", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("OpenProgression", "Open Progression") '"Open Progression"
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Shown in every view mode unless user code hides it, like the other Boolean academic year
    ''' flags.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenProgression_Visible() As Boolean
        Get
            Dim Visible As Boolean
            Select Case Me.UserCodeCheckVisibility("AcademicYear_OpenProgression")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Visible = True
                    End Select
                Case Else
                    Visible = False
            End Select
            Return Visible
        End Get
    End Property

    <VSEditor("tblAcademicYear", "OpenOrganisationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' The value stays nullable, so an absent academic year and an academic year with no
            ' date both give Nothing.
            Return Me.AcademicYear_AcademicYearLK?.OpenOrganisationInvoicing
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Formatted As String
        Get
            Dim dsc As String = ""
            If UserGetFormattedValue("AcademicYear_OpenOrganisationInvoicing", formattedValue:=dsc) = False Then
                ' Without a date the result stays "", so no text is formatted from an empty value.
                If Me.AcademicYear_OpenOrganisationInvoicing.HasValue Then
                    dsc = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_OpenOrganisationInvoicing)
                End If
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("AcademicYear_OpenOrganisationInvoicing", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing") '"Open Organisation Invoicing"
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Visible() As Boolean
        Get
            Dim Visible As Boolean
            Select Case Me.UserCodeCheckVisibility("AcademicYear_OpenOrganisationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Details
                            ' Is Nothing on a nullable date is True when it has no value, which
                            ' hides the field in Details mode.
                            If Me.AcademicYear_OpenOrganisationInvoicing Is Nothing Then
                                Visible = False
                            Else
                                Visible = True
                            End If
                        Case Else
                            Visible = True
                    End Select
                Case Else
                    Visible = False
            End Select
            Return Visible
        End Get
    End Property

    <VSEditor("tblAcademicYear", "OpenIndividualInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Same pattern as OpenOrganisationInvoicing: a nullable date read from the academic
            ' year lookup entry.
            Return Me.AcademicYear_AcademicYearLK?.OpenIndividualInvoicing
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Formatted As String
        Get
            Dim dsc As String = ""
            If UserGetFormattedValue("AcademicYear_OpenIndividualInvoicing", formattedValue:=dsc) = False Then
                ' An empty date leaves the formatted text as "", while any present date uses the
                ' same dd-MMM-yy UI culture format.
                If Me.AcademicYear_OpenIndividualInvoicing.HasValue Then
                    dsc = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_OpenIndividualInvoicing)
                End If
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("AcademicYear_OpenIndividualInvoicing", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing") '"Open Individual Invoicing"
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Visible() As Boolean
        Get
            Dim Visible As Boolean
            Select Case Me.UserCodeCheckVisibility("AcademicYear_OpenIndividualInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Details
                            ' An empty date hides this field in Details mode, matching the
                            ' organisation invoicing rule.
                            If Me.AcademicYear_OpenIndividualInvoicing Is Nothing Then
                                Visible = False
                            Else
                                Visible = True
                            End If
                        Case Else
                            Visible = True
                    End Select
                Case Else
                    Visible = False
            End Select
            Return Visible
        End Get
    End Property

    <VSEditor("tblAcademicYear", "OpenOrganisationApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' A nullable date read through the same academic year lookup entry, with a fixed
            ' sample date for the designer.
            Return Me.AcademicYear_AcademicYearLK?.OpenOrganisationApplicationInvoicing
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Formatted As String
        Get
            Dim dsc As String = ""
            If UserGetFormattedValue("AcademicYear_OpenOrganisationApplicationInvoicing", formattedValue:=dsc) = False Then
                ' Formatted only when a date is present; otherwise the empty string is returned
                ' unless user code supplied a value.
                If Me.AcademicYear_OpenOrganisationApplicationInvoicing.HasValue Then
                    dsc = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_OpenOrganisationApplicationInvoicing)
                End If
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("AcademicYear_OpenOrganisationApplicationInvoicing", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing") '"Open Organisation Application Invoicing"
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Visible() As Boolean
        Get
            Dim Visible As Boolean
            Select Case Me.UserCodeCheckVisibility("AcademicYear_OpenOrganisationApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Details
                            ' Hidden in Details mode when the date is empty, shown in any other
                            ' view mode.
                            If Me.AcademicYear_OpenOrganisationApplicationInvoicing Is Nothing Then
                                Visible = False
                            Else
                                Visible = True
                            End If
                        Case Else
                            Visible = True
                    End Select
                Case Else
                    Visible = False
            End Select
            Return Visible
        End Get
    End Property

    <VSEditor("tblAcademicYear", "OpenIndividualApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' A nullable date from the academic year lookup entry, following the other application
            ' invoicing field.
            Return Me.AcademicYear_AcademicYearLK?.OpenIndividualApplicationInvoicing
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Formatted As String
        Get
            Dim dsc As String = ""
            If UserGetFormattedValue("AcademicYear_OpenIndividualApplicationInvoicing", formattedValue:=dsc) = False Then
                ' No date gives "", and a present date is formatted as dd-MMM-yy in the current UI
                ' culture.
                If Me.AcademicYear_OpenIndividualApplicationInvoicing.HasValue Then
                    dsc = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_OpenIndividualApplicationInvoicing)
                End If
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("AcademicYear_OpenIndividualApplicationInvoicing", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing") '"Open Individual Application Invoicing"
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Visible() As Boolean
        Get
            Dim Visible As Boolean
            Select Case Me.UserCodeCheckVisibility("AcademicYear_OpenIndividualApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Details
                            ' An empty date hides this field in Details mode; other view modes
                            ' always show it.
                            If Me.AcademicYear_OpenIndividualApplicationInvoicing Is Nothing Then
                                Visible = False
                            Else
                                Visible = True
                            End If
                        Case Else
                            Visible = True
                    End Select
                Case Else
                    Visible = False
            End Select
            Return Visible
        End Get
    End Property
    ''' <summary>
    ''' Archive has only label and visibility members here; its text falls back to the translated
    ''' "Archive".
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("AcademicYear_Archive", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("Archive", "Archive") '"Archive"
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property AcademicYear_Archive_Visible() As Boolean
        Get
            Dim Visible As Boolean
            ' With no value to test, only an explicit Hide, or an unrecognised enum value, hides
            ' Archive.
            Select Case Me.UserCodeCheckVisibility("AcademicYear_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Visible = True
                    End Select
                Case Else
                    Visible = False
            End Select
            Return Visible
        End Get
    End Property

    ''' <summary>
    ''' The same sharing rule as AcademicYearLK: the collection's list wins, and the row's
    ''' m_ActivityRateLK is used only when ParentCollection is Nothing.
    ''' </summary>
    Public Property ActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            If ParentCollection Is Nothing = False Then
                Return ParentCollection.ActivityRateLK
            Else
                Return m_ActivityRateLK
            End If
        End Get
        Set(value As List(Of LKActivityRateViewModel))
            ' ChangePropertyValue receives an empty name here as well, and "ActivityRate" is
            ' raised only on a reported change.
            If Me.ChangePropertyValue(Of List(Of LKActivityRateViewModel))(m_ActivityRateLK, value, "") Then
                Me.RaisePropertyChanged("ActivityRate")
            End If
        End Set
    End Property
    Public ReadOnly Property AvailableActivityRateLK() As List(Of LKActivityRateViewModel)
        Get
            ' GetAvailableLK takes precedence; otherwise the full activity rate list is filtered
            ' under the "ActivityRate" key, and Nothing results only when both sources are
            ' missing.
            Dim lst = Me.GetAvailableLK(Of LKActivityRateViewModel)()
            If lst IsNot Nothing Then Return lst.ToList

            If Me.ActivityRateLK IsNot Nothing Then
                Return Me.FilterLookup(Of LKActivityRateViewModel)("ActivityRate", Me.ActivityRateLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property ActivityRate_ActivityRateDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ActivityRateDsc Value)"
            ' Nothing is returned when no activity rate lookup entry is resolved.
            Return Me.ActivityRate_ActivityRateLK?.ActivityRateDsc
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateDsc_Label As String
        Get
            Dim dsc As String = ""
            ' The override is looked up under the full property name, and the translation under
            ' the column name with "Activity Rate" as the English fallback.
            If UserGetLabelDsc("ActivityRate_ActivityRateDsc", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate") '"Activity Rate"
            End If
            Return dsc
        End Get
    End Property
End Class
