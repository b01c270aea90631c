' Wraps one TuitionBillingModel as a bindable row of a TuitionBillingViewModelCollection, giving
' each billing column a value property plus helper properties for label, visibility and tooltip,
' and for some columns a formatted text or an IsChecked toggle. Every value getter tries a
' design-mode sample first, then the wrapped ItemModel, then the LKTuitionBillingViewModel lookup
' row, and returns the type's default if neither exists. Every value setter writes into ItemModel,
' raises change notifications, marks the model, this item and (when Attached) the parent
' collection as modified, and then reports the old value through PropertyModified. ItemModel must
' be assigned before any setter runs, and ParentCollection must be set before a setter runs while
' Attached.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class TuitionBillingViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

    ''' <summary>
    ''' Backing field for ParentCollection; it is written only through the property so that the base
    ''' class's ParentListCollection stays in step with it.
    ''' </summary>
    Private m_ParentCollection As TuitionBillingViewModelCollection

#Region "LK Columns"
    Private m_ActivityRateLK As List(Of LKActivityRateViewModel)
    Private m_BursaryLK As List(Of LKBursaryViewModel)
    Private m_RemissionLK As List(Of LKRemissionViewModel)
    Private m_TuitionApplicant_TuitionApplicantLK As LKTuitionApplicantViewModel
    Private m_ActivityPlan_ActivityPlanLK As LKActivityPlanViewModel
    Private m_ActivityRate_ActivityRateLK As LKActivityRateViewModel
    Private m_Debtor_DebtorLK As LKDebtorViewModel
    Private m_Bursary1_BursaryLK As LKBursaryViewModel
    Private m_Bursary2_BursaryLK As LKBursaryViewModel
    Private m_Remission_RemissionLK As LKRemissionViewModel
    Private m_Package_PackageLK As LKPackageViewModel
    Private m_DLInvoiceViewModelCollection As DLInvoiceViewModelCollection
#End Region

#Region "ParentCollection"
    Public Property ParentCollection() As TuitionBillingViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(ByVal value As TuitionBillingViewModelCollection)
            ' The property name passed to ChangePropertyValue is empty here, and the notification
            ' is raised explicitly below only when the value actually changed.
            If ChangePropertyValue(Of TuitionBillingViewModelCollection)(m_ParentCollection, value, "") Then
                RaisePropertyChanged("ParentCollection")
                ' Hands the same collection to the base class, so the generic list logic and this
                ' typed property always point at one collection.
                Me.ParentListCollection = value
            End If
        End Set
    End Property
