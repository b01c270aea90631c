' Exposes read-only fields of two linked invoice lookups, DepositInvoiceTransID and
' InvoiceTransID, as a value, a label, sometimes a formatted string, and a visibility flag for
' each. Value getters read through the matching _DLInvoiceLK property with null-propagation and
' fall back to type defaults, or return fixed sample values in design mode. Label, formatted and
' visible getters first ask the user hooks UserGetLabelDsc, UserGetFormattedValue and
' UserCodeCheckVisibility, and use built-in defaults only when the hook gives no answer. Under
' Auto visibility, View mode hides a field whose value is empty or default, while other modes show
' it. Assigning InvoiceTransID_DLInvoiceLK copies its ID into InvoiceTransID and flags the change
' as modified.
#Region " Imports "

Imports System
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core.ViewModels.Bootstrapper
Imports Tortenix.Models
Imports Tortenix.DataProxy

#End Region

Partial Public Class EventDelegateViewModel
  Inherits PupilActivityViewModel

#Region " Declarations "

#End Region

#Region " LK Properties "

#Region " DepositInvoiceTransID "

  Public ReadOnly Property DepositInvoiceTransID_AcademicYear_Label As String
    Get
      Dim c As String = ""
      ' UserGetLabelDsc fills c by reference and returns True when a custom label exists. Only
      ' when it returns False does the label come from EnsembleViewModel.GetTextString, which is
      ' passed the key and the English text.
      If Not UserGetLabelDsc("DepositInvoiceTransID_AcademicYear", c) Then c = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
      Return c
    End Get
  End Property

  Public ReadOnly Property DepositInvoiceTransID_AcademicYear_Visible As Boolean
    Get
      ' Every _Visible property uses this pattern. Hide gives False and Show gives True. Auto
      ' decides from ViewMode and, for most fields, from the value. Any other enum result gives
      ' False.
      Select Case UserCodeCheckVisibility("DepositInvoiceTransID_AcademicYear")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Auto
          If Me.ViewMode = ViewModeEnum.View Then
            ' In View mode a missing academic year hides the field, so read-only screens show no
            ' blank row. Any other view mode always shows it.
            If Not DepositInvoiceTransID_AcademicYear.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDLInvoice", "InvoiceType")>
  Public ReadOnly Property DepositInvoiceTransID_InvoiceType As Byte?
    Get
      Dim c As Byte?
      ' Design mode returns a fixed sample so the designer has something to render. At runtime the
      ' ?. operator yields Nothing when the lookup is not loaded.
      If isDesignMode Then
        c = CByte(1)
      Else
        c = DepositInvoiceTransID_DLInvoiceLK?.InvoiceType
      End If
      Return c
    End Get
  End Property

  Public ReadOnly Property DepositInvoiceTransID_InvoiceType_Formatted As String
    Get
      Dim c As String = ""
      ' When no custom format is supplied, the stored code is mapped to a description. For
      ' example, 12 gives "Event" and 3 gives "Hire Charge". An unlisted code such as 4, or
      ' Nothing when no lookup is loaded, falls to Case Else and gives "".
      If Not UserGetFormattedValue("DepositInvoiceTransID_InvoiceType", c) Then
        Select Case DepositInvoiceTransID_InvoiceType
          Case 1
            c = "Pupil Charge"
          Case 11
            c = "Audition"
          Case 12
            c = "Event"
          Case 13
            c = "Study"
          Case 15
            c = "Exams Sessions"
          Case 2
            c = "Group Membership"
          Case 3
            c = "Hire Charge"
          Case Else
            c = ""
        End Select
      End If
      Return c
    End Get
  End Property

  Public ReadOnly Property DepositInvoiceTransID_InvoiceType_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("DepositInvoiceTransID_InvoiceType", c) Then c = EnsembleViewModel.GetTextString("InvoiceType", "Invoice Type")
      Return c
    End Get
  End Property

  Public ReadOnly Property DepositInvoiceTransID_InvoiceType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DepositInvoiceTransID_InvoiceType")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Auto
          ' Auto shows the invoice type in every mode, whether or not a value exists, because both
          ' branches return True.
          If Me.ViewMode = ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region " InvoiceTransID "

  ''' <summary>
  ''' Lookup view model for the invoice named by InvoiceTransID. Every InvoiceTransID_ property
  ''' below reads through this getter. While it returns Nothing, those properties report their
  ''' defaults.
  ''' </summary>
  Public Property InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
    Get
      If InvoiceTransID.HasValue Then
        If m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse m_InvoiceTransID_DLInvoiceLK.ID <> InvoiceTransID Then
          System.Threading.Tasks.Task.Run(Async Function()
                                          End Function)
        End If
      End If
      ' The getter returns the cached backing field whatever the ID check above found.
      Return m_InvoiceTransID_DLInvoiceLK
    End Get
    Set(ByVal value As LKDLInvoiceViewModel)
      m_InvoiceTransID_DLInvoiceLK = value
      ' The Not HasValue clause is needed because comparing a null InvoiceTransID with the ID
      ' gives Nothing rather than True. For example, InvoiceTransID Nothing with lookup ID 5 still
      ' copies 5. When the IDs already match, nothing is copied and the record is not flagged as
      ' modified. Assigning Nothing only clears the field.
      If m_InvoiceTransID_DLInvoiceLK IsNot Nothing AndAlso (InvoiceTransID <> m_InvoiceTransID_DLInvoiceLK.ID Or Not InvoiceTransID.HasValue) Then
        InvoiceTransID = m_InvoiceTransID_DLInvoiceLK.ID
        ' A record attached to a collection reports the change on ParentCollection. A detached
        ' record sets its own Modified flag.
        If Me.Attached Then
          ParentCollection.Modified = True
        Else
          Me.Modified = True
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property InvoiceTransID_DisplayName As String
    Get
      If isDesignMode Then
        Return "(DisplayName)"
      Else
        ' Returns Nothing, not an empty string, when no lookup is loaded.
        Return InvoiceTransID_DLInvoiceLK?.DisplayName
      End If
    End Get
  End Property

  <VSEditor("tblDLInvoice", "TransNo")>
  Public ReadOnly Property InvoiceTransID_TransNo As Integer
    Get
      If isDesignMode Then
        Return 1
      Else
        ' When no lookup is loaded the result is 0, and InvoiceTransID_TransNo_Visible treats 0 as
        ' empty.
        Return If(InvoiceTransID_DLInvoiceLK?.TransNo, 0)
      End If
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_TransNo_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("InvoiceTransID_TransNo", c) Then c = EnsembleViewModel.GetTextString("TransNo", "Trans No")
      Return c
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_TransNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_TransNo")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Auto
          If Me.ViewMode = ViewModeEnum.View Then
            ' A transaction number of 0, including the 0 returned when no lookup is loaded, hides
            ' the field in View mode.
            If InvoiceTransID_TransNo = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDLInvoice", "TransDate")>
  Public ReadOnly Property InvoiceTransID_TransDate As Date
    Get
      If isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        ' Date.MinValue marks "no date" and is the value InvoiceTransID_TransDate_Visible tests
        ' for.
        Return If(InvoiceTransID_DLInvoiceLK?.TransDate, Date.MinValue)
      End If
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_TransDate_Formatted As String
    Get
      Dim c As String = ""
      ' The default format takes the two-digit day, the month abbreviation from the thread's UI
      ' culture and a two-digit year. The currency fields below use String.Format without a
      ' provider and so follow the current culture instead. When no lookup is loaded, this formats
      ' Date.MinValue, because no empty check is made here.
      If Not UserGetFormattedValue("InvoiceTransID_TransDate", c) Then c = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InvoiceTransID_TransDate)
      Return c
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_TransDate_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("InvoiceTransID_TransDate", c) Then c = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
      Return c
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_TransDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_TransDate")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Auto
          If Me.ViewMode = ViewModeEnum.View Then
            ' Comparing against the Date.MinValue fallback hides the date in View mode when no
            ' lookup is loaded.
            If InvoiceTransID_TransDate = Date.MinValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDLInvoice", "Debtor")>
  Public ReadOnly Property InvoiceTransID_Debtor As Guid
    Get
      Dim c As Guid
      If isDesignMode Then
        c = Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' The If operator turns a missing lookup into the default Guid, because Guid cannot hold
        ' Nothing.
        c = If(InvoiceTransID_DLInvoiceLK?.Debtor, Nothing)
      End If
      Return c
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_Debtor_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("InvoiceTransID_Debtor", c) Then c = EnsembleViewModel.GetTextString("Debtor", "Debtor")
      Return c
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_Debtor_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_Debtor")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Auto
          ' Auto never hides the debtor, so the default Guid returned without a lookup is still
          ' shown.
          If Me.ViewMode = ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDLInvoice", "TransValue")>
  Public ReadOnly Property InvoiceTransID_TransValue As Decimal
    Get
      Dim c As Decimal
      If isDesignMode Then
        c = 1D
      Else
        ' When no lookup is loaded the value falls back to 0D, which the _Visible check then
        ' treats as empty.
        c = If(InvoiceTransID_DLInvoiceLK?.TransValue, 0D)
      End If
      Return c
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_TransValue_Formatted As String
    Get
      Dim c As String = ""
      ' The {0:c} format uses the current culture's currency symbol and decimals. For example,
      ' 12.5 under en-GB gives "£12.50".
      If Not UserGetFormattedValue("InvoiceTransID_TransValue", c) Then c = String.Format("{0:c}", InvoiceTransID_TransValue)
      Return c
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_TransValue_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("InvoiceTransID_TransValue", c) Then c = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
      Return c
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_TransValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_TransValue")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Auto
          If Me.ViewMode = ViewModeEnum.View Then
            ' In View mode a zero transaction value hides the field, whether the value is truly
            ' zero or no lookup is loaded.
            If InvoiceTransID_TransValue = 0D Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDLInvoice", "PaidValue")>
  Public ReadOnly Property InvoiceTransID_PaidValue As Decimal
    Get
      Dim c As Decimal
      If isDesignMode Then
        c = 1D
      Else
        c = If(InvoiceTransID_DLInvoiceLK?.PaidValue, 0D)
      End If
      Return c
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_PaidValue_Formatted As String
    Get
      Dim c As String = ""
      ' Formats with the same culture-dependent currency pattern as TransValue.
      If Not UserGetFormattedValue("InvoiceTransID_PaidValue", c) Then c = String.Format("{0:c}", InvoiceTransID_PaidValue)
      Return c
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_PaidValue_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("InvoiceTransID_PaidValue", c) Then c = EnsembleViewModel.GetTextString("PaidValue", "Paid Value")
      Return c
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_PaidValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_PaidValue")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Auto
          If Me.ViewMode = ViewModeEnum.View Then
            ' An invoice with nothing paid has PaidValue 0 and is hidden in View mode by this
            ' check.
            If InvoiceTransID_PaidValue = 0D Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
  Public ReadOnly Property InvoiceTransID_Status As String
    Get
      If isDesignMode Then
        ' The design-time sample is one of the codes that InvoiceTransID_Status_Formatted maps.
        Return "D"
      Else
        Return InvoiceTransID_DLInvoiceLK?.Status
      End If
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_Status_Formatted As String
    Get
      Dim c As String = ""
      If Not UserGetFormattedValue("InvoiceTransID_Status", c) Then
        ' A Nothing status, as when no lookup is loaded, is handled before the Select and formats
        ' as "".
        If InvoiceTransID_Status Is Nothing Then
          c = ""
        Else
          ' Single-character status codes map to text. For example, "R" gives "Review". Any other
          ' code gives "".
          Select Case InvoiceTransID_Status
            Case "D"
              c = "Disputed"
            Case "N"
              c = "Normal"
            Case "R"
              c = "Review"
            Case Else
              c = ""
          End Select
        End If
      End If
      Return c
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_Status_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("InvoiceTransID_Status", c) Then c = EnsembleViewModel.GetTextString("Status", "Status")
      Return c
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_Status_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_Status")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Auto
          If Me.ViewMode = ViewModeEnum.View Then
            ' In VB, a Nothing string compares equal to "", so both a missing lookup and a blank
            ' status hide the field in View mode.
            If InvoiceTransID_Status = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
  Public ReadOnly Property InvoiceTransID_OrderNo As String
    Get
      If isDesignMode Then
        Return "(OrderNo Value)"
      Else
        ' Passes the lookup's order number through unchanged, or Nothing when no lookup is loaded.
        Return InvoiceTransID_DLInvoiceLK?.OrderNo
      End If
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_OrderNo_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("InvoiceTransID_OrderNo", c) Then c = EnsembleViewModel.GetTextString("OrderNo", "Order No")
      Return c
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_OrderNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_OrderNo")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Auto
          If Me.ViewMode = ViewModeEnum.View Then
            ' Relies on the same Nothing-equals-"" rule, so a missing or blank order number is
            ' hidden in View mode.
            If InvoiceTransID_OrderNo = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
  Public ReadOnly Property InvoiceTransID_InvoiceHeading As String
    Get
      If isDesignMode Then
        Return "(InvoiceHeading Value)"
      Else
        ' Returns Nothing when no lookup is loaded, and the _Visible check below treats that as
        ' empty.
        Return InvoiceTransID_DLInvoiceLK?.InvoiceHeading
      End If
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_InvoiceHeading_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("InvoiceTransID_InvoiceHeading", c) Then c = EnsembleViewModel.GetTextString("InvoiceHeading", "Invoice Heading")
      Return c
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_InvoiceHeading_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceHeading")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Auto
          If Me.ViewMode = ViewModeEnum.View Then
            ' A missing or blank invoice heading hides the field in View mode.
            If InvoiceTransID_InvoiceHeading = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDLInvoice", "AcademicYear")>
  Public ReadOnly Property InvoiceTransID_AcademicYear As Guid?
    Get
      Dim c As Guid?
      If isDesignMode Then
        c = Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Nothing here comes from either a missing lookup or a lookup with no academic year.
        ' InvoiceTransID_AcademicYear_Visible treats both cases the same.
        c = InvoiceTransID_DLInvoiceLK?.AcademicYear
      End If
      Return c
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_AcademicYear_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("InvoiceTransID_AcademicYear", c) Then c = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
      Return c
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_AcademicYear_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_AcademicYear")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Auto
          If Me.ViewMode = ViewModeEnum.View Then
            ' In View mode the field is hidden when the academic year is null.
            If Not InvoiceTransID_AcademicYear.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDLInvoice", "InvoiceType")>
  Public ReadOnly Property InvoiceTransID_InvoiceType As Byte?
    Get
      Dim c As Byte?
      If isDesignMode Then
        c = CByte(1)
      Else
        c = InvoiceTransID_DLInvoiceLK?.InvoiceType
      End If
      Return c
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_InvoiceType_Formatted As String
    Get
      Dim c As String = ""
      If Not UserGetFormattedValue("InvoiceTransID_InvoiceType", c) Then
        ' Uses the same code-to-text mapping as DepositInvoiceTransID_InvoiceType_Formatted, so a
        ' new invoice type code must be added in both places to format the same way.
        Select Case InvoiceTransID_InvoiceType
          Case 1
            c = "Pupil Charge"
          Case 11
            c = "Audition"
          Case 12
            c = "Event"
          Case 13
            c = "Study"
          Case 15
            c = "Exams Sessions"
          Case 2
            c = "Group Membership"
          Case 3
            c = "Hire Charge"
          Case Else
            c = ""
        End Select
      End If
      Return c
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_InvoiceType_Label As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("InvoiceTransID_InvoiceType", c) Then c = EnsembleViewModel.GetTextString("InvoiceType", "Invoice Type")
      Return c
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_InvoiceType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Auto
          ' As for the deposit invoice type, Auto shows this field in every mode, even when the
          ' lookup is missing.
          If Me.ViewMode = ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#End Region

End Class
