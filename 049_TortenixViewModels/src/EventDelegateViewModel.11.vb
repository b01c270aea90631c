' Exposes read-only, bindable projections of two related lookups on an event delegate row: the
' pupil's contact lookup (PupilID_PupilLK) and the debtor lookup (Debtor_DebtorLK). Most fields
' come as a value, a _Label and a _Visible property, and a few also have a _Formatted text. Value
' getters return a fixed placeholder in design mode; otherwise they read the lookup through ?. so
' a missing lookup gives Nothing, False or 0D. Labels and visibility first consult the
' user-override hooks UserGetLabelDsc and UserCodeCheckVisibility, and fall back to text resources
' and an empty-in-View-mode rule. Debtor_DebtorLK starts its own background load when its cached
' lookup is absent or belongs to another debtor.
Imports System
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.DataProxy.Repository
Imports Zendevio.Core
Imports Zendevio.Core.ViewModels
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports Zendevio.DataProxy.Repository
'///////////////////////////////////////////////////
Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel

#Region "Delegate Properties"
#Region "PupilID - PupilID"
    ''' <summary>
    ''' The attribute records the source table and column and the 50-character limit for editors;
    ''' the property itself is read-only and never writes back to the contact.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine2() As String
        Get
            ' Outside design mode the ?. operator yields Nothing when PupilID_PupilLK is Nothing,
            ' so bindings see an empty value rather than an exception while the pupil lookup is
            ' absent.
            Return If(Bootstrapper.isDesignMode, "(AddressLine2 Value)", PupilID_PupilLK?.AddressLine2)
        End Get
    End Property
    Public ReadOnly Property PupilID_AddressLine2_Label() As String
        Get
            ' The label is resolved in two steps, and every _Label property below follows the same
            ' shape with its own key and default text.
            Dim c As String = ""
            If Not UserGetLabelDsc("PupilID_AddressLine2", c) Then c = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            Return c
        End Get
    End Property
    Public ReadOnly Property PupilID_AddressLine2_Visible() As Boolean
        Get
            ' Visibility is decided by the override hook, keyed by the full property name: Hide
            ' and Show force the result, Auto applies the empty-value rule below, and any other
            ' value hides the field.
            Select Case UserCodeCheckVisibility("PupilID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB the = operator treats Nothing as equal to "", so a missing pupil
                        ' lookup also hides the field in View mode; in any other view mode it
                        ' stays visible even when empty.
                        If PupilID_AddressLine2 = "" Then Return False
                        Return True
                    End If
                    Return True
                ' Any result outside Hide, Show and Auto hides the field rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property PupilID_Town() As String
        Get
            ' Same projection as AddressLine2: design mode shows "(Town Value)", otherwise the
            ' lookup's Town or Nothing.
            Return If(Bootstrapper.isDesignMode, "(Town Value)", PupilID_PupilLK?.Town)
        End Get
    End Property
    Public ReadOnly Property PupilID_Town_Label() As String
        Get
            Dim c As String = ""
            ' Falls back to the "Town" resource with default text "Town" when no user label is
            ' defined.
            If Not UserGetLabelDsc("PupilID_Town", c) Then c = EnsembleViewModel.GetTextString("Town", "Town")
            Return c
        End Get
    End Property
    Public ReadOnly Property PupilID_Town_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' With ViewMode = View and Town Nothing or "", Auto hides the field; with
                        ' Town "Leeds" it shows.
                        If PupilID_Town = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property PupilID_County() As String
        Get
            ' County uses the same 50-character limit and the same Nothing-on-missing-lookup
            ' behaviour.
            Return If(Bootstrapper.isDesignMode, "(County Value)", PupilID_PupilLK?.County)
        End Get
    End Property
    Public ReadOnly Property PupilID_County_Label() As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("PupilID_County", c) Then c = EnsembleViewModel.GetTextString("County", "County")
            Return c
        End Get
    End Property
    Public ReadOnly Property PupilID_County_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Empty County is hidden only in View mode; edit-style modes keep the
                        ' empty box visible so it can be seen and filled elsewhere.
                        If PupilID_County = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Post codes are limited to 10 characters by the editor metadata.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property PupilID_PostCode() As String
        Get
            Return If(Bootstrapper.isDesignMode, "(PostCode Value)", PupilID_PupilLK?.PostCode)
        End Get
    End Property
    Public ReadOnly Property PupilID_PostCode_Label() As String
        Get
            Dim c As String = ""
            ' The resource key "PostCode" has the default text "Post Code".
            If Not UserGetLabelDsc("PupilID_PostCode", c) Then c = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            Return c
        End Get
    End Property
    Public ReadOnly Property PupilID_PostCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A pupil with no post code recorded loses this row in View mode under
                        ' Auto.
                        If PupilID_PostCode = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Country codes are limited to 3 characters.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_CountryCode() As String
        Get
            Return If(Bootstrapper.isDesignMode, "(CountryCode Value)", PupilID_PupilLK?.CountryCode)
        End Get
    End Property
    Public ReadOnly Property PupilID_CountryCode_Label() As String
        Get
            Dim c As String = ""
            ' The default text "Country Code" is used only when both the user override and the
            ' resource lookup give nothing better.
            If Not UserGetLabelDsc("PupilID_CountryCode", c) Then c = EnsembleViewModel.GetTextString("CountryCode", "Country Code")
            Return c
        End Get
    End Property
    Public ReadOnly Property PupilID_CountryCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilID_CountryCode = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Email allows up to 100 characters, the widest of the contact fields here.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property PupilID_Email() As String
        Get
            Return If(Bootstrapper.isDesignMode, "(Email Value)", PupilID_PupilLK?.Email)
        End Get
    End Property
    Public ReadOnly Property PupilID_Email_Label() As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("PupilID_Email", c) Then c = EnsembleViewModel.GetTextString("Email", "Email")
            Return c
        End Get
    End Property
    Public ReadOnly Property PupilID_Email_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Applies the same empty check to the Email value.
                        If PupilID_Email = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Phone-number fields Mobile1 and LandLine1 both carry a 20-character limit.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property PupilID_Mobile1() As String
        Get
            Return If(Bootstrapper.isDesignMode, "(Mobile1 Value)", PupilID_PupilLK?.Mobile1)
        End Get
    End Property
    Public ReadOnly Property PupilID_Mobile1_Label() As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("PupilID_Mobile1", c) Then c = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            Return c
        End Get
    End Property
    Public ReadOnly Property PupilID_Mobile1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A missing mobile number hides the row in View mode under Auto.
                        If PupilID_Mobile1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property PupilID_LandLine1() As String
        Get
            ' LandLine1 follows the same design-mode placeholder and ?. pattern.
            Return If(Bootstrapper.isDesignMode, "(LandLine1 Value)", PupilID_PupilLK?.LandLine1)
        End Get
    End Property
    Public ReadOnly Property PupilID_LandLine1_Label() As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("PupilID_LandLine1", c) Then c = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
            Return c
        End Get
    End Property
    Public ReadOnly Property PupilID_LandLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Applies the same empty check to the LandLine1 value.
                        If PupilID_LandLine1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Unlike the string fields, this value is a nullable Guid, so emptiness is tested with
    ''' HasValue rather than a string comparison.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property PupilID_ZendevioContactID() As Guid?
        Get
            ' The lookup's value is passed through unchanged, so Nothing means either no lookup or
            ' no identifier stored on it.
            Return If(Bootstrapper.isDesignMode, New Guid?(Guid.Parse("00000000-0000-0000-0000-000000000000")), PupilID_PupilLK?.ZendevioContactID)
        End Get
    End Property
    Public ReadOnly Property PupilID_ZendevioContactID_Label() As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("PupilID_ZendevioContactID", c) Then c = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            Return c
        End Get
    End Property
    Public ReadOnly Property PupilID_ZendevioContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Guid? cannot be compared to "", so Auto hides the field in View mode
                        ' only when the value has no Guid, which also covers a missing lookup.
                        If Not PupilID_ZendevioContactID.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PupilID_BlockAllCommunication() As Boolean
        Get
            ' The inner If coalesces the nullable result of ?. to False, so a missing lookup reads
            ' as not blocked rather than Nothing.
            Return If(Bootstrapper.isDesignMode, False, If(PupilID_PupilLK?.BlockAllCommunication, False))
        End Get
    End Property
    Public ReadOnly Property PupilID_BlockAllCommunication_Label() As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("PupilID_BlockAllCommunication", c) Then c = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            Return c
        End Get
    End Property
    Public ReadOnly Property PupilID_BlockAllCommunication_Visible() As Boolean
        Get
            ' For this Boolean field Auto never hides anything: both the View-mode branch and the
            ' fall-through return True, because a flag has no empty state.
            Select Case UserCodeCheckVisibility("PupilID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Archive comes from tblPupil rather than tblContact, but it is read from the same pupil
    ''' lookup object.
    ''' </summary>
    <VSEditor("tblPupil", "Archive")>
    Public ReadOnly Property PupilID_Archive() As Boolean
        Get
            ' A missing lookup reads as not archived (False).
            Return If(Bootstrapper.isDesignMode, False, If(PupilID_PupilLK?.Archive, False))
        End Get
    End Property
    Public ReadOnly Property PupilID_Archive_Label() As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("PupilID_Archive", c) Then c = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return c
        End Get
    End Property
    Public ReadOnly Property PupilID_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Auto shows the checkbox in every view mode, as for BlockAllCommunication.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor - Debtor"
    ''' <summary>
    ''' Cached debtor lookup for the Debtor key, backed by m_Debtor_DebtorLK; every Debtor_ property
    ''' below reads through this getter, so each read can trigger the load check.
    ''' </summary>
    Public Property Debtor_DebtorLK() As LKDebtorViewModel
        Get
            ' No load is attempted while Debtor equals its default (compared with Nothing), and
            ' the cached value is returned as is.
            If Me.Debtor <> Nothing Then
                ' A reload is needed when nothing is cached yet or when the cached lookup's ID no
                ' longer matches Debtor, for example after Debtor changes from 12 to 15.
                If m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK.ID <> Me.Debtor Then
                    ' The load runs on the thread pool and is not awaited, so this read returns
                    ' the old cached value (possibly Nothing), and the loaded lookup is seen only
                    ' on a later read; each read while the mismatch persists starts another call.
                    Task.Run(Async Function()
                                 Await EnsureDebtor_DebtorLKLoaded()
                             End Function)
                End If
            End If
            ' The return does not wait for the background load started above.
            Return m_Debtor_DebtorLK
        End Get
        Set(value As LKDebtorViewModel)
            ' The cache is replaced first; assigning Nothing clears it without changing Debtor or
            ' any modified flag.
            m_Debtor_DebtorLK = value
            ' Debtor is only rewritten, and the row only flagged, when the new lookup's ID
            ' differs, so re-assigning the same debtor marks nothing as modified.
            If m_Debtor_DebtorLK IsNot Nothing AndAlso Me.Debtor <> m_Debtor_DebtorLK.ID Then
                Me.Debtor = m_Debtor_DebtorLK.ID
                ' An attached row reports the change through its parent collection's Modified
                ' flag; a detached row flags itself.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property Debtor_DisplayName() As String
        Get
            ' DisplayName has no label or visibility companions; it only passes the lookup's
            ' display text through, or Nothing when the lookup is not loaded yet.
            Return If(Bootstrapper.isDesignMode, "(DisplayName)", Debtor_DebtorLK?.DisplayName)
        End Get
    End Property
    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo() As String
        Get
            ' Account numbers allow up to 30 characters; Nothing is returned until the background
            ' load has filled the cache.
            Return If(Bootstrapper.isDesignMode, "(AccountNo Value)", Debtor_DebtorLK?.AccountNo)
        End Get
    End Property
    Public ReadOnly Property Debtor_AccountNo_Label() As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("Debtor_AccountNo", c) Then c = EnsembleViewModel.GetTextString("AccountNo", "Account No")
            Return c
        End Get
    End Property
    Public ReadOnly Property Debtor_AccountNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unloaded debtor lookup reads as Nothing, which = treats as "", so the
                        ' field is hidden in View mode until the lookup arrives.
                        If Debtor_AccountNo = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus() As String
        Get
            ' The design-mode placeholder is "C", which the formatter below shows as "Closed".
            Return If(Bootstrapper.isDesignMode, "C", Debtor_DebtorLK?.DebtorStatus)
        End Get
    End Property
    ''' <summary>
    ''' Turns the one-letter status into display text unless UserGetFormattedValue supplies its own
    ''' text.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Formatted() As String
        Get
            Dim c As String = ""
            If Not UserGetFormattedValue("Debtor_DebtorStatus", c) Then
                ' A Nothing status, including an unloaded lookup, formats as an empty string
                ' before the code mapping is tried.
                If Debtor_DebtorStatus Is Nothing Then
                    c = ""
                Else
                    ' Codes map as "C" to "Closed", "H" to "Held" and "N" to "Normal"; any other
                    ' code, such as "X", formats as "".
                    Select Case Debtor_DebtorStatus
                        Case "C"
                            c = "Closed"
                        Case "H"
                            c = "Held"
                        Case "N"
                            c = "Normal"
                        Case Else
                            c = ""
                    End Select
                End If
            End If
            Return c
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Label() As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("Debtor_DebtorStatus", c) Then c = EnsembleViewModel.GetTextString("DebtorStatus", "Debtor Status")
            Return c
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Visibility tests the raw status code, not the formatted text, so an
                        ' unrecognised code like "X" stays visible in View mode even though it
                        ' formats as "".
                        If Debtor_DebtorStatus = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDebtor", "DebtAllowance")>
    Public ReadOnly Property Debtor_DebtAllowance() As Boolean
        Get
            ' A missing debtor lookup reads as no allowance (False).
            Return If(Bootstrapper.isDesignMode, False, If(Debtor_DebtorLK?.DebtAllowance, False))
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowance_Label() As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("Debtor_DebtAllowance", c) Then c = EnsembleViewModel.GetTextString("DebtAllowance", "Debt Allowance")
            Return c
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowance_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' A Boolean flag is shown in every view mode under Auto.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public ReadOnly Property Debtor_DebtAllowanceDate() As Date?
        Get
            ' The design-mode date is produced by CDate from a string, so its parsing follows the
            ' current culture.
            Return If(Bootstrapper.isDesignMode, New Date?(CDate("01-Jan-2000")), Debtor_DebtorLK?.DebtAllowanceDate)
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted() As String
        Get
            Dim c As String = ""
            If Not UserGetFormattedValue("Debtor_DebtAllowanceDate", c) Then
                ' Formats only when a date is present, as day-month-year with a two-digit year
                ' using the UI culture; in an English UI, 1 January 2000 becomes "01-Jan-00". With
                ' no date the text stays "".
                If Debtor_DebtAllowanceDate.HasValue Then c = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
            End If
            Return c
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceDate_Label() As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("Debtor_DebtAllowanceDate", c) Then c = EnsembleViewModel.GetTextString("DebtAllowanceDate", "Debt Allowance Date")
            Return c
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Dates are tested with HasValue, so a missing lookup or a Nothing date
                        ' hides the field in View mode.
                        If Not Debtor_DebtAllowanceDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Notes allow up to 4000 characters, the largest limit here.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes() As String
        Get
            Return If(Bootstrapper.isDesignMode, "(DebtAllowanceNotes Value)", Debtor_DebtorLK?.DebtAllowanceNotes)
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label() As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("Debtor_DebtAllowanceNotes", c) Then c = EnsembleViewModel.GetTextString("DebtAllowanceNotes", "Debt Allowance Notes")
            Return c
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Empty notes are hidden in View mode under Auto.
                        If Debtor_DebtAllowanceNotes = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Sort codes are limited to 8 characters.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode() As String
        Get
            Return If(Bootstrapper.isDesignMode, "(DDSortCode Value)", Debtor_DebtorLK?.DDSortCode)
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSortCode_Label() As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("Debtor_DDSortCode", c) Then c = EnsembleViewModel.GetTextString("DDSortCode", "DDSort Code")
            Return c
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSortCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSortCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Applies the same empty check to the DDSortCode value.
                        If Debtor_DDSortCode = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The DD account number is also limited to 8 characters.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo() As String
        Get
            Return If(Bootstrapper.isDesignMode, "(DDAccountNo Value)", Debtor_DebtorLK?.DDAccountNo)
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountNo_Label() As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("Debtor_DDAccountNo", c) Then c = EnsembleViewModel.GetTextString("DDAccountNo", "DDAccount No")
            Return c
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Applies the same empty check to the DDAccountNo value.
                        If Debtor_DDAccountNo = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The DD account name allows up to 60 characters.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName() As String
        Get
            Return If(Bootstrapper.isDesignMode, "(DDAccountName Value)", Debtor_DebtorLK?.DDAccountName)
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountName_Label() As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("Debtor_DDAccountName", c) Then c = EnsembleViewModel.GetTextString("DDAccountName", "DDAccount Name")
            Return c
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unloaded lookup or an empty name hides the field in View mode.
                        If Debtor_DDAccountName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' DDAmount has no _Label or _Visible companions, only a value and a formatted text.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount() As Decimal
        Get
            ' Design mode shows 1D; otherwise a missing lookup coalesces to 0D, so the formatted
            ' text shows a zero amount rather than blank.
            Return If(Bootstrapper.isDesignMode, 1D, If(Debtor_DebtorLK?.DDAmount, 0D))
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Formatted() As String
        Get
            Dim c As String = ""
            ' Without an override, "{0:c}" formats with the current culture (not the UI culture
            ' used for the date above); under an en-GB culture 1D becomes "£1.00".
            If Not UserGetFormattedValue("Debtor_DDAmount", c) Then c = String.Format("{0:c}", Debtor_DDAmount)
            Return c
        End Get
    End Property
#End Region

#End Region

End Class
'//////////////////////////////////////////////////////
