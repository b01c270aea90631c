' Exposes the fields of the linked audition applicant record on a group member view model as
' bindable, read-only properties. Every field getter reads through one cached lookup view model,
' which is fetched in the background by the key held in AuditionApplicant. Until that fetch
' completes, the values fall back to Nothing, Guid.Empty, zero or Date.MinValue. Each field also
' has a label getter and a visibility getter, and coded, dated and money fields add a formatted
' getter. Each of these first asks a per-field hook (UserGetLabelDsc, UserCodeCheckVisibility,
' UserGetFormattedValue) keyed by the property's own name. Assigning the lookup writes its ID back
' to AuditionApplicant and marks the change.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class GroupMemberViewModel
  Inherits PupilActivityViewModel

#Region " LookupKeyLB "

#Region " LK< ViewModel(s) > "

  ''' <summary>
  ''' Cached lookup for the applicant whose key is in AuditionApplicant, loaded lazily by the getter
  ''' and settable from a picker. Every other AuditionApplicant_* value property in this file reads
  ''' its data from here, so they all stay empty until this getter has fetched once.
  ''' </summary>
  Public Property AuditionApplicant_AuditionApplicantLK() As LKAuditionApplicantViewModel
    Get
      ' A fetch is needed only when there is a key and the cache is either empty or belongs to a
      ' different applicant. For example, if AuditionApplicant changes from X to Y while the cache
      ' still holds X, the IDs differ and a reload starts. When AuditionApplicant is Nothing, no
      ' fetch happens and whatever is cached is returned unchanged.
      If Me.AuditionApplicant.HasValue AndAlso
        (m_AuditionApplicant_AuditionApplicantLK Is Nothing OrElse
         m_AuditionApplicant_AuditionApplicantLK.ID <> Me.AuditionApplicant) Then
        ' The task is started but not awaited, so the getter never blocks on the proxy. The caller
        ' gets the old cached value (possibly Nothing) on this call, and every get made before the
        ' reply arrives starts another request for the same key.
        Task.Run(Async Function()
                   ' Requests the lookup item for the current key. The key's value is read inside
                   ' the task, so it is the key at the moment the task runs, not necessarily the
                   ' key that triggered the fetch.
                   Dim reply = Await New Tortenix.DataProxy.AuditionApplicantProxy().AuditionApplicantLookupItemAsync(Me.AuditionApplicant.Value, False)
                   ' On an unsuccessful reply the cache is left as it was and no change is raised,
                   ' so bindings keep showing the previous or empty values.
                   If reply.Success Then
                     ' The field is written directly rather than through the setter, so a fetched
                     ' result never touches AuditionApplicant or the Modified flags.
                     m_AuditionApplicant_AuditionApplicantLK = New LKAuditionApplicantViewModel With {.LKAuditionApplicantModel = reply.Model}
                     ' Raising the change makes bindings read this property again. That read now
                     ' matches the key, so it returns the new cache without fetching again, and
                     ' the dependent field properties can then be re-read.
                     RaisePropertyChanged("AuditionApplicant_AuditionApplicantLK")
                   End If
                 End Function)
      End If

      ' Returns immediately and may be Nothing, which is why every dependent getter uses the ?.
      ' operator.
      Return m_AuditionApplicant_AuditionApplicantLK
    End Get
    Set(value As LKAuditionApplicantViewModel)
      ' The value is stored before any comparison, so assigning Nothing clears the cache but
      ' leaves AuditionApplicant and the Modified flags untouched.
      m_AuditionApplicant_AuditionApplicantLK = value
      ' AuditionApplicant is written back only when it is empty or differs from the new lookup's
      ' ID. Re-assigning the same applicant therefore does not mark anything as modified.
      If m_AuditionApplicant_AuditionApplicantLK IsNot Nothing AndAlso
          (Not Me.AuditionApplicant.HasValue OrElse Not Me.AuditionApplicant = m_AuditionApplicant_AuditionApplicantLK.ID) Then
        Me.AuditionApplicant = m_AuditionApplicant_AuditionApplicantLK.ID
        ' When this item is attached to a parent collection, the change is flagged on that
        ' collection rather than on the item itself. A detached item flags its own Modified.
        If Me.Attached Then
          Me.ParentCollection.Modified = True
        Else
          Modified = True
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' Display text for the linked applicant. It is Nothing until the lookup has loaded or when no
  ''' applicant is linked.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_DisplayName() As String
    Get
      ' In design mode a fixed placeholder is returned, so the designer never triggers the
      ' background fetch.
      If Bootstrapper.isDesignMode() Then Return "(DisplayName)"

      ' Reading this goes through the lookup getter, so merely binding the display name can start
      ' the fetch.
      Return AuditionApplicant_AuditionApplicantLK?.DisplayName
    End Get
  End Property

