' Exposes read-only display fields from two related records, an invoice read through
' InvoiceTransID_DLInvoiceLK and a debtor held in Debtor_DebtorLK, so a payment screen can show
' them beside its own data. Each field comes as a group of properties. A value getter returns a
' placeholder in design mode and an empty default when no lookup is loaded. A label tries the
' UserGetLabelDsc hook before the text-string table, a visibility flag starts from
' UserCodeCheckVisibility, and some fields add display text that tries UserGetFormattedValue
' first. The label, visibility and display-text properties all read the value getter, and the
' value getter reads the lookup. The only setter here is on Debtor_DebtorLK, which keeps the
' Debtor key in step and flags the record as changed.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports System.Data.SqlClient


Public Partial Class OnlinePaymentViewModel
  Inherits ListModifyItemBaseViewModel

#Region "Lookup Properties"

#Region "LKDLInvoiceViewModel Lookups"
  ''' <summary>
  ''' Label pattern used by every _Label property below: if the UserGetLabelDsc hook reports
  ''' success, outVal already holds its text and is returned unchanged. Otherwise the text-string
  ''' table is asked for the given key, with the second argument as the fallback wording.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_OrderNo_Label As String
    Get
      Dim outVal As String = ""
      If Not Me.UserGetLabelDsc("InvoiceTransID_OrderNo", outVal) Then
        outVal = EnsembleViewModel.GetTextString("OrderNo", "Order No")
      End If

      Return outVal
    End Get
  End Property

  ''' <summary>
  ''' Visibility pattern used by every _Visible property below. An explicit Hide or Show from the
  ''' user hook always wins. DoNotCheck applies the default rule. Any other enum value hides the
  ''' field.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_OrderNo_Visible As Boolean
    Get
      Dim lVis As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("InvoiceTransID_OrderNo")
      Select Case lVis
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            ' In VB a Nothing string compares equal to "", so when no invoice lookup is loaded the
            ' getter's Nothing also hides the field in Input mode.
            If Me.InvoiceTransID_OrderNo = "" Then Return False
          End If
          ' Outside Input mode the default rule shows the field even when it is blank.
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
  Public ReadOnly Property InvoiceTransID_InvoiceHeading As String
    Get
      ' In the designer no lookup is loaded, so a fixed sample value is shown instead of reading
      ' data.
      If Bootstrapper.isDesignMode Then
        Return "(InvoiceHeading Value)"
      End If
      ' The lookup is read once into a local, so the null test and the field read use the same
      ' instance.
      Dim rfvlk As LKDLInvoiceViewModel = Me.InvoiceTransID_DLInvoiceLK
      If rfvlk Is Nothing Then
        ' A missing invoice lookup gives Nothing, which the Label, Visible and Formatted
        ' companions treat as blank.
        Return Nothing
      Else
        Return rfvlk.InvoiceHeading
      End If
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_InvoiceHeading_Label As String
    Get
      Dim outVal As String = ""
      If Not Me.UserGetLabelDsc("InvoiceTransID_InvoiceHeading", outVal) Then
        outVal = EnsembleViewModel.GetTextString("InvoiceHeading", "Invoice Heading")
      End If

      Return outVal
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_InvoiceHeading_Visible As Boolean
    Get
      Dim lVis As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("InvoiceTransID_InvoiceHeading")
      Select Case lVis
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            If Me.InvoiceTransID_InvoiceHeading = "" Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Nullable Guid field from the invoice lookup. Its empty state is "no value" rather than an
  ''' empty string, so its Visible rule tests HasValue.
  ''' </summary>
  <VSEditor("tblDLInvoice", "AcademicYear")>
  Public ReadOnly Property InvoiceTransID_AcademicYear As System.Nullable(Of System.Guid)
    Get
      If Bootstrapper.isDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Dim rfvlk As LKDLInvoiceViewModel = Me.InvoiceTransID_DLInvoiceLK
      If (rfvlk Is Nothing) Then
        ' Returning Nothing here gives a Nullable with HasValue False, which is what the
        ' AcademicYear Visible rule checks for.
        Return Nothing
      Else
        Return rfvlk.AcademicYear
      End If
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_AcademicYear_Label As String
    Get
      Dim outVal As String = ""
      If Not Me.UserGetLabelDsc("InvoiceTransID_AcademicYear", outVal) Then
        outVal = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
      End If

      Return outVal
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_AcademicYear_Visible As Boolean
    Get
      Dim lVis As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("InvoiceTransID_AcademicYear")
      Select Case lVis
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            ' A Guid has no empty-string form, so blankness is tested with HasValue instead of
            ' comparing to "".
            If Not Me.InvoiceTransID_AcademicYear.HasValue Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDLInvoice", "InvoiceType")>
  Public ReadOnly Property InvoiceTransID_InvoiceType As System.Nullable(Of Byte)
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      End If
      Dim rfvlk As LKDLInvoiceViewModel = Me.InvoiceTransID_DLInvoiceLK
      If (rfvlk Is Nothing) Then
        Return Nothing
      Else
        Return rfvlk.InvoiceType
      End If
    End Get
  End Property

  ''' <summary>
  ''' Display text pattern: the UserGetFormattedValue hook can supply the whole text. If it does
  ''' not, the stored byte is mapped to a fixed English name.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_InvoiceType_Formatted As String
    Get
      Dim outVal As String = ""
      If Not Me.UserGetFormattedValue("InvoiceTransID_InvoiceType", outVal) Then
        Dim rValue As System.Nullable(Of Byte) = Me.InvoiceTransID_InvoiceType
        ' When rValue has no value, each lifted comparison yields Nothing, which If treats as
        ' False. Control then falls through to the Else branch and the text is empty.
        If rValue = TortenixCoreEnums.InvoiceTypeEnum.PupilCharge Then
          outVal = "Pupil Charge"
        ElseIf rValue = TortenixCoreEnums.InvoiceTypeEnum.Audition Then
          outVal = "Audition"
        ElseIf rValue = TortenixCoreEnums.InvoiceTypeEnum.Event Then
          outVal = "Event"
        ElseIf rValue = TortenixCoreEnums.InvoiceTypeEnum.Study Then
          outVal = "Study"
        ElseIf rValue = TortenixCoreEnums.InvoiceTypeEnum.ExamSession Then
          outVal = "Exams Sessions"
        ElseIf rValue = TortenixCoreEnums.InvoiceTypeEnum.GroupMembership Then
          outVal = "Group Membership"
        ElseIf rValue = TortenixCoreEnums.InvoiceTypeEnum.HireCharge Then
          outVal = "Hire Charge"
        Else
          ' A byte that matches none of the listed enum members also shows as blank rather than
          ' raising an error.
          outVal = ""
        End If
      End If

      Return outVal
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_InvoiceType_Label As String
    Get
      Dim outVal As String = ""
      If Not Me.UserGetLabelDsc("InvoiceTransID_InvoiceType", outVal) Then
        outVal = EnsembleViewModel.GetTextString("InvoiceType", "Invoice Type")
      End If

      Return outVal
    End Get
  End Property

  ''' <summary>
  ''' Unlike most fields, the Input-mode block adds no blank test. Under DoNotCheck, InvoiceType is
  ''' therefore shown in every view mode, even with no invoice loaded.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_InvoiceType_Visible As Boolean
    Get
      Dim lVis As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("InvoiceTransID_InvoiceType")
      Select Case lVis
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

