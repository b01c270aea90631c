' Binds one ActivityPlanYear record to an editing form and drives diary scheduling for it. Each
' column property reads from ItemModel, falls back to the lookup view model when no model is
' loaded, and on write updates the model and flags this item as modified; when the item is
' attached, it also flags the parent collection. Companion _Label, _Visible, _ToolTip and
' _Formatted properties feed the UI, and every _Visible getter first asks UserCodeCheckVisibility.
' The academic year and activity rate lookups turn the stored IDs into lookup view models, taken
' from the parent collection's lists when there is a parent collection. Term, teacher, day and
' time settings live only in this view model, and CreateSchedule passes them to
' Schedule.CreateDiary; GetItem, LoadLookups and LoadDiary fetch data through proxies.
Imports System.Collections.ObjectModel
Imports System.Runtime.CompilerServices
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels

Partial Public Class ActivityPlanYearViewModel
    Inherits Core.ViewModels.ListModifyItemBaseViewModel


    ''' <summary>
    ''' Typed form of the base ParentCollection. The setter also hands the same object to
    ''' MyBase.ParentListCollection, so the typed reference and the base-class reference stay the
    ''' same.
    ''' </summary>
    Public Overloads Property ParentCollection As ActivityPlanYearViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As ActivityPlanYearViewModelCollection)
            ' The notification and the base-class assignment both happen only when
            ' ChangePropertyValue reports a change, so assigning the current collection again does
            ' nothing.
            If ChangePropertyValue(m_ParentCollection, value) Then
                RaisePropertyChanged("ParentCollection")
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Backing store for ParentCollection. The constructor sets it, and it is left as Nothing only
    ''' for a standalone item.
    ''' </summary>
    Private m_ParentCollection As ActivityPlanYearViewModelCollection

    ''' <summary>
    ''' There is no separate storage here: the property reads and writes MyBase.ItemModelBase, so
    ''' setting either one changes the other. The constructor, GetItem and the design-mode factory
    ''' are the places that assign it.
    ''' </summary>
    Public Overloads Property ItemModel As Tortenix.Models.ActivityPlanYearModel
        Get
            Return MyBase.ItemModelBase
        End Get
        Set(value As Tortenix.Models.ActivityPlanYearModel)
            MyBase.ItemModelBase = value
        End Set
    End Property


    '---------------------------------
    ' Property Group : Columns in Table: ActivityPlanYear
    '---------------------------------
