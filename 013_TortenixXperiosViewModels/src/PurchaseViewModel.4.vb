' Part of the purchase view model that exposes the Term 5 and Term 6 invoice line IDs and the VAT
' code as bindable values, together with their labels, tooltips, visibility flags and the lookup
' lists behind them. Each value is read from the item model when there is one, otherwise from the
' lookup view model by column name. Every label, tooltip, formatted value and visibility flag
' first asks the user-code hooks and only falls back to the built-in rule when the hook gives
' nothing. Lookup lists come from the parent collection when the item belongs to one, so items in
' a collection read the collection's lists. The constructor wires the parent, the model and the
' lookup view model before initialisation runs.
Imports System.Threading
Imports System.Windows.Markup
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.ViewModels.TortenixCoreEnums

Partial Public Class PurchaseViewModel

#Region "Properties"

    ''' <summary>
    ''' In Edit mode with no user rule, the field hides while Term4InvoiceLineID is Nothing; in any
    ''' other mode it shows. A user-code Hide or Show always wins, and any result other than the
    ''' three handled values hides it.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        If Term4InvoiceLineID Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_ToolTip() As String
        Get
            ' A user-defined tooltip wins; because VB treats Nothing as equal to "", a missing
            ' user tooltip also falls back to the language string.
            Dim ToolTipText As String = UserDefinedToolTip("Term4InvoiceLineID")
            If ToolTipText = "" Then ToolTipText = XperiosLanguage.GetLanguageString("Term4InvoiceLineID_ToolTip", "Enter Term 4 Invoice Line ID")
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' Nullable, so the getter can return Nothing when the model has no line ID, and IsChecked can
    ''' clear it.
    ''' </summary>
    <VSEditor("tblPurchase", "Term5InvoiceLineID")>
    Public Property Term5InvoiceLineID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The item model takes priority over the lookup view model; once an ItemModel exists,
            ' the lookup is never consulted, even when the model value is empty.
            If ItemModel IsNot Nothing Then
                If ItemModel.Term5InvoiceLineID.HasValue Then Return ItemModel.Term5InvoiceLineID
                Return Nothing
            End If
            ' With no item model, the value is read by column name from the lookup row, e.g.
            ' GetValue(Of Guid?)("Term5InvoiceLineID"); with neither source present the result is
            ' Nothing.
            If Me.LKPurchaseViewModel IsNot Nothing Then Return Me.LKPurchaseViewModel.GetValue(Of Guid?)("Term5InvoiceLineID")
            Return Nothing
        End Get
        Set(value As Guid?)
            ' Without an item model the assignment is dropped silently, so writes only take effect
            ' on a view model built around a model.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.Term5InvoiceLineID
                ' Only the change notifications depend on ChangePropertyValue reporting a change;
                ' Visible and the LK-suffixed property are notified too because both are derived
                ' from this value.
                If ChangePropertyValue(ItemModel.Term5InvoiceLineID, value, "Term5InvoiceLineID") Then
                    RaisePropertyChanged("Term5InvoiceLineID")
                    RaisePropertyChanged("Term5InvoiceLineID_Visible")
                    RaisePropertyChanged("Term5InvoiceLineID_Term5InvoiceLineIDLK")
                End If
                ' These steps run on every assignment while an ItemModel exists, including one
                ' that sets the same value again, so the model, the parent collection (when
                ' attached) and this view model are all flagged as modified and PropertyModified
                ' receives the value captured before the change.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Term5InvoiceLineID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Term5InvoiceLineID_Label() As String
        Get
            Dim UserLabel As String = ""
            ' When the user-code hook returns True, UserLabel is returned as it stands after the
            ' call; otherwise the localised text is used, with the English default as fallback.
            If UserGetLabelDsc("Term5InvoiceLineID", UserLabel) Then Return UserLabel
            Return XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
        End Get
    End Property

    ''' <summary>
    ''' Checked means a line ID is present. Setting True assigns nothing, so the box only shows as
    ''' checked once a value arrives through Term5InvoiceLineID.
    ''' </summary>
    Public Property Term5InvoiceLineID_IsChecked() As Boolean
        Get
            Return Term5InvoiceLineID.HasValue
        End Get
        Set(value As Boolean)
            ' OldValue is captured before clearing, so that PropertyModified receives the state
            ' from before the uncheck.
            Dim OldValue As Boolean = Term5InvoiceLineID.HasValue
            ' Clearing goes through the Term5InvoiceLineID setter, so the model update, modified
            ' flags and that property's own notifications all happen before IsChecked and Visible
            ' are notified here.
            If Not value Then Term5InvoiceLineID = Nothing
            RaisePropertyChanged("Term5InvoiceLineID_IsChecked")
            RaisePropertyChanged("Term5InvoiceLineID_Visible")
            ' PropertyModified runs even when value is True and nothing changed.
            PropertyModified("Term5InvoiceLineID_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Same rule as the other line IDs: with no user rule, Edit mode hides the field until
    ''' Term5InvoiceLineID has a value.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        If Term5InvoiceLineID Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_ToolTip() As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("Term5InvoiceLineID")
            If ToolTipText = "" Then ToolTipText = XperiosLanguage.GetLanguageString("Term5InvoiceLineID_ToolTip", "Enter Term 5 Invoice Line ID")
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' Same read order as Term5InvoiceLineID: item model, then lookup row by column name, then
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblPurchase", "Term6InvoiceLineID")>
    Public Property Term6InvoiceLineID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Term6InvoiceLineID.HasValue Then Return ItemModel.Term6InvoiceLineID
                Return Nothing
            End If
            If Me.LKPurchaseViewModel IsNot Nothing Then Return Me.LKPurchaseViewModel.GetValue(Of Guid?)("Term6InvoiceLineID")
            Return Nothing
        End Get
        Set(value As Guid?)
            ' As with Term5, the modified flags and PropertyModified run on every set while a
            ' model exists; only the notifications depend on ChangePropertyValue.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.Term6InvoiceLineID
                If ChangePropertyValue(ItemModel.Term6InvoiceLineID, value, "Term6InvoiceLineID") Then
                    RaisePropertyChanged("Term6InvoiceLineID")
                    RaisePropertyChanged("Term6InvoiceLineID_Visible")
                    RaisePropertyChanged("Term6InvoiceLineID_Term6InvoiceLineIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Term6InvoiceLineID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID", UserLabel) Then Return UserLabel
            Return XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
        End Get
    End Property

    ''' <summary>
    ''' Unchecking routes Nothing through the Term6InvoiceLineID setter; checking leaves the value
    ''' untouched.
    ''' </summary>
    Public Property Term6InvoiceLineID_IsChecked() As Boolean
        Get
            Return Term6InvoiceLineID.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = Term6InvoiceLineID.HasValue
            If Not value Then Term6InvoiceLineID = Nothing
            RaisePropertyChanged("Term6InvoiceLineID_IsChecked")
            RaisePropertyChanged("Term6InvoiceLineID_Visible")
            PropertyModified("Term6InvoiceLineID_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' With no user rule, Edit mode hides the field while Term6InvoiceLineID is Nothing.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        If Term6InvoiceLineID Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_ToolTip() As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("Term6InvoiceLineID")
            If ToolTipText = "" Then ToolTipText = XperiosLanguage.GetLanguageString("Term6InvoiceLineID_ToolTip", "Enter Term 6 Invoice Line ID")
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' Not nullable, so unlike the line IDs there is no IsChecked companion, and a missing source
    ''' yields the default Guid value.
    ''' </summary>
    <VSEditor("tblPurchase", "VATCode")>
    Public Property VATCode() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' No HasValue test here: with an ItemModel present, its VATCode is returned directly.
            If ItemModel IsNot Nothing Then Return ItemModel.VATCode
            If Me.LKPurchaseViewModel IsNot Nothing Then Return Me.LKPurchaseViewModel.GetValue(Of Guid)("VATCode")
            ' Nothing on a non-nullable Guid yields the default Guid value rather than a null.
            Return Nothing
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.VATCode
                ' Notifies VATCode and the LK-suffixed property only; there is no Visible
                ' notification, because VATCode_Visible does not depend on the value.
                If ChangePropertyValue(ItemModel.VATCode, value, "VATCode") Then
                    RaisePropertyChanged("VATCode")
                    RaisePropertyChanged("VATCode_VATCodeLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("VATCode", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VATCode_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("VATCode", UserLabel) Then Return UserLabel
            Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
        End Get
    End Property

    Public ReadOnly Property VATCode_Visible() As Boolean
        Get
            ' With no user rule the field is always shown, in Edit mode and every other mode; only
            ' a user-code Hide or an unhandled result hides it.
            Select Case UserCodeCheckVisibility("VATCode")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VATCode_ToolTip() As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("VATCode")
            If ToolTipText = "" Then ToolTipText = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' DirectCast throws InvalidCastException when LKViewModel holds another lookup type, and
    ''' passes Nothing through, so the Nothing checks in the getters cover the missing case.
    ''' </summary>
    Public ReadOnly Property LKPurchaseViewModel() As LKPurchaseViewModel
        Get
            Return DirectCast(LKViewModel, LKPurchaseViewModel)
        End Get
    End Property

    ''' <summary>
    ''' A view model outside any collection has no root and returns Nothing; otherwise the
    ''' collection's root is returned, so every item in one collection shares the same root.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

#Region "Lookups"

#Region "Academic Year"
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            ' Items in a collection share the collection's list; the private field is used only
            ' when there is no ParentCollection.
            If ParentCollection IsNot Nothing Then Return ParentCollection.AcademicYearLK
            Return m_AcademicYearLK
        End Get
        Set(value As List(Of LKAcademicYearViewModel))
            ' The setter always writes the private field, so a list set on an item that has a
            ' ParentCollection is not returned by the getter. The notification names AcademicYear,
            ' not this property.
            If ChangePropertyValue(m_AcademicYearLK, value, "") Then
                RaisePropertyChanged("AcademicYear")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            ' GetAvailableLK is asked first. When it gives a result, a new list is returned so
            ' callers do not hold the source sequence; otherwise the full lookup list is filtered
            ' by the column name "AcademicYear".
            Dim ResultList = GetAvailableLK(Of LKAcademicYearViewModel)()
            If ResultList IsNot Nothing Then Return ResultList.ToList()
            If AcademicYearLK IsNot Nothing Then
                Return FilterLookup(Of LKAcademicYearViewModel)("AcademicYear", AcademicYearLK)
            End If
            ' Nothing, not an empty list, when neither GetAvailableLK nor a lookup list is
            ' present, so bindings must allow Nothing.
            Return Nothing
        End Get
    End Property
#End Region

#Region "Activity Rate"
    Public Property ActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            ' Same sharing rule as AcademicYearLK: the parent collection's list wins over the
            ' private field.
            If ParentCollection IsNot Nothing Then Return ParentCollection.ActivityRateLK
            Return m_ActivityRateLK
        End Get
        Set(value As List(Of LKActivityRateViewModel))
            If ChangePropertyValue(m_ActivityRateLK, value, "") Then
                RaisePropertyChanged("ActivityRate")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            ' Available list order: GetAvailableLK result copied with ToList, else the full list
            ' filtered on "ActivityRate", else Nothing.
            Dim ResultList = GetAvailableLK(Of LKActivityRateViewModel)()
            If ResultList IsNot Nothing Then Return ResultList.ToList()
            If ActivityRateLK IsNot Nothing Then
                Return FilterLookup(Of LKActivityRateViewModel)("ActivityRate", ActivityRateLK)
            End If
            Return Nothing
        End Get
    End Property
#End Region

#Region "Form"
    Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            ' Collection-owned list when attached to a parent collection, private field otherwise.
            If ParentCollection IsNot Nothing Then Return ParentCollection.TortenixFormLK
            Return m_TortenixFormLK
        End Get
        Set(value As List(Of LKTortenixFormViewModel))
            If ChangePropertyValue(m_TortenixFormLK, value, "") Then
                RaisePropertyChanged("TortenixForm")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            ' Filtered on the "TortenixForm" column when GetAvailableLK gives nothing.
            Dim ResultList = GetAvailableLK(Of LKTortenixFormViewModel)()
            If ResultList IsNot Nothing Then Return ResultList.ToList()
            If TortenixFormLK IsNot Nothing Then
                Return FilterLookup(Of LKTortenixFormViewModel)("TortenixForm", TortenixFormLK)
            End If
            Return Nothing
        End Get
    End Property
#End Region

#Region "Resource Group"
    Public Property ResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get
            ' Reads the collection's ResourceGroup list when one exists, so setting the item's own
            ' list has no visible effect there.
            If ParentCollection IsNot Nothing Then Return ParentCollection.ResourceGroupLK
            Return m_ResourceGroupLK
        End Get
        Set(value As List(Of LKResourceGroupViewModel))
            If ChangePropertyValue(m_ResourceGroupLK, value, "") Then
                RaisePropertyChanged("ResourceGroup")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get
            ' Same three-step fallback as the other Available lists, filtering on "ResourceGroup".
            Dim ResultList = GetAvailableLK(Of LKResourceGroupViewModel)()
            If ResultList IsNot Nothing Then Return ResultList.ToList()
            If ResourceGroupLK IsNot Nothing Then
                Return FilterLookup(Of LKResourceGroupViewModel)("ResourceGroup", ResourceGroupLK)
            End If
            Return Nothing
        End Get
    End Property
#End Region

#Region "Resource Type"
    Public Property ResourceTypeLK As List(Of LKResourceTypeViewModel)
        Get
            ' Parent collection's ResourceType list first, then the item's own field.
            If ParentCollection IsNot Nothing Then Return ParentCollection.ResourceTypeLK
            Return m_ResourceTypeLK
        End Get
        Set(value As List(Of LKResourceTypeViewModel))
            If ChangePropertyValue(m_ResourceTypeLK, value, "") Then
                RaisePropertyChanged("ResourceType")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableResourceTypeLK As List(Of LKResourceTypeViewModel)
        Get
            ' Filters on "ResourceType" only when no GetAvailableLK result is given.
            Dim ResultList = GetAvailableLK(Of LKResourceTypeViewModel)()
            If ResultList IsNot Nothing Then Return ResultList.ToList()
            If ResourceTypeLK IsNot Nothing Then
                Return FilterLookup(Of LKResourceTypeViewModel)("ResourceType", ResourceTypeLK)
            End If
            Return Nothing
        End Get
    End Property
#End Region

#Region "Service Type"
    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            ' Parent collection's ServiceType list first, then the item's own field.
            If ParentCollection IsNot Nothing Then Return ParentCollection.ServiceTypeLK
            Return m_ServiceTypeLK
        End Get
        Set(value As List(Of LKServiceTypeViewModel))
            If ChangePropertyValue(m_ServiceTypeLK, value, "") Then
                RaisePropertyChanged("ServiceType")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            ' Same three-step fallback, filtering on "ServiceType".
            Dim ResultList = GetAvailableLK(Of LKServiceTypeViewModel)()
            If ResultList IsNot Nothing Then Return ResultList.ToList()
            If ServiceTypeLK IsNot Nothing Then
                Return FilterLookup(Of LKServiceTypeViewModel)("ServiceType", ServiceTypeLK)
            End If
            Return Nothing
        End Get
    End Property
#End Region

#Region "VAT Code"
    ''' <summary>
    ''' Backs the VATCode picker; the setter notifies VATCode so bound displays of the chosen code
    ''' refresh.
    ''' </summary>
    Public Property VATCodeLK As List(Of LKVATCodeViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.VATCodeLK
            Return m_VATCodeLK
        End Get
        Set(value As List(Of LKVATCodeViewModel))
            If ChangePropertyValue(m_VATCodeLK, value, "") Then
                RaisePropertyChanged("VATCode")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
        Get
            ' GetAvailableLK result copied with ToList, else VATCodeLK filtered on "VATCode", else
            ' Nothing.
            Dim ResultList = GetAvailableLK(Of LKVATCodeViewModel)()
            If ResultList IsNot Nothing Then Return ResultList.ToList()
            If VATCodeLK IsNot Nothing Then
                Return FilterLookup(Of LKVATCodeViewModel)("VATCode", VATCodeLK)
            End If
            Return Nothing
        End Get
    End Property
#End Region

#Region "Extended properties"

#Region "Academic Year"
    ''' <summary>
    ''' Read-only values shown from the selected academic year row; each reads through the
    ''' null-conditional operator, so a missing lookup row does not throw a null reference.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AcademicYearDsc Value)"
            ' Returns Nothing when AcademicYear_AcademicYearLK is Nothing.
            Return AcademicYear_AcademicYearLK?.AcademicYearDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("AcademicYear_AcademicYearDsc", UserLabel) Then Return UserLabel
            Return XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Comparing with "" matches both Nothing and an empty string, so in Edit
                        ' mode the description hides when there is no row or the row's text is
                        ' blank.
                        If AcademicYear_AcademicYearDsc = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo() As Integer
        Get
            ' Design mode returns a fixed value so designers can lay out the field without a
            ' lookup row.
            If Bootstrapper.IsDesignMode Then Return 1
            Return AcademicYear_AcademicYearLK?.AcademicYearNo
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("AcademicYear_AcademicYearNo", UserLabel) Then Return UserLabel
            Return XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' For an Integer, = Nothing compares with 0, so in Edit mode a year number
                        ' of 0 hides the field.
                        If AcademicYear_AcademicYearNo = Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession() As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return AcademicYear_AcademicYearLK?.DefaultFirstSession
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted() As String
        Get
            Dim UserValue As String = ""
            ' A user-formatted value wins; otherwise the date is formatted as two-digit day,
            ' abbreviated month name and two-digit year, with the month name taken from the
            ' current UI culture rather than the formatting culture.
            If UserGetFormattedValue("AcademicYear_DefaultFirstSession", UserValue) Then Return UserValue
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_DefaultFirstSession)
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("AcademicYear_DefaultFirstSession", UserLabel) Then Return UserLabel
            Return XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' For a Date, = Nothing compares with the default Date value, so an unset
                        ' session date hides the field in Edit mode.
                        If AcademicYear_DefaultFirstSession = Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions() As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return AcademicYear_AcademicYearLK?.DefaultSessions
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("AcademicYear_DefaultSessions", UserLabel) Then Return UserLabel
            Return XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Visible() As Boolean
        Get
            ' With no user rule, DefaultSessions is shown in every mode, even when its value is 0.
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultSessions")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "OpenSchedule")>
    Public ReadOnly Property AcademicYear_OpenSchedule() As Boolean
        Get
            ' For a Boolean, Nothing is False, so design mode shows the flag unchecked.
            If Bootstrapper.IsDesignMode Then Return Nothing
            Return AcademicYear_AcademicYearLK?.OpenSchedule
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("AcademicYear_OpenSchedule", UserLabel) Then Return UserLabel
            Return XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Visible() As Boolean
        Get
            ' With no user rule, OpenSchedule is shown in every mode, whether True or False.
            Select Case UserCodeCheckVisibility("AcademicYear_OpenSchedule")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "OpenProgression")>
    Public ReadOnly Property AcademicYear_OpenProgression() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Return AcademicYear_AcademicYearLK?.OpenProgression
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenProgression_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("AcademicYear_OpenProgression", UserLabel) Then Return UserLabel
            Return XperiosLanguage.GetLanguageString("OpenProgression", "Open Pupil Progression")
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenProgression_Visible() As Boolean
        Get
            ' With no user rule, OpenProgression is always shown, like the other Boolean flags.
            Select Case UserCodeCheckVisibility("AcademicYear_OpenProgression")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Archive_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("AcademicYear_Archive", UserLabel) Then Return UserLabel
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Archive_Visible() As Boolean
        Get
            ' Only the label and visibility for Archive are defined here; with no user rule the
            ' field is always shown.
            Select Case UserCodeCheckVisibility("AcademicYear_Archive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#End Region

#End Region

#Region "Constructor"

    ''' <summary>
    ''' ParentCollection may be Nothing: the parent view model is then read as Nothing through ?.
    ''' and the lookup lists fall back to the item's own fields.
    ''' </summary>
    Public Sub New(ParentCollection As PurchaseViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        ParentListCollection = ParentCollection
        ParentViewModel = ParentCollection?.ParentViewModel
        ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' When Attach is True, the item is added to the collection's VmList; the Attached flag set
        ' just before also makes setters mark the parent collection as modified.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ItemTypeDsc = "Purchases"
        ' Initialisation runs last, after the parent, model, lookup view model and attachment are
        ' all set, so anything it reads from them is already in place.
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Builds a fresh lookup view model with an empty purchase lookup model, which the
    ''' LKPurchaseViewModel property then returns by casting LKViewModel.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim NewLookupViewModel As New LKPurchaseViewModel With {.LKPurchaseModel = New Tortenix.Xperios.Models.LKPurchaseModel()}
        LKViewModel = NewLookupViewModel
    End Sub

#End Region

End Class