#End Region

#Region "LKDebtorViewModel Lookups"
  ''' <summary>
  ''' Debtor lookup record paired with the Debtor key. The setter copies the lookup's ID into Debtor
  ''' and marks the record changed. The getter hands back the stored lookup, which every Debtor_
  ''' property reads.
  ''' </summary>
  Public Property Debtor_DebtorLK As LKDebtorViewModel
    Set(value As LKDebtorViewModel)
      ' The field is stored before any test. Assigning Nothing clears the cached lookup but leaves
      ' Debtor and the modified flags untouched.
      m_Debtor_DebtorLK = value
      If (m_Debtor_DebtorLK IsNot Nothing) Then
        ' Re-assigning a lookup whose ID already equals Debtor exits early, so rebinding the same
        ' debtor does not mark the record dirty.
        If (Debtor = m_Debtor_DebtorLK.ID) Then Exit Property
        Debtor = m_Debtor_DebtorLK.ID

        ' An attached row reports the change on its parent collection, and a standalone row flags
        ' itself. Either way a later save sees pending edits.
        If Me.Attached Then
          Me.ParentCollection.Modified = True
        Else
          Me.Modified = True
        End If
      End If
    End Set
    Get
      ' Debtor is compared with the default value of its type. The inner test applies only when a
      ' key is set and the cache is empty or holds a different ID.
      If (Debtor <> Nothing) Then
        If m_Debtor_DebtorLK Is Nothing OrElse (m_Debtor_DebtorLK.ID <> Debtor) Then
          System.Threading.Tasks.Task.Run(Async Function()
                                           End Function)
        End If
      End If
      ' The stored lookup is returned as it is. It can be Nothing, or belong to an ID other than
      ' Debtor. Dependent getters then return their empty defaults or that lookup's values.
      Return m_Debtor_DebtorLK
    End Get
  End Property

  ''' <summary>
  ''' DisplayName carries no VSEditor attribute and has no Label or Visible companion in this group.
  ''' </summary>
  Public ReadOnly Property Debtor_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      End If
      ' Each access goes through the Debtor_DebtorLK getter, so it runs that getter's key
      ' comparison every time.
      Dim rfvlk As LKDebtorViewModel = Me.Debtor_DebtorLK
      If rfvlk Is Nothing Then
        Return Nothing
      Else
        Return rfvlk.DisplayName
      End If
    End Get
  End Property

  ''' <summary>
  ''' Debtor account number, tied by the attribute to table tblDebtor, column AccountNo, with a
  ''' maximum length of 30.
  ''' </summary>
  <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
  Public ReadOnly Property Debtor_AccountNo As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(AccountNo Value)"
      End If
      Dim rfvlk As LKDebtorViewModel = Me.Debtor_DebtorLK
      If rfvlk Is Nothing Then
        Return Nothing
      Else
        Return rfvlk.AccountNo
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_AccountNo_Label As String
    Get
      Dim outVal As String = ""
      If Not Me.UserGetLabelDsc("Debtor_AccountNo", outVal) Then
        outVal = EnsembleViewModel.GetTextString("AccountNo", "Account No")
      End If

      Return outVal
    End Get
  End Property

  Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
    Get
      Dim lVis As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_AccountNo")
      Select Case lVis
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            ' For example, a debtor with AccountNo "" or no debtor loaded (Nothing) is hidden in
            ' Input mode. A non-empty number is shown.
            If Me.Debtor_AccountNo = "" Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' One-character status code. The design-mode sample "C" displays as "Closed" through the
  ''' Formatted property.
  ''' </summary>
  <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
  Public ReadOnly Property Debtor_DebtorStatus As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "C"
      End If
      Dim rfvlk As LKDebtorViewModel = Me.Debtor_DebtorLK
      If rfvlk Is Nothing Then
        Return Nothing
      Else
        Return rfvlk.DebtorStatus
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
    Get
      Dim outVal As String = ""
      If Not Me.UserGetFormattedValue("Debtor_DebtorStatus", outVal) Then
        ' The null case is handled before the Select so that a missing debtor gives blank text.
        If (Me.Debtor_DebtorStatus Is Nothing) Then
          outVal = ""
        Else
          Dim trvlk As String = Me.Debtor_DebtorStatus
          ' Only the three listed codes get names. For example "H" becomes "Held", and any other
          ' code shows as blank.
          Select Case trvlk
            Case "C"
              outVal = "Closed"
            Case "H"
              outVal = "Held"
            Case "N"
              outVal = "Normal"
            Case Else
              outVal = ""
          End Select
        End If
      End If

      Return outVal
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtorStatus_Label As String
    Get
      Dim outVal As String = ""
      If Not Me.UserGetLabelDsc("Debtor_DebtorStatus", outVal) Then
        outVal = EnsembleViewModel.GetTextString("DebtorStatus", "Debtor Status")
      End If

      Return outVal
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
    Get
      Dim lVis As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_DebtorStatus")
      Select Case lVis
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            If Me.Debtor_DebtorStatus = "" Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Boolean field read from the debtor lookup.
  ''' </summary>
  <VSEditor("tblDebtor", "DebtAllowance")>
  Public ReadOnly Property Debtor_DebtAllowance As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      Dim rfvlk As LKDebtorViewModel = Me.Debtor_DebtorLK
      If rfvlk Is Nothing Then
        ' Returning Nothing from a Boolean property yields False. With no debtor loaded, the
        ' result matches a debtor whose DebtAllowance is False.
        Return Nothing
      Else
        Return rfvlk.DebtAllowance
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtAllowance_Label As String
    Get
      Dim outVal As String = ""
      If Not Me.UserGetLabelDsc("Debtor_DebtAllowance", outVal) Then
        outVal = EnsembleViewModel.GetTextString("DebtAllowance", "Debt Allowance")
      End If

      Return outVal
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtAllowance_Visible As Boolean
    Get
      Dim lVis As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_DebtAllowance")
      Select Case lVis
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
          ' The Input-mode block has no blank test, since a Boolean has no empty state. Under
          ' DoNotCheck this field is always shown.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Nullable date from the debtor lookup. Blankness is tested with HasValue, as for the invoice's
  ''' AcademicYear.
  ''' </summary>
  <VSEditor("tblDebtor", "DebtAllowanceDate")>
  Public ReadOnly Property Debtor_DebtAllowanceDate As System.Nullable(Of Date)
    Get
      If Bootstrapper.isDesignMode Then
        Return "01-Jan-2000"
      End If
      Dim rfvlk As LKDebtorViewModel = Me.Debtor_DebtorLK
      If (rfvlk Is Nothing) Then
        Return Nothing
      Else
        Return rfvlk.DebtAllowanceDate
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
    Get
      Dim outVal As String = ""
      If Not Me.UserGetFormattedValue("Debtor_DebtAllowanceDate", outVal) Then
        If (Me.Debtor_DebtAllowanceDate.HasValue) Then
          ' The pattern gives a two-digit day, a month abbreviation taken from the current UI
          ' culture, and a two-digit year. When there is no value, the text stays empty.
          outVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_DebtAllowanceDate)
        End If
      End If

      Return outVal
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
    Get
      Dim outVal As String = ""
      If Not Me.UserGetLabelDsc("Debtor_DebtAllowanceDate", outVal) Then
        outVal = EnsembleViewModel.GetTextString("DebtAllowanceDate", "Debt Allowance Date")
      End If

      Return outVal
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
    Get
      Dim lVis As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
      Select Case lVis
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            ' A date has no empty-string form, so a missing date is detected with HasValue.
            If Not Me.Debtor_DebtAllowanceDate.HasValue Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Free-text notes, allowed up to 4000 characters by the attribute. They follow the same string
  ''' pattern as AccountNo.
  ''' </summary>
  <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
  Public ReadOnly Property Debtor_DebtAllowanceNotes As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DebtAllowanceNotes Value)"
      End If
      Dim rfvlk As LKDebtorViewModel = Me.Debtor_DebtorLK
      If rfvlk Is Nothing Then
        Return Nothing
      Else
        Return rfvlk.DebtAllowanceNotes
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
    Get
      Dim outVal As String = ""
      If Not Me.UserGetLabelDsc("Debtor_DebtAllowanceNotes", outVal) Then
        outVal = EnsembleViewModel.GetTextString("DebtAllowanceNotes", "Debt Allowance Notes")
      End If

      Return outVal
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
    Get
      Dim lVis As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
      Select Case lVis
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            If Me.Debtor_DebtAllowanceNotes = "" Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Direct-debit sort code, limited to 8 characters. Like the other string fields, it is hidden in
  ''' Input mode when blank or when no debtor is loaded.
  ''' </summary>
  <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
  Public ReadOnly Property Debtor_DDSortCode As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DDSortCode Value)"
      End If
      Dim rfvlk As LKDebtorViewModel = Me.Debtor_DebtorLK
      If rfvlk Is Nothing Then
        Return Nothing
      Else
        Return rfvlk.DDSortCode
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_DDSortCode_Label As String
    Get
      Dim outVal As String = ""
      If Not Me.UserGetLabelDsc("Debtor_DDSortCode", outVal) Then
        outVal = EnsembleViewModel.GetTextString("DDSortCode", "DDSort Code")
      End If

      Return outVal
    End Get
  End Property

  Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
    Get
      Dim lVis As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_DDSortCode")
      Select Case lVis
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            If Me.Debtor_DDSortCode = "" Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Direct-debit account number, also limited to 8 characters. It is separate from the ledger
  ''' AccountNo above.
  ''' </summary>
  <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
  Public ReadOnly Property Debtor_DDAccountNo As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DDAccountNo Value)"
      End If
      Dim rfvlk As LKDebtorViewModel = Me.Debtor_DebtorLK
      If rfvlk Is Nothing Then
        Return Nothing
      Else
        Return rfvlk.DDAccountNo
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_DDAccountNo_Label As String
    Get
      Dim outVal As String = ""
      If Not Me.UserGetLabelDsc("Debtor_DDAccountNo", outVal) Then
        outVal = EnsembleViewModel.GetTextString("DDAccountNo", "DDAccount No")
      End If

      Return outVal
    End Get
  End Property

  Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
    Get
      Dim lVis As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_DDAccountNo")
      Select Case lVis
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            If Me.Debtor_DDAccountNo = "" Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Direct-debit account holder name, up to 60 characters. It follows the string pattern.
  ''' </summary>
  <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
  Public ReadOnly Property Debtor_DDAccountName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DDAccountName Value)"
      End If
      Dim rfvlk As LKDebtorViewModel = Me.Debtor_DebtorLK
      If rfvlk Is Nothing Then
        Return Nothing
      Else
        Return rfvlk.DDAccountName
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_DDAccountName_Label As String
    Get
      Dim outVal As String = ""
      If Not Me.UserGetLabelDsc("Debtor_DDAccountName", outVal) Then
        outVal = EnsembleViewModel.GetTextString("DDAccountName", "DDAccount Name")
      End If

      Return outVal
    End Get
  End Property

  Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
    Get
      Dim lVis As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_DDAccountName")
      Select Case lVis
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            If Me.Debtor_DDAccountName = "" Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Decimal direct-debit amount. Unlike the date fields it is not nullable, so a missing value
  ''' cannot be told apart from zero.
  ''' </summary>
  <VSEditor("tblDebtor", "DDAmount")>
  Public ReadOnly Property Debtor_DDAmount As System.Decimal
    Get
      If Bootstrapper.isDesignMode Then
        Return 1D
      End If
      Dim rfvlk As LKDebtorViewModel = Me.Debtor_DebtorLK
      If rfvlk Is Nothing Then
        ' Nothing converts to 0D for a Decimal, so with no debtor loaded the amount reads as zero.
        Return Nothing
      Else
        Return rfvlk.DDAmount
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_DDAmount_Formatted As String
    Get
      Dim outVal As String = ""
      If Not Me.UserGetFormattedValue("Debtor_DDAmount", outVal) Then
        ' The "c" format uses the thread's current culture for the symbol and separators, while
        ' the date fields format with CurrentUICulture. With no debtor loaded this shows that
        ' culture's zero-currency text.
        outVal = String.Format("{0:c}", Me.Debtor_DDAmount)
      End If

      Return outVal
    End Get
  End Property

  Public ReadOnly Property Debtor_DDAmount_Label As String
    Get
      Dim outVal As String = ""
      If Not Me.UserGetLabelDsc("Debtor_DDAmount", outVal) Then
        outVal = EnsembleViewModel.GetTextString("DDAmount", "DDAmount")
      End If

      Return outVal
    End Get
  End Property

  Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
    Get
      Dim lVis As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_DDAmount")
      Select Case lVis
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            ' Zero is treated as blank. In Input mode the amount is hidden both for a debtor with
            ' a zero amount and for no debtor at all.
            If Me.Debtor_DDAmount = 0 Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Direct-debit reference, up to 50 characters. It follows the string pattern.
  ''' </summary>
  <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
  Public ReadOnly Property Debtor_DDRef As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DDRef Value)"
      End If
      Dim rfvlk As LKDebtorViewModel = Me.Debtor_DebtorLK
      If rfvlk Is Nothing Then
        Return Nothing
      Else
        Return rfvlk.DDRef
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_DDRef_Label As String
    Get
      Dim outVal As String = ""
      If Not Me.UserGetLabelDsc("Debtor_DDRef", outVal) Then
        outVal = EnsembleViewModel.GetTextString("DDRef", "DDRef")
      End If

      Return outVal
    End Get
  End Property

  Public ReadOnly Property Debtor_DDRef_Visible As Boolean
    Get
      Dim lVis As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_DDRef")
      Select Case lVis
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            If Me.Debtor_DDRef = "" Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Nullable direct-debit start date. Its Formatted and Visible companions match those of
  ''' DebtAllowanceDate.
  ''' </summary>
  <VSEditor("tblDebtor", "DDStartDate")>
  Public ReadOnly Property Debtor_DDStartDate As System.Nullable(Of Date)
    Get
      If Bootstrapper.isDesignMode Then
        Return "01-Jan-2000"
      End If
      Dim rfvlk As LKDebtorViewModel = Me.Debtor_DebtorLK
      If (rfvlk Is Nothing) Then
        Return Nothing
      Else
        Return rfvlk.DDStartDate
      End If
    End Get
  End Property

  Public ReadOnly Property Debtor_DDStartDate_Formatted As String
    Get
      Dim outVal As String = ""
      If Not Me.UserGetFormattedValue("Debtor_DDStartDate", outVal) Then
        ' HasValue is checked first, so a missing date gives empty text instead of formatting a
        ' null.
        If (Me.Debtor_DDStartDate.HasValue) Then
          outVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_DDStartDate)
        End If
      End If

      Return outVal
    End Get
  End Property

  Public ReadOnly Property Debtor_DDStartDate_Label As String
    Get
      Dim outVal As String = ""
      If Not Me.UserGetLabelDsc("Debtor_DDStartDate", outVal) Then
        outVal = EnsembleViewModel.GetTextString("DDStartDate", "DDStart Date")
      End If

      Return outVal
    End Get
  End Property

  Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
    Get
      Dim lVis As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_DDStartDate")
      Select Case lVis
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            ' In Input mode the start date is hidden when it has no value, including when no
            ' debtor is loaded.
            If Not Me.Debtor_DDStartDate.HasValue Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Gift Aid agreement date from the debtor lookup. It returns no value when the lookup is
  ''' missing.
  ''' </summary>
  <VSEditor("tblDebtor", "GiftAidAgreementDate")>
  Public ReadOnly Property Debtor_GiftAidAgreementDate As System.Nullable(Of Date)
    Get
      If Bootstrapper.isDesignMode Then
        Return "01-Jan-2000"
      End If
      Dim rfvlk As LKDebtorViewModel = Me.Debtor_DebtorLK
      If (rfvlk Is Nothing) Then
        Return Nothing
      Else
        ' The lookup's nullable date is passed through unchanged, so a debtor with no agreement
        ' date also yields no value.
        Return rfvlk.GiftAidAgreementDate
      End If
    End Get
  End Property

#End Region


#End Region

End Class