#End Region
#Region "ItemModel"

    ''' <summary>
    ''' The underlying Model this ViewModel is decorating on top of
    ''' </summary>
    Public Property ItemModel() As TuitionBillingModel
        Get
            ' CType passes Nothing through unchanged, so this returns Nothing while no model is
            ' attached; it throws InvalidCastException if ItemModelBase holds some other model
            ' type.
            Return CType(ItemModelBase, TuitionBillingModel)
        End Get
        Set(ByVal value As TuitionBillingModel)
            ' Stores the model in the base-class slot, so the typed getter above and the base
            ' class share one reference.
            ItemModelBase = value
        End Set
    End Property
#End Region

#Region "Properties exposed for Databinding"
#Region "Columns"

#Region "TuitionBilling"
    ''' <summary>
    ''' (GUID) Key in Tuition Billing table
    ''' </summary>
    <VSEditor("tblTuitionBilling", "TuitionBilling")>
    Public Property TuitionBilling() As System.Guid
        Get

            ' In the visual designer no model exists, so a fixed sample value is returned to let
            ' bound controls render.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' A real model wins over the lookup row; the lookup row is only consulted when this
            ' view model wraps no ItemModel.
            If ItemModel IsNot Nothing Then Return ItemModel.TuitionBilling
            If LKTuitionBillingViewModel IsNot Nothing Then
                ' The lookup row exposes this key under the column name "ID" rather than
                ' "TuitionBilling", unlike the other columns, which use their own names.
                Return LKTuitionBillingViewModel.GetValue(Of System.Guid)("ID")
            End If
            ' For a Guid property, Return Nothing yields the type's default value, not a null
            ' reference.
            Return Nothing
        End Get
        Set(ByVal value As System.Guid)
            ' The old value is captured before ChangePropertyValue runs, because PropertyModified
            ' below needs the value as it was before the write.
            Dim oldValue = ItemModel.TuitionBilling
            ' ChangePropertyValue receives the model field together with the new value; the
            ' PropertyChanged notification is raised only when it returns True.
            If ChangePropertyValue(Of System.Guid)(ItemModel.TuitionBilling, value, "TuitionBilling") Then RaisePropertyChanged("TuitionBilling")
            ' Marking the model, the item and the collection as modified happens even when the
            ' value was unchanged, so assigning the same value still flags the row as dirty.
            ItemModel.MarkAsModified()
            ' Only attached items push the dirty flag up to ParentCollection; ParentCollection
            ' must be non-null whenever Attached is True.
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' Runs after all flags are set, so any handler reached through PropertyModified sees
            ' the model already updated and marked.
            PropertyModified(Of Guid)("TuitionBilling", oldValue, True)'Add second parameter as False to suppress events
        End Set
    End Property
    Public ReadOnly Property TuitionBilling_Label As String
        Get
            Dim result = ""
            ' A user-defined label, when UserGetLabelDsc supplies one, takes priority; otherwise
            ' GetTextString resolves the text key, with the English caption as its default.
            If Not UserGetLabelDsc("TuitionBilling", result) Then result = EnsembleViewModel.GetTextString("TuitionBilling", "Tuition Billing")
            Return result
        End Get
    End Property
    Public ReadOnly Property TuitionBilling_Visible As Boolean
        Get
            ' The user-code visibility check decides first; an explicit UserCanView or
            ' UserCanNotView overrides any rule based on the view mode.
            Select Case UserCodeCheckVisibility("TuitionBilling")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCanNotView
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCanView
                    Return True
                ' With no user rule set, the field shows in every view mode; the Insert test leads
                ' to the same True result as the fall-through.
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Insert Then
                        Return True
                    End If
                    Return True
            End Select
            ' Reached for any enum value not listed above, which hides the field.
            Return False
        End Get
    End Property
    Public ReadOnly Property TuitionBilling_ToolTip() As String
        Get
            ' VB string equality treats Nothing as equal to "", so a missing user tooltip and an
            ' empty one both fall back to the generated "Enter ..." text.
            Dim tooltip As String = UserDefinedToolTip("TuitionBilling")
            If tooltip = "" Then
                tooltip = "Enter TuitionBilling"
            End If
            Return tooltip
        End Get
    End Property
#End Region

