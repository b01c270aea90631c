' Exposes display-ready fields of two related records on a payment list item: the invoice linked
' through InvoiceTransID, and a card schedule line. Each value property reads through its
' relationship's lookup getter and falls back to Nothing, or the type's zero value, when no lookup
' is present. For the invoice, that getter starts a background load whenever the key and the
' cached lookup disagree. Its setter copies the lookup's ID back into InvoiceTransID and, when the
' key changes, marks the item or its parent collection as modified. Most fields also have a label,
' resolved by a user hook or the shared text table, and a visibility flag that asks a user hook
' first and otherwise hides most empty values while in ViewMode. Formatted properties give a user
' hook first say and otherwise apply a date, currency or code-to-text rule.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Imports System.ComponentModel
Imports System.Linq
Imports System.Linq.Expressions

Imports Zendevio.DataProxy
Imports Zendevio.ViewModels
Imports Zendevio.Models

Imports Tortenix.DataProxy

Partial Public Class OnlinePaymentViewModel
  Inherits ListModifyItemBaseViewModel

#Region "Relationship Properties"

#Region "0..1 : 1     InvoiceTransID : DLInvoiceLK"

  ''' <summary>
  ''' Lookup for the linked invoice. Every InvoiceTransID_* value below reads through this getter,
  ''' so each read can start another load while the field is still empty.
  ''' </summary>
  Public Property InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
    Get
      ' A load is only requested when a key exists and the cached lookup is missing or belongs to
      ' another key. With no key, the getter returns whatever is cached.
      If InvoiceTransID IsNot Nothing Then
        ' The outer test guarantees that InvoiceTransID has a value here, so the <> comparison
        ' yields a real Boolean. Example: a lookup cached for an earlier key stays in the field
        ' after InvoiceTransID changes, the IDs now differ, and a new load is requested.
        If m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse m_InvoiceTransID_DLInvoiceLK.ID <> InvoiceTransID Then
          ' The load runs on a thread-pool task that is never awaited, so this getter returns the
          ' field as it stands at the time of the call, which is Nothing on the first read.
          Task.Run(Function() EnsureInvoiceTransID_DLInvoiceLKLoaded())
        End If
      End If

      ' The field is not cleared when a reload is requested. Until the load finishes, a changed
      ' key still returns the lookup of the previous key, and every InvoiceTransID_* value shows
      ' that record's data.
      Return m_InvoiceTransID_DLInvoiceLK
    End Get
    Set(value As LKDLInvoiceViewModel)
      ' The field is stored before the key is copied, so a later read of the getter finds matching
      ' IDs and does not start a load. Assigning Nothing clears the lookup but leaves
      ' InvoiceTransID as it was.
      m_InvoiceTransID_DLInvoiceLK = value
      ' A Nothing value skips both the key sync and the Modified flags, so clearing the lookup is
      ' not recorded as a change.
      If m_InvoiceTransID_DLInvoiceLK IsNot Nothing Then
        ' InvoiceTransID is nullable. When it is Nothing the <> comparison yields Nothing, which
        ' If treats as False, so the Is Nothing test is what lets an empty key be filled.
        If InvoiceTransID <> m_InvoiceTransID_DLInvoiceLK.ID OrElse InvoiceTransID Is Nothing Then
          'Lookup value has changed > update FK value
          InvoiceTransID = m_InvoiceTransID_DLInvoiceLK.ID
          ' A detached item tracks its own change flag. An attached one reports the change on
          ' ParentCollection, which must then be set.
          If Not Me.Attached Then
            ' This runs only when the key actually changed, so assigning a lookup whose ID already
            ' equals InvoiceTransID raises no Modified flag.
            Modified = True
          Else
            ' The item's own Modified is not set in this branch. The change shows only on the
            ' collection.
            ParentCollection.Modified = True
          End If
        End If
      End If
    End Set
  End Property

