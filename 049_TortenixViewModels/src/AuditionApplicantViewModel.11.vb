' Adds read-only pass-through properties to the applicant view model for a booking contact and for
' an invoice lookup. Each value comes with companion _Label and _Visible properties, and dates and
' money also get a _Formatted property. Values are read through Booker_ContactLK or through the
' cached invoice view model using null-conditional access, and fixed designer values are returned
' while Bootstrapper.isDesignMode is set. Labels and formatted text first ask UserGetLabelDsc or
' UserGetFormattedValue for an override keyed by the property name, and otherwise build default
' text. Visibility asks UserCodeCheckVisibility, and for Resume in Detail view it hides empty
' values. The invoice is fetched in the background by EnsureInvoiceTransID_DLInvoiceLKLoaded
' whenever the lookup getter finds that its cache does not match InvoiceTransID.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy

Partial Public Class AuditionApplicantViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Cache for the invoice view model that InvoiceTransID refers to. The lookup getter compares
    ''' its ID with InvoiceTransID to decide whether to start a background load, and the setter
    ''' copies its ID back into InvoiceTransID. Nothing means no invoice has been loaded or assigned
    ''' yet.
    ''' </summary>
    Private m_InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel

#Region "Properties"

#Region "Booker_Contact LK Properties"
    ''' <summary>
    ''' Each contact field below follows the same pattern: a value read through Booker_ContactLK,
    ''' then a _Label and a _Visible property keyed by the same Booker_ name. The attribute carries
    ''' the table and column names and, for text columns, a length limit (3 here).
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property Booker_CountryCode As String
        Get
            ' In the designer, fixed text is returned so bound controls render without any contact
            ' being loaded.
            If Bootstrapper.isDesignMode Then Return "(CountryCode Value)"
            ' The ?. operator yields Nothing when no contact is linked, so the property returns
            ' Nothing instead of failing on a missing lookup.
            Return Me.Booker_ContactLK?.CountryCode
        End Get
    End Property

    ''' <summary>
    ''' Label text for the country code: a per-user override if one exists, otherwise default text.
    ''' </summary>
    Public ReadOnly Property Booker_CountryCode_Label As String
        Get
            Dim label As String = ""
            ' The override key is the full property name with its Booker_ prefix, while the
            ' fallback below uses only the column name. Two properties built on the same column
            ' can therefore share a default label yet still be overridden separately.
            If Not Me.UserGetLabelDsc("Booker_CountryCode", label) Then
                ' Reached only when UserGetLabelDsc reports no override. The second argument is
                ' the English default passed along with the column key.
                label = EnsembleViewModel.GetTextString("CountryCode", "Country Code")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Combines the user visibility setting with the view mode. The same decision table is repeated
    ''' for every field in this file.
    ''' </summary>
    Public ReadOnly Property Booker_CountryCode_Visible As Boolean
        Get
            ' Never and Always decide outright, and Resume defers to the view mode. Any other
            ' value returned falls through to the final Return False, which hides the field.
            Select Case Me.UserCodeCheckVisibility("Booker_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Resume
                    ' Only Detail view tests the value for emptiness; every other view mode
                    ' returns True.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Detail
                            ' VB compares Nothing as equal to "", so both a missing contact and a
                            ' null country code hide the field in Detail view.
                            If Me.Booker_CountryCode = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property Booker_CreatedDate As Date
        Get
            ' Designer-mode date so that date controls and the formatted text have something to
            ' show.
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Return Me.Booker_ContactLK?.CreatedDate
        End Get
    End Property

    Public ReadOnly Property Booker_CreatedDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not Me.UserGetFormattedValue("Booker_CreatedDate", formattedValue) Then
                ' With no override, the date is written as a two-digit day, an abbreviated month
                ' name and a two-digit year. The month name comes from the current UI culture
                ' rather than the thread's formatting culture.
                formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Booker_CreatedDate)
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property Booker_CreatedDate_Label As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("Booker_CreatedDate", label) Then
                label = EnsembleViewModel.GetTextString("CreatedDate", "Created Date")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_CreatedDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Resume
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Detail
                            ' Because Date is not nullable, Nothing here means the default Date
                            ' value. Only that minimum date counts as empty; any real creation
                            ' date is shown.
                            If Me.Booker_CreatedDate = Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property Booker_ActiveToDate As Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            ' Unlike CreatedDate, this property is nullable, so a missing contact and an unset
            ' column both come back as no value.
            Return Me.Booker_ContactLK?.ActiveToDate
        End Get
    End Property

    Public ReadOnly Property Booker_ActiveToDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not Me.UserGetFormattedValue("Booker_ActiveToDate", formattedValue) Then
                ' An unset date produces an empty string rather than formatted text.
                If Me.Booker_ActiveToDate.HasValue Then
                    formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Booker_ActiveToDate)
                End If
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property Booker_ActiveToDate_Label As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("Booker_ActiveToDate", label) Then
                label = EnsembleViewModel.GetTextString("ActiveToDate", "Active To Date")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_ActiveToDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Resume
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Detail
                            ' For nullable dates, the empty test is HasValue, not a comparison
                            ' with a default.
                            If Me.Booker_ActiveToDate.HasValue = False Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Booker_ContactCategory As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            ' The integer category passes through unchanged from the contact lookup.
            Return Me.Booker_ContactLK?.ContactCategory
        End Get
    End Property

    Public ReadOnly Property Booker_ContactCategory_Label As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("Booker_ContactCategory", label) Then
                label = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_ContactCategory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Resume
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Detail
                            ' Comparing an Integer with Nothing compares it with 0. A category of
                            ' 0 is therefore treated as empty and hidden in Detail view, while a
                            ' category of 1 is shown.
                            If Me.Booker_ContactCategory = Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property Booker_Notes As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Notes Value)"
            ' The notes text is returned as stored. The 10000 limit sits only in the attribute and
            ' is not checked here.
            Return Me.Booker_ContactLK?.Notes
        End Get
    End Property

    Public ReadOnly Property Booker_Notes_Label As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("Booker_Notes", label) Then
                label = EnsembleViewModel.GetTextString("Notes", "Notes")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_Notes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Resume
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Detail
                            ' A null or empty note hides the field in Detail view, following the
                            ' same Nothing-equals-"" rule as the country code.
                            If Me.Booker_Notes = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Booker_ZendevioContactID As Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A nullable Guid, so the result is no value when there is no contact or the column is
            ' unset.
            Return Me.Booker_ContactLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property Booker_ZendevioContactID_Label As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("Booker_ZendevioContactID", label) Then
                label = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_ZendevioContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Resume
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Detail
                            ' Hidden in Detail view only when no Guid is stored at all.
                            If Me.Booker_ZendevioContactID.HasValue = False Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property Booker_BusinessType As Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.Booker_ContactLK?.BusinessType
        End Get
    End Property

    Public ReadOnly Property Booker_BusinessType_Label As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("Booker_BusinessType", label) Then
                label = EnsembleViewModel.GetTextString("BusinessType", "Business Type")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_BusinessType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Resume
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Detail
                            ' Same nullable Guid rule as the contact ID above.
                            If Me.Booker_BusinessType.HasValue = False Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property Booker_Longitude As Single
        Get
            If Bootstrapper.isDesignMode Then Return 1
            ' Longitude comes from the lookup as a Single.
            Return Me.Booker_ContactLK?.Longitude
        End Get
    End Property

    Public ReadOnly Property Booker_Longitude_Label As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("Booker_Longitude", label) Then
                label = EnsembleViewModel.GetTextString("Longitude", "Longitude")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_Longitude_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Resume
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Detail
                            ' Nothing compares as 0 for a Single. A longitude of exactly 0.0 is
                            ' therefore hidden in Detail view just like a missing one, while 0.5
                            ' is shown.
                            If Me.Booker_Longitude = Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property Booker_Latitude As Single
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Return Me.Booker_ContactLK?.Latitude
        End Get
    End Property

    Public ReadOnly Property Booker_Latitude_Label As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("Booker_Latitude", label) Then
                label = EnsembleViewModel.GetTextString("Latitude", "Latitude")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_Latitude_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Resume
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Detail
                            ' Same rule as longitude: a latitude of exactly 0.0 counts as empty in
                            ' Detail view.
                            If Me.Booker_Latitude = Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Booker_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' The flag is read straight from the contact lookup.
            Return Me.Booker_ContactLK?.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property Booker_BlockAllCommunication_Label As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("Booker_BlockAllCommunication", label) Then
                label = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_BlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Resume
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Detail
                            ' For a Boolean, False is itself a setting, so Detail view shows the
                            ' flag without any empty test. Both branches therefore return True.
                            Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property Booker_Tags As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Tags Value)"
            ' The tag text is returned as stored, with the 4000 limit carried only by the
            ' attribute.
            Return Me.Booker_ContactLK?.Tags
        End Get
    End Property

    Public ReadOnly Property Booker_Tags_Label As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("Booker_Tags", label) Then
                label = EnsembleViewModel.GetTextString("Tags", "Tags")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_Tags_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Resume
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Detail
                            ' Null or empty tags hide the field in Detail view.
                            If Me.Booker_Tags = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Archive")>
    Public ReadOnly Property Booker_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return Me.Booker_ContactLK?.Archive
        End Get
    End Property

    Public ReadOnly Property Booker_Archive_Label As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("Booker_Archive", label) Then
                label = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Resume
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Detail
                            ' As with BlockAllCommunication, the archive flag is shown in Detail
                            ' view whether it is True or False.
                            Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "ArchivedDate")>
    Public ReadOnly Property Booker_ArchivedDate As Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Return Me.Booker_ContactLK?.ArchivedDate
        End Get
    End Property

    Public ReadOnly Property Booker_ArchivedDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not Me.UserGetFormattedValue("Booker_ArchivedDate", formattedValue) Then
                ' Formats only when an archived date is set; otherwise the result stays an empty
                ' string.
                If Me.Booker_ArchivedDate.HasValue Then
                    formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Booker_ArchivedDate)
                End If
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property Booker_ArchivedDate_Label As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("Booker_ArchivedDate", label) Then
                label = EnsembleViewModel.GetTextString("ArchivedDate", "Archived Date")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_ArchivedDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ArchivedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Resume
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Detail
                            ' An unarchived contact, one with no date, hides this field in Detail
                            ' view.
                            If Me.Booker_ArchivedDate.HasValue = False Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property Booker_AnonymisedDate As Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Return Me.Booker_ContactLK?.AnonymisedDate
        End Get
    End Property

    Public ReadOnly Property Booker_AnonymisedDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not Me.UserGetFormattedValue("Booker_AnonymisedDate", formattedValue) Then
                ' Same nullable-date handling as ArchivedDate: formats only when a value exists,
                ' otherwise returns an empty string.
                If Me.Booker_AnonymisedDate.HasValue Then
                    formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Booker_AnonymisedDate)
                End If
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property Booker_AnonymisedDate_Label As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("Booker_AnonymisedDate", label) Then
                label = EnsembleViewModel.GetTextString("AnonymisedDate", "Anonymised Date")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_AnonymisedDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Resume
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Detail
                            ' Hidden in Detail view when no anonymised date is recorded.
                            If Me.Booker_AnonymisedDate.HasValue = False Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "InvoiceTransID DLInvoice"
    ''' <summary>
    ''' Lazily resolved invoice for InvoiceTransID. Callers may first get Nothing or the previously
    ''' cached invoice until the background load fills the field. Every read that finds the cache
    ''' empty or mismatched starts another Task.Run, including reads made indirectly through the
    ''' InvoiceTransID_ properties below.
    ''' </summary>
    Public Property InvoiceTransID_DLInvoiceLK() As LKDLInvoiceViewModel
        Get
            ' A load is requested in the background only when an ID is set and the cache is empty
            ' or holds a different invoice; the getter never assigns the cache itself and returns
            ' whatever it holds now.
            If Me.InvoiceTransID.HasValue AndAlso If(m_InvoiceTransID_DLInvoiceLK Is Nothing, True, m_InvoiceTransID_DLInvoiceLK.ID <> Me.InvoiceTransID) Then Task.Run(Function() EnsureInvoiceTransID_DLInvoiceLKLoaded())
            Return m_InvoiceTransID_DLInvoiceLK
        End Get
        Set(value As LKDLInvoiceViewModel)
            ' The cache is replaced before any check. Assigning Nothing therefore only clears it
            ' and leaves InvoiceTransID as it was, so the next read of the getter requests a
            ' reload if an ID is still set.
            m_InvoiceTransID_DLInvoiceLK = value
            ' Comparing against an unset InvoiceTransID gives no definite result, so the HasValue
            ' test makes sure a first assignment still copies the ID. Example: InvoiceTransID is
            ' empty and an invoice with ID X is assigned, so InvoiceTransID becomes X and a change
            ' is flagged. Assigning the same invoice again changes nothing and flags nothing.
            If m_InvoiceTransID_DLInvoiceLK IsNot Nothing AndAlso (Me.InvoiceTransID <> m_InvoiceTransID_DLInvoiceLK.ID OrElse Not Me.InvoiceTransID.HasValue) Then
                Me.InvoiceTransID = m_InvoiceTransID_DLInvoiceLK.ID
                ' An attached item reports the change on its ParentCollection; a detached item
                ' marks itself Modified.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property InvoiceTransID_DisplayName() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' Returns Nothing until the background load has filled the cache, and also when no
            ' invoice ID is set.
            Return Me.InvoiceTransID_DLInvoiceLK?.DisplayName
        End Get
    End Property

    <VSEditor("tblDLInvoice", "TransNo")>
    Public ReadOnly Property InvoiceTransID_TransNo() As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            ' Reading this goes through the lookup getter, so a display refresh can itself trigger
            ' the background load.
            Return Me.InvoiceTransID_DLInvoiceLK?.TransNo
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransNo_Label As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("InvoiceTransID_TransNo", label) Then
                ' The override key keeps the InvoiceTransID_ prefix, while the default text uses
                ' only the column name.
                label = EnsembleViewModel.GetTextString("TransNo", "Trans No")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_TransNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Resume
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Detail
                            ' A trans number of 0 is treated as empty and hidden in Detail view.
                            If Me.InvoiceTransID_TransNo = Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoice", "TransDate")>
    Public ReadOnly Property InvoiceTransID_TransDate() As Date
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Return Me.InvoiceTransID_DLInvoiceLK?.TransDate
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransDate_Formatted() As String
        Get
            Dim formattedValue As String = ""
            If Not Me.UserGetFormattedValue("InvoiceTransID_TransDate", formattedValue) Then
                ' There is no HasValue check here because TransDate is a plain Date. The same
                ' culture-based day-month-year pattern as the contact dates is used.
                formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.InvoiceTransID_TransDate)
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransDate_Label As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("InvoiceTransID_TransDate", label) Then
                label = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Resume
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Detail
                            ' Only the default Date value counts as empty for the invoice date.
                            If Me.InvoiceTransID_TransDate = Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoice", "Debtor")>
    Public ReadOnly Property InvoiceTransID_Debtor() As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The debtor is a plain Guid taken from the cached invoice.
            Return Me.InvoiceTransID_DLInvoiceLK?.Debtor
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Debtor_Label As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("InvoiceTransID_Debtor", label) Then
                label = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Debtor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Resume
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Detail
                            ' The debtor is shown in Detail view without any empty test, so both
                            ' branches return True.
                            Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoice", "TransValue")>
    Public ReadOnly Property InvoiceTransID_TransValue() As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Return Me.InvoiceTransID_DLInvoiceLK?.TransValue
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransValue_Formatted() As String
        Get
            Dim formattedValue As String = ""
            If Not Me.UserGetFormattedValue("InvoiceTransID_TransValue", formattedValue) Then
                ' The {0:c} format uses the thread's current culture, not the UI culture used for
                ' the dates. For example, 12.5 becomes "$12.50" under en-US.
                formattedValue = String.Format("{0:c}", Me.InvoiceTransID_TransValue)
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransValue_Label As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("InvoiceTransID_TransValue", label) Then
                label = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Resume
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Detail
                            ' An invoice value of exactly 0 is treated as empty and hidden in
                            ' Detail view, while any non-zero amount, including a negative one, is
                            ' shown.
                            If Me.InvoiceTransID_TransValue = Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#End Region

#Region "SQL Code"
#End Region

End Class