#Region " Audition "

  ''' <summary>
  ''' The attribute ties this read-only view to the Audition column of tblAuditionApplicant. The
  ''' value itself comes from the cached lookup, not from this view model's own data.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "Audition")>
  Public ReadOnly Property AuditionApplicant_Audition() As Guid
    Get
      ' Design mode returns a placeholder Guid without touching the lookup.
      If Bootstrapper.isDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      ' Collapses a missing lookup to Guid.Empty. Callers therefore cannot tell "not loaded" from
      ' an empty key.
      Return If(AuditionApplicant_AuditionApplicantLK?.Audition, Guid.Empty)
    End Get
  End Property

  ''' <summary>
  ''' The label comes from UserGetLabelDsc when that returns True. Otherwise it falls back to
  ''' EnsembleViewModel.GetTextString, called with the column name and a spaced text.
  ''' </summary>
  ReadOnly Property AuditionApplicant_Audition_Label() As String
    Get
      Dim label As String = ""
      If Me.UserGetLabelDsc("AuditionApplicant_Audition", label) = False Then
        label = EnsembleViewModel.GetTextString("Audition", "Audition")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_Audition_Visible() As Boolean
    Get
      ' Decides visibility from the hook's result for this field's name. Any result not listed
      ' falls out of the Select, and the getter then returns the Boolean default, False.
      Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Audition")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        ' For this field, Shown yields True in every view mode, so only Hidden or an unlisted
        ' result hides it.
        Case TortenixCoreEnums.CheckVisibilityEnum.Shown
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
      End Select
    End Get
  End Property

#End Region

#Region " PupilID "

  <VSEditor("tblAuditionApplicant", "PupilID")>
  Public ReadOnly Property AuditionApplicant_PupilID() As Guid
    Get
      If Bootstrapper.isDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      ' Same fallback as the other Guid fields: Guid.Empty until the lookup has loaded.
      Return If(AuditionApplicant_AuditionApplicantLK?.PupilID, Guid.Empty)
    End Get
  End Property

  ReadOnly Property AuditionApplicant_PupilID_Label() As String
    Get
      Dim label As String = ""
      If Me.UserGetLabelDsc("AuditionApplicant_PupilID", label) = False Then
        ' The fallback label text is "Pupil ID", passed with the column key PupilID.
        label = EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_PupilID_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("AuditionApplicant_PupilID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Shown
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
      End Select
    End Get
  End Property

#End Region

#Region " Debtor "

  <VSEditor("tblAuditionApplicant", "Debtor")>
  Public ReadOnly Property AuditionApplicant_Debtor() As Guid
    Get
      If Bootstrapper.isDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      ' Returns the Debtor key from the lookup, or Guid.Empty when no lookup is cached.
      Return If(AuditionApplicant_AuditionApplicantLK?.Debtor, Guid.Empty)
    End Get
  End Property

  ReadOnly Property AuditionApplicant_Debtor_Label() As String
    Get
      Dim label As String = ""
      If Me.UserGetLabelDsc("AuditionApplicant_Debtor", label) = False Then
        label = EnsembleViewModel.GetTextString("Debtor", "Debtor")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_Debtor_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Debtor")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Shown
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
      End Select
    End Get
  End Property

#End Region

#Region " Booker "

  <VSEditor("tblAuditionApplicant", "Booker")>
  Public ReadOnly Property AuditionApplicant_Booker() As Guid
    Get
      If Bootstrapper.isDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      ' Returns the Booker key from the lookup, or Guid.Empty when no lookup is cached.
      Return If(AuditionApplicant_AuditionApplicantLK?.Booker, Guid.Empty)
    End Get
  End Property

  ReadOnly Property AuditionApplicant_Booker_Label() As String
    Get
      Dim label As String = ""
      If Me.UserGetLabelDsc("AuditionApplicant_Booker", label) = False Then
        label = EnsembleViewModel.GetTextString("Booker", "Booker")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_Booker_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Booker")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Shown
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
      End Select
    End Get
  End Property

#End Region

#Region " InvoiceTransID "

  ''' <summary>
  ''' Nullable because the source value is nullable. Unlike the non-nullable Guid fields, a missing
  ''' lookup gives Nothing here rather than Guid.Empty.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "InvoiceTransID")>
  Public ReadOnly Property AuditionApplicant_InvoiceTransID() As Guid?
    Get
      If Bootstrapper.isDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      ' Passes Nothing through when either the lookup or its InvoiceTransID is absent.
      Return AuditionApplicant_AuditionApplicantLK?.InvoiceTransID
    End Get
  End Property

  ReadOnly Property AuditionApplicant_InvoiceTransID_Label() As String
    Get
      Dim label As String = ""
      If Me.UserGetLabelDsc("AuditionApplicant_InvoiceTransID", label) = False Then
        label = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_InvoiceTransID_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("AuditionApplicant_InvoiceTransID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Shown
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode, Shown is narrowed to "has a value". A Nothing invoice key, including
            ' the case where the lookup has not loaded yet, hides the field. Edit modes still show
            ' it.
            If (Me.AuditionApplicant_InvoiceTransID Is Nothing) Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

#End Region

#Region " Status "

  ''' <summary>
  ''' A one-character code column. The Formatted property below turns the code into a readable text.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "Status", MaxLength:=1)>
  Public ReadOnly Property AuditionApplicant_Status() As String
    Get
      ' Design mode returns "A", which the Formatted getter shows as Active.
      If Bootstrapper.isDesignMode() Then Return "A"

      ' Nothing until the lookup has loaded.
      Return AuditionApplicant_AuditionApplicantLK?.Status
    End Get
  End Property


  ''' <summary>
  ''' Uses the value from UserGetFormattedValue when it returns True. Otherwise it maps the status
  ''' letter to text. For example, "C" becomes Cancelled and "G" becomes "Transferred to Group".
  ''' </summary>
  ReadOnly Property AuditionApplicant_Status_Formatted() As String
    Get
      Dim formattedValue As String = ""
      If UserGetFormattedValue("AuditionApplicant_Status", formattedValue) = False Then
        ' A missing status, including an unloaded lookup, formats as an empty string rather than
        ' throwing in the Select.
        If (Me.AuditionApplicant_Status Is Nothing) Then
          formattedValue = ""
        Else
          Select Case Me.AuditionApplicant_Status
            Case "A"
              formattedValue = "Active"
            Case "C"
              formattedValue = "Cancelled"
            Case "G"
              formattedValue = "Transferred to Group"
            Case "M"
              formattedValue = "Modification Requested"
            Case "R"
              formattedValue = "RequestedCancellation"
            Case "S"
              formattedValue = "Transferred to Study"
            ' Any letter outside the six known codes also formats as an empty string, so an
            ' unknown code shows nothing rather than the raw letter.
            Case Else
              formattedValue = ""
          End Select
        End If
      End If
      Return formattedValue
    End Get
  End Property

  ReadOnly Property AuditionApplicant_Status_Label() As String
    Get
      Dim label As String = ""
      If Me.UserGetLabelDsc("AuditionApplicant_Status", label) = False Then
        label = EnsembleViewModel.GetTextString("Status", "Status")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_Status_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Status")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Shown
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode, an empty status hides the field. Under VB string comparison, Nothing =
            ' "" is True, so an unloaded lookup also hides it.
            If (Me.AuditionApplicant_Status = "") Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