#Region "TuitionApplicant"
    ''' <summary>
    ''' Tuition Applicant
    ''' </summary>
    <VSEditor("tblTuitionBilling", "TuitionApplicant")>
    Public Property TuitionApplicant() As System.Guid
        Get

            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then Return ItemModel.TuitionApplicant
            If LKTuitionBillingViewModel IsNot Nothing Then
                ' Unlike the key column, this and the remaining columns read the lookup row under
                ' their own column name.
                Return LKTuitionBillingViewModel.GetValue(Of System.Guid)("TuitionApplicant")
            End If
            Return Nothing
        End Get
        Set(ByVal value As System.Guid)
            ' ItemModel is read without a null check, so this setter fails if no model has been
            ' assigned yet.
            Dim oldValue = ItemModel.TuitionApplicant
            If ChangePropertyValue(Of System.Guid)(ItemModel.TuitionApplicant, value, "TuitionApplicant") Then RaisePropertyChanged("TuitionApplicant")
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Guid)("TuitionApplicant", oldValue, True)'Add second parameter as False to suppress events
        End Set
    End Property
    Public ReadOnly Property TuitionApplicant_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("TuitionApplicant", result) Then result = EnsembleViewModel.GetTextString("TuitionApplicant", "Tuition Applicant")
            Return result
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCanNotView
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCanView
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Insert Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("TuitionApplicant")
            If tooltip = "" Then
                tooltip = "Enter TuitionApplicant"
            End If
            Return tooltip
        End Get
    End Property
#End Region

#Region "ActivityPlan"
    ''' <summary>
    ''' Activity Plan
    ''' </summary>
    <VSEditor("tblTuitionBilling", "ActivityPlan")>
    Public Property ActivityPlan() As System.Nullable(Of System.Guid)
        Get

            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The nullable column is passed through as is: a value when the model has one,
            ' otherwise Nothing, so the checkbox and visibility logic can test HasValue.
            If ItemModel IsNot Nothing Then
                If ItemModel.ActivityPlan.HasValue Then
                    Return ItemModel.ActivityPlan
                Else
                    Return Nothing
                End If
            End If
            If LKTuitionBillingViewModel IsNot Nothing Then
                ' Fetched as Nullable(Of Guid), so an empty lookup value comes back as Nothing
                ' rather than a default Guid.
                Return LKTuitionBillingViewModel.GetValue(Of System.Nullable(Of System.Guid))("ActivityPlan")
            End If
            Return Nothing
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            Dim oldValue = ItemModel.ActivityPlan
            ' The comparison and write work on the nullable type, so clearing the plan to Nothing
            ' counts as a change when a plan was set.
            If ChangePropertyValue(Of System.Nullable(Of System.Guid))(ItemModel.ActivityPlan, value, "ActivityPlan") Then RaisePropertyChanged("ActivityPlan")
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of System.Nullable(Of System.Guid))("ActivityPlan", oldValue, True)'Add second parameter as False to suppress events
        End Set
    End Property
    Public ReadOnly Property ActivityPlan_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("ActivityPlan", result) Then result = EnsembleViewModel.GetTextString("ActivityPlan", "Activity Plan")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Binds a checkbox to whether a plan is present: the getter reflects HasValue, and the setter
    ''' can clear the plan.
    ''' </summary>
    Public Property ActivityPlan_IsChecked() As Boolean
        Get
            Return ActivityPlan.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = ActivityPlan.HasValue
            ' Unchecking clears ActivityPlan through its full setter, which also marks the row
            ' modified; checking leaves the value alone, so the getter stays False until a plan is
            ' actually assigned.
            If Not value Then
                ActivityPlan = Nothing
            Else
            End If
            RaisePropertyChanged("ActivityPlan_IsChecked")
            ' ActivityPlan_Visible depends on whether a plan is present in Insert mode, so it is
            ' re-announced together with the checkbox state.
            RaisePropertyChanged("ActivityPlan_Visible")
            ' Reports the change under the checkbox's own name with the old HasValue state,
            ' separately from the ActivityPlan change the setter may already have reported.
            PropertyModified(Of Boolean)("ActivityPlan_IsChecked", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property ActivityPlan_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCanNotView
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCanView
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' On a new record with no user rule, the plan field is hidden until a plan
                        ' exists, for example after it has been assigned from elsewhere.
                        If ActivityPlan Is Nothing Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("ActivityPlan")
            If tooltip = "" Then
                tooltip = "Enter ActivityPlan"
            End If
            Return tooltip
        End Get
    End Property
#End Region

#Region "ActivityRate"
    ''' <summary>
    ''' Activity Rate
    ''' </summary>
    <VSEditor("tblTuitionBilling", "ActivityRate")>
    Public Property ActivityRate() As System.Guid
        Get

            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Same lookup order as the other columns: design-mode sample, then model, then lookup
            ' row, then default Guid.
            If ItemModel IsNot Nothing Then Return ItemModel.ActivityRate
            If LKTuitionBillingViewModel IsNot Nothing Then
                Return LKTuitionBillingViewModel.GetValue(Of System.Guid)("ActivityRate")
            End If
            Return Nothing
        End Get
        Set(ByVal value As System.Guid)
            Dim oldValue = ItemModel.ActivityRate
            ' Notifies only ActivityRate itself; no derived text property depends on this column.
            If ChangePropertyValue(Of System.Guid)(ItemModel.ActivityRate, value, "ActivityRate") Then RaisePropertyChanged("ActivityRate")
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Guid)("ActivityRate", oldValue, True)'Add second parameter as False to suppress events
        End Set
    End Property
    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("ActivityRate", result) Then result = EnsembleViewModel.GetTextString("ActivityRate", "Activity Rate")
            Return result
        End Get
    End Property
    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCanNotView
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCanView
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Insert Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("ActivityRate")
            If tooltip = "" Then
                tooltip = "Enter ActivityRate"
            End If
            Return tooltip
        End Get
    End Property
#End Region

#Region "StartDate"
    ''' <summary>
    ''' User formatting wins; otherwise the date is shown as a two-digit day, the abbreviated month
    ''' name and a two-digit year, using the current UI culture for the month name.
    ''' </summary>
    ReadOnly Property StartDate_Formatted As String
        Get
            Dim result = ""
            ' StartDate is not nullable, so a row with neither model nor lookup row formats the
            ' default DateTime rather than showing an empty string.
            If Not UserGetFormattedValue("StartDate", result) Then result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Start Date
    ''' </summary>
    <VSEditor("tblTuitionBilling", "StartDate")>
    Public Property StartDate() As System.DateTime
        Get

            If Bootstrapper.isDesignMode Then
                ' The sample date is given as a string and converted implicitly to DateTime for
                ' the designer.
                Return "01-Jan-2000"
            End If
            If ItemModel IsNot Nothing Then Return ItemModel.StartDate
            If LKTuitionBillingViewModel IsNot Nothing Then
                Return LKTuitionBillingViewModel.GetValue(Of System.DateTime)("StartDate")
            End If
            Return Nothing
        End Get
        Set(ByVal value As System.DateTime)
            Dim oldValue = ItemModel.StartDate
            ' The formatted text is derived from StartDate, so both notifications are raised
            ' together, and only when the value changed.
            If ChangePropertyValue(Of System.DateTime)(ItemModel.StartDate, value, "StartDate") Then
                RaisePropertyChanged("StartDate")
                RaisePropertyChanged("StartDate_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of DateTime)("StartDate", oldValue, True)'Add second parameter as False to suppress events
        End Set
    End Property
    Public ReadOnly Property StartDate_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("StartDate", result) Then result = EnsembleViewModel.GetTextString("StartDate", "Start Date")
            Return result
        End Get
    End Property
    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCanNotView
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCanView
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' Comparing a DateTime with Nothing tests for the default DateTime, so on
                        ' a new record an unset start date hides the field.
                        If StartDate = Nothing Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property StartDate_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("StartDate")
            If tooltip = "" Then
                tooltip = "Enter StartDate"
            End If
            Return tooltip
        End Get
    End Property
#End Region

#Region "EndDate"
    ''' <summary>
    ''' Mirrors StartDate_Formatted but stays empty when there is no end date, instead of formatting
    ''' a default date.
    ''' </summary>
    ReadOnly Property EndDate_Formatted As String
        Get
            Dim result = ""
            If Not UserGetFormattedValue("EndDate", result) Then
                ' Only a present value is formatted; when the user hook declines and EndDate is
                ' Nothing, the result stays "".
                If EndDate IsNot Nothing Then result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' End Date
    ''' </summary>
    <VSEditor("tblTuitionBilling", "EndDate")>
    Public Property EndDate() As System.Nullable(Of System.DateTime)
        Get

            If Bootstrapper.isDesignMode Then
                ' Design mode returns a sample date even though the column is nullable, so the
                ' designer always shows a filled end date.
                Return "01-Jan-2000"
            End If
            ' A model without an end date yields Nothing here without consulting the lookup row.
            If ItemModel IsNot Nothing Then
                If ItemModel.EndDate.HasValue Then
                    Return ItemModel.EndDate
                Else
                    Return Nothing
                End If
            End If
            If LKTuitionBillingViewModel IsNot Nothing Then
                Return LKTuitionBillingViewModel.GetValue(Of System.Nullable(Of System.DateTime))("EndDate")
            End If
            Return Nothing
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTime))
            Dim oldValue = ItemModel.EndDate
            ' Raises both EndDate and EndDate_Formatted only on a real change, including a change
            ' to or from Nothing.
            If ChangePropertyValue(Of System.Nullable(Of System.DateTime))(ItemModel.EndDate, value, "EndDate") Then
                RaisePropertyChanged("EndDate")
                RaisePropertyChanged("EndDate_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of System.Nullable(Of DateTime))("EndDate", oldValue, True)'Add second parameter as False to suppress events
        End Set
    End Property
    Public ReadOnly Property EndDate_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("EndDate", result) Then result = EnsembleViewModel.GetTextString("EndDate", "End Date")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Unlike ActivityPlan_IsChecked, checking this box also assigns a value, so the getter turns
    ''' True immediately.
    ''' </summary>
    Public Property EndDate_IsChecked() As Boolean
        Get
            Return EndDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = EndDate.HasValue
            If Not value Then
                EndDate = Nothing
            Else
                ' Checking assigns today's date with the time stripped, and this overwrites any
                ' end date that was already present; both branches go through the EndDate setter
                ' and so mark the row modified.
                EndDate = Date.Now.Date ' Default Value when checked
            End If
            RaisePropertyChanged("EndDate_IsChecked")
            ' Visibility in Insert mode depends on EndDate being present, so it is refreshed
            ' whenever the checkbox changes.
            RaisePropertyChanged("EndDate_Visible")
            PropertyModified(Of Boolean)("EndDate_IsChecked", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property EndDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCanNotView
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCanView
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' On a new record with no user rule, the end date is hidden until one is
                        ' set, for example by checking EndDate_IsChecked.
                        If EndDate Is Nothing Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property EndDate_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("EndDate")
            If tooltip = "" Then
                tooltip = "Enter EndDate"
            End If
            Return tooltip
        End Get
    End Property
#End Region

#Region "AcademicYear"
    ''' <summary>
    ''' Tuition Billing
    ''' </summary>
    <VSEditor("tblTuitionBilling", "AcademicYear")>
    Public Property AcademicYear() As System.Guid
        Get

            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Read from the model like the other Guid columns; with neither model nor lookup row
            ' the default Guid comes back.
            If ItemModel IsNot Nothing Then Return ItemModel.AcademicYear
            If LKTuitionBillingViewModel IsNot Nothing Then
                Return LKTuitionBillingViewModel.GetValue(Of System.Guid)("AcademicYear")
            End If
            Return Nothing
        End Get
        Set(ByVal value As System.Guid)
            Dim oldValue = ItemModel.AcademicYear
            If ChangePropertyValue(Of System.Guid)(ItemModel.AcademicYear, value, "AcademicYear") Then RaisePropertyChanged("AcademicYear")
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Guid)("AcademicYear", oldValue, True)'Add second parameter as False to suppress events
        End Set
    End Property
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("AcademicYear", result) Then result = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
            Return result
        End Get
    End Property
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCanNotView
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCanView
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Insert Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AcademicYear_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("AcademicYear")
            If tooltip = "" Then
                tooltip = "Enter AcademicYear"
            End If
            Return tooltip
        End Get
    End Property
#End Region

#Region "Debtor"
    ''' <summary>
    ''' Debtor
    ''' </summary>
    <VSEditor("tblTuitionBilling", "Debtor")>
    Public Property Debtor() As System.Guid
        Get

            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Same getter chain as the other key columns, reading the lookup row under "Debtor".
            If ItemModel IsNot Nothing Then Return ItemModel.Debtor
            If LKTuitionBillingViewModel IsNot Nothing Then
                Return LKTuitionBillingViewModel.GetValue(Of System.Guid)("Debtor")
            End If
            Return Nothing
        End Get
        Set(ByVal value As System.Guid)
            Dim oldValue = ItemModel.Debtor
            ' Debtor changes notify only this property; no formatted or visibility companion
            ' depends on it here.
            If ChangePropertyValue(Of System.Guid)(ItemModel.Debtor, value, "Debtor") Then RaisePropertyChanged("Debtor")
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Guid)("Debtor", oldValue, True)'Add second parameter as False to suppress events
        End Set
    End Property
    Public ReadOnly Property Debtor_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("Debtor", result) Then result = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCanNotView
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCanView
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Insert Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Debtor_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("Debtor")
            If tooltip = "" Then
                tooltip = "Enter Debtor"
            End If
            Return tooltip
        End Get
    End Property
#End Region

#Region "Cost"
    ''' <summary>
    ''' User formatting wins; otherwise the currency format "c" is applied with the current culture,
    ''' because no format provider is passed.
    ''' </summary>
    ReadOnly Property Cost_Formatted As String
        Get
            Dim result = ""
            ' For example, a cost of 1234.5 under an en-US culture becomes "$1,234.50"; another
            ' culture changes the symbol and separators.
            If Not UserGetFormattedValue("Cost", result) Then result = String.Format("{0:c}", Cost)
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Cost
    ''' </summary>
    <VSEditor("tblTuitionBilling", "Cost")>
    Public Property Cost() As System.Decimal
        Get

            If Bootstrapper.isDesignMode Then
                ' The sample cost 1 lets the currency format render in the designer.
                Return 1
            End If
            If ItemModel IsNot Nothing Then Return ItemModel.Cost
            If LKTuitionBillingViewModel IsNot Nothing Then
                Return LKTuitionBillingViewModel.GetValue(Of System.Decimal)("Cost")
            End If
            ' With neither model nor lookup row this returns a Decimal zero, which the visibility
            ' rule below treats as unset.
            Return Nothing
        End Get
        Set(ByVal value As System.Decimal)
            Dim oldValue = ItemModel.Cost
            ' Cost_Formatted is refreshed together with Cost, and only when the amount actually
            ' changed.
            If ChangePropertyValue(Of System.Decimal)(ItemModel.Cost, value, "Cost") Then
                RaisePropertyChanged("Cost")
                RaisePropertyChanged("Cost_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Decimal)("Cost", oldValue, True)'Add second parameter as False to suppress events
        End Set
    End Property
    Public ReadOnly Property Cost_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("Cost", result) Then result = EnsembleViewModel.GetTextString("Cost", "Cost")
            Return result
        End Get
    End Property
    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCanNotView
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCanView
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' Comparing a Decimal with Nothing tests for zero, so on a new record a
                        ' cost of 0 hides the field while, for example, 12.50 shows it.
                        If Cost = Nothing Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Cost_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("Cost")
            If tooltip = "" Then
                tooltip = "Enter Cost"
            End If
            Return tooltip
        End Get
    End Property
#End Region

#Region "DiscountDsc"
    ''' <summary>
    ''' Discount Dsc
    ''' </summary>
    <VSEditor("tblTuitionBilling", "DiscountDsc", MaxLength:=255)>
    Public Property DiscountDsc() As System.String
        Get

            ' The designer shows a placeholder text instead of an empty box.
            If Bootstrapper.isDesignMode Then
                Return "(DiscountDsc Value)"
            End If
            If ItemModel IsNot Nothing Then Return ItemModel.DiscountDsc
            If LKTuitionBillingViewModel IsNot Nothing Then
                Return LKTuitionBillingViewModel.GetValue(Of System.String)("DiscountDsc")
            End If
            Return Nothing
        End Get
        Set(ByVal value As System.String)
            ' A Nothing assignment is ignored entirely: no change, no dirty flag and no
            ' PropertyModified, so clearing the description takes an empty string.
            If value Is Nothing Then Exit Property
            Dim oldValue = ItemModel.DiscountDsc
            ' The MaxLength of 255 in the VSEditor attribute is not checked in this setter; the
            ' value is handed to ChangePropertyValue as given.
            If ChangePropertyValue(Of System.String)(ItemModel.DiscountDsc, value, "DiscountDsc") Then RaisePropertyChanged("DiscountDsc")
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' The old description may be Nothing here if the model never had one, since only the
            ' incoming value is guarded.
            PropertyModified(Of String)("DiscountDsc", oldValue, True)'Add second parameter as False to suppress events
        End Set
    End Property
#End Region
#End Region
#End Region

End Class