#Region "ActivityPlanYear Properties"
#Region "ActivityPlanYear Property"
    ''' <summary>
    ''' Key column of the record. Every column property below has the same getter shape: a fixed
    ''' designer value, then the loaded model, then the lookup view model's column, then Nothing.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "ActivityPlanYear")>
    Public Property ActivityPlanYear As System.Guid
        Get
            ' In the XAML designer the getter returns a fixed value and never touches ItemModel,
            ' which is not loaded there.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The loaded model wins. A lookup-only item (no ItemModel) reads the lookup's "ID"
            ' column instead. With neither, Return Nothing yields the Guid default.
            If ItemModel IsNot Nothing Then
                Return ItemModel.ActivityPlanYear
            ElseIf LKActivityPlanYearViewModel IsNot Nothing Then
                Return LKActivityPlanYearViewModel.GetValue(Of Guid)("ID")
            End If
            Return Nothing
        End Get
        Set(value As System.Guid)
            ' The setter dereferences ItemModel without a check, so a model must be loaded before
            ' any column is written. The old value is captured first so PropertyModified can see
            ' what was replaced.
            Dim OldValue As System.Guid = ItemModel.ActivityPlanYear
            Dim modified As Boolean = Me.ChangePropertyValue(ItemModel.ActivityPlanYear, value, "ActivityPlanYear")
            ' PropertyChanged is raised only on a real change. The lines after it still mark the
            ' model and the view model modified even when the same value is assigned.
            If modified Then RaisePropertyChanged("ActivityPlanYear")
            ItemModel.MarkAsModified()
            ' An attached item shares its parent list's dirty state, so the collection is flagged
            ' as well as the item itself.
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            ' The PropertyModified override in this class reacts only to
            ' "ActivityPlanYear"-unrelated names such as ActivityRate_IsChecked, so for a column
            ' name like this one it does nothing.
            PropertyModified("ActivityPlanYear", OldValue)
        End Set
    End Property
    ''' <summary>
    ''' A label set up by the user through UserGetLabelDsc takes priority. Otherwise the text
    ''' resource keyed by the column name is used, with the readable English name as its default.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Label As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear", S) Then
                S = GetTextString("ActivityPlanYear", "Activity Plan Year")
            End If
            Return S
        End Get

    End Property
    ''' <summary>
    ''' Visibility is a two-step decision. UserCodeCheckVisibility picks Hide, Show or
    ''' AutoVisibility, and any other result hides the field. This column always gets
    ''' AutoVisibility, and AutoVisibility shows it in every view mode.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True

                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A user-defined tooltip is used when there is one. VB's string "=" treats Nothing as equal to
    ''' "", so a Nothing result also falls back to the fixed text.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_ToolTip As String
        Get
            Dim S As String = UserDefinedToolTip("ActivityPlanYear")
            If S = "" Then S = "Enter ActivityPlanYear"
            Return S
        End Get
    End Property
#End Region
#Region "ActivityPlan Property"
    ''' <summary>
    ''' Foreign key to the owning activity plan. It follows the same read fallback as
    ''' ActivityPlanYear, using the lookup column "ActivityPlan".
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "ActivityPlan")>
    Public Property ActivityPlan As System.Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ActivityPlan
            ElseIf LKActivityPlanYearViewModel IsNot Nothing Then
                Return LKActivityPlanYearViewModel.GetValue(Of Guid)("ActivityPlan")
            End If
            Return Nothing
        End Get
        Set(value As System.Guid)
            ' As with every non-string column setter here, ItemModel must already be loaded. The
            ' change flags are set whether or not the value differed.
            Dim OldValue As System.Guid = ItemModel.ActivityPlan
            Dim modified As Boolean = Me.ChangePropertyValue(ItemModel.ActivityPlan, value, "ActivityPlan")
            If modified Then RaisePropertyChanged("ActivityPlan")
            ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ActivityPlan", OldValue)
        End Set
    End Property
    Public ReadOnly Property ActivityPlan_Label As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("ActivityPlan", S) Then
                S = GetTextString("ActivityPlan", "Activity Plan")
            End If
            Return S
        End Get

    End Property
    ''' <summary>
    ''' UserCodeCheckVisibility returns AutoVisibility for this name, and AutoVisibility shows the
    ''' field in both view mode and edit mode.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True

                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ToolTip As String
        Get
            Dim S As String = UserDefinedToolTip("ActivityPlan")
            If S = "" Then S = "Enter ActivityPlan"
            Return S
        End Get
    End Property
#End Region
#Region "AcademicYear Property"
    ''' <summary>
    ''' This ID is what AcademicYear_AcademicYearLK matches against when it searches the lookup
    ''' lists, so changing it makes the cached lookup stale. The next read of the lookup then
    ''' searches again.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "AcademicYear")>
    Public Property AcademicYear As System.Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.AcademicYear
            ElseIf LKActivityPlanYearViewModel IsNot Nothing Then
                Return LKActivityPlanYearViewModel.GetValue(Of Guid)("AcademicYear")
            End If
            Return Nothing
        End Get
        Set(value As System.Guid)
            ' The AcademicYear_AcademicYearLK setter writes here when the user picks another
            ' academic year, which also marks the item modified.
            Dim OldValue As System.Guid = ItemModel.AcademicYear
            Dim modified As Boolean = Me.ChangePropertyValue(ItemModel.AcademicYear, value, "AcademicYear")
            If modified Then RaisePropertyChanged("AcademicYear")
            ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("AcademicYear", OldValue)
        End Set
    End Property
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("AcademicYear", S) Then
                ' The resource key is the bare column name, while the derived lookup columns
                ' further down use their own prefixed keys.
                S = GetTextString("AcademicYear", "Academic Year")
            End If
            Return S
        End Get

    End Property
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True

                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            Dim S As String = UserDefinedToolTip("AcademicYear")
            If S = "" Then S = "Enter AcademicYear"
            Return S
        End Get
    End Property
#End Region
#Region "ActivityRate Property"
    ''' <summary>
    ''' Nullable rate reference. The _IsChecked and _ActivityRateLK properties below are built on
    ''' whether it has a value.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "ActivityRate")>
    Public Property ActivityRate As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then
                ' The Guid returned in the designer is widened to a Nullable with a value, so
                ' design-time ActivityRate_IsChecked reads as ticked.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                ' When a model is loaded but its rate is empty, control skips the ElseIf and
                ' reaches Return Nothing. A loaded model is therefore never backed up by the
                ' lookup view model's value.
                If ItemModel.ActivityRate.HasValue Then Return ItemModel.ActivityRate
            ElseIf LKActivityPlanYearViewModel IsNot Nothing Then
                Return LKActivityPlanYearViewModel.GetValue(Of Guid?)("ActivityRate")
            End If
            Return Nothing
        End Get
        Set(value As System.Nullable(Of System.Guid))
            ' The setter accepts Nothing. That is how unticking ActivityRate_IsChecked clears the
            ' rate in the model.
            Dim OldValue As System.Guid? = ItemModel.ActivityRate
            Dim modified As Boolean = Me.ChangePropertyValue(ItemModel.ActivityRate, value, "ActivityRate")
            If modified Then RaisePropertyChanged("ActivityRate")
            ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ActivityRate", OldValue)
        End Set
    End Property
    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("ActivityRate", S) Then
                S = GetTextString("ActivityRate", "Activity Rate")
            End If
            Return S
        End Get
    End Property
    ''' <summary>
    ''' There is no separate stored flag: the tick state is derived from the rate every time.
    ''' Setting it edits ActivityRate itself.
    ''' </summary>
    Public Property ActivityRate_IsChecked As Boolean
        Get
            'Map IsChecked to HasValue
            Return Me.ActivityRate.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = Me.ActivityRate.HasValue
            ' Unticking clears the rate through the ActivityRate setter, which marks the model and
            ' the parent collection modified.
            If Not value Then
                Me.ActivityRate = Nothing
            Else
                 ' When no non-archived rate exists, only a message is shown and ActivityRate
                 ' stays empty. The later RaisePropertyChanged("ActivityRate_IsChecked") then
                 ' makes the bound check box read HasValue = False again. AvailableActivityRateLK
                 ' can be Nothing when no rate list was ever loaded.
                 If Me.AvailableActivityRateLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & ActivityRate_Label, "No 'Activity Rates' found. Please close this form and define at least one 'Activity Rate' in order to select this option")
                Else
                    ' Picks the first available rate. Because ActivityRate is still empty, the
                    ' ActivityRate_ActivityRateLK setter copies this lookup's ID into
                    ' ActivityRate.
                    Me.ActivityRate_ActivityRateLK = Me.AvailableActivityRateLK(0)
                    RaisePropertyChanged("ActivityRate_ActivityRateLK")
                End If

            End If
            RaisePropertyChanged("ActivityRate_IsChecked")
            ' ActivityRate_Visible depends on HasValue in view mode, so it is refreshed along with
            ' the tick.
            RaisePropertyChanged("ActivityRate_Visible")
            ' The override of PropertyModified reacts to this name by raising Discount_Visible,
            ' because Discount is hidden unless a rate is ticked.
            PropertyModified("ActivityRate_IsChecked", OldValue)
        End Set
    End Property
    ''' <summary>
    ''' UserCodeCheckVisibility makes this depend on the plan's service type category, and in view
    ''' mode the field is also hidden when no rate is set.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Read-only display hides an empty rate instead of showing a blank
                            ' field. In edit mode the field stays visible so a rate can be chosen.
                            If Not Me.ActivityRate.HasValue Then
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
    Public ReadOnly Property ActivityRate_ToolTip As String
        Get
            Dim S As String = UserDefinedToolTip("ActivityRate")
            If S = "" Then S = "Enter ActivityRate"
            Return S
        End Get
    End Property
#End Region
#Region "Frequency Property"
    ''' <summary>
    ''' Single-character column, as the VSEditor MaxLength of 1 states.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Frequency", MaxLength:=1)>
    Public Property Frequency As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Frequency Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.Frequency
            ElseIf LKActivityPlanYearViewModel IsNot Nothing Then
                Return LKActivityPlanYearViewModel.GetValue(Of String)("Frequency")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely, so no change flags are set. An empty string
            ' is accepted and stored.
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.Frequency
                Dim modified As Boolean = Me.ChangePropertyValue(ItemModel.Frequency, value, "Frequency")
                If modified Then RaisePropertyChanged("Frequency")
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Frequency", OldValue)
            End If
        End Set
    End Property
    Public ReadOnly Property Frequency_Label As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("Frequency", S) Then
                S = GetTextString("Frequency", "Frequency")
            End If
            Return S
        End Get

    End Property
    Public ReadOnly Property Frequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Frequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' The comparison with "" is true for both Nothing and an empty string,
                            ' so either one hides the field in view mode.
                            If Frequency = "" Then Return False
                            Return True
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Frequency_ToolTip As String
        Get
            Dim S As String = UserDefinedToolTip("Frequency")
            If S = "" Then S = "Enter Frequency"
            Return S
        End Get
    End Property
#End Region
#Region "Discount Property"
    ''' <summary>
    ''' A user formatter takes priority. Otherwise the value is shown with the "c" format of the
    ''' current culture, for example 12.5 with that culture's currency symbol and its number of
    ''' decimal places.
    ''' </summary>
    Public ReadOnly Property Discount_Formatted As String
        Get
            Dim S As String = ""
            If Not UserGetFormattedValue("Discount", S) Then
                S = String.Format("{0:c}", Discount)
            End If
            Return S
        End Get
    End Property
    ''' <summary>
    ''' Decimal column. The Nothing returned when there is neither a model nor a lookup converts to
    ''' 0.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Discount")>
    Public Property Discount As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.Discount
            ElseIf LKActivityPlanYearViewModel IsNot Nothing Then
                Return LKActivityPlanYearViewModel.GetValue(Of Decimal)("Discount")
            End If
            Return Nothing
        End Get
        Set(value As Decimal)
            Dim OldValue As Decimal = ItemModel.Discount
            Dim modified As Boolean = Me.ChangePropertyValue(ItemModel.Discount, value, "Discount")
            ' Discount_Formatted is derived from this value, so both names are raised together.
            ' They are raised only on a real change.
            If modified Then
                RaisePropertyChanged("Discount")
                RaisePropertyChanged("Discount_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Discount", OldValue)
        End Set
    End Property
    Public ReadOnly Property Discount_Label As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("Discount", S) Then
                S = GetTextString("Discount", "Discount")
            End If
            Return S
        End Get

    End Property
    ''' <summary>
    ''' Two rules stack here. UserCodeCheckVisibility returns Hide unless ActivityRate_IsChecked is
    ''' true, and after that, view mode also hides a zero discount.
    ''' </summary>
    Public ReadOnly Property Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Discount = 0 Then Return False
                            Return True
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Discount_ToolTip As String
        Get
            Dim S As String = UserDefinedToolTip("Discount")
            If S = "" Then S = "Enter Discount"
            Return S
        End Get
    End Property
#End Region
#Region "OrderNo Property"
    ''' <summary>
    ''' Up to 50 characters. As with Frequency, assigning Nothing is ignored.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "OrderNo", MaxLength:=50)>
    Public Property OrderNo As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(OrderNo Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.OrderNo
            ElseIf LKActivityPlanYearViewModel IsNot Nothing Then
                Return LKActivityPlanYearViewModel.GetValue(Of String)("OrderNo")
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.OrderNo
                Dim modified As Boolean = Me.ChangePropertyValue(ItemModel.OrderNo, value, "OrderNo")
                If modified Then RaisePropertyChanged("OrderNo")
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("OrderNo", OldValue)
            End If
        End Set
    End Property
    Public ReadOnly Property OrderNo_Label As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("OrderNo", S) Then
                S = GetTextString("OrderNo", "Order No")
            End If
            Return S
        End Get

    End Property
    ''' <summary>
    ''' UserCodeCheckVisibility returns Hide for OrderNo unless the plan's service type category is
    ''' 10. In view mode it returns AutoVisibility, which here also hides an empty number.
    ''' </summary>
    Public ReadOnly Property OrderNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OrderNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If OrderNo = "" Then Return False
                            Return True
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property OrderNo_ToolTip As String
        Get
            Dim S As String = UserDefinedToolTip("OrderNo")
            If S = "" Then S = "Enter OrderNo"
            Return S
        End Get
    End Property
#End Region
#Region "Status Property"
    ''' <summary>
    ''' Maps the one-letter status code to its display word: C gives Confirmed, D gives Draft and P
    ''' gives Pending. Nothing or any other code gives "", unless a user formatter supplies the
    ''' text.
    ''' </summary>
    Public ReadOnly Property Status_Formatted As String
        Get
            Dim S As String = ""
            If Not UserGetFormattedValue("Status", S) Then
                If Status Is Nothing Then
                    S = ""
                Else
                    Select Case Status
                        Case "C"
                            S = "Confirmed"
                        Case "D"
                            S = "Draft"
                        Case "P"
                            S = "Pending"
                        Case Else
                            S = ""
                    End Select
                End If
            End If

            Return S
        End Get
    End Property
    ''' <summary>
    ''' One-letter status code that Status_Formatted translates. The designer value "C" therefore
    ''' shows as Confirmed.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Status", MaxLength:=1)>
    Public Property Status As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "C"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.Status
            ElseIf LKActivityPlanYearViewModel IsNot Nothing Then
                Return LKActivityPlanYearViewModel.GetValue(Of String)("Status")
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.Status
                Dim modified As Boolean = Me.ChangePropertyValue(ItemModel.Status, value, "Status")
                ' Status_Formatted is derived from Status, so both are raised together on a
                ' change.
                If modified Then
                    RaisePropertyChanged("Status")
                    RaisePropertyChanged("Status_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Status", OldValue)
            End If
        End Set
    End Property
    Public ReadOnly Property Status_Label As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("Status", S) Then
                S = GetTextString("Status", "Status")
            End If
            Return S
        End Get

    End Property
    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In view mode the field is hidden when the code is Nothing or empty,
                            ' even though an unknown code would still show.
                            If Status = "" Then Return False
                            Return True
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Status_ToolTip As String
        Get
            Dim S As String = UserDefinedToolTip("Status")
            If S = "" Then S = "Activity Plan Time Year Status"
            Return S
        End Get
    End Property
#End Region
#Region "ConfirmedDate Property"
    ''' <summary>
    ''' Produces "" when there is no date. Otherwise it shows a two-digit day, an abbreviated month
    ''' name and a two-digit year joined by hyphens; the month name comes from the UI culture of the
    ''' current thread.
    ''' </summary>
    Public ReadOnly Property ConfirmedDate_Formatted As String
        Get
            Dim S As String = ""
            If Not UserGetFormattedValue("ConfirmedDate", S) Then
                If ConfirmedDate.HasValue Then
                    S = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConfirmedDate)
                End If
            End If
            Return S
        End Get
    End Property
    ''' <summary>
    ''' Nullable date. Its getter follows the same pattern as ActivityRate, so a loaded model with
    ''' no date returns Nothing and never falls back to the lookup.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "ConfirmedDate")>
    Public Property ConfirmedDate As System.Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode Then
                ' The string is converted to a Date by VB's implicit conversion, which uses the
                ' current culture's parsing rules.
                Return "01-Jan-2000"
            End If
            If ItemModel IsNot Nothing Then
                If ItemModel.ConfirmedDate.HasValue Then Return ItemModel.ConfirmedDate
            ElseIf LKActivityPlanYearViewModel IsNot Nothing Then
                Return LKActivityPlanYearViewModel.GetValue(Of Date?)("ConfirmedDate")
            End If
            Return Nothing
        End Get
        Set(value As System.Nullable(Of Date))
            ' Nothing is allowed here. ConfirmedDate_IsChecked uses it to clear the date.
            Dim OldValue As Date? = ItemModel.ConfirmedDate
            Dim modified As Boolean = Me.ChangePropertyValue(ItemModel.ConfirmedDate, value, "ConfirmedDate")
            If modified Then
                RaisePropertyChanged("ConfirmedDate")
                RaisePropertyChanged("ConfirmedDate_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ConfirmedDate", OldValue)
        End Set
    End Property
    Public ReadOnly Property ConfirmedDate_Label As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("ConfirmedDate", S) Then
                S = GetTextString("ConfirmedDate", "Confirmed Date")
            End If
            Return S
        End Get
    End Property
    ''' <summary>
    ''' Ticking stores today's date with a midnight time, and unticking clears it. Each change goes
    ''' through the ConfirmedDate setter, so the model and the parent collection are marked
    ''' modified.
    ''' </summary>
    Public Property ConfirmedDate_IsChecked As Boolean
        Get
            'Map IsChecked to HasValue
            Return Me.ConfirmedDate.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = Me.ConfirmedDate.HasValue
            If Not value Then
                Me.ConfirmedDate = Nothing
            Else
                Me.ConfirmedDate = Date.Now.Date
            End If
            RaisePropertyChanged("ConfirmedDate_IsChecked")
            ' ConfirmedDate_Visible reads HasValue in view mode, so it must be refreshed when the
            ' tick changes.
            RaisePropertyChanged("ConfirmedDate_Visible")
            PropertyModified("ConfirmedDate_IsChecked", OldValue)
        End Set
    End Property
    Public ReadOnly Property ConfirmedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConfirmedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In view mode an unset date is hidden. In edit mode the field stays
                            ' visible so a date can be entered.
                            If Not Me.ConfirmedDate.HasValue Then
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
    Public ReadOnly Property ConfirmedDate_ToolTip As String
        Get
            Dim S As String = UserDefinedToolTip("ConfirmedDate")
            If S = "" Then S = "Enter ConfirmedDate"
            Return S
        End Get
    End Property
