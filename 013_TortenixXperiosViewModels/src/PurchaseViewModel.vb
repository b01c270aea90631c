' Exposes the fields of a purchase record to a data-bound editor, reading each value from
' ItemModel when one is attached and otherwise from LKPurchaseViewModel. Each field follows one
' pattern: a getter with that fallback, and a setter that writes through ChangePropertyValue,
' raises change notices for the field and the properties that depend on it, flags the model, the
' parent collection and this object as modified, and reports the old value to PropertyModified.
' Companion _Label, _ToolTip, _Visible and _Formatted properties let user hooks override captions,
' hints, visibility and display text before the built-in defaults apply. _IsChecked properties
' turn an optional reference field into a checkbox that clears the field or picks a first lookup
' entry.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.CoreEnums
Imports Tortenix.Xperios.ViewModels.CoreEnums
Partial Public Class PurchaseViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Private Properties"

    ''' <summary>
    ''' Choice lists, one per referenced entity type, each holding the LK view models of that type.
    ''' </summary>
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    Private m_ActivityRateLK As List(Of LKActivityRateViewModel)
    Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)
    Private m_ResourceGroupLK As List(Of LKResourceGroupViewModel)
    Private m_ResourceTypeLK As List(Of LKResourceTypeViewModel)
    Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Private m_VATCodeLK As List(Of LKVATCodeViewModel)

    ''' <summary>
    ''' Selected lookup entry per reference field; each name pairs the purchase field with the
    ''' lookup type it is chosen from, so the six Term invoice-line fields share the
    ''' LKDLInvoiceLineViewModel type but keep separate selections.
    ''' </summary>
    Private m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel
    Private m_ActivityRate_ActivityRateLK As LKActivityRateViewModel
    Private m_Booker_BookerLK As LKBookerViewModel
    Private m_Debtor_DebtorLK As LKDebtorViewModel
    Private m_Term1InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
    Private m_Term2InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
    Private m_Term3InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
    Private m_Term4InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
    Private m_Term5InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
    Private m_Term6InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
    Private m_AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
    Private m_PupilID_PupilLK As LKPupilViewModel
    Private m_ResourceGroup_ResourceGroupLK As LKResourceGroupViewModel
    Private m_ResourceType_ResourceTypeLK As LKResourceTypeViewModel
    Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel
    Private m_VATCode_VATCodeLK As LKVATCodeViewModel


#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Typed view of ParentListCollection. CType yields Nothing when there is no parent and throws
    ''' InvalidCastException if the base holds a collection of another type, which is why the
    ''' setters below touch it only when Attached is True.
    ''' </summary>
    Public ReadOnly Property ParentCollection As PurchaseViewModelCollection
        Get
            Return CType(ParentListCollection, PurchaseViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed wrapper over ItemModelBase; every field getter and setter below goes through it, so
    ''' assigning a new PurchaseModel switches all fields at once. The getter's CType throws if
    ''' ItemModelBase holds a model of another type.
    ''' </summary>
    Public Property ItemModel As PurchaseModel
        Get
            Return CType(ItemModelBase, PurchaseModel)
        End Get
        Set(ByVal value As PurchaseModel)
            ItemModelBase = value
        End Set
    End Property

#Region "ModelFields"

#Region "Fields"

