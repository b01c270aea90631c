' Exposes read-only fields of two related records on the exam session applicant: contact and
' archive values read through PupilID_PupilLK, and debtor and direct-debit values read through
' Debtor_DebtorLK. Most fields come as a trio of value, _Label and _Visible properties. The value
' reads through the lookup, the label asks UserGetLabelDsc for an override before falling back to
' EnsembleViewModel.GetTextString, and the visibility asks UserCodeCheckVisibility before applying
' a ViewMode default. In design mode every value property returns a fixed placeholder and never
' touches a lookup. Debtor_DebtorLK is the one writable member: its getter starts a background
' load when the cached lookup does not match Debtor, and its setter writes the lookup's ID back
' into Debtor.
Imports System.ComponentModel
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels

Partial Public Class ExamSessionApplicantViewModel
  Inherits PupilActivityViewModel
#Region "Class Declaration"
#Region "Protected Variable Declaration"

#End Region
#End Region 'Class Declaration

#Region "Pupil Lookup Properties"

  ''' <summary>
  ''' The VSEditor attribute ties the value property to a table and column name, with MaxLength
  ''' given for text columns; the _Label and _Visible companions carry no attribute.
  ''' </summary>
  <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
  Public ReadOnly Property PupilID_AddressLine2 As String
    Get
      ' In design mode a bracketed placeholder is returned so a designer shows text without
      ' needing a loaded pupil.
      If Bootstrapper.isDesignMode Then
        Return "(AddressLine2 Value)"
      Else
        ' The null-conditional read yields Nothing instead of throwing when PupilID_PupilLK is not
        ' set, so callers must accept Nothing here.
        Return PupilID_PupilLK?.AddressLine2
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_AddressLine2_Label As String
    Get
      ' c is passed ByRef to UserGetLabelDsc. When it returns True, c already holds the override
      ' and is returned as is.
      Dim c As String = ""
      ' The fallback passes a text key and a default caption. The key is the bare column name, not
      ' the PupilID_ prefixed name used for the override lookup.
      If Not UserGetLabelDsc("PupilID_AddressLine2", c) Then c = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_AddressLine2_Visible As Boolean
    Get
      ' The check is keyed by the full property name. Hide and Show win outright, and any value
      ' outside the three listed cases hides the field.
      Select Case Me.UserCodeCheckVisibility("PupilID_AddressLine2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' Under Default, only View mode can hide the field. In any other mode it shows even when
          ' empty, so a user can still see the field.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' VB string equality treats Nothing as equal to "". A missing lookup therefore hides
            ' the field in View mode just as an empty address line does.
            If PupilID_AddressLine2 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Town repeats the address-line trio. The label override key and the visibility key are both
  ''' "PupilID_Town", matching the property name.
  ''' </summary>
  <VSEditor("tblContact", "Town", MaxLength:=50)>
  Public ReadOnly Property PupilID_Town As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Town Value)"
      Else
        Return PupilID_PupilLK?.Town
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_Town_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_Town", c) Then c = EnsembleViewModel.GetTextString("Town", "Town")
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_Town_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_Town")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If PupilID_Town = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' County follows the same pattern with a 50-character limit.
  ''' </summary>
  <VSEditor("tblContact", "County", MaxLength:=50)>
  Public ReadOnly Property PupilID_County As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(County Value)"
      Else
        Return PupilID_PupilLK?.County
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_County_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_County", c) Then c = EnsembleViewModel.GetTextString("County", "County")
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_County_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_County")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
  ''' PostCode carries a shorter MaxLength of 10. The limit is declared in the attribute only and is
  ''' not enforced by this read-only getter.
  ''' </summary>
  <VSEditor("tblContact", "PostCode", MaxLength:=10)>
  Public ReadOnly Property PupilID_PostCode As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(PostCode Value)"
      Else
        Return PupilID_PupilLK?.PostCode
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_PostCode_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_PostCode", c) Then c = EnsembleViewModel.GetTextString("PostCode", "Post Code")
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_PostCode_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_PostCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
  ''' CountryCode is limited to 3 characters. The design-mode placeholder is longer than that,
  ''' because the getter never checks the limit.
  ''' </summary>
  <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
  Public ReadOnly Property PupilID_CountryCode As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(CountryCode Value)"
      Else
        Return PupilID_PupilLK?.CountryCode
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_CountryCode_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_CountryCode", c) Then c = EnsembleViewModel.GetTextString("CountryCode", "Country Code")
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_CountryCode_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_CountryCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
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
  ''' Email allows 100 characters. Like the other contact strings, it is Nothing when no pupil
  ''' lookup is present.
  ''' </summary>
  <VSEditor("tblContact", "Email", MaxLength:=100)>
  Public ReadOnly Property PupilID_Email As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Email Value)"
      Else
        Return PupilID_PupilLK?.Email
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_Email_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_Email", c) Then c = EnsembleViewModel.GetTextString("Email", "Email")
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_Email_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_Email")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
  ''' Mobile1 and LandLine1 both allow 20 characters. Each has its own independent label and
  ''' visibility overrides.
  ''' </summary>
  <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
  Public ReadOnly Property PupilID_Mobile1 As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Mobile1 Value)"
      Else
        Return PupilID_PupilLK?.Mobile1
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_Mobile1_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_Mobile1", c) Then c = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_Mobile1_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_Mobile1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
  Public ReadOnly Property PupilID_LandLine1 As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(LandLine1 Value)"
      Else
        Return PupilID_PupilLK?.LandLine1
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_LandLine1_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_LandLine1", c) Then c = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_LandLine1_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_LandLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
  ''' The nullable Guid is built in c. A missing lookup gives Nothing, so the result can be told
  ''' apart from a loaded pupil with a value.
  ''' </summary>
  <VSEditor("tblContact", "ZendevioContactID")>
  Public ReadOnly Property PupilID_ZendevioContactID As Guid?
    Get
      Dim c As Guid?
      If Bootstrapper.isDesignMode Then
        ' The design-time value is a parsed, non-null Guid, so HasValue is True and the field
        ' appears in a designer.
        c = Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' The lookup is read once into g, so the null test and the member read use the same
        ' instance.
        Dim g As LKPupilViewModel = PupilID_PupilLK
        If g Is Nothing Then
          c = Nothing
        Else
          c = g.ZendevioContactID
        End If
      End If
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_ZendevioContactID_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_ZendevioContactID", c) Then c = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_ZendevioContactID_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_ZendevioContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' For a nullable value, emptiness means no value rather than an empty string. A
            ' missing lookup also hides the field in View mode.
            If Not PupilID_ZendevioContactID.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' A missing lookup returns False, which cannot be told apart from a loaded pupil whose flag is
  ''' False.
  ''' </summary>
  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property PupilID_BlockAllCommunication As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        Dim e As LKPupilViewModel = PupilID_PupilLK
        If e Is Nothing Then
          Return False
        Else
          Return e.BlockAllCommunication
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_BlockAllCommunication_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_BlockAllCommunication", c) Then c = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' A Boolean has no empty state, so under Default the field shows in View mode and in
          ' every other mode alike.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Archive is attributed to tblPupil, not tblContact, but it is still read through the same
  ''' PupilID_PupilLK lookup.
  ''' </summary>
  <VSEditor("tblPupil", "Archive")>
  Public ReadOnly Property PupilID_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        Dim e As LKPupilViewModel = PupilID_PupilLK
        If e Is Nothing Then
          Return False
        Else
          Return e.Archive
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_Archive_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("PupilID_Archive", c) Then c = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return c
    End Get
  End Property

  Public ReadOnly Property PupilID_Archive_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PupilID_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'Pupil Lookup Properties