#End Region
#End Region

#Region "Form size and Postion Persistance"
    ''' <summary>
    ''' gets return stored user form Width
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            ' Uses the width the user stored if it is positive, otherwise 800. The base call is
            ' made twice, once to test and once to return.
            If MyBase.UserGetFormWidth > 0 Then Return MyBase.UserGetFormWidth()
            Return 800
        End Get
    End Property

    ''' <summary>
    ''' gets return stored user form Height
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            ' Same rule as FormWidth, with 470 as the fallback height.
            If MyBase.UserGetFormHeight > 0 Then Return MyBase.UserGetFormHeight()
            Return 470
        End Get
    End Property
#End Region

    Private Property vmLK As ObservableCollection(Of ILKActivityPlanYearViewModel)
    ''' <summary>
    ''' Typed view over MyBase.LKViewModel. The column getters read from it only when no ItemModel
    ''' is loaded.
    ''' </summary>
    Public ReadOnly Property LKActivityPlanYearViewModel As LKActivityPlanYearViewModel
        Get
            Return MyBase.LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Passes through the parent collection's record card, or gives Nothing for a standalone item.
    ''' LoadDiary passes this value on to the diary collection.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentRecordCardViewModel
            End If
        End Get
    End Property
    ''' <summary>
    ''' Like ParentRecordCardViewModel, this is Nothing when the item has no parent collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

    Sub New(ParentCollection As Tortenix.ViewModels.ActivityPlanYearViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As Core.ViewModels.ILKBaseViewModel = Nothing)
        ' ParentCollection is assigned first, because the setter also feeds
        ' MyBase.ParentListCollection and the later lines dereference it.
        Me.ParentCollection = ParentCollection

        Me.ItemModel = ItemModel
        MyBase.LKViewModel = LKViewModel
        ' Attached decides whether later column edits flag the parent collection as modified, so
        ' it is set before any edit can happen.
        Me.Attached = Attach
        ' Only attached items join the collection's vmList. A detached item is still made the
        ' collection's current item on the next line.
        If Attach Then
            Me.ParentCollection.vmList.Add(Me)
        End If
        Me.ParentCollection.CurrentListViewModel = Me

        ' Runs after the model and the lookup are in place. In the designer it skips the toolbar
        ' setup.
        ViewModelInitialisation()

    End Sub
    Private Sub ViewModelInitialisation()
        ' The form opens on its first tab, and ItemTypeDsc is the plural item name that this view
        ' model reports.
        SelectedTabIndex = 0
        ItemTypeDsc = "ActivityPlanYears"

        If Not Bootstrapper.isDesignMode Then
            DefineMenuToolBar()
        End If
    End Sub

    ''' <summary>
    ''' Loads no linked tables for this record. GetItem still calls it after the model arrives.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
    End Sub

    ''' <summary>
    ''' Installs a new lookup view model with an empty lookup model as the base LKViewModel, which
    ''' LKActivityPlanYearViewModel then exposes.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim vm As New LKActivityPlanYearViewModel
        vm.LKActivityPlanYearModel = New LKActivityPlanYearModel
        MyBase.LKViewModel = vm

    End Sub