#End Region

#Region " ApplicationDateTime "

  <VSEditor("tblAuditionApplicant", "ApplicationDateTime")>
  Public ReadOnly Property AuditionApplicant_ApplicationDateTime() As Date
    Get
      ' Design mode returns a fixed placeholder date.
      If Bootstrapper.isDesignMode() Then Return CDate("01-Jan-2000")

      ' Falls back to Date.MinValue when the lookup is missing. The View-mode visibility check
      ' below depends on this default.
      Return If(AuditionApplicant_AuditionApplicantLK?.ApplicationDateTime, Date.MinValue)
    End Get
  End Property


  ReadOnly Property AuditionApplicant_ApplicationDateTime_Formatted() As String
    Get
      Dim formattedValue As String = ""
      If UserGetFormattedValue("AuditionApplicant_ApplicationDateTime", formattedValue) = False Then
        ' Formats with the current UI culture as a two-digit day, abbreviated month name and
        ' two-digit year. This runs even when the value is Date.MinValue, so an unloaded lookup
        ' formats the minimum date rather than an empty string.
        formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AuditionApplicant_ApplicationDateTime)
      End If
      Return formattedValue
    End Get
  End Property


  ReadOnly Property AuditionApplicant_ApplicationDateTime_Label() As String
    Get
      Dim label As String = ""
      If Me.UserGetLabelDsc("AuditionApplicant_ApplicationDateTime", label) = False Then
        label = EnsembleViewModel.GetTextString("ApplicationDateTime", "Application Date Time")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_ApplicationDateTime_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("AuditionApplicant_ApplicationDateTime")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Shown
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Comparing a Date with Nothing compares it with Date.MinValue. So in View mode the
            ' field hides both when the lookup is not loaded and when the stored value is the
            ' minimum date.
            If (Me.AuditionApplicant_ApplicationDateTime = Nothing) Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