#Region "AcademicYear"

    <VSEditor("tblPurchase", "AcademicYear")>
    Public Property AcademicYear As Guid?
        Get
            ' Design mode returns a fixed value before any model or lookup is consulted.
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' An attached ItemModel wins even when its value is null: both branches return the
            ' model's value and LKPurchaseViewModel is not consulted. Only with no ItemModel does
            ' the lookup supply the value, and with neither source the result is null.
            If ItemModel IsNot Nothing Then
                If ItemModel.AcademicYear.HasValue Then
                    Return ItemModel.AcademicYear
                Else
                    Return Nothing
                End If
            End If
            If LKPurchaseViewModel Is Nothing = False Then
                Return LKPurchaseViewModel.GetValue(Of Guid?)("AcademicYear")
            End If

            Return Nothing

        End Get
        Set(ByVal value As Guid?)
            ' Without an ItemModel the assignment is dropped silently, with no notices and no
            ' modification flags; LKPurchaseViewModel is only ever read, never written.
            If ItemModel Is Nothing Then Exit Property
            ' The old value is captured before ChangePropertyValue runs, so PropertyModified
            ' receives what the field held before this assignment.
            Dim l_CurrentValue As Guid? = ItemModel.AcademicYear
            ' Notices fire only when ChangePropertyValue returns True. AcademicYear_Visible is
            ' re-raised because its Blocked-mode result reads AcademicYear, and the lookup
            ' selection is re-announced with it.
            If ChangePropertyValue(ItemModel.AcademicYear, value, "AcademicYear") = True Then
                RaisePropertyChanged("AcademicYear")
                RaisePropertyChanged("AcademicYear_Visible")
                RaisePropertyChanged("AcademicYear_AcademicYearLK")
            End If
            ' These four steps run whether or not the value changed, so assigning the same value
            ' again still marks the model, the parent collection (when Attached) and this object
            ' as modified, and still calls PropertyModified.
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("AcademicYear", l_CurrentValue, True)
        End Set
    End Property

    ''' <summary>
    ''' A True result from UserGetLabelDsc keeps whatever it placed in value; False falls back to
    ''' the language string keyed AcademicYear, with Academic Year as its default text.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("AcademicYear", value) = False Then
                value = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return value
        End Get
    End Property

#End Region

#Region "ActivityRate"

    <VSEditor("tblPurchase", "ActivityRate")>
    Public Property ActivityRate As Guid?
        Get
            ' Same design-mode short circuit as AcademicYear.
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' ItemModel is the only source while one is attached, null ActivityRate included;
            ' LKPurchaseViewModel is read only when ItemModel is Nothing.
            If ItemModel IsNot Nothing Then
                If ItemModel.ActivityRate.HasValue Then
                    Return ItemModel.ActivityRate
                Else
                    Return Nothing
                End If
            End If
            If LKPurchaseViewModel Is Nothing = False Then
                Return LKPurchaseViewModel.GetValue(Of Guid?)("ActivityRate")
            End If

            Return Nothing

        End Get
        Set(ByVal value As Guid?)
            ' The old value captured below feeds PropertyModified, so it must be read before
            ' ChangePropertyValue.
            If ItemModel Is Nothing Then Exit Property
            Dim l_CurrentValue As Guid? = ItemModel.ActivityRate
            ' ActivityRate_Visible and ActivityRate_ActivityRateLK are re-announced only when a
            ' change is reported.
            If ChangePropertyValue(ItemModel.ActivityRate, value, "ActivityRate") = True Then
                RaisePropertyChanged("ActivityRate")
                RaisePropertyChanged("ActivityRate_Visible")
                RaisePropertyChanged("ActivityRate_ActivityRateLK")
            End If
            ' Modification bookkeeping is unconditional, as for every field setter here.
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("ActivityRate", l_CurrentValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim value As String = ""
            ' Caption comes from the user hook first, then from the language string keyed
            ' ActivityRate.
            If UserGetLabelDsc("ActivityRate", value) = False Then
                value = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return value
        End Get
    End Property

#End Region

#Region "AdditionalInformationForm"

    <VSEditor("tblPurchase", "AdditionalInformationForm")>
    Public Property AdditionalInformationForm As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' A null form reference on an attached model is returned as null rather than falling
            ' through to LKPurchaseViewModel.
            If ItemModel IsNot Nothing Then
                If ItemModel.AdditionalInformationForm.HasValue Then
                    Return ItemModel.AdditionalInformationForm
                Else
                    Return Nothing
                End If
            End If
            If LKPurchaseViewModel Is Nothing = False Then
                Return LKPurchaseViewModel.GetValue(Of Guid?)("AdditionalInformationForm")
            End If

            Return Nothing

        End Get
        Set(ByVal value As Guid?)
            ' No model means nothing is written and nothing is flagged.
            If ItemModel Is Nothing Then Exit Property
            Dim l_CurrentValue As Guid? = ItemModel.AdditionalInformationForm
            ' The lookup selection notified here is the TortenixForm entry, since this field
            ' references a Tortenix form.
            If ChangePropertyValue(ItemModel.AdditionalInformationForm, value, "AdditionalInformationForm") = True Then
                RaisePropertyChanged("AdditionalInformationForm")
                RaisePropertyChanged("AdditionalInformationForm_Visible")
                RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
            End If
            ' Flags are set even when ChangePropertyValue reports no change.
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("AdditionalInformationForm", l_CurrentValue, True)
        End Set
    End Property

    Public ReadOnly Property AdditionalInformationForm_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("AdditionalInformationForm", value) = False Then
                value = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return value
        End Get
    End Property

#End Region

#Region "AdditionalInformationXML"
    ''' <summary>
    ''' UserGetFormattedValue can supply the display text; when it returns False the raw XML goes
    ''' through CoreFunctions.FormatXMLContent instead. A change to AdditionalInformationXML
    ''' re-raises this property.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationXML_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("AdditionalInformationXML", value) = False Then
                Return CoreFunctions.FormatXMLContent(AdditionalInformationXML)
            Else
                Return value
            End If
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a MaxLength of 10000 for this column; the setter below does not check
    ''' length itself.
    ''' </summary>
    <VSEditor("tblPurchase", "AdditionalInformationXML", MaxLength:=10000)>
    Public Property AdditionalInformationXML As String
        Get
            ' Design mode returns a fixed text.
            If IsDesignMode Then
                Return "(AdditionalInformationXML Value)"
            End If

            ' Unlike the Guid? fields there is no HasValue step; the model's string, null
            ' included, is returned as is.
            If ItemModel IsNot Nothing Then
                Return ItemModel.AdditionalInformationXML
            End If
            If LKPurchaseViewModel Is Nothing = False Then
                Return LKPurchaseViewModel.GetValue(Of String)("AdditionalInformationXML")
            End If

            Return Nothing

        End Get
        Set(ByVal value As String)
            ' A null assignment is ignored before anything else, so this field cannot be cleared
            ' with Nothing; assigning an empty string empties it, and that is what
            ' AdditionalInformationXML_Visible treats as empty.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim l_CurrentValue As String = ItemModel.AdditionalInformationXML
            ' The formatted text is re-raised with the field because it is derived from it; there
            ' is no lookup selection to refresh.
            If ChangePropertyValue(ItemModel.AdditionalInformationXML, value, "AdditionalInformationXML") = True Then
                RaisePropertyChanged("AdditionalInformationXML")
                RaisePropertyChanged("AdditionalInformationXML_Formatted")
            End If
            ' Same unconditional bookkeeping as the other setters, reached only for non-null
            ' values.
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("AdditionalInformationXML", l_CurrentValue, True)
        End Set
    End Property

    Public ReadOnly Property AdditionalInformationXML_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("AdditionalInformationXML", value) = False Then
                value = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return value
        End Get
    End Property

#End Region

#Region "ApplicationDateTime"
    ''' <summary>
    ''' The fallback format is two-digit day, abbreviated month name and two-digit year, joined by
    ''' hyphens, with the month name taken from the current UI culture.
    ''' </summary>
    Public ReadOnly Property ApplicationDateTime_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("ApplicationDateTime", value) = False Then
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDateTime)
            Else
                Return value
            End If
        End Get
    End Property

    ''' <summary>
    ''' Date is not nullable here, so "no value" means Date.MinValue: the final Return Nothing
    ''' yields Date.MinValue when neither source exists, and ApplicationDateTime_Visible tests for
    ''' exactly that.
    ''' </summary>
    <VSEditor("tblPurchase", "ApplicationDateTime")>
    Public Property ApplicationDateTime As Date
        Get
            ' Design mode returns a fixed date without touching the model.
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            ' An attached model's date is returned as stored.
            If ItemModel IsNot Nothing Then
                Return ItemModel.ApplicationDateTime
            End If
            If LKPurchaseViewModel Is Nothing = False Then
                Return LKPurchaseViewModel.GetValue(Of Date)("ApplicationDateTime")
            End If

            Return Nothing

        End Get
        Set(ByVal value As Date)
            ' The old date is captured before the change for PropertyModified.
            If ItemModel Is Nothing Then Exit Property
            Dim l_CurrentValue As Date = ItemModel.ApplicationDateTime
            ' Only the formatted text depends on this field, so it is the only companion
            ' re-raised.
            If ChangePropertyValue(ItemModel.ApplicationDateTime, value, "ApplicationDateTime") = True Then
                RaisePropertyChanged("ApplicationDateTime")
                RaisePropertyChanged("ApplicationDateTime_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("ApplicationDateTime", l_CurrentValue, True)
        End Set
    End Property

    Public ReadOnly Property ApplicationDateTime_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("ApplicationDateTime", value) = False Then
                value = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return value
        End Get
    End Property

#End Region

#Region "Booker"

    ''' <summary>
    ''' Booker is an optional reference like AcademicYear, but Booker_IsChecked cannot select a
    ''' value for it.
    ''' </summary>
    <VSEditor("tblPurchase", "Booker")>
    Public Property Booker As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' With a model attached, a null Booker is returned as null and the lookup is skipped.
            If ItemModel IsNot Nothing Then
                If ItemModel.Booker.HasValue Then
                    Return ItemModel.Booker
                Else
                    Return Nothing
                End If
            End If
            If LKPurchaseViewModel Is Nothing = False Then
                Return LKPurchaseViewModel.GetValue(Of Guid?)("Booker")
            End If

            Return Nothing

        End Get
        Set(ByVal value As Guid?)
            ' The setter is also what Booker_IsChecked calls to clear the field, so clearing gets
            ' the same notices and flags.
            If ItemModel Is Nothing Then Exit Property
            Dim l_CurrentValue As Guid? = ItemModel.Booker
            ' Booker_BookerLK is re-announced alongside the visibility when the value changes.
            If ChangePropertyValue(ItemModel.Booker, value, "Booker") = True Then
                RaisePropertyChanged("Booker")
                RaisePropertyChanged("Booker_Visible")
                RaisePropertyChanged("Booker_BookerLK")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("Booker", l_CurrentValue, True)
        End Set
    End Property

    Public ReadOnly Property Booker_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Booker", value) = False Then
                value = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return value
        End Get
    End Property

#End Region

#Region "Debtor"

    ''' <summary>
    ''' Debtor follows the same pattern as Booker, including an IsChecked setter that can only clear
    ''' it.
    ''' </summary>
    <VSEditor("tblPurchase", "Debtor")>
    Public Property Debtor As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Model first, null included; the lookup only without a model.
            If ItemModel IsNot Nothing Then
                If ItemModel.Debtor.HasValue Then
                    Return ItemModel.Debtor
                Else
                    Return Nothing
                End If
            End If
            If LKPurchaseViewModel Is Nothing = False Then
                Return LKPurchaseViewModel.GetValue(Of Guid?)("Debtor")
            End If

            Return Nothing

        End Get
        Set(ByVal value As Guid?)
            ' Capturing the old value before the change keeps PropertyModified's argument correct.
            If ItemModel Is Nothing Then Exit Property
            Dim l_CurrentValue As Guid? = ItemModel.Debtor
            ' Debtor_DebtorLK and Debtor_Visible are refreshed only on a reported change.
            If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") = True Then
                RaisePropertyChanged("Debtor")
                RaisePropertyChanged("Debtor_Visible")
                RaisePropertyChanged("Debtor_DebtorLK")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("Debtor", l_CurrentValue, True)
        End Set
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Debtor", value) = False Then
                value = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return value
        End Get
    End Property

#End Region

#Region "DeliveryOffered"

    ''' <summary>
    ''' A plain Boolean field with no lookup and no IsChecked companion.
    ''' </summary>
    <VSEditor("tblPurchase", "DeliveryOffered")>
    Public Property DeliveryOffered As Boolean
        Get
            If IsDesignMode Then
                Return False
            End If

            ' The model's flag is returned directly; without model or lookup the final Return
            ' Nothing gives False.
            If ItemModel IsNot Nothing Then
                Return ItemModel.DeliveryOffered
            End If
            If LKPurchaseViewModel Is Nothing = False Then
                Return LKPurchaseViewModel.GetValue(Of Boolean)("DeliveryOffered")
            End If

            Return Nothing

        End Get
        Set(ByVal value As Boolean)
            ' Only DeliveryOffered itself is re-raised on change, as no other property here reads
            ' it.
            If ItemModel Is Nothing Then Exit Property
            Dim l_CurrentValue As Boolean = ItemModel.DeliveryOffered
            If ChangePropertyValue(ItemModel.DeliveryOffered, value, "DeliveryOffered") = True Then
                RaisePropertyChanged("DeliveryOffered")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("DeliveryOffered", l_CurrentValue, True)
        End Set
    End Property

    Public ReadOnly Property DeliveryOffered_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("DeliveryOffered", value) = False Then
                value = XperiosLanguage.GetLanguageString("DeliveryOffered", "Delivery Offered")
            End If
            Return value
        End Get
    End Property

#End Region

#End Region

#Region "User Visibility"

#Region "AcademicYear"
    ''' <summary>
    ''' The checked state has no storage of its own; it is derived from AcademicYear.HasValue.
    ''' </summary>
    Public Property AcademicYear_IsChecked As Boolean
        Get
            Return AcademicYear.HasValue
        End Get
        Set(value As Boolean)
            ' l_Result holds the state before the change and becomes the old value passed to
            ' PropertyModified.
            Dim l_Result As Boolean
            l_Result = AcademicYear.HasValue
            ' Unchecking clears AcademicYear through its own setter, which does the modification
            ' bookkeeping.
            If value = False Then
                AcademicYear = Nothing
            Else
                ' Checking needs at least one available academic year; with none, a message is
                ' shown and AcademicYear stays as it was, so an unset year leaves the box
                ' unchecked.
                If AvailableAcademicYearLK.Count = 0 Then
                    DisplayMessage("Select " & AcademicYear_Label, "No 'Academic Years' found. Please close this form and define at least one 'Academic Year' in order to select this option")
                Else
                    ' Checking replaces any current choice with the first entry of
                    ' AvailableAcademicYearLK, even when a year was already set.
                    AcademicYear_AcademicYearLK = AvailableAcademicYearLK(0)
                    RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If
            End If
            ' Raised on every path so a bound checkbox re-reads HasValue; this is what reverts the
            ' box when no entry could be chosen.
            RaisePropertyChanged("AcademicYear_IsChecked")
            RaisePropertyChanged("AcademicYear_Visible")
            PropertyModified("AcademicYear_IsChecked", l_Result, True)
        End Set
    End Property
    ''' <summary>
    ''' User code decides outright with Hide or Show. Notspecified defers to ViewMode: Blocked hides
    ''' an unset year and every other mode shows it. Any other result from UserCodeCheckVisibility
    ''' returns False.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Blocked Then
                        If AcademicYear.HasValue = False Then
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
    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            ' UserDefinedToolTip wins unless its text is empty (VB's = also treats Nothing as
            ' equal to ""), in which case the language string keyed AcademicYear_ToolTip is used.
            Dim l_Value = UserDefinedToolTip("AcademicYear")
            If l_Value = "" Then l_Value = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
            Return l_Value
        End Get
    End Property
#End Region

#Region "ActivityRate"
    ''' <summary>
    ''' Checked means ActivityRate currently has a value.
    ''' </summary>
    Public Property ActivityRate_IsChecked As Boolean
        Get
            Return ActivityRate.HasValue
        End Get
        Set(value As Boolean)
            Dim l_Result As Boolean
            ' Prior state is kept for PropertyModified before the field is touched.
            l_Result = ActivityRate.HasValue
            If value = False Then
                ActivityRate = Nothing
            Else
                ' An empty AvailableActivityRateLK stops the selection with a message and leaves
                ' ActivityRate unchanged.
                If AvailableActivityRateLK.Count = 0 Then
                    DisplayMessage("Select " & ActivityRate_Label, "No 'Activity Rates' found. Please close this form and define at least one 'Activity Rate' in order to select this option")
                Else
                    ' The first available rate becomes the selection, overwriting any earlier
                    ' choice.
                    ActivityRate_ActivityRateLK = AvailableActivityRateLK(0)
                    RaisePropertyChanged("ActivityRate_ActivityRateLK")
                End If
            End If
            ' Notified on every path, including the one where nothing was selected.
            RaisePropertyChanged("ActivityRate_IsChecked")
            RaisePropertyChanged("ActivityRate_Visible")
            PropertyModified("ActivityRate_IsChecked", l_Result, True)
        End Set
    End Property
    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            ' Same precedence as the other reference fields: user code first, then Blocked mode
            ' hides an unset rate.
            Select Case UserCodeCheckVisibility("ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Blocked Then
                        If ActivityRate.HasValue = False Then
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
    Public ReadOnly Property ActivityRate_ToolTip As String
        Get
            ' An empty user tooltip falls back to the ActivityRate_ToolTip language string.
            Dim l_Value = UserDefinedToolTip("ActivityRate")
            If l_Value = "" Then l_Value = XperiosLanguage.GetLanguageString("ActivityRate_ToolTip", "Enter Activity Rate")
            Return l_Value
        End Get
    End Property
#End Region

#Region "AdditionalInformationForm"
    ''' <summary>
    ''' Checked state derives from AdditionalInformationForm.HasValue.
    ''' </summary>
    Public Property AdditionalInformationForm_IsChecked As Boolean
        Get
            Return AdditionalInformationForm.HasValue
        End Get
        Set(value As Boolean)
            Dim l_Result As Boolean
            ' The state before the change is stored for PropertyModified.
            l_Result = AdditionalInformationForm.HasValue
            If value = False Then
                AdditionalInformationForm = Nothing
            Else
                ' The choice list is AvailableTortenixFormLK. When it is empty, the message is
                ' shown and the form stays unset.
                If AvailableTortenixFormLK.Count = 0 Then
                    DisplayMessage("Select " & AdditionalInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
                Else
                    ' The first available form is selected, replacing any current one.
                    AdditionalInformationForm_TortenixFormLK = AvailableTortenixFormLK(0)
                    RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
                End If
            End If
            ' The box re-reads HasValue after every assignment attempt.
            RaisePropertyChanged("AdditionalInformationForm_IsChecked")
            RaisePropertyChanged("AdditionalInformationForm_Visible")
            PropertyModified("AdditionalInformationForm_IsChecked", l_Result, True)
        End Set
    End Property
    Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
        Get
            ' In Blocked mode the form is shown only when one is set, unless user code says
            ' otherwise.
            Select Case UserCodeCheckVisibility("AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Blocked Then
                        If AdditionalInformationForm.HasValue = False Then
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
    Public ReadOnly Property AdditionalInformationForm_ToolTip As String
        Get
            ' User tooltip first, then the language string keyed
            ' AdditionalInformationForm_ToolTip.
            Dim l_Value = UserDefinedToolTip("AdditionalInformationForm")
            If l_Value = "" Then l_Value = XperiosLanguage.GetLanguageString("AdditionalInformationForm_ToolTip", "Enter Additional Information Form")
            Return l_Value
        End Get
    End Property
#End Region

#Region "AdditionalInformationXML"
    Public ReadOnly Property AdditionalInformationXML_Visible As Boolean
        Get
            ' No IsChecked companion exists for the XML text; emptiness is tested by string
            ' comparison instead of HasValue.
            Select Case UserCodeCheckVisibility("AdditionalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Blocked Then
                        ' Because VB's = treats Nothing as equal to "", a null model value also
                        ' hides the field in Blocked mode.
                        If AdditionalInformationXML = "" Then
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
    Public ReadOnly Property AdditionalInformationXML_ToolTip As String
        Get
            ' User tooltip first, then the language default.
            Dim l_Value = UserDefinedToolTip("AdditionalInformationXML")
            If l_Value = "" Then l_Value = XperiosLanguage.GetLanguageString("AdditionalInformationXML_ToolTip", "Enter Additional Information XML")
            Return l_Value
        End Get
    End Property
#End Region

#Region "ApplicationDateTime"
    Public ReadOnly Property ApplicationDateTime_Visible As Boolean
        Get
            ' User code overrides; otherwise visibility depends on ViewMode and the stored date.
            Select Case UserCodeCheckVisibility("ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Blocked Then
                        ' Date.MinValue is the value the getter yields when no source supplies a
                        ' date, so an unset date is hidden in Blocked mode.
                        If ApplicationDateTime = Date.MinValue Then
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
    Public ReadOnly Property ApplicationDateTime_ToolTip As String
        Get
            ' User tooltip first, then the language default.
            Dim l_Value = UserDefinedToolTip("ApplicationDateTime")
            If l_Value = "" Then l_Value = XperiosLanguage.GetLanguageString("ApplicationDateTime_ToolTip", "Enter Application Date Time")
            Return l_Value
        End Get
    End Property
#End Region

#Region "Booker"
    ''' <summary>
    ''' Checked means a Booker is set.
    ''' </summary>
    Public Property Booker_IsChecked As Boolean
        Get
            Return Booker.HasValue
        End Get
        Set(value As Boolean)
            Dim l_Result As Boolean
            ' Prior state is captured for PropertyModified.
            l_Result = Booker.HasValue
            ' Only unchecking acts: False clears Booker, while True selects nothing, and after the
            ' notices below the box reads back HasValue, so checking an unset Booker leaves it
            ' unchecked.
            If value = False Then
                Booker = Nothing
            End If
            ' Raised even when nothing changed, so the bound box re-syncs with HasValue.
            RaisePropertyChanged("Booker_IsChecked")
            RaisePropertyChanged("Booker_Visible")
            PropertyModified("Booker_IsChecked", l_Result, True)
        End Set
    End Property
    Public ReadOnly Property Booker_Visible As Boolean
        Get
            ' Blocked mode hides an unset Booker unless user code forces Show.
            Select Case UserCodeCheckVisibility("Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Blocked Then
                        If Booker.HasValue = False Then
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
    Public ReadOnly Property Booker_ToolTip As String
        Get
            ' User tooltip first, then the language default.
            Dim l_Value = UserDefinedToolTip("Booker")
            If l_Value = "" Then l_Value = XperiosLanguage.GetLanguageString("Booker_ToolTip", "Enter Booker")
            Return l_Value
        End Get
    End Property
#End Region

#Region "Debtor"
    ''' <summary>
    ''' Checked means a Debtor is set.
    ''' </summary>
    Public Property Debtor_IsChecked As Boolean
        Get
            Return Debtor.HasValue
        End Get
        Set(value As Boolean)
            Dim l_Result As Boolean
            ' Prior state for PropertyModified.
            l_Result = Debtor.HasValue
            ' As with Booker, True selects nothing; only False clears the field.
            If value = False Then
                Debtor = Nothing
            End If
            ' Notices on every path let the bound box reflect HasValue again.
            RaisePropertyChanged("Debtor_IsChecked")
            RaisePropertyChanged("Debtor_Visible")
            PropertyModified("Debtor_IsChecked", l_Result, True)
        End Set
    End Property
    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            ' Blocked mode hides an unset Debtor unless user code forces Show.
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Blocked Then
                        If Debtor.HasValue = False Then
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
    Public ReadOnly Property Debtor_ToolTip As String
        Get
            ' User tooltip first, then the language default.
            Dim l_Value = UserDefinedToolTip("Debtor")
            If l_Value = "" Then l_Value = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
            Return l_Value
        End Get
    End Property
#End Region

#Region "DeliveryOffered"
    Public ReadOnly Property DeliveryOffered_Visible As Boolean
        Get
            ' Only user code can hide this field; under Notspecified both ViewMode branches return
            ' True, since a Boolean has no unset state to hide in Blocked mode.
            Select Case UserCodeCheckVisibility("DeliveryOffered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Blocked
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property DeliveryOffered_ToolTip As String
        Get
            ' User tooltip first, then the language string keyed DeliveryOffered_ToolTip.
            Dim l_Value = UserDefinedToolTip("DeliveryOffered")
            If l_Value = "" Then l_Value = XperiosLanguage.GetLanguageString("DeliveryOffered_ToolTip", "Enter Delivery Offered")
            Return l_Value
        End Get
    End Property
#End Region

#End Region

#End Region

#End Region
End Class