#Region "LK of LK Lists and Properties for ActivityPlanYearViewModel Record Card"


    ''' <summary>
    ''' An item inside a collection always uses the collection's shared academic year list, so the
    ''' list that LoadLookups stores in m_AcademicYearLK is read only for a standalone item.
    ''' </summary>
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.AcademicYearLK
            Return m_AcademicYearLK
        End Get
        Set(value As List(Of LKAcademicYearViewModel))
            ' The setter raises "AcademicYear" rather than its own name, so controls bound to the
            ' academic year column read their value again against the new list.
            If ChangePropertyValue(m_AcademicYearLK, value) Then
                RaisePropertyChanged("AcademicYear")
            End If
        End Set
    End Property
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)

    ''' <summary>
    ''' Returns only non-archived AcademicYear Lookup table items
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            ' A list returned by the base GetAvailableLK takes priority. Otherwise non-archived
            ' entries are filtered from AcademicYearLK. The result is Nothing if neither source
            ' has a list, and each call returns a new List.
            Dim lkx = GetAvailableLK(Of LKAcademicYearViewModel)()
            If lkx IsNot Nothing Then
                Return lkx.ToList()
            Else
                Return If(AcademicYearLK?.Where(Function(x) Not x.Archive).ToList(), Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' As with AcademicYearLK, the parent collection's list is preferred over the stored one.
    ''' </summary>
    Public Property ActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.ActivityRateLK
            Return m_ActivityRateLK
        End Get
        Set(value As List(Of LKActivityRateViewModel))
            If ChangePropertyValue(m_ActivityRateLK, value) Then
                RaisePropertyChanged("ActivityRate")
            End If
        End Set
    End Property
    Private m_ActivityRateLK As List(Of LKActivityRateViewModel)

    ''' <summary>
    ''' Returns only non-archived ActivityRate Lookup table items
    ''' </summary>
    Public ReadOnly Property AvailableActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            ' Same two-source rule as AvailableAcademicYearLK. ActivityRate_IsChecked takes the
            ' first entry of this list when a rate is ticked.
            Dim lkx = GetAvailableLK(Of LKActivityRateViewModel)()
            If lkx IsNot Nothing Then
                Return lkx.ToList()
            Else
                Return If(ActivityRateLK?.Where(Function(x) Not x.Archive).ToList(), Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the AcademicYear ID into its lookup view model, caching the match in
    ''' m_AcademicYear_AcademicYearLK.
    ''' </summary>
    Public Property AcademicYear_AcademicYearLK As LKAcademicYearViewModel
        Get

            ' When the card above the collection is itself an academic year, that card's own
            ' lookup is returned directly, without searching and without comparing IDs.
            If ParentCollection?.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(AcademicYearViewModel) Then
                Return CType(ParentCollection.ParentRecordCardViewModel, AcademicYearViewModel)?.LKAcademicYearViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.AcademicYearLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso AcademicYearLK Is Nothing Then
                Return Nothing
            End If

            ' The cache is reused only while its ID still equals AcademicYear. For example, after
            ' AcademicYear changes, the IDs differ, the cache is cleared and the list is scanned
            ' again. If no entry matches, the result stays Nothing.
            If m_AcademicYear_AcademicYearLK Is Nothing OrElse m_AcademicYear_AcademicYearLK.ID <> AcademicYear Then
                m_AcademicYear_AcademicYearLK = Nothing
                If ParentCollection IsNot Nothing Then
                    ' Linear scan that stops at the first entry whose ID matches. The list
                    ' searched is the one the getter of AcademicYearLK would return.
                    For Each lk In ParentCollection.AcademicYearLK
                        If lk.ID = AcademicYear Then
                            m_AcademicYear_AcademicYearLK = lk
                            Exit For
                        End If
                    Next
                Else
                    For Each lk In AcademicYearLK
                        If lk.ID = AcademicYear Then
                            m_AcademicYear_AcademicYearLK = lk
                            Exit For
                        End If
                    Next
                End If
            End If
            Return m_AcademicYear_AcademicYearLK
        End Get
        Set(value As LKAcademicYearViewModel)
            ' The chosen lookup is cached first, so the next get finds a matching ID and skips the
            ' search.
            m_AcademicYear_AcademicYearLK = value
            ' Assigning Nothing only clears the cache, and the next read resolves it again from
            ' the unchanged ID. The ID is written only when it actually differs.
            If m_AcademicYear_AcademicYearLK IsNot Nothing AndAlso AcademicYear <> m_AcademicYear_AcademicYearLK.ID Then
                Me.AcademicYear = m_AcademicYear_AcademicYearLK.ID
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If

        End Set
    End Property
    Private m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel
    ''' <summary>
    ''' Null-propagation gives Nothing when no academic year lookup is resolved.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If

            Return Me.AcademicYear_AcademicYearLK?.DisplayName
        End Get
    End Property
    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AcademicYearDsc Value)"
            End If

            ' Null-propagated read of the resolved lookup's description column.
            Return Me.AcademicYear_AcademicYearLK?.AcademicYearDsc
        End Get
    End Property
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("AcademicYear_AcademicYearDsc", S) Then
                ' Labels of derived columns are looked up under a prefixed user key first, then
                ' under the bare column key of the lookup table.
                S = GetTextString("AcademicYearDsc", "Academic Year")
            End If
            Return S
        End Get
    End Property
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In view mode the field is hidden when the description is empty or
                            ' Nothing.
                            If AcademicYear_AcademicYearDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If

            ' When no lookup is resolved, ?. yields Nothing, which the Integer return turns into
            ' 0. The view-mode visibility rule then hides it.
            Return Me.AcademicYear_AcademicYearLK?.AcademicYearNo
        End Get
    End Property
    Public ReadOnly Property AcademicYear_AcademicYearNo_Label As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("AcademicYear_AcademicYearNo", S) Then
                S = GetTextString("AcademicYearNo", "Academic Year No")
            End If
            Return S
        End Get
    End Property
    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If AcademicYear_AcademicYearNo = 0 Then Return False
                            Return True
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession As Date
        Get
            If Bootstrapper.isDesignMode Then
                Return "01-Jan-2000"
            End If

            ' With no resolved lookup, the Nothing becomes the default Date, and that is the value
            ' _Visible tests with "= Nothing".
            Return Me.AcademicYear_AcademicYearLK?.DefaultFirstSession
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted As String
        Get
            Dim S As String = ""
            If Not UserGetFormattedValue("AcademicYear_DefaultFirstSession", S) Then
                ' Formats even the default Date when no lookup is resolved. Unlike
                ' ConfirmedDate_Formatted, there is no emptiness check here.
                S = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_DefaultFirstSession)
            End If
            Return S
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultFirstSession", S) Then
                S = GetTextString("DefaultFirstSession", "Default First Session")
            End If
            Return S
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.AcademicYear_DefaultFirstSession = Nothing Then Return False
                            Return True
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions As Byte
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If

            ' A missing lookup turns into 0 through the Byte return type.
            Return Me.AcademicYear_AcademicYearLK?.DefaultSessions
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultSessions_Label As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultSessions", S) Then
                S = GetTextString("DefaultSessions", "Default Sessions")
            End If
            Return S
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    ' This value has no view-mode emptiness rule, so a 0 still shows.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblAcademicYear", "DefaultMaxSessions")>
    Public ReadOnly Property AcademicYear_DefaultMaxSessions As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If

            ' A missing lookup gives 0, which view mode hides.
            Return Me.AcademicYear_AcademicYearLK?.DefaultMaxSessions
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultMaxSessions_Label As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultMaxSessions", S) Then
                S = GetTextString("DefaultMaxSessions", "Default Max Sessions")
            End If
            Return S
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultMaxSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultMaxSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If AcademicYear_DefaultMaxSessions = 0 Then Return False
                            Return True
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblAcademicYear", "Archive")>
    Public ReadOnly Property AcademicYear_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If

            ' Reads as False when no lookup is resolved, the same as for a lookup that is not
            ' archived.
            Return Me.AcademicYear_AcademicYearLK?.Archive
        End Get
    End Property
    Public ReadOnly Property AcademicYear_Archive_Label As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("AcademicYear_Archive", S) Then
                S = GetTextString("Archive", "Archive")
            End If
            Return S
        End Get
    End Property
    Public ReadOnly Property AcademicYear_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same resolution and caching scheme as AcademicYear_AcademicYearLK, guarded by the rate being
    ''' set: with no ActivityRate the getter returns Nothing and does not touch the cache.
    ''' </summary>
    Public Property ActivityRate_ActivityRateLK As LKActivityRateViewModel
        Get
            If ActivityRate.HasValue = True Then

                ' When the card above is an ActivityRateViewModel, its own lookup is returned
                ' directly.
                If ParentCollection?.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(ActivityRateViewModel) Then
                    Return CType(ParentCollection.ParentRecordCardViewModel, ActivityRateViewModel)?.LKActivityRateViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ActivityRateLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso ActivityRateLK Is Nothing Then
                    Return Nothing
                End If

                ' The cache is reused only while its ID equals ActivityRate. Otherwise the list
                ' that ActivityRateLK would return is scanned for the first match.
                If m_ActivityRate_ActivityRateLK Is Nothing OrElse m_ActivityRate_ActivityRateLK.ID <> ActivityRate Then
                    m_ActivityRate_ActivityRateLK = Nothing
                    If ParentCollection IsNot Nothing Then
                        For Each lk In ParentCollection.ActivityRateLK
                            If lk.ID = ActivityRate Then
                                m_ActivityRate_ActivityRateLK = lk
                                Exit For
                            End If
                        Next
                    Else
                        For Each lk In ActivityRateLK
                            If lk.ID = ActivityRate Then
                                m_ActivityRate_ActivityRateLK = lk
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_ActivityRate_ActivityRateLK
            Else
                Return Nothing
            End If

        End Get
        Set(value As LKActivityRateViewModel)
            m_ActivityRate_ActivityRateLK = value
            ' With ActivityRate set to Nothing, the nullable "<>" gives Nothing, which If treats
            ' as False. The "OrElse ActivityRate Is Nothing" clause is what lets the first pick
            ' write the ID. Picking the rate that is already set changes nothing.
            If m_ActivityRate_ActivityRateLK IsNot Nothing AndAlso (ActivityRate <> m_ActivityRate_ActivityRateLK.ID OrElse ActivityRate Is Nothing) Then
                ' Writing through the ActivityRate setter marks the model modified, and
                ' ActivityRate_IsChecked then reads as True.
                Me.ActivityRate = m_ActivityRate_ActivityRateLK.ID
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If

        End Set
    End Property
    Private m_ActivityRate_ActivityRateLK As LKActivityRateViewModel
    Public ReadOnly Property ActivityRate_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If

            Return Me.ActivityRate_ActivityRateLK?.DisplayName
        End Get
    End Property
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=50)>
    Public ReadOnly Property ActivityRate_ActivityRateDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ActivityRateDsc Value)"
            End If

            Return Me.ActivityRate_ActivityRateLK?.ActivityRateDsc
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateDsc_Label As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("ActivityRate_ActivityRateDsc", S) Then
                S = GetTextString("ActivityRateDsc", "Activity Rate")
            End If
            Return S
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If ActivityRate_ActivityRateDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblActivityRate", "ActivityRateType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateType As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "C"
            End If

            Return Me.ActivityRate_ActivityRateLK?.ActivityRateType
        End Get
    End Property
    ''' <summary>
    ''' Maps the rate type code to display text through a user formatter or a fixed Select. Nothing
    ''' or an unlisted code gives "".
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_Formatted As String
        Get
            Dim S As String = ""
            If Not UserGetFormattedValue("ActivityRate_ActivityRateType", S) Then
                If Me.ActivityRate_ActivityRateType Is Nothing Then
                    S = ""
                Else
                    Select Case Me.ActivityRate_ActivityRateType
                        Case "C"
                            S = "School Charge for Time"
                        Case "D"
                            S = "Charge to Payer"
                        Case "G"
                            S = "Group Membership"
                        Case "H"
                            S = "Instrument Hire"
                        Case "P"
                            S = "Schoole Charge per Pupil"
                        Case Else
                            S = ""
                    End Select
                End If
            End If

            Return S
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateType_Label As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("ActivityRate_ActivityRateType", S) Then
                S = GetTextString("ActivityRateType", "Activity Rate Type")
            End If
            Return S
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.ActivityRate_ActivityRateType = "" Then Return False
                            Return True
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "H"
            End If

            Return Me.ActivityRate_ActivityRateLK?.ActivityRateChargeBasis
        End Get
    End Property
    ''' <summary>
    ''' Same mapping scheme for the charge basis codes H, P and S.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Formatted As String
        Get
            Dim S As String = ""
            If Not UserGetFormattedValue("ActivityRate_ActivityRateChargeBasis", S) Then
                If Me.ActivityRate_ActivityRateChargeBasis Is Nothing Then
                    S = ""
                Else
                    Select Case Me.ActivityRate_ActivityRateChargeBasis
                        Case "H"
                            S = "Hourly Rate"
                        Case "P"
                            S = "ProvisionRate"
                        Case "S"
                            S = "Session Rate"
                        Case Else
                            S = ""
                    End Select
                End If
            End If

            Return S
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Label As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("ActivityRate_ActivityRateChargeBasis", S) Then
                S = GetTextString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
            End If
            Return S
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.ActivityRate_ActivityRateChargeBasis = "" Then Return False
                            Return True
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' False when the rate is unset or unresolved, because ?. yields Nothing and the Boolean return
    ''' turns it into False.
    ''' </summary>
    <VSEditor("tblActivityRate", "Archive")>
    Public ReadOnly Property ActivityRate_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If

            Return Me.ActivityRate_ActivityRateLK?.Archive
        End Get
    End Property
    Public ReadOnly Property ActivityRate_Archive_Label As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("ActivityRate_Archive", S) Then
                S = GetTextString("Archive", "Archive")
            End If
            Return S
        End Get
    End Property
    Public ReadOnly Property ActivityRate_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Factory for the XAML designer. It builds an attached item in a new, empty collection, then
    ''' installs a fresh model through ItemModelBase because the constructor received Nothing.
    ''' </summary>
    Public Shared ReadOnly Property ActivityPlanYearViewModel_DesignMode As ActivityPlanYearViewModel
        Get
            Dim TestModel As New ActivityPlanYearViewModel(New ActivityPlanYearViewModelCollection, True, Nothing)
            Dim ItemModel As New ActivityPlanYearModel
            TestModel.ItemModelBase = ItemModel
            Return TestModel
        End Get
    End Property

    ''' <summary>
    ''' Read by the Term*_Visible getters for the term list. It must be assigned before those
    ''' getters run when the plan is linked to terms.
    ''' </summary>
    Public Property ControllingActivityPlanViewModelCollection As ActivityPlanViewModelCollection

    ''' <summary>
    ''' Origin for ScheduledTimeMultiplier. Only its 07:00 time of day matters to the formatted
    ''' time.
    ''' </summary>
    Private BaseDate As Date = "01-Jan-1900 7:00"

    ''' <summary>
    ''' The plan that owns this year. It requires ParentCollection, and the schedule, visibility and
    ''' term logic read plan-level settings from it.
    ''' </summary>
    Public ReadOnly Property ActivityPlanViewModel As ActivityPlanViewModel
        Get
            Return ParentCollection.ParentViewModel
        End Get
    End Property
    ''' <summary>
    ''' DiaryViewModelCollection - provides a set of DiaryViewModels. Each
    ''' DiaryViewModel is used for a Zendevio Prvision
    ''' </summary>
    Public Property DiaryViewModelCollection As DiaryViewModelCollection
        Get
            Return m_DiaryViewModelCollection
        End Get
        Set(value As DiaryViewModelCollection)
            If ChangePropertyValue(m_DiaryViewModelCollection, value) Then
                RaisePropertyChanged("DiaryViewModelCollection")
            End If

        End Set
    End Property
    Private m_DiaryViewModelCollection As DiaryViewModelCollection


    ''' <summary>
    ''' Number of sessions to schedule in term 1. The term counts are kept only here, not in
    ''' ItemModel, and CreateSchedule reads them.
    ''' </summary>
    Public Property Term1Sessions As Integer
        Get
            Return m_Term1Sessions
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_Term1Sessions, value) Then
                RaisePropertyChanged("Term1Sessions")
            End If
        End Set
    End Property
    Private m_Term1Sessions As Integer

    Public Property Term2Sessions As Integer

        Get
            Return m_Term2Sessions
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_Term2Sessions, value) Then
                RaisePropertyChanged("Term2Sessions")
            End If
        End Set
    End Property
    Private m_Term2Sessions As Integer

    Public Property Term3Sessions As Integer
        Get
            Return m_Term3Sessions
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_Term3Sessions, value) Then
                RaisePropertyChanged("Term3Sessions")
            End If
        End Set
    End Property
    Private m_Term3Sessions As Integer

    Public Property Term4Sessions As Integer
        Get
            Return m_Term4Sessions
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_Term4Sessions, value) Then
                RaisePropertyChanged("Term4Sessions")
            End If
        End Set
    End Property
    Private m_Term4Sessions As Integer

    Public Property Term5Sessions As Integer
        Get
            Return m_Term5Sessions
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_Term5Sessions, value) Then
                RaisePropertyChanged("Term5Sessions")
            End If
        End Set
    End Property
    Private m_Term5Sessions As Integer

    Public Property Term6Sessions As Integer
        Get
            Return m_Term6Sessions
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_Term6Sessions, value) Then
                RaisePropertyChanged("Term6Sessions")
            End If
        End Set
    End Property
    Private m_Term6Sessions As Integer

    Public ReadOnly Property Term1Sessions_Visible As Boolean
        Get
            ' When the plan is linked to terms, each term field is shown only if the controlling
            ' collection's term list contains that term number. Unlinked, term 1 alone is shown
            ' and acts as the single session count.
            If ActivityPlanViewModel.LinkedToTerms = True Then
                Return If(ControllingActivityPlanViewModelCollection.LKAcademicYearTermModelList.Exists(Function(x) x.TermNo = 1), True, False)
            Else
                Return True
            End If
        End Get
    End Property

    Public ReadOnly Property Term2Sessions_Visible As Boolean
        Get
            ' Unlike term 1, terms 2 to 6 are hidden when the plan is not linked to terms.
            If ActivityPlanViewModel.LinkedToTerms = True Then
                Return If(ControllingActivityPlanViewModelCollection.LKAcademicYearTermModelList.Exists(Function(x) x.TermNo = 2), True, False)
            Else
                Return False
            End If
        End Get
    End Property
    Public ReadOnly Property Term3Sessions_Visible As Boolean
        Get
            If ActivityPlanViewModel.LinkedToTerms = True Then
                Return If(ControllingActivityPlanViewModelCollection.LKAcademicYearTermModelList.Exists(Function(x) x.TermNo = 3), True, False)
            Else
                Return False
            End If
        End Get
    End Property
    Public ReadOnly Property Term4Sessions_Visible As Boolean
        Get
            If ActivityPlanViewModel.LinkedToTerms = True Then
                Return If(ControllingActivityPlanViewModelCollection.LKAcademicYearTermModelList.Exists(Function(x) x.TermNo = 4), True, False)
            Else
                Return False
            End If
        End Get
    End Property
    Public ReadOnly Property Term5Sessions_Visible As Boolean
        Get
            If ActivityPlanViewModel.LinkedToTerms = True Then
                Return If(ControllingActivityPlanViewModelCollection.LKAcademicYearTermModelList.Exists(Function(x) x.TermNo = 5), True, False)
            Else
                Return False
            End If
        End Get
    End Property
    Public ReadOnly Property Term6Sessions_Visible As Boolean
        Get
            If ActivityPlanViewModel.LinkedToTerms = True Then
                Return If(ControllingActivityPlanViewModelCollection.LKAcademicYearTermModelList.Exists(Function(x) x.TermNo = 6), True, False)
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label matches term 1's two roles: a per-term count when linked to terms, otherwise the
    ''' overall count.
    ''' </summary>
    Public ReadOnly Property Term1Sessions_Label As String
        Get
            If ActivityPlanViewModel.LinkedToTerms = True Then
                Return "Term 1 Sessions"
            Else
                Return "Sessions"
            End If
        End Get
    End Property
    Public ReadOnly Property Term2Sessions_Label As String
        Get
            Return "Term 2 Sessions"
        End Get
    End Property
    Public ReadOnly Property Term3Sessions_Label As String
        Get
            Return "Term 3 Sessions"
        End Get
    End Property
    Public ReadOnly Property Term4Sessions_Label As String
        Get
            Return "Term 4 Sessions"
        End Get
    End Property
    Public ReadOnly Property Term5Sessions_Label As String
        Get
            Return "Term 5 Sessions"
        End Get
    End Property
    Public ReadOnly Property Term6Sessions_Label As String
        Get
            Return "Term 6 Sessions"
        End Get
    End Property
    Public ReadOnly Property TermSessions_ToolTip As String
        Get
            Return "Enter number of Sessions to schedule for this term"
        End Get
    End Property

#Region "Teacher Properties"
    ''' <summary>
    ''' The teacher chosen in the form. Assigning it here does not change TeacherID; only
    ''' TeacherID_IsChecked copies the ID across.
    ''' </summary>
    Public Property LKTeacherViewModel As LKTeacherViewModel
        Get
            Return m_LKTeacherViewModel
        End Get
        Set(value As LKTeacherViewModel)
            If ChangePropertyValue(m_LKTeacherViewModel, value) Then
                RaisePropertyChanged("LKTeacherViewModel")
            End If

        End Set
    End Property
    Private m_LKTeacherViewModel As LKTeacherViewModel
    ''' <summary>
    ''' Teacher for scheduling. CreateSchedule adds an entry for it to the unavailable-times map
    ''' when it is set and non-empty.
    ''' </summary>
    Public Property TeacherID As System.Nullable(Of System.Guid)
        Get
            Return m_TeacherID
        End Get
        Set(value As System.Nullable(Of System.Guid))
            If ChangePropertyValue(m_TeacherID, value) Then
                RaisePropertyChanged("TeacherID")
            End If
        End Set
    End Property
    Private m_TeacherID As System.Nullable(Of System.Guid)
    Public ReadOnly Property TeacherID_Label As String
        Get
            Return "Teacher"
        End Get
    End Property
    Public ReadOnly Property TeacherID_ToolTip As String
        Get
            Return "Teacher"
        End Get
    End Property

    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True

                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Derived from TeacherID.HasValue, the same way as ActivityRate_IsChecked. Unticking clears
    ''' TeacherID.
    ''' </summary>
    Public Property TeacherID_IsChecked() As Boolean
        Get
            Return Me.TeacherID.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = Me.TeacherID.HasValue
            If Not value Then
                Me.TeacherID = Nothing
            Else
                ' With no available teacher only a message is shown and TeacherID stays empty.
                ' Otherwise the first available teacher becomes LKTeacherViewModel and its ID is
                ' copied to TeacherID.
                If Me.AvailableTeacherLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & TeacherID_Label, "No 'Teachers' found. Please close this form and define at least one 'TEacher' in order to select this option")
                Else
                    Me.LKTeacherViewModel = Me.AvailableTeacherLK(0)
                    RaisePropertyChanged("LKTeacherViewModel")
                    Me.TeacherID = Me.LKTeacherViewModel.ID
                End If

            End If
            ' TeacherID_Visible is raised too, to keep the same notification pattern as the other
            ' check boxes.
            RaisePropertyChanged("TeacherID_IsChecked")
            RaisePropertyChanged("TeacherID_Visible")
            PropertyModified("TeacherID_IsChecked", OldValue)
        End Set
    End Property
#End Region
#Region "Day Scheduling Properties"
    Public Property SetDay As Boolean
        Get
            Return m_SetDay
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_SetDay, value) Then
                RaisePropertyChanged("SetDay")
            End If
        End Set
    End Property
    Private m_SetDay As Boolean
    Public ReadOnly Property SetDay_Label As String
        Get
            Return "Set Day"
        End Get
    End Property
    ''' <summary>
    ''' Determines is the activity is to be allocated a specific Week Day as part of the scheduling process
    ''' </summary>
    Public Property SetDay_IsChecked As Boolean
        Get
            Return m_SetDay_IsChecked
        End Get
        Set(value As Boolean)
            ' CreateSchedule combines this flag with each Day* flag using AndAlso. While it is
            ' False, every weekday passed to CreateDiary is False whatever the Day* values hold.
            If ChangePropertyValue(m_SetDay_IsChecked, value) Then
                RaisePropertyChanged("SetDay_IsChecked")
            End If
        End Set
    End Property
    Private m_SetDay_IsChecked As Boolean
    Public ReadOnly Property SetDay_ToolTip As String
        Get
            Return "Select days to schedule the activity"
        End Get
    End Property

    ''' <summary>
    ''' Determines if the activity is scheudled on a Sunday
    ''' </summary>
    Public Property DaySunday As Boolean
        Get
            ' Read only by CreateSchedule, as the first (Sunday) entry of DayList.
            Return m_DaySunday
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_DaySunday, value) Then
                RaisePropertyChanged("DaySunday")
            End If
        End Set
    End Property
    Private m_DaySunday As Boolean
    ''' <summary>
    ''' Determines if the activity is scheudled on a Monday
    ''' </summary>
    Public Property DayMonday As Boolean
        Get
            Return m_DayMonday
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_DayMonday, value) Then
                RaisePropertyChanged("DayMonday")
            End If
        End Set
    End Property
    Private m_DayMonday As Boolean
    ''' <summary>
    ''' Determines if the activity is scheudled on a Tuesday
    ''' </summary>
    Public Property DayTuesday As Boolean
        Get
            Return m_DayTuesday
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_DayTuesday, value) Then
                RaisePropertyChanged("DayTuesday")
            End If
        End Set
    End Property
    Private m_DayTuesday As Boolean
    ''' <summary>
    ''' Determines if the activity is scheudled on a Wednesday
    ''' </summary>
    Public Property DayWednesday As Boolean
        Get
            Return m_DayWednesday
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_DayWednesday, value) Then
                RaisePropertyChanged("DayWednesday")
            End If
        End Set
    End Property
    Private m_DayWednesday As Boolean

    ''' <summary>
    ''' Determines if the activity is scheudled on a Thursday
    ''' </summary>
    Public Property DayThursday As Boolean
        Get
            Return m_DayThursday
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_DayThursday, value) Then
                RaisePropertyChanged("DayThursday")
            End If
        End Set
    End Property
    Private m_DayThursday As Boolean
    ''' <summary>
    ''' Determines if the activity is scheudled on a Friday
    ''' </summary>
    Public Property DayFriday As Boolean
        Get
            Return m_DayFriday
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_DayFriday, value) Then
                RaisePropertyChanged("DayFriday")
            End If
        End Set
    End Property
    Private m_DayFriday As Boolean
    ''' <summary>
    ''' Determines if the activity is scheudled on a Saturday
    ''' </summary>
    Public Property DaySaturday As Boolean
        Get
            Return m_DaySaturday
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_DaySaturday, value) Then
                RaisePropertyChanged("DaySaturday")
            End If
        End Set
    End Property
    Private m_DaySaturday As Boolean
#End Region
#Region "Time Schedulimg Properties"
    Public Property SetTime As Boolean
        Get
            Return m_SetTime
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_SetTime, value) Then
                RaisePropertyChanged("SetTime")
            End If


        End Set
    End Property
    Private m_SetTime As Boolean
    ''' <summary>
    ''' When the tick changes, ScheduledTime is reset: unticking gives a time of day of 00:00 and
    ''' ticking gives 09:00. Each string is converted to a Date by VB's implicit conversion.
    ''' </summary>
    Public Property SetTime_IsChecked() As Boolean
        Get
            Return m_SetTime_IsChecked
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_SetTime_IsChecked, value) Then
                RaisePropertyChanged("SetTime_IsChecked")
                If Not value Then
                    ScheduledTime = "00:00"
                Else
                    ScheduledTime = "09:00"
                End If
            End If
        End Set
    End Property

    Private m_SetTime_IsChecked As Boolean
    Public ReadOnly Property SetTime_Label()
        Get
            Return "Set Time"
        End Get
    End Property
    ''' <summary>
    ''' Returns the tooltip to set the Activity From Time.
    ''' </summary>
    Public ReadOnly Property SetTime_ToolTip()
        Get
            Return "Optionally select the Scheduled time"
        End Get
    End Property

    ''' <summary>
    ''' A slider step turned into a time of day in five-minute steps from BaseDate. The value is
    ''' rounded with CInt first, which rounds a .5 to the even neighbour.
    ''' </summary>
    Public Property ScheduledTimeMultiplier As Double
        Get
            Return m_ScheduledTimeMultiplier
        End Get
        Set(value As Double)
            If ChangePropertyValue(m_ScheduledTimeMultiplier, value) Then
                RaisePropertyChanged("ScheduledTimeMultiplier")
                ' Worked example: 13 gives 13 * 5 - 5 = 60 minutes after 07:00, which is 08:00. A
                ' value of 1 gives 07:00 itself, and 0 gives 06:55.
                ScheduledTime = BaseDate.AddMinutes((CInt(value) * 5) - 5)
            End If
        End Set
    End Property
    Private m_ScheduledTimeMultiplier As Double
    ''' <summary>
    ''' Time passed to CreateDiary. The date part depends on where the value came from, and
    ''' ScheduledTime_Formatted shows only the time.
    ''' </summary>
    Public Property ScheduledTime As Date
        Get
            Return m_ScheduledTime
        End Get
        Set(value As Date)
            If ChangePropertyValue(m_ScheduledTime, value) Then
                RaisePropertyChanged("ScheduledTime")
                RaisePropertyChanged("ScheduledTime_Formatted")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Starting time of day before any slider or tick change is 10:15.
    ''' </summary>
    Private m_ScheduledTime As Date = "01-Jan-1900 10:15"
    Public ReadOnly Property ScheduledTime_Formatted As String
        Get
            ' A 12-hour hour with the culture's AM/PM designator, for example 14:30 shows as
            ' "02:30 PM".
            Return ScheduledTime.ToString("hh:mm tt")
        End Get
    End Property

    Public Property DurationMultiplier As Double
        Get
            Return m_DurationMultiplier
        End Get
        Set(value As Double)
            ' Only a real change recomputes Duration. Setting the same multiplier again leaves any
            ' Duration set directly untouched.
            If ChangePropertyValue(m_DurationMultiplier, value) Then
                RaisePropertyChanged("DurationMultiplier")
                ' Same five-minute mapping in minutes: 4 gives 4 * 5 - 5 = 15 minutes, and 1 gives
                ' 0.
                Duration = (CInt(value) * 5) - 5
            End If
        End Set
    End Property
    Private m_DurationMultiplier As Double
    ''' <summary>
    ''' Length in minutes passed to CreateDiary. It starts at 10.
    ''' </summary>
    Public Property Duration As Integer
        Get
            Return m_Duration
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_Duration, value) Then
                RaisePropertyChanged("Duration")
                RaisePropertyChanged("Duration_Formatted")
            End If
        End Set
    End Property
    Private m_Duration As Integer = 10
    Public ReadOnly Property Duration_Formatted As String
        Get
            ' Text is produced by CoreFunctions.MinutesAsHoursAndMinutes from the minute count.
            Return CoreFunctions.MinutesAsHoursAndMinutes(Duration)
        End Get
    End Property

    Public ReadOnly Property Duration_Label As String
        Get
            Return "Duration"
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Delegates to the owning plan. The cast requires ParentCollection.ParentViewModel to be an
    ''' ActivityPlanViewModel, and CType throws if it is another type.
    ''' </summary>
    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            Return CType(Me.ParentCollection.ParentViewModel, ActivityPlanViewModel).AvailableTeacherLK
        End Get
    End Property
    ''' <summary>
    ''' Central visibility rule for the _Visible getters in this class: returns Hide, Show or
    ''' AutoVisibility per column name.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case "ActivityRate", "OrderNo"
                ' The category is read from the owning plan on every call. When it changes,
                ' RefreshVisibles must be called, because this item raises no change for it.
                Dim ActivityCategory As Byte = Me.ActivityPlanViewModel.ServiceType_ServiceTypeCategory
                Select Case ActivityCategory
                    ' Category 10 shows ActivityRate and OrderNo. Edit mode forces Show, while
                    ' view mode uses AutoVisibility so empty values stay hidden. Every other
                    ' category hides both.
                    Case 10
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            Return TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                        Else
                            Return TortenixCoreEnums.CheckVisibilityEnum.Show
                        End If
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End Select
            ' Reading ActivityRate_IsChecked evaluates ActivityRate, so Discount follows the
            ' current rate without a separate flag.
            Case "Discount"
                'hide unless ActivityRate check is enabled
                If ActivityRate_IsChecked = True Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
            Case Else
                Return TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
        End Select

    End Function
    ''' <summary>
    ''' Replaces the base handler. The only reaction is for the rate check box, which raises
    ''' Discount_Visible; every other property name passes through with no effect.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        Select Case PropertyName
            Case "ActivityRate_IsChecked"
                RaisePropertyChanged("Discount_Visible")
        End Select
    End Sub
    ''' <summary>
    ''' Re-raises every visibility and label that depends on the owning plan's service type category
    ''' or its LinkedToTerms flag, which this item cannot observe. The plan side calls it after
    ''' changing them.
    ''' </summary>
    Public Sub RefreshVisibles()
        RaisePropertyChanged("ActivityRate_Visible")
        RaisePropertyChanged("OrderNo_Visible")
        RaisePropertyChanged("Discount_Visible")
        RaisePropertyChanged("Term1Sessions_Label")
        RaisePropertyChanged("Term1Sessions_Visible")
        RaisePropertyChanged("Term2Sessions_Visible")
        RaisePropertyChanged("Term3Sessions_Visible")
        RaisePropertyChanged("Term4Sessions_Visible")
        RaisePropertyChanged("Term5Sessions_Visible")
        RaisePropertyChanged("Term6Sessions_Visible")
    End Sub
    ''' <summary>
    ''' Call to execute <see cref="Schedule.CreateDiary"/>
    ''' in respose to the form's Create Schedule Button
    ''' </summary>
    Public Sub CreateSchedule()

        ' Each run starts from a new, empty diary collection, so results of an earlier run are
        ' dropped before scheduling.
        DiaryViewModelCollection = New DiaryViewModelCollection

        ' Keyed by teacher ID. When a teacher is set, it gets an empty list of unavailable slots,
        ' and CreateDiary receives the map as is.
        Dim UnAvailableTimes As New Dictionary(Of Guid, List(Of PupilActivityWB.UnAvailable))
        Dim selectedtimes As New List(Of PupilActivityWB.UnAvailable)
        ' Only terms with a positive count are added, in term order, so positions close up. For
        ' example, Term1 = 5, Term2 = 0 and Term3 = 4 give {5, 4}.
        Dim SessionList As New List(Of Integer)
        ' Seven entries are passed, Sunday first, and all are False unless Set Day is ticked.
        Dim DayList As Boolean() = {SetDay_IsChecked AndAlso DaySunday, SetDay_IsChecked AndAlso DayMonday, SetDay_IsChecked AndAlso DayTuesday, SetDay_IsChecked AndAlso DayWednesday, SetDay_IsChecked AndAlso DayThursday, SetDay_IsChecked AndAlso DayFriday, SetDay_IsChecked AndAlso DaySaturday}

        'Get Schedules
        If Term1Sessions > 0 Then SessionList.Add(Term1Sessions)
        If Term2Sessions > 0 Then SessionList.Add(Term2Sessions)
        If Term3Sessions > 0 Then SessionList.Add(Term3Sessions)
        If Term4Sessions > 0 Then SessionList.Add(Term4Sessions)
        If Term5Sessions > 0 Then SessionList.Add(Term5Sessions)
        If Term6Sessions > 0 Then SessionList.Add(Term6Sessions)

        'Get a list of all unavailable Times
        'Check if a TeacherId is selected
        If TeacherID.HasValue AndAlso TeacherID <> Guid.Empty Then
            UnAvailableTimes.Add(TeacherID.Value, New List(Of PupilActivityWB.UnAvailable))
        End If
        Dim sc As New Schedule
        ' The terms and venue come from the owning plan's collection, so
        ' ActivityPlanViewModel.ParentCollection must be set.
        Dim SCRC As ServerReplyContext = sc.CreateDiary(Me.ActivityPlanViewModel, Me, Me.AcademicYear_AcademicYearLK,
                                   ActivityPlanViewModel.ParentCollection.LKAcademicYearTermModelList,
                                    ActivityPlanViewModel.ParentCollection.ControllingVenueContactCategory, ScheduledTime, Duration,
                                    Guid.Empty, ActivityPlanViewModel.ParentCollection.ControllingVenueName, "", SessionList, DayList, UnAvailableTimes, selectedtimes)
        ' A failed reply is shown to the user and not returned. The caller cannot tell whether
        ' scheduling succeeded.
        If Not SCRC.Success Then
            BaseViewModel.DisplayErrorMessage("Create Schedule", "Diary Create error " & SCRC.ErrorContext.Message)
        End If
    End Sub

    ''' <summary>
    ''' Overridden in order to correctly handle Academic Year DAta.
    ''' </summary>
    ''' <param name="ID">The ActivityPlanYear.ActivityPlanYear of the item to be selected</param>
    ''' <param name="IncludeDependantsMask">Control included Dependents as a bit significant vbalue</param>
    ''' <returns>A populated <see cref="ServerReplyContext">ServerReplyCOntext</see> </returns>
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the key, then uses the parameterless overload, which reads Me.ID when it fetches.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function


    ''' <summary>
    ''' Loads the record for Me.ID through the proxy. Lookups and the before/after hooks wrap the
    ''' fetch, and the model is installed only on success.
    ''' </summary>
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When the base reports that no refresh is needed, a new ServerReplyContext is returned
        ' without any proxy call.
        If Not Me.UpdateRequired Then Return New ServerReplyContext
        ' Both statements after Then belong to the single-line If. A standalone item loads its own
        ' lookup lists, while an item in a collection reads the collection's lists through
        ' AcademicYearLK and ActivityRateLK.
        If Me.ParentCollection Is Nothing Then Dim LookupsLoaded = Me.LookupsLoaded : Me.LookupsLoaded = Await Me.LoadLookups()

        Me.BeforeGetItem()

        Dim prox = New ActivityPlanYearProxy
        Dim SMR = Await prox.GetActivityPlanYearAsync(Me.ID, False)

        If SMR.Success Then
            ' A successful call with no model is turned into a failure whose message names the
            ' missing ID, so callers see a not-found error instead of an empty form.
            If SMR.Model Is Nothing Then
                SMR.ResultInformation = ""
                SMR.Success = False
                SMR.ErrorContext = New ErrorContext(String.Format("ActivityPlanYear with ID {0} not found", Me.ID), "", "")
                Return SMR.ToServerReplyContext
            End If

            ' The new model replaces any earlier one, and every column getter reads from it from
            ' now on.
            Me.ItemModel = SMR.Model

            LoadLinkedTables()

            AfterGetItem()

            ' The empty property name tells bindings that every property changed, so all columns,
            ' labels and visibilities are read again.
            RaisePropertyChanged("")
            ' Cleared after the model and hooks are in place, so a freshly loaded record starts
            ' clean.
            Me.Modified = False
        End If
        ' On a failed fetch the reply is returned as received, and the current model and Modified
        ' flag stay unchanged.
        Return SMR.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Fills the academic year and activity rate lists once per instance. Later calls skip the
    ''' fetch and still return True.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        If Not Me.LookupsLoaded Then
            ' The flag is set before the first Await, so a second call made while loading is still
            ' in progress does not start another fetch.
            Me.LookupsLoaded = True

            Dim AcademicYearProx = New AcademicYearProxy

            ' ConfigureAwait(False) lets the rest of the method continue on a thread-pool thread.
            ' The list assignments and property-change notifications after it may not run on the
            ' UI thread.
            Dim SMR1 = Await AcademicYearProx.AcademicYearLookupAsync("", False).ConfigureAwait(False)
            Dim AcademicYearList = New List(Of LKAcademicYearViewModel)
            If SMR1.Success Then
                For Each LKM In SMR1.ModelList
                    Dim cs = New LKAcademicYearViewModel With {.LKAcademicYearModel = LKM}
                    AcademicYearList.Add(cs)
                Next
                ' The assignment goes through AcademicYearLK, whose setter raises "AcademicYear"
                ' when the list changes.
                AcademicYearLK = AcademicYearList
            Else
                ' A failed lookup leaves an empty list instead of Nothing, so the lookup getters
                ' search an empty list and return Nothing.
                AcademicYearLK = New List(Of LKAcademicYearViewModel)
            End If
            RaisePropertyChanged("AvailableAcademicYearLK")
            RaisePropertyChanged("AcademicYear_DisplayName")
            RaisePropertyChanged("AcademicYear_DisplayName")

            Dim ActivityRateProx = New ActivityRateProxy

            Dim SMR2 = Await ActivityRateProx.ActivityRateLookupAsync("", False).ConfigureAwait(False)
            Dim ActivityRateList = New List(Of LKActivityRateViewModel)
            If SMR2.Success Then
                For Each LKM In SMR2.ModelList
                    Dim cs = New LKActivityRateViewModel With {.LKActivityRateModel = LKM}
                    ActivityRateList.Add(cs)
                Next
                ' Like AcademicYearLK, the setter raises the column name ("ActivityRate") when the
                ' list changes.
                ActivityRateLK = ActivityRateList
            Else
                ActivityRateLK = New List(Of LKActivityRateViewModel)
            End If
            RaisePropertyChanged("AvailableActivityRateLK")
            RaisePropertyChanged("ActivityRate_DisplayName")
            RaisePropertyChanged("ActivityRate_DisplayName")
        End If

        ' The result is True whether or not either lookup succeeded. Failures show up only as
        ' empty lists.
        Return True
    End Function

    ''' <summary>
    ''' Replaces DiaryViewModelCollection with one built for this record's parents, then loads the
    ''' diary stored under this item's ID.
    ''' </summary>
    Public Async Function LoadDiary() As Task
        DiaryViewModelCollection = New DiaryViewModelCollection(ParentRecordCardViewModel, ParentContainerViewModel, Me, False)
        Await DiaryViewModelCollection.GetDiary(ID)
        ' Raised again after loading, because the setter raised only when the new, still-empty
        ' collection was assigned.
        RaisePropertyChanged("DiaryViewModelCollection")
    End Function

End Class