#Region "Debtor Lookup Properties"

  ''' <summary>
  ''' Debtor_DebtorLK serves as a cache of the debtor lookup keyed by Debtor. Every Debtor_ value
  ''' property below reads through this getter, so reading any of them can start a load.
  ''' </summary>
  Public Property Debtor_DebtorLK As LKDebtorViewModel
    Get
      ' Guid.Empty means no debtor is set. No load starts, and whatever is cached is returned,
      ' which may be Nothing or an earlier lookup.
      If Debtor <> Guid.Empty Then
        ' A load starts when nothing is cached or the cached ID differs. For example, if Debtor
        ' changes from A to B while the cache holds A, the ID test fails and a load for B begins.
        ' Each read made before the cache matches starts another call to
        ' EnsureDebtor_DebtorLKLoaded.
        If m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK.ID <> Debtor Then
          Task.Run(Async Function()
                     ' The fetched lookup replaces the cache whatever Debtor holds when the load
                     ' finishes, even if Debtor changed again while it was loading.
                     ' The loader raises its change notices on the thread-pool thread that ran
                     ' the load, not on the thread that read the property.
                     Await EnsureDebtor_DebtorLKLoaded()
                   End Function)
        End If
      End If
      ' The getter returns without waiting for the load. The first read after Debtor changes
      ' returns Nothing or the previous debtor's lookup, and dependent values such as
      ' Debtor_AccountNo follow that result until the load completes.
      Return m_Debtor_DebtorLK
    End Get
    Set(value As LKDebtorViewModel)
      ' The new lookup is cached before Debtor is touched. The ID test below then compares against
      ' the value just assigned.
      m_Debtor_DebtorLK = value
      ' Assigning Nothing clears the cache but leaves Debtor unchanged. Assigning a lookup whose
      ' ID already equals Debtor changes nothing else and sets no modified flag.
      If m_Debtor_DebtorLK IsNot Nothing AndAlso Debtor <> m_Debtor_DebtorLK.ID Then
        Debtor = m_Debtor_DebtorLK.ID
        ' When the view model is attached, the change is flagged on ParentCollection instead of on
        ' this item.
        If Me.Attached Then
          ParentCollection.Modified = True
        Else
          Modified = True
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' DisplayName has no VSEditor attribute, label or visibility property. It is Nothing until a
  ''' debtor lookup is cached.
  ''' </summary>
  Public ReadOnly Property Debtor_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        Return Debtor_DebtorLK?.DisplayName
      End If
    End Get
  End Property

  ''' <summary>
  ''' AccountNo allows 30 characters. Like all the debtor strings, it is Nothing until
  ''' Debtor_DebtorLK returns a lookup.
  ''' </summary>
  <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
  Public ReadOnly Property Debtor_AccountNo As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(AccountNo Value)"
      Else
        Return Debtor_DebtorLK?.AccountNo
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_AccountNo_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Debtor_AccountNo", c) Then c = EnsembleViewModel.GetTextString("AccountNo", "Account No")
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_AccountNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Debtor_AccountNo = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' DebtorStatus is a single-character code. Debtor_DebtorStatus_Formatted turns it into display
  ''' text.
  ''' </summary>
  <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
  Public ReadOnly Property Debtor_DebtorStatus As String
    Get
      If Bootstrapper.isDesignMode Then
        ' The design-time code is "C", so the formatted property shows "Closed" in a designer.
        Return "C"
      Else
        Return Debtor_DebtorLK?.DebtorStatus
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
    Get
      Dim c As String = ""
      ' A formatting override from UserGetFormattedValue takes priority. The built-in mapping runs
      ' only when that call returns False.
      If Not Me.UserGetFormattedValue("Debtor_DebtorStatus", c) Then
        If Debtor_DebtorStatus Is Nothing Then
          c = ""
        Else
          ' The match is exact and case-sensitive. "H" gives "Held", while "h", an unknown code
          ' such as "X", or Nothing all give "".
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

  Public ReadOnly Property Debtor_DebtorStatus_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Debtor_DebtorStatus", c) Then c = EnsembleViewModel.GetTextString("DebtorStatus", "Debtor Status")
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_DebtorStatus")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Visibility tests the raw code, not the formatted text. An unknown code such as "X"
            ' stays visible in View mode even though its formatted text is empty.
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
  Public ReadOnly Property Debtor_DebtAllowance As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' The lookup is read into a local so the getter runs once. That single read may itself
        ' start a background load.
        Dim e As LKDebtorViewModel = Debtor_DebtorLK
        If e Is Nothing Then
          Return False
        Else
          Return e.DebtAllowance
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtAllowance_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Debtor_DebtAllowance", c) Then c = EnsembleViewModel.GetTextString("DebtAllowance", "Debt Allowance")
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtAllowance_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_DebtAllowance")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDebtor", "DebtAllowanceDate")>
  Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
    Get
      Dim c As Date?
      If Bootstrapper.isDesignMode Then
        ' CDate parses the string using the current culture's conversion rules.
        c = CDate("01-Jan-2000")
      Else
        Dim g As LKDebtorViewModel = Debtor_DebtorLK
        If g Is Nothing Then
          c = Nothing
        Else
          c = g.DebtAllowanceDate
        End If
      End If
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
    Get
      Dim c As String = ""
      If Not Me.UserGetFormattedValue("Debtor_DebtAllowanceDate", c) Then
        ' The date is formatted with the UI culture. The design-time date becomes "01-Jan-00"
        ' under an English UI culture, and the month abbreviation changes with the culture. With
        ' no value, c stays "".
        If Debtor_DebtAllowanceDate.HasValue Then c = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
      End If
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Debtor_DebtAllowanceDate", c) Then c = EnsembleViewModel.GetTextString("DebtAllowanceDate", "Debt Allowance Date")
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A missing lookup or an unset date hides the field in View mode.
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
  ''' Notes allow up to 4000 characters. As with other strings, Nothing and "" are treated alike by
  ''' the visibility check.
  ''' </summary>
  <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
  Public ReadOnly Property Debtor_DebtAllowanceNotes As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DebtAllowanceNotes Value)"
      Else
        Return Debtor_DebtorLK?.DebtAllowanceNotes
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Debtor_DebtAllowanceNotes", c) Then c = EnsembleViewModel.GetTextString("DebtAllowanceNotes", "Debt Allowance Notes")
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
  ''' DDSortCode and DDAccountNo are both limited to 8 characters. Their fallback captions are
  ''' "DDSort Code" and "DDAccount No".
  ''' </summary>
  <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
  Public ReadOnly Property Debtor_DDSortCode As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DDSortCode Value)"
      Else
        Return Debtor_DebtorLK?.DDSortCode
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_DDSortCode_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Debtor_DDSortCode", c) Then c = EnsembleViewModel.GetTextString("DDSortCode", "DDSort Code")
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_DDSortCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Debtor_DDSortCode = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
  Public ReadOnly Property Debtor_DDAccountNo As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DDAccountNo Value)"
      Else
        Return Debtor_DebtorLK?.DDAccountNo
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_DDAccountNo_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Debtor_DDAccountNo", c) Then c = EnsembleViewModel.GetTextString("DDAccountNo", "DDAccount No")
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_DDAccountNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
  ''' DDAccountName allows 60 characters.
  ''' </summary>
  <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
  Public ReadOnly Property Debtor_DDAccountName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DDAccountName Value)"
      Else
        Return Debtor_DebtorLK?.DDAccountName
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_DDAccountName_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Debtor_DDAccountName", c) Then c = EnsembleViewModel.GetTextString("DDAccountName", "DDAccount Name")
      Return c
    End Get
  End Property

  Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_DDAccountName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
  ''' DDAmount is a non-nullable Decimal built in c, and it has no label or visibility property.
  ''' </summary>
  <VSEditor("tblDebtor", "DDAmount")>
  Public ReadOnly Property Debtor_DDAmount As Decimal
    Get
      Dim c As Decimal
      If Bootstrapper.isDesignMode Then
        ' The design-time amount is 1, so a designer shows a non-zero figure.
        c = 1D
      Else
        Dim g As LKDebtorViewModel = Debtor_DebtorLK
        If g Is Nothing Then
          ' A missing lookup gives 0, which cannot be told apart from a loaded debtor whose amount
          ' is zero.
          c = 0D
        Else
          c = g.DDAmount
        End If
      End If
      Return c
    End Get
  End Property

#End Region 'Debtor Lookup Properties

End Class 'ExamSessionApplicantViewModel