#Region "DisplayColumn"

  ''' <summary>
  ''' Returns Nothing rather than an empty string while no lookup is cached. That includes the first
  ''' read after the key is set, because the load started by the getter has not finished yet.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_DisplayName As String
    Get
      ' In the designer every field returns a fixed placeholder, so layouts render without data or
      ' a background load.
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"

      If InvoiceTransID_DLInvoiceLK IsNot Nothing Then
        Return InvoiceTransID_DLInvoiceLK.DisplayName
      End If
      Return Nothing
    End Get
  End Property

#End Region

#Region "Property Values"

  <VSEditor("tblDLInvoice", "TransNo")>
  Public ReadOnly Property InvoiceTransID_TransNo As Integer
    Get
      ' The placeholder is non-zero, so when the hook answers Check in ViewMode, the TransNo field
      ' stays visible in the designer.
      If Bootstrapper.isDesignMode Then Return 1

      If InvoiceTransID_DLInvoiceLK IsNot Nothing Then
        Return InvoiceTransID_DLInvoiceLK.TransNo
      End If
      ' Nothing in an Integer-returning getter yields 0, so a missing lookup reads as TransNo 0.
      Return Nothing
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_TransNo_Label As String
    Get
      ' Starts empty, so if the hook reports True without writing any text, the label is an empty
      ' string.
      Dim localLookupValue As String = ""

      ' A user hook that returns True supplies the label through localLookupValue. Otherwise the
      ' shared text table is asked for the key, with the literal as its default.
      If UserGetLabelDsc("InvoiceTransID_TransNo", localLookupValue) = False Then
        ' The text table is queried on every read of the label. Nothing is cached in this view
        ' model.
        localLookupValue = EnsembleViewModel.GetTextString("TransNo", "Trans No")
      End If

      Return localLookupValue
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_TransNo_Visible As Boolean
    Get
      ' Visibility rule shared by every field: a user hook can force the field hidden or shown.
      ' Check shows it while editing and, in ViewMode, only when it holds a value. Any other
      ' result hides it.
      Select Case UserCodeCheckVisibility("InvoiceTransID_TransNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          ' Only the ViewMode state hides empty values. Every other ViewModeEnum value falls
          ' through to the Return True below.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            ' Comparing to Nothing here means comparing to 0, so in ViewMode a real TransNo of 0
            ' is hidden the same way as a missing lookup.
            Return If(InvoiceTransID_TransNo = Nothing, False, True)
          End If
          ' Outside ViewMode the field is shown even when TransNo reads 0 or no lookup has been
          ' loaded.
          Return True
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblDLInvoice", "TransDate")>
  Public ReadOnly Property InvoiceTransID_TransDate As Date
    Get
      ' The design-time value differs from Date.MinValue, so under Check in ViewMode the date
      ' field stays visible in the designer.
      If Bootstrapper.isDesignMode Then Return "01-Jan-2000"

      If InvoiceTransID_DLInvoiceLK IsNot Nothing Then
        Return InvoiceTransID_DLInvoiceLK.TransDate
      End If
      ' Nothing as a Date is Date.MinValue, and the visibility check below compares against that
      ' value.
      Return Nothing
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_TransDate_Formatted As String
    Get
      ' Starts empty. A hook that reports True without writing text gives a blank date instead of
      ' the default format.
      Dim localLookupValue As String = ""

      ' A user hook returning True supplies the formatted text and skips the default format.
      If UserGetFormattedValue("InvoiceTransID_TransDate", localLookupValue) = False Then
        ' The month name follows CurrentUICulture. The currency values below use the thread's
        ' CurrentCulture because no provider is passed. With no lookup, Date.MinValue is formatted
        ' rather than an empty string.
        localLookupValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InvoiceTransID_TransDate)
      End If

      Return localLookupValue
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_TransDate_Label As String
    Get
      Dim localLookupValue As String = ""

      If UserGetLabelDsc("InvoiceTransID_TransDate", localLookupValue) = False Then
        ' The text key is the bare column name, while the hook above receives the prefixed
        ' property name. An override and a text-table entry are therefore keyed differently.
        localLookupValue = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
      End If

      Return localLookupValue
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_TransDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_TransDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            ' A loaded invoice whose TransDate equals Date.MinValue is hidden in ViewMode just
            ' like a missing lookup, because both read as the same value.
            Return If(InvoiceTransID_TransDate = Nothing, False, True)
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblDLInvoice", "Debtor")>
  Public ReadOnly Property InvoiceTransID_Debtor As Guid
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      If InvoiceTransID_DLInvoiceLK IsNot Nothing Then
        Return InvoiceTransID_DLInvoiceLK.Debtor
      End If
      ' Nothing as a Guid is Guid.Empty, not a null value.
      Return Nothing
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_Debtor_Label As String
    Get
      Dim localLookupValue As String = ""

      If UserGetLabelDsc("InvoiceTransID_Debtor", localLookupValue) = False Then
        ' Key and default text are identical here, so the label reads "Debtor" unless a hook or
        ' text-table entry supplies other text.
        localLookupValue = EnsembleViewModel.GetTextString("Debtor", "Debtor")
      End If

      Return localLookupValue
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_Debtor_Visible As Boolean
    Get
      ' Unlike the other invoice values, the debtor has no empty-value test under Check. Only a
      ' NotVisible answer or an unhandled hook result hides it.
      Select Case UserCodeCheckVisibility("InvoiceTransID_Debtor")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          ' Both branches return True, so under Check the debtor is shown even when no lookup is
          ' loaded.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblDLInvoice", "TransValue")>
  Public ReadOnly Property InvoiceTransID_TransValue As Decimal
    Get
      ' The placeholder 1 is non-zero, so TransValue passes the ViewMode visibility check in the
      ' designer and formats as one currency unit.
      If Bootstrapper.isDesignMode Then Return 1

      If InvoiceTransID_DLInvoiceLK IsNot Nothing Then
        Return InvoiceTransID_DLInvoiceLK.TransValue
      End If
      ' Nothing as a Decimal is 0, so a missing lookup shows as a zero amount.
      Return Nothing
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_TransValue_Formatted As String
    Get
      Dim localLookupValue As String = ""

      ' When the hook returns False, any text it wrote into localLookupValue is overwritten by the
      ' default currency format.
      If UserGetFormattedValue("InvoiceTransID_TransValue", localLookupValue) = False Then
        ' "{0:c}" uses the current culture's currency pattern: 1234.5 becomes "$1,234.50" under
        ' en-US. With no lookup, the zero amount is shown, not a blank.
        localLookupValue = String.Format("{0:c}", InvoiceTransID_TransValue)
      End If

      Return localLookupValue
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_TransValue_Label As String
    Get
      Dim localLookupValue As String = ""

      If UserGetLabelDsc("InvoiceTransID_TransValue", localLookupValue) = False Then
        localLookupValue = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
      End If

      Return localLookupValue
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_TransValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_TransValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            ' A TransValue of exactly 0 is hidden in ViewMode, the same as a missing lookup.
            Return If(InvoiceTransID_TransValue = Nothing, False, True)
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblDLInvoice", "PaidValue")>
  Public ReadOnly Property InvoiceTransID_PaidValue As Decimal
    Get
      If Bootstrapper.isDesignMode Then Return 1

      If InvoiceTransID_DLInvoiceLK IsNot Nothing Then
        Return InvoiceTransID_DLInvoiceLK.PaidValue
      End If
      ' As with TransValue, a missing lookup gives a PaidValue of 0 rather than Nothing, because
      ' Decimal is a value type.
      Return Nothing
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_PaidValue_Formatted As String
    Get
      Dim localLookupValue As String = ""

      If UserGetFormattedValue("InvoiceTransID_PaidValue", localLookupValue) = False Then
        ' Same current-culture currency format as TransValue: a PaidValue of 0 becomes "$0.00"
        ' under en-US, so a missing lookup shows a zero amount.
        localLookupValue = String.Format("{0:c}", InvoiceTransID_PaidValue)
      End If

      Return localLookupValue
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_PaidValue_Label As String
    Get
      Dim localLookupValue As String = ""

      If UserGetLabelDsc("InvoiceTransID_PaidValue", localLookupValue) = False Then
        localLookupValue = EnsembleViewModel.GetTextString("PaidValue", "Paid Value")
      End If

      Return localLookupValue
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_PaidValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_PaidValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            ' A PaidValue of exactly 0 is hidden in ViewMode, the same as a missing lookup.
            Return If(InvoiceTransID_PaidValue = Nothing, False, True)
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' The declared MaxLength of 1 matches the single-letter codes that
  ''' InvoiceTransID_Status_Formatted translates.
  ''' </summary>
  <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
  Public ReadOnly Property InvoiceTransID_Status As String
    Get
      ' The placeholder "D" formats as "Disputed" and passes the non-empty check in ViewMode, so
      ' the designer shows both the code and its text.
      If Bootstrapper.isDesignMode Then Return "D"

      If InvoiceTransID_DLInvoiceLK IsNot Nothing Then
        ' The raw code is returned untranslated. InvoiceTransID_Status_Formatted turns it into
        ' display text.
        Return InvoiceTransID_DLInvoiceLK.Status
      End If
      Return Nothing
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_Status_Formatted As String
    Get
      Dim localLookupValue As String = ""

      If UserGetFormattedValue("InvoiceTransID_Status", localLookupValue) = False Then
        ' A missing lookup and an unknown code both yield an empty string. Only D, N and R have
        ' text.
        If Me.InvoiceTransID_Status Is Nothing Then
          localLookupValue = ""
        Else
          ' The status is read again through the lookup getter. A code with extra characters, such
          ' as "D ", matches no case and falls to Case Else.
          Select Case (Me.InvoiceTransID_Status)
            Case "D" : localLookupValue = "Disputed"
            Case "N" : localLookupValue = "Normal"
            Case "R" : localLookupValue = "Review"
            Case Else : localLookupValue = ""
          End Select
        End If
      End If

      Return localLookupValue
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_Status_Label As String
    Get
      Dim localLookupValue As String = ""

      If UserGetLabelDsc("InvoiceTransID_Status", localLookupValue) = False Then
        localLookupValue = EnsembleViewModel.GetTextString("Status", "Status")
      End If

      Return localLookupValue
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_Status_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_Status")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            ' VB string equality treats Nothing as equal to "", so a missing lookup hides the
            ' field just as an empty code does.
            Return If(InvoiceTransID_Status = "", False, True)
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' MaxLength 50 is declared on the attribute only. The getter does not trim or shorten the
  ''' lookup's value.
  ''' </summary>
  <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
  Public ReadOnly Property InvoiceTransID_OrderNo As String
    Get
      ' In the designer, returns fixed non-empty text instead of reading the lookup.
      If Bootstrapper.isDesignMode Then Return "(OrderNo Value)"

      If InvoiceTransID_DLInvoiceLK IsNot Nothing Then
        Return InvoiceTransID_DLInvoiceLK.OrderNo
      End If
      ' Here Nothing is a true null reference, unlike the Integer, Date, Guid and Decimal values
      ' above, which fall back to their zero values.
      Return Nothing
    End Get
  End Property

#End Region

#End Region

#End Region

#Region "Relationship Properties"

#Region "0..1 : 1     CardScheduleLine : CardScheduleLineLK"

#Region "Property Values"

  ''' <summary>
  ''' Hidden in ViewMode only when CardScheduleLine_CardTransaction2 is Nothing. Unlike the invoice
  ''' values, there is no comparison against a zero value.
  ''' </summary>
  Public ReadOnly Property CardScheduleLine_CardTransaction2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardScheduleLine_CardTransaction2")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            Return If(Me.CardScheduleLine_CardTransaction2 Is Nothing, False, True)
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' The schedule-line values are nullable, so a missing lookup gives Nothing. Their ViewMode
  ''' checks test Is Nothing instead of comparing to a default value.
  ''' </summary>
  <VSEditor("tblCardScheduleLine", "CardTransaction3")>
  Public ReadOnly Property CardScheduleLine_CardTransaction3 As Guid?
    Get
      ' Designer placeholder: a non-null value, so the field stays visible at design time.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      If CardScheduleLine_CardScheduleLineLK Is Nothing Then
        Return Nothing
      Else
        ' If the lookup's own value is Nothing, the result is Nothing as well, which is the same
        ' as a missing lookup, so the Visible check treats both alike.
        Return CardScheduleLine_CardScheduleLineLK.CardTransaction3
      End If
    End Get
  End Property

  ''' <summary>
  ''' Schedule-line labels follow the invoice pattern: the hook receives the prefixed property name,
  ''' and the text table receives the bare column name.
  ''' </summary>
  Public ReadOnly Property CardScheduleLine_CardTransaction3_Label As String
    Get
      Dim localLookupValue As String = ""

      If UserGetLabelDsc("CardScheduleLine_CardTransaction3", localLookupValue) = False Then
        localLookupValue = EnsembleViewModel.GetTextString("CardTransaction3", "Card Transaction 3")
      End If

      Return localLookupValue
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_CardTransaction3_Visible As Boolean
    Get
      ' Under Check in ViewMode, CardTransaction3 is hidden only when it is Nothing. Any Guid
      ' value shows it.
      Select Case UserCodeCheckVisibility("CardScheduleLine_CardTransaction3")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            Return If(Me.CardScheduleLine_CardTransaction3 Is Nothing, False, True)
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblCardScheduleLine", "CardTransaction4")>
  Public ReadOnly Property CardScheduleLine_CardTransaction4 As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      ' Same pattern as CardTransaction3: a missing schedule-line lookup gives Nothing rather than
      ' a default Guid.
      If CardScheduleLine_CardScheduleLineLK Is Nothing Then
        Return Nothing
      Else
        Return CardScheduleLine_CardScheduleLineLK.CardTransaction4
      End If
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_CardTransaction4_Label As String
    Get
      Dim localLookupValue As String = ""

      If UserGetLabelDsc("CardScheduleLine_CardTransaction4", localLookupValue) = False Then
        ' The default text is the column name with spaces added. It is used when neither the hook
        ' nor the text table supplies other text.
        localLookupValue = EnsembleViewModel.GetTextString("CardTransaction4", "Card Transaction 4")
      End If

      Return localLookupValue
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_CardTransaction4_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardScheduleLine_CardTransaction4")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            Return If(Me.CardScheduleLine_CardTransaction4 Is Nothing, False, True)
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblCardScheduleLine", "CardTransactionManual")>
  Public ReadOnly Property CardScheduleLine_CardTransactionManual As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      ' CardTransactionManual reads through the same schedule-line lookup getter as the numbered
      ' CardTransaction values, so all of them become Nothing together when that lookup is absent.
      If CardScheduleLine_CardScheduleLineLK Is Nothing Then
        Return Nothing
      Else
        Return CardScheduleLine_CardScheduleLineLK.CardTransactionManual
      End If
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_CardTransactionManual_Label As String
    Get
      Dim localLookupValue As String = ""

      If UserGetLabelDsc("CardScheduleLine_CardTransactionManual", localLookupValue) = False Then
        localLookupValue = EnsembleViewModel.GetTextString("CardTransactionManual", "Card Transaction Manual")
      End If

      Return localLookupValue
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_CardTransactionManual_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardScheduleLine_CardTransactionManual")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            ' Shown in ViewMode as soon as the manual transaction value is present. No other
            ' property of the lookup is consulted.
            Return If(Me.CardScheduleLine_CardTransactionManual Is Nothing, False, True)
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblCardScheduleLine", "CardTransactionNoticeEmail")>
  Public ReadOnly Property CardScheduleLine_CardTransactionNoticeEmail As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      ' A Nothing result here hides the field in ViewMode under Check, exactly as for the other
      ' schedule-line Guids.
      If CardScheduleLine_CardScheduleLineLK Is Nothing Then
        Return Nothing
      Else
        Return CardScheduleLine_CardScheduleLineLK.CardTransactionNoticeEmail
      End If
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_CardTransactionNoticeEmail_Label As String
    Get
      Dim localLookupValue As String = ""

      If UserGetLabelDsc("CardScheduleLine_CardTransactionNoticeEmail", localLookupValue) = False Then
        ' Text key and default both come from the column name, so renaming the property does not
        ' change which text-table entry is used.
        localLookupValue = EnsembleViewModel.GetTextString("CardTransactionNoticeEmail", "Card Transaction Notice Email")
      End If

      Return localLookupValue
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_CardTransactionNoticeEmail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardScheduleLine_CardTransactionNoticeEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            ' The value getter is evaluated on each visibility read, so the flag follows whatever
            ' lookup is current at that moment.
            Return If(Me.CardScheduleLine_CardTransactionNoticeEmail Is Nothing, False, True)
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblCardScheduleLine", "CardTransaction1FailedEmail")>
  Public ReadOnly Property CardScheduleLine_CardTransaction1FailedEmail As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      ' Reads the first failed-email reference through the shared schedule-line lookup, with the
      ' same Nothing fallback as the other Guid fields.
      If CardScheduleLine_CardScheduleLineLK Is Nothing Then
        Return Nothing
      Else
        Return CardScheduleLine_CardScheduleLineLK.CardTransaction1FailedEmail
      End If
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_CardTransaction1FailedEmail_Label As String
    Get
      Dim localLookupValue As String = ""

      If UserGetLabelDsc("CardScheduleLine_CardTransaction1FailedEmail", localLookupValue) = False Then
        localLookupValue = EnsembleViewModel.GetTextString("CardTransaction1FailedEmail", "Card Transaction 1Failed Email")
      End If

      Return localLookupValue
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_CardTransaction1FailedEmail_Visible As Boolean
    Get
      ' The hook is asked with the exact string CardScheduleLine_CardTransaction1FailedEmail, so a
      ' visibility override must use that name.
      Select Case UserCodeCheckVisibility("CardScheduleLine_CardTransaction1FailedEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            Return If(Me.CardScheduleLine_CardTransaction1FailedEmail Is Nothing, False, True)
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblCardScheduleLine", "CardTransaction2FailedEmail")>
  Public ReadOnly Property CardScheduleLine_CardTransaction2FailedEmail As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      ' The lookup getter is read twice, once for the test and once for the value, and the same
      ' lookup is expected for both reads.
      If CardScheduleLine_CardScheduleLineLK Is Nothing Then
        Return Nothing
      Else
        Return CardScheduleLine_CardScheduleLineLK.CardTransaction2FailedEmail
      End If
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_CardTransaction2FailedEmail_Label As String
    Get
      Dim localLookupValue As String = ""

      If UserGetLabelDsc("CardScheduleLine_CardTransaction2FailedEmail", localLookupValue) = False Then
        localLookupValue = EnsembleViewModel.GetTextString("CardTransaction2FailedEmail", "Card Transaction 2Failed Email")
      End If

      Return localLookupValue
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_CardTransaction2FailedEmail_Visible As Boolean
    Get
      ' Same three-way hook check as the other fields. An unhandled enum value falls through to
      ' the final Return False.
      Select Case UserCodeCheckVisibility("CardScheduleLine_CardTransaction2FailedEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            Return If(Me.CardScheduleLine_CardTransaction2FailedEmail Is Nothing, False, True)
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblCardScheduleLine", "CardTransaction3FailedEmail")>
  Public ReadOnly Property CardScheduleLine_CardTransaction3FailedEmail As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      ' A missing schedule-line lookup returns Nothing rather than a default Guid, so bindings see
      ' no value instead of a zero key.
      If CardScheduleLine_CardScheduleLineLK Is Nothing Then
        Return Nothing
      Else
        Return CardScheduleLine_CardScheduleLineLK.CardTransaction3FailedEmail
      End If
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_CardTransaction3FailedEmail_Label As String
    Get
      Dim localLookupValue As String = ""

      If UserGetLabelDsc("CardScheduleLine_CardTransaction3FailedEmail", localLookupValue) = False Then
        localLookupValue = EnsembleViewModel.GetTextString("CardTransaction3FailedEmail", "Card Transaction 3Failed Email")
      End If

      Return localLookupValue
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_CardTransaction3FailedEmail_Visible As Boolean
    Get
      ' The hook name carries the CardScheduleLine_ prefix, which separates these overrides from
      ' the invoice fields handled earlier in the class.
      Select Case UserCodeCheckVisibility("CardScheduleLine_CardTransaction3FailedEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            Return If(Me.CardScheduleLine_CardTransaction3FailedEmail Is Nothing, False, True)
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblCardScheduleLine", "CardTransaction4FailedEmail")>
  Public ReadOnly Property CardScheduleLine_CardTransaction4FailedEmail As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      If CardScheduleLine_CardScheduleLineLK Is Nothing Then
        Return Nothing
      Else
        ' Passes the lookup's CardTransaction4FailedEmail through unchanged as a nullable Guid.
        Return CardScheduleLine_CardScheduleLineLK.CardTransaction4FailedEmail
      End If
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_CardTransaction4FailedEmail_Label As String
    Get
      Dim localLookupValue As String = ""

      If UserGetLabelDsc("CardScheduleLine_CardTransaction4FailedEmail", localLookupValue) = False Then
        ' Asks the text table with the bare column name, with the literal as the fallback when no
        ' entry exists.
        localLookupValue = EnsembleViewModel.GetTextString("CardTransaction4FailedEmail", "Card Transaction 4Failed Email")
      End If

      Return localLookupValue
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_CardTransaction4FailedEmail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardScheduleLine_CardTransaction4FailedEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            Return If(Me.CardScheduleLine_CardTransaction4FailedEmail Is Nothing, False, True)
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblCardScheduleLine", "CardTransactionSuccessEmail")>
  Public ReadOnly Property CardScheduleLine_CardTransactionSuccessEmail As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      ' With no schedule-line lookup, the success-email value is Nothing, which the Visible check
      ' below hides in ViewMode.
      If CardScheduleLine_CardScheduleLineLK Is Nothing Then
        Return Nothing
      Else
        Return CardScheduleLine_CardScheduleLineLK.CardTransactionSuccessEmail
      End If
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_CardTransactionSuccessEmail_Label As String
    Get
      Dim localLookupValue As String = ""

      If UserGetLabelDsc("CardScheduleLine_CardTransactionSuccessEmail", localLookupValue) = False Then
        ' As with every label here, a hook that returns True replaces this text-table lookup
        ' entirely.
        localLookupValue = EnsembleViewModel.GetTextString("CardTransactionSuccessEmail", "Card Transaction Success Email")
      End If

      Return localLookupValue
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_CardTransactionSuccessEmail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardScheduleLine_CardTransactionSuccessEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          ' Last of the schedule-line checks: like the rest, it hides only a Nothing value in
          ' ViewMode and shows the field in every other view mode.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            Return If(Me.CardScheduleLine_CardTransactionSuccessEmail Is Nothing, False, True)
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#End Region

#End Region

End Class
