' Holds the booking-line view model's constructor and a set of bindable properties: shared lookup
' lists with filtered "Available" variants, and editable fields for subsidy, teacher permission,
' transfer source, unavailable dates, VAT code, rate and value, venue contact and venue name. Each
' field getter reads straight from ItemModel. Each setter writes through ChangePropertyValue,
' raises change notifications, marks the model, this line and, when attached, the parent
' collection as modified, then reports the old value through PropertyModified. Companion _Label,
' _ToolTip and _Visible properties check user-defined settings first and fall back to language
' strings or view-mode rules. Lookup lists and RootViewModel resolve through the parent collection
' when one is present, so lines in one collection share them.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class BookingLineViewModel

#Region "Constructor"
    ''' <summary>
    ''' Stores the parent collection, model, optional lookup view model and flags before anything
    ''' else, because InitialiseViewModel and every setter depend on them. ParentViewModel is read
    ''' from the collection with a null-conditional, so a Nothing collection leaves it Nothing
    ''' instead of throwing.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As BookingLineViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Attaching registers this line in the collection's VmList. Attached also decides whether
        ' later setters set the collection's Modified flag.
        If (Attach) Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        ItemTypeDsc = "BookingLines"
        ' Runs last, so initialisation sees the model, the lookup view model, the attachment state
        ' and the item type description already assigned.
        InitialiseViewModel()
    End Sub
#End Region

#Region "Properties"

#Region "Lookup/List properties"

    ''' <summary>
    ''' Lookup list of academic years. While a parent collection exists, the getter returns the
    ''' collection's list, which every line in it shares. The field m_AcademicYearLK is read only
    ''' when there is no parent collection.
    ''' </summary>
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.AcademicYearLK
            End If
            Return m_AcademicYearLK
        End Get
        Set(value As List(Of LKAcademicYearViewModel))
            ' ChangePropertyValue gets an empty name, and the notification raised here uses the
            ' name without the LK suffix. It fires only when the stored list actually changed.
            If (ChangePropertyValue(m_AcademicYearLK, value, "")) Then
                RaisePropertyChanged("AcademicYear")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns GetAvailableLK's result when that is not Nothing. Otherwise it passes the full
    ''' AcademicYearLK through FilterLookup under the key "AcademicYear". It returns Nothing when
    ''' neither source gives a list. The GetAvailableLK path builds a new List on every read.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            Dim LkVM = GetAvailableLK(Of LKAcademicYearViewModel)()
            If (LkVM IsNot Nothing) Then
                Return LkVM.ToList()
            Else
                If (AcademicYearLK IsNot Nothing) Then
                    'CHECK ANY RESTRICTIONS
                    Return FilterLookup("AcademicYear", AcademicYearLK)
                End If
            End If
            ' Reached only when GetAvailableLK gave Nothing and the lookup list is Nothing as
            ' well, so bound controls get no items source.
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Same pattern as AcademicYearLK: whenever a parent is set, the parent collection's list is
    ''' returned instead of m_ActivityRateLK.
    ''' </summary>
    Public Property ActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.ActivityRateLK
            End If
            Return m_ActivityRateLK
        End Get
        Set(value As List(Of LKActivityRateViewModel))
            If (ChangePropertyValue(m_ActivityRateLK, value, "")) Then
                RaisePropertyChanged("ActivityRate")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Prefers GetAvailableLK, then ActivityRateLK filtered under the "ActivityRate" key, then
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            Dim LkVM = GetAvailableLK(Of LKActivityRateViewModel)()
            If (LkVM IsNot Nothing) Then
                Return LkVM.ToList()
            Else
                If (ActivityRateLK IsNot Nothing) Then
                    'CHECK ANY RESTRICTIONS
                    Return FilterLookup("ActivityRate", ActivityRateLK)
                End If
            End If
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Bursary lookup, resolved through the parent collection when there is one. The setter only
    ''' writes the local field and notifies "Bursary".
    ''' </summary>
    Public Property BursaryLK As List(Of LKBursaryViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.BursaryLK
            End If
            Return m_BursaryLK
        End Get
        Set(value As List(Of LKBursaryViewModel))
            If (ChangePropertyValue(m_BursaryLK, value, "")) Then
                RaisePropertyChanged("Bursary")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Prefers GetAvailableLK, then BursaryLK filtered under the "Bursary" key, then Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
        Get
            Dim LkVM = GetAvailableLK(Of LKBursaryViewModel)()
            If (LkVM IsNot Nothing) Then
                Return LkVM.ToList()
            Else
                If (BursaryLK IsNot Nothing) Then
                    'CHECK ANY RESTRICTIONS
                    Return FilterLookup("Bursary", BursaryLK)
                End If
            End If
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Exam board centre lookup, shared through the parent collection in the same way as the other
    ''' lookup lists.
    ''' </summary>
    Public Property ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.ExamBoardCentreLK
            End If
            Return m_ExamBoardCentreLK
        End Get
        Set(value As List(Of LKExamBoardCentreViewModel))
            If (ChangePropertyValue(m_ExamBoardCentreLK, value, "")) Then
                RaisePropertyChanged("ExamBoardCentre")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Prefers GetAvailableLK, then ExamBoardCentreLK filtered under the "ExamBoardCentre" key,
    ''' then Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
        Get
            Dim LkVM = GetAvailableLK(Of LKExamBoardCentreViewModel)()
            If (LkVM IsNot Nothing) Then
                Return LkVM.ToList()
            Else
                If (ExamBoardCentreLK IsNot Nothing) Then
                    'CHECK ANY RESTRICTIONS
                    Return FilterLookup("ExamBoardCentre", ExamBoardCentreLK)
                End If
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Subsidy amount stored on the model. The VSEditor attribute ties it to the SubsidyAmt column
    ''' of tblBookingLine. In design mode the getter returns 1 without touching the model.
    ''' </summary>
    <VSEditor("tblBookingLine", nameof(SubsidyAmt))>
    Public Property SubsidyAmt As Decimal
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return 1
            End If
            If (ItemModel IsNot Nothing) Then
                Return ItemModel.SubsidyAmt
            End If
            ' Nothing converts to the Decimal default, so a line without a model reads as 0, and
            ' SubsidyAmt_Visible then hides it in list view.
            Return Nothing
        End Get
        Set(value As Decimal)
            If (ItemModel IsNot Nothing) Then
                ' The old value is captured before the write so that PropertyModified can report
                ' what it was.
                Dim CurrentValue As Decimal = ItemModel.SubsidyAmt
                If (ChangePropertyValue(ItemModel.SubsidyAmt, value, nameof(SubsidyAmt))) Then
                    Me.RaisePropertyChanged(nameof(SubsidyAmt))
                    ' The formatted text is built from the amount, so it is refreshed along with
                    ' it.
                    RaisePropertyChanged(nameof(SubsidyAmt_Formatted))
                End If
                ' These steps run whether or not ChangePropertyValue saw a change. Assigning the
                ' same amount still flags the model, the line and, when attached, the collection
                ' as modified, and still calls PropertyModified.
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(SubsidyAmt), CurrentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the user-defined label when UserGetLabelDsc finds one and fills DBLbl. Otherwise it
    ''' falls back to the language string for key "SubsidyAmt", with "Subsidy Amt" as the default
    ''' text.
    ''' </summary>
    Public ReadOnly Property SubsidyAmt_Label As String
        Get
            Dim DBLbl = ""
            If Not UserGetLabelDsc("SubsidyAmt", DBLbl) Then
                Return XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            Else
                Return DBLbl
            End If
        End Get
    End Property

    ''' <summary>
    ''' An explicit Hide or Show from UserCodeCheckVisibility wins. When nothing is specified, list
    ''' view hides the field for a zero amount and shows it otherwise, and other view modes show it.
    ''' For example, 0 in a list row is hidden and 12.50 is shown.
    ''' </summary>
    Public ReadOnly Property SubsidyAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SubsidyAmt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = TortenixCoreEnums.BaseEditModeEnum.List) Then
                        If (SubsidyAmt = 0) Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If
            End Select
            ' Any enum value other than the three handled above ends up hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' An empty user tooltip counts as none configured, so the language string "SubsidyAmt_ToolTip"
    ''' is used instead, with "Enter Subsidy Amt" as the default.
    ''' </summary>
    Public ReadOnly Property SubsidyAmt_ToolTip As String
        Get
            Dim DBToolTip = UserDefinedToolTip(NameOf(SubsidyAmt))
            If DBToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("SubsidyAmt_ToolTip", "Enter Subsidy Amt")
            Else
                Return DBToolTip
            End If
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag stored on the model. Design mode reads False, and with no model Nothing
    ''' converts to False.
    ''' </summary>
    <VSEditor("tblBookingLine", nameof(TeacherGivenPermission))>
    Public Property TeacherGivenPermission As Boolean
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return False
            End If
            If (ItemModel IsNot Nothing) Then
                Return ItemModel.TeacherGivenPermission
            End If
            Return Nothing
        End Get
        Set(value As Boolean)
            If (ItemModel IsNot Nothing) Then
                Dim CurrentValue As Boolean = ItemModel.TeacherGivenPermission
                ' Only the flag's own notification is raised. No formatted or visibility companion
                ' is refreshed for this field.
                If (ChangePropertyValue(ItemModel.TeacherGivenPermission, value, nameof(TeacherGivenPermission))) Then
                    Me.RaisePropertyChanged(nameof(TeacherGivenPermission))
                End If
                ' As with the other setters, the modified flags and PropertyModified are applied
                ' even when the value was unchanged.
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(TeacherGivenPermission), CurrentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Falls back to the language key "TeacherGivenPermission" when no user label is defined.
    ''' </summary>
    Public ReadOnly Property TeacherGivenPermission_Label As String
        Get
            Dim DBLbl = ""
            If Not UserGetLabelDsc("TeacherGivenPermission", DBLbl) Then
                Return XperiosLanguage.GetLanguageString("TeacherGivenPermission", "Teacher Given Permission")
            Else
                Return DBLbl
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unlike the value-based rules of the other fields, an unspecified setting shows the flag in
    ''' list view and in every other view mode. Only an explicit Hide, or an enum value not handled
    ''' here, hides it.
    ''' </summary>
    Public ReadOnly Property TeacherGivenPermission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherGivenPermission))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = TortenixCoreEnums.BaseEditModeEnum.List) Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The user tooltip wins when it is non-empty. Otherwise the "TeacherGivenPermission_ToolTip"
    ''' language string is used.
    ''' </summary>
    Public ReadOnly Property TeacherGivenPermission_ToolTip As String
        Get
            Dim DBToolTip = UserDefinedToolTip(NameOf(TeacherGivenPermission))
            If DBToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("TeacherGivenPermission_ToolTip", "Enter Teacher Given Permission")
            Else
                Return DBToolTip
            End If
        End Get
    End Property

    ''' <summary>
    ''' Optional Guid stored on the model. It reads as Nothing when there is no model or the model
    ''' holds no value.
    ''' </summary>
    <VSEditor("tblBookingLine", NameOf(BookingLineModel.TransferedFrom))>
    Public Property TransferedFrom As Guid?
        Get
            ' Design mode returns a fixed parsed Guid, so the designer has a value without any
            ' model.
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If (ItemModel IsNot Nothing) Then
                If ItemModel.TransferedFrom.HasValue Then
                    Return ItemModel.TransferedFrom
                End If
                Return Nothing
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If (ItemModel IsNot Nothing) Then
                Dim CurrentValue As Guid? = ItemModel.TransferedFrom
                ' Along with the value itself, the visibility and
                ' TransferedFrom_TuitionApplicantLK notifications are raised, because both are
                ' derived from this Guid.
                If (ChangePropertyValue(ItemModel.TransferedFrom, value, "TransferedFrom")) Then
                    RaisePropertyChanged("TransferedFrom")
                    RaisePropertyChanged("TransferedFrom_Visible")
                    RaisePropertyChanged("TransferedFrom_TuitionApplicantLK")
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Records the old Guid, which may be Nothing, against the property name.
                PropertyModified(NameOf(TransferedFrom), CurrentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Falls back to the language key "TransferedFrom", with "Transfered From" as the default text.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Label As String
        Get
            Dim DBLbl = ""
            If Not UserGetLabelDsc("TransferedFrom", DBLbl) Then
                Return XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
            Else
                Return DBLbl
            End If
        End Get
    End Property

    ''' <summary>
    ''' Checkbox bound to whether TransferedFrom has a value. Unchecking clears TransferedFrom
    ''' through its own setter, which marks everything modified. Checking stores nothing, so the box
    ''' reads back unchecked until a Guid is assigned to TransferedFrom.
    ''' </summary>
    Public Property TransferedFrom_IsChecked As Boolean
        Get
            Return TransferedFrom.HasValue
        End Get
        Set(value As Boolean)
            Dim sVal As Guid? = TransferedFrom
            ' The old checked state is taken before any clearing, so PropertyModified receives the
            ' state the user changed from.
            Dim CurrentValue As Boolean = sVal.HasValue
            If (Not value) Then
                sVal = Nothing
                TransferedFrom = sVal
            End If
            ' Raised in both directions so that bindings re-read HasValue and the visibility rule,
            ' even when no value changed.
            RaisePropertyChanged(NameOf(TransferedFrom_IsChecked))
            RaisePropertyChanged(NameOf(TransferedFrom_Visible))
            PropertyModified(NameOf(TransferedFrom_IsChecked), CurrentValue, True)
        End Set
    End Property

    ''' <summary>
    ''' With no user setting, list view hides the field when no Guid is set, and every other view
    ''' mode shows it.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = TortenixCoreEnums.BaseEditModeEnum.List) Then
                        If TransferedFrom.HasValue Then
                            Return True
                        Else
                            Return False
                        End If

                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The user tooltip wins when it is non-empty. Otherwise the "TransferedFrom_ToolTip" language
    ''' string is used.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ToolTip As String
        Get
            Dim DBToolTip = UserDefinedToolTip(NameOf(TransferedFrom))
            If DBToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("TransferedFrom_ToolTip", "Enter Transfered From")
            Else
                Return DBToolTip
            End If
        End Get
    End Property

    ''' <summary>
    ''' Free text that the VSEditor attribute limits to 256 characters. Design mode returns a fixed
    ''' sample string.
    ''' </summary>
    <VSEditor("tblBookingLine", nameof(UnavailableDates), MaxLength:=256)>
    Public Property UnavailableDates As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(UnavailableDates Value)"
            End If
            If (ItemModel IsNot Nothing) Then
                Return ItemModel.UnavailableDates
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored entirely: no change, no notification and no modified
            ' flag. An empty string still passes this check and is stored.
            If (value IsNot Nothing) Then
                If (ItemModel IsNot Nothing) Then
                    Dim CurrentValue As String = ItemModel.UnavailableDates
                    If (ChangePropertyValue(ItemModel.UnavailableDates, value, nameof(UnavailableDates))) Then
                        Me.RaisePropertyChanged(nameof(UnavailableDates))
                    End If
                    ' Runs even when the text was unchanged, so re-entering the same dates still
                    ' flags the line as modified.
                    ItemModel.MarkAsModified()
                    If (Attached) Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified(NameOf(UnavailableDates), CurrentValue, True)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Falls back to the language key "UnavailableDates", with "Unavailable Dates" as the default
    ''' text.
    ''' </summary>
    Public ReadOnly Property UnavailableDates_Label As String
        Get
            Dim DBLbl = ""
            If Not UserGetLabelDsc("UnavailableDates", DBLbl) Then
                Return XperiosLanguage.GetLanguageString("UnavailableDates", "Unavailable Dates")
            Else
                Return DBLbl
            End If
        End Get
    End Property

    Public ReadOnly Property UnavailableDates_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UnavailableDates))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = TortenixCoreEnums.BaseEditModeEnum.List) Then
                        ' VB's string equality treats Nothing and an empty string as equal, so in
                        ' list view a missing value and an empty value both hide the field.
                        If (UnavailableDates = "") Then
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
    ''' The user tooltip wins when it is non-empty. Otherwise the "UnavailableDates_ToolTip"
    ''' language string is used.
    ''' </summary>
    Public ReadOnly Property UnavailableDates_ToolTip As String
        Get
            Dim DBToolTip = UserDefinedToolTip(NameOf(UnavailableDates))
            If DBToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("UnavailableDates_ToolTip", "Enter Unavailable Dates")
            Else
                Return DBToolTip
            End If
        End Get
    End Property

    ''' <summary>
    ''' Optional Guid for the VAT code on the model. It is Nothing when there is no model or no
    ''' value.
    ''' </summary>
    <VSEditor("tblBookingLine", NameOf(BookingLineModel.VATCode))>
    Public Property VATCode As Guid?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If (ItemModel IsNot Nothing) Then
                If ItemModel.VATCode.HasValue Then
                    Return ItemModel.VATCode
                End If
                Return Nothing
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If (ItemModel IsNot Nothing) Then
                Dim CurrentValue As Guid? = ItemModel.VATCode
                ' Changing the code also refreshes VATCode_Visible and VATCode_VATCodeLK, so the
                ' visibility rule and the selected lookup entry follow it.
                If (ChangePropertyValue(ItemModel.VATCode, value, "VATCode")) Then
                    RaisePropertyChanged("VATCode")
                    RaisePropertyChanged("VATCode_Visible")
                    RaisePropertyChanged("VATCode_VATCodeLK")
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(VATCode), CurrentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Falls back to the language key "VATCode", whose default text is the key itself.
    ''' </summary>
    Public ReadOnly Property VATCode_Label As String
        Get
            Dim DBLbl = ""
            If Not UserGetLabelDsc("VATCode", DBLbl) Then
                Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Else
                Return DBLbl
            End If
        End Get
    End Property

    ''' <summary>
    ''' The checked state comes from VATCode.HasValue. Unchecking clears VATCode. Checking
    ''' preselects the first entry of AvailableVATCodeLK, or, when that list has no entries, shows a
    ''' message and leaves VATCode unset.
    ''' </summary>
    Public Property VATCode_IsChecked As Boolean
        Get
            Return VATCode.HasValue
        End Get
        Set(value As Boolean)
            Dim sVal As Guid? = VATCode
            Dim CurrentValue As Boolean = sVal.HasValue
            If (Not value) Then
                sVal = Nothing
                VATCode = sVal
            Else
                ' With an empty list there is nothing to preselect, so the user is told to define
                ' a VAT code first. The box then reads back unchecked, because VATCode still has
                ' no value.
                If AvailableVATCodeLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Me.VATCode_Label, "No 'VATCodes' found. Please close this form and define at least one 'VATCode' in order to select this option")
                Else
                    ' Only index 0 is used, so the preselected entry is whatever
                    ' AvailableVATCodeLK returns first.
                    VATCode_VATCodeLK = AvailableVATCodeLK(0)
                    RaisePropertyChanged("VATCode_VATCodeLK")
                End If
            End If
            RaisePropertyChanged(NameOf(VATCode_IsChecked))
            RaisePropertyChanged(NameOf(VATCode_Visible))
            ' Reports the checked state as it was before this call, whichever branch ran.
            PropertyModified(NameOf(VATCode_IsChecked), CurrentValue, True)
        End Set
    End Property

    ''' <summary>
    ''' With no user setting, list view shows the field only when a VAT code is set, and other view
    ''' modes always show it.
    ''' </summary>
    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VATCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = TortenixCoreEnums.BaseEditModeEnum.List) Then
                        If VATCode.HasValue Then
                            Return True
                        Else
                            Return False
                        End If

                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The user tooltip wins when it is non-empty. Otherwise the "VATCode_ToolTip" language string
    ''' is used.
    ''' </summary>
    Public ReadOnly Property VATCode_ToolTip As String
        Get
            Dim DBToolTip = UserDefinedToolTip(NameOf(VATCode))
            If DBToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
            Else
                Return DBToolTip
            End If
        End Get
    End Property

    ''' <summary>
    ''' User-defined formatting wins when UserGetFormattedValue fills FormattedVal. Otherwise the
    ''' rate is written with a plain {0} format. For example, a rate of 20 becomes "20", with no
    ''' percent sign and no rounding.
    ''' </summary>
    Public ReadOnly Property VATRate_Formatted As String
        Get
            Dim FormattedVal = ""
            If Not UserGetFormattedValue(NameOf(VATRate), FormattedVal) Then
                Return String.Format("{0}", VATRate)
            Else
                Return FormattedVal
            End If
        End Get
    End Property
    ''' <summary>
    ''' Decimal rate stored on the model. Design mode returns 1, and a missing model reads as 0.
    ''' </summary>
    <VSEditor("tblBookingLine", NameOf(VATRate))>
    Public Property VATRate As Decimal
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return 1
            End If
            If (ItemModel IsNot Nothing) Then
                Return ItemModel.VATRate
            End If
            Return Nothing
        End Get
        Set(value As Decimal)
            If (ItemModel IsNot Nothing) Then
                Dim CurrentValue As Decimal = ItemModel.VATRate
                If (ChangePropertyValue(ItemModel.VATRate, value, nameof(VATRate))) Then
                    Me.RaisePropertyChanged(nameof(VATRate))
                    ' VATRate_Formatted is raised with it, since its text is built from this
                    ' value.
                    RaisePropertyChanged(nameof(VATRate_Formatted))
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Called after the flags are set and regardless of whether the rate changed, with
                ' the rate as it was before the write.
                PropertyModified(NameOf(VATRate), CurrentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Falls back to the language key "VATRate", whose default text is the key itself.
    ''' </summary>
    Public ReadOnly Property VATRate_Label As String
        Get
            Dim DBLbl = ""
            If Not UserGetLabelDsc("VATRate", DBLbl) Then
                Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            Else
                Return DBLbl
            End If
        End Get
    End Property

    ''' <summary>
    ''' With no user setting, a zero rate is hidden in list view, and any other rate or view mode
    ''' shows the field.
    ''' </summary>
    Public ReadOnly Property VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VATRate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = TortenixCoreEnums.BaseEditModeEnum.List) Then
                        If (VATRate = 0) Then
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
    ''' The user tooltip wins when it is non-empty. Otherwise the "VATRate_ToolTip" language string
    ''' is used.
    ''' </summary>
    Public ReadOnly Property VATRate_ToolTip As String
        Get
            Dim DBToolTip = UserDefinedToolTip(NameOf(VATRate))
            If DBToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("VATRate_ToolTip", "Enter VATRate")
            Else
                Return DBToolTip
            End If
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the currency format {0:c}, which follows the current culture. For example,
    ''' 12.5 under en-GB prints £12.50.
    ''' </summary>
    Public ReadOnly Property VATValue_Formatted As String
        Get
            Dim FormattedVal = ""
            If Not UserGetFormattedValue(NameOf(VATValue), FormattedVal) Then
                Return String.Format("{0:c}", VATValue)
            Else
                Return FormattedVal
            End If
        End Get
    End Property
    ''' <summary>
    ''' Decimal VAT amount stored on the model. Design mode returns 1, and a missing model reads as
    ''' 0.
    ''' </summary>
    <VSEditor("tblBookingLine", NameOf(VATValue))>
    Public Property VATValue As Decimal
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return 1
            End If
            If (ItemModel IsNot Nothing) Then
                Return ItemModel.VATValue
            End If
            Return Nothing
        End Get
        Set(value As Decimal)
            If (ItemModel IsNot Nothing) Then
                Dim CurrentValue As Decimal = ItemModel.VATValue
                If (ChangePropertyValue(ItemModel.VATValue, value, nameof(VATValue))) Then
                    Me.RaisePropertyChanged(nameof(VATValue))
                    ' The currency text is refreshed together with the amount it formats.
                    RaisePropertyChanged(nameof(VATValue_Formatted))
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' As with the other fields, the old amount is reported even when the assignment
                ' changed nothing.
                PropertyModified(NameOf(VATValue), CurrentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Falls back to the language key "VATValue", whose default text is the key itself.
    ''' </summary>
    Public ReadOnly Property VATValue_Label As String
        Get
            Dim DBLbl = ""
            If Not UserGetLabelDsc("VATValue", DBLbl) Then
                Return XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            Else
                Return DBLbl
            End If
        End Get
    End Property

    ''' <summary>
    ''' With no user setting, a zero VAT amount is hidden in list view and shown in every other view
    ''' mode.
    ''' </summary>
    Public ReadOnly Property VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VATValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = TortenixCoreEnums.BaseEditModeEnum.List) Then
                        If (VATValue = 0) Then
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
    ''' The user tooltip wins when it is non-empty. Otherwise the "VATValue_ToolTip" language string
    ''' is used.
    ''' </summary>
    Public ReadOnly Property VATValue_ToolTip As String
        Get
            Dim DBToolTip = UserDefinedToolTip(NameOf(VATValue))
            If DBToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("VATValue_ToolTip", "Enter VATValue")
            Else
                Return DBToolTip
            End If
        End Get
    End Property

    ''' <summary>
    ''' Optional Guid stored on the model. It reads as Nothing when there is no model or no value.
    ''' </summary>
    <VSEditor("tblBookingLine", nameof(VenueContactID))>
    Public Property VenueContactID As Guid?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If (ItemModel IsNot Nothing) Then
                If ItemModel.VenueContactID.HasValue Then
                    Return ItemModel.VenueContactID
                End If
                Return Nothing
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If (ItemModel IsNot Nothing) Then
                Dim CurrentValue As Guid? = ItemModel.VenueContactID
                ' Refreshes VenueContactID_Visible, because list-view visibility depends on
                ' whether an ID is present.
                If (ChangePropertyValue(ItemModel.VenueContactID, value, nameof(VenueContactID))) Then
                    Me.RaisePropertyChanged(nameof(VenueContactID))
                    RaisePropertyChanged(nameof(VenueContactID_Visible))
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(VenueContactID), CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VenueContactID_Label As String
        Get
            Dim DBLbl = ""
            ' Falls back to the language key "VenueContactID", with "Venue Contact ID" as the
            ' default text.
            If Not UserGetLabelDsc("VenueContactID", DBLbl) Then
                Return XperiosLanguage.GetLanguageString("VenueContactID", "Venue Contact ID")
            Else
                Return DBLbl
            End If
        End Get
    End Property

    Public Property VenueContactID_IsChecked As Boolean
        Get
            Return VenueContactID.HasValue
        End Get
        Set(value As Boolean)
            ' Unchecking clears VenueContactID; checking keeps it as it is, so with no venue the
            ' box shows unchecked again once the change event below makes the UI re-read HasValue.
            Dim sVal As Guid? = VenueContactID
            Dim CurrentValue As Boolean = sVal.HasValue
            If (Not value) Then
                sVal = Nothing
                ' Clearing goes through the VenueContactID setter, so the model and collection are
                ' flagged modified there. The lines below only refresh the checkbox and report its
                ' old state.
                VenueContactID = sVal
            End If
            RaisePropertyChanged(NameOf(VenueContactID_IsChecked))
            RaisePropertyChanged(NameOf(VenueContactID_Visible))
            PropertyModified(NameOf(VenueContactID_IsChecked), CurrentValue, True)
        End Set
    End Property

    ''' <summary>
    ''' With no user setting, list view shows the field only when an ID is set, and other view modes
    ''' always show it.
    ''' </summary>
    Public ReadOnly Property VenueContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = TortenixCoreEnums.BaseEditModeEnum.List) Then
                        If VenueContactID.HasValue Then
                            Return True
                        Else
                            Return False
                        End If

                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The user tooltip wins when it is non-empty. Otherwise the "VenueContactID_ToolTip" language
    ''' string is used.
    ''' </summary>
    Public ReadOnly Property VenueContactID_ToolTip As String
        Get
            Dim DBToolTip = UserDefinedToolTip(NameOf(VenueContactID))
            If DBToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("VenueContactID_ToolTip", "Enter Venue Contact ID")
            Else
                Return DBToolTip
            End If
        End Get
    End Property

    ''' <summary>
    ''' Free text that the VSEditor attribute limits to 100 characters. Design mode returns a fixed
    ''' sample string.
    ''' </summary>
    <VSEditor("tblBookingLine", nameof(VenueName), MaxLength:=100)>
    Public Property VenueName As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(VenueName Value)"
            End If
            If (ItemModel IsNot Nothing) Then
                Return ItemModel.VenueName
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored, so the name cannot be set to Nothing through this setter. An
            ' empty string is accepted and stored.
            If (value IsNot Nothing) Then
                If (ItemModel IsNot Nothing) Then
                    Dim CurrentValue As String = ItemModel.VenueName
                    If (ChangePropertyValue(ItemModel.VenueName, value, nameof(VenueName))) Then
                        Me.RaisePropertyChanged(nameof(VenueName))
                    End If
                    ' Runs even when the name was unchanged, so the line and an attached
                    ' collection still become modified.
                    ItemModel.MarkAsModified()
                    If (Attached) Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified(NameOf(VenueName), CurrentValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property VenueName_Label As String
        Get
            Dim DBLbl = ""
            ' Falls back to the language key "VenueName", with "Venue Name" as the default text.
            If Not UserGetLabelDsc("VenueName", DBLbl) Then
                Return XperiosLanguage.GetLanguageString("VenueName", "Venue Name")
            Else
                Return DBLbl
            End If
        End Get
    End Property

    Public ReadOnly Property VenueName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = TortenixCoreEnums.BaseEditModeEnum.List) Then
                        ' Nothing and an empty string compare equal here, so a line with no venue
                        ' name is hidden in list view.
                        If (VenueName = "") Then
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
    ''' The user tooltip wins when it is non-empty. Otherwise the "VenueName_ToolTip" language
    ''' string is used.
    ''' </summary>
    Public ReadOnly Property VenueName_ToolTip As String
        Get
            Dim DBToolTip = UserDefinedToolTip(NameOf(VenueName))
            If DBToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("VenueName_ToolTip", "Enter Venue Name")
            Else
                Return DBToolTip
            End If
        End Get
    End Property

#End Region

#Region "Virtual/Mapped"

    ''' <summary>
    ''' A line has no root of its own. It reports the parent collection's root, or Nothing when the
    ''' line was built without a collection.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If (ParentCollection Is Nothing) Then
                Return Nothing
            End If
            Return ParentCollection.RootViewModel
        End Get
    End Property

#End Region

#End Region

End Class