#End Region

#Region " ApplicationRef "

  ''' <summary>
  ''' Limited to 20 characters by the editor attribute. This view only reads it.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "ApplicationRef", MaxLength:=20)>
  Public ReadOnly Property AuditionApplicant_ApplicationRef() As String
    Get
      If Bootstrapper.isDesignMode() Then Return "(ApplicationRef Value)"

      ' Nothing until the lookup has loaded.
      Return AuditionApplicant_AuditionApplicantLK?.ApplicationRef
    End Get
  End Property


  ReadOnly Property AuditionApplicant_ApplicationRef_Label() As String
    Get
      Dim label As String = ""
      If Me.UserGetLabelDsc("AuditionApplicant_ApplicationRef", label) = False Then
        label = EnsembleViewModel.GetTextString("ApplicationRef", "Application Ref")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_ApplicationRef_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("AuditionApplicant_ApplicationRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Shown
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' As with Status, Nothing counts as equal to "", so a missing or empty reference hides
            ' the field in View mode.
            If (Me.AuditionApplicant_ApplicationRef = "") Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

#End Region

#Region " Fee "

  <VSEditor("tblAuditionApplicant", "Fee")>
  Public ReadOnly Property AuditionApplicant_Fee() As Decimal
    Get
      ' Design mode returns 1 so the designer shows a non-zero, formatted amount.
      If Bootstrapper.isDesignMode() Then Return 1

      ' A missing lookup becomes 0D, which the visibility check below treats the same as a real
      ' zero fee.
      Return If(AuditionApplicant_AuditionApplicantLK?.Fee, 0D)
    End Get
  End Property

  ReadOnly Property AuditionApplicant_Fee_Formatted() As String
    Get
      Dim formattedValue As String = ""
      If UserGetFormattedValue("AuditionApplicant_Fee", formattedValue) = False Then
        ' The "c" currency format is applied without an explicit provider, so it uses the thread's
        ' current culture. The date above uses CurrentUICulture instead, and the two can differ.
        ' An unloaded lookup shows a formatted zero.
        formattedValue = String.Format("{0:c}", Me.AuditionApplicant_Fee)
      End If
      Return formattedValue
    End Get
  End Property


  ReadOnly Property AuditionApplicant_Fee_Label() As String
    Get
      Dim label As String = ""
      If Me.UserGetLabelDsc("AuditionApplicant_Fee", label) = False Then
        label = EnsembleViewModel.GetTextString("Fee", "Fee")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_Fee_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Fee")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Shown
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode a zero fee is hidden, so a genuine zero is indistinguishable from a fee
            ' that has not loaded yet.
            If (Me.AuditionApplicant_Fee = 0) Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

#End Region

#Region " DiscountCodeID "

  <VSEditor("tblAuditionApplicant", "DiscountCodeID")>
  Public ReadOnly Property AuditionApplicant_DiscountCodeID() As Guid?
    Get
      ' Design mode returns a placeholder Guid.
      If Bootstrapper.isDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      ' Nothing when either the lookup or its DiscountCodeID is absent.
      Return AuditionApplicant_AuditionApplicantLK?.DiscountCodeID
    End Get
  End Property

  ReadOnly Property AuditionApplicant_DiscountCodeID_Label() As String
    Get
      Dim label As String = ""
      If Me.UserGetLabelDsc("AuditionApplicant_DiscountCodeID", label) = False Then
        label = EnsembleViewModel.GetTextString("DiscountCodeID", "Discount Code ID")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_DiscountCodeID_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("AuditionApplicant_DiscountCodeID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Shown
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode the field shows only when a discount code is linked.
            If (Me.AuditionApplicant_DiscountCodeID Is Nothing) Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

#End Region

#Region " DiscountCodeAmt "

  <VSEditor("tblAuditionApplicant", "DiscountCodeAmt")>
  Public ReadOnly Property AuditionApplicant_DiscountCodeAmt() As Decimal
    Get
      If Bootstrapper.isDesignMode() Then Return 1

      ' 0D when the lookup is missing.
      Return If(AuditionApplicant_AuditionApplicantLK?.DiscountCodeAmt, 0D)
    End Get
  End Property

  ReadOnly Property AuditionApplicant_DiscountCodeAmt_Formatted() As String
    Get
      Dim formattedValue As String = ""
      If UserGetFormattedValue("AuditionApplicant_DiscountCodeAmt", formattedValue) = False Then
        ' Uses the current culture's currency format, as the Fee does.
        formattedValue = String.Format("{0:c}", Me.AuditionApplicant_DiscountCodeAmt)
      End If
      Return formattedValue
    End Get
  End Property


  ReadOnly Property AuditionApplicant_DiscountCodeAmt_Label() As String
    Get
      Dim label As String = ""
      If Me.UserGetLabelDsc("AuditionApplicant_DiscountCodeAmt", label) = False Then
        label = EnsembleViewModel.GetTextString("DiscountCodeAmt", "Discount Code Amt")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_DiscountCodeAmt_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("AuditionApplicant_DiscountCodeAmt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Shown
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode a zero discount amount is hidden, including before the lookup has
            ' loaded.
            If (Me.AuditionApplicant_DiscountCodeAmt = 0) Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

#End Region

#Region " Bursary1 "

  <VSEditor("tblAuditionApplicant", "Bursary1")>
  Public ReadOnly Property AuditionApplicant_Bursary1() As Guid?
    Get
      ' Design mode returns a placeholder Guid.
      If Bootstrapper.isDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      ' Nullable bursary key, Nothing until loaded or when unset.
      Return AuditionApplicant_AuditionApplicantLK?.Bursary1
    End Get
  End Property

  ReadOnly Property AuditionApplicant_Bursary1_Label() As String
    Get
      Dim label As String = ""
      If Me.UserGetLabelDsc("AuditionApplicant_Bursary1", label) = False Then
        label = EnsembleViewModel.GetTextString("Bursary1", "Bursary 1")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_Bursary1_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Bursary1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Shown
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' View mode hides the first bursary when no key is present.
            If (Me.AuditionApplicant_Bursary1 Is Nothing) Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

#End Region

#Region " Bursary2 "

  <VSEditor("tblAuditionApplicant", "Bursary2")>
  Public ReadOnly Property AuditionApplicant_Bursary2() As Guid?
    Get
      If Bootstrapper.isDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      ' Same pattern as Bursary1: Nothing until loaded or when unset.
      Return AuditionApplicant_AuditionApplicantLK?.Bursary2
    End Get
  End Property

  ReadOnly Property AuditionApplicant_Bursary2_Label() As String
    Get
      Dim label As String = ""
      If Me.UserGetLabelDsc("AuditionApplicant_Bursary2", label) = False Then
        label = EnsembleViewModel.GetTextString("Bursary2", "Bursary 2")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_Bursary2_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Bursary2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Shown
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' View mode hides the second bursary when no key is present.
            If (Me.AuditionApplicant_Bursary2 Is Nothing) Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

#End Region

#Region " Bursary1Amt "

  <VSEditor("tblAuditionApplicant", "Bursary1Amt")>
  Public ReadOnly Property AuditionApplicant_Bursary1Amt() As Decimal
    Get
      If Bootstrapper.isDesignMode() Then Return 1

      ' 0D when the lookup is missing.
      Return If(AuditionApplicant_AuditionApplicantLK?.Bursary1Amt, 0D)
    End Get
  End Property

  ReadOnly Property AuditionApplicant_Bursary1Amt_Formatted() As String
    Get
      Dim formattedValue As String = ""
      If UserGetFormattedValue("AuditionApplicant_Bursary1Amt", formattedValue) = False Then
        ' Uses the current culture's currency format.
        formattedValue = String.Format("{0:c}", Me.AuditionApplicant_Bursary1Amt)
      End If
      Return formattedValue
    End Get
  End Property


  ReadOnly Property AuditionApplicant_Bursary1Amt_Label() As String
    Get
      Dim label As String = ""
      If Me.UserGetLabelDsc("AuditionApplicant_Bursary1Amt", label) = False Then
        ' The fallback text keeps "1Amt" joined, as passed here.
        label = EnsembleViewModel.GetTextString("Bursary1Amt", "Bursary 1Amt")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_Bursary1Amt_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Bursary1Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Shown
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' View mode hides a zero first-bursary amount.
            If (Me.AuditionApplicant_Bursary1Amt = 0) Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

#End Region

#Region " Bursary2Amt "

  <VSEditor("tblAuditionApplicant", "Bursary2Amt")>
  Public ReadOnly Property AuditionApplicant_Bursary2Amt() As Decimal
    Get
      If Bootstrapper.isDesignMode() Then Return 1

      ' 0D when the lookup is missing.
      Return If(AuditionApplicant_AuditionApplicantLK?.Bursary2Amt, 0D)
    End Get
  End Property

  ReadOnly Property AuditionApplicant_Bursary2Amt_Formatted() As String
    Get
      Dim formattedValue As String = ""
      If UserGetFormattedValue("AuditionApplicant_Bursary2Amt", formattedValue) = False Then
        ' Uses the current culture's currency format.
        formattedValue = String.Format("{0:c}", Me.AuditionApplicant_Bursary2Amt)
      End If
      Return formattedValue
    End Get
  End Property


  ReadOnly Property AuditionApplicant_Bursary2Amt_Label() As String
    Get
      Dim label As String = ""
      If Me.UserGetLabelDsc("AuditionApplicant_Bursary2Amt", label) = False Then
        label = EnsembleViewModel.GetTextString("Bursary2Amt", "Bursary 2Amt")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property AuditionApplicant_Bursary2Amt_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Bursary2Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Shown
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' View mode hides a zero second-bursary amount.
            If (Me.AuditionApplicant_Bursary2Amt = 0) Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property

#End Region

#Region " VATCode "

  <VSEditor("tblAuditionApplicant", "VATCode")>
  Public ReadOnly Property AuditionApplicant_VATCode() As Guid
    Get
      ' Design mode returns a placeholder Guid.
      If Bootstrapper.isDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      ' Guid.Empty until the lookup has loaded.
      Return If(AuditionApplicant_AuditionApplicantLK?.VATCode, Guid.Empty)
    End Get
  End Property

  ReadOnly Property AuditionApplicant_VATCode_Label() As String
    Get
      Dim label As String = ""
      If Me.UserGetLabelDsc("AuditionApplicant_VATCode", label) = False Then
        ' The label fallback passes the same VATCode text for both arguments.
        label = EnsembleViewModel.GetTextString("VATCode", "VATCode")
      End If
      Return label
    End Get
  End Property

#End Region

#End Region

#End Region

  ''' <summary>
  ''' Visibility for the archive flag of the additional information form, read by the same hook
  ''' under the key AdditionalInformationForm_Archive. It follows the same rules as the fields
  ''' above: Hidden gives False, Visible gives True, Shown gives True in every view mode, and any
  ''' other result falls through to False.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationForm_Archive_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Shown
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
      End Select
    End Get
  End Property
End Class
