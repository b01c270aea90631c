' Exposes read-only values from two related records on a package row for data binding: an
' academic-year lookup and an invoice lookup keyed by InvoiceTransID. Each value follows one
' pattern. The getter returns a placeholder in design mode, reads through the lookup, and yields
' the type's default when no lookup is cached. A _Label lets a user hook supply text before
' falling back to a translated default, and a _Visible asks a user visibility hook first. Every
' invoice value reads InvoiceTransID_DLInvoiceLK, whose getter starts a background load when the
' cached lookup no longer matches the ID, so values can lag until that load has run.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class PackageViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel


#Region " Lookup Tables "

    ' AcademicYear
    ' Parent ID : AcademicYear
    ' Parent Comtortenix : ID
    ' Look up comtortenix : ID

    Public ReadOnly Property AcademicYear_DefaultMaxSessions_Visible As Boolean
        Get
            ' The user hook decides first: Hidden and Visible are final, and only UseDefault falls
            ' through to the view-mode rule below. Any other enum value hides the field.
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultMaxSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' With UseDefault, a read-only view hides an empty value so blank fields do
                    ' not clutter it. Any editable mode always shows the field so it can be filled
                    ' in. For example, a zero AcademicYear_DefaultMaxSessions in ViewOnly returns
                    ' False, while 3 returns True.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        If AcademicYear_DefaultMaxSessions = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute pairs this property with the Archive column of tblAcademicYear, and the value
    ''' is read from the AcademicYear_AcademicYearLK lookup.
    ''' </summary>
    <VSEditor("tblAcademicYear", "Archive")>
    Public ReadOnly Property AcademicYear_Archive As Boolean
        Get
            ' Designers get a fixed False so the property can render without a loaded lookup.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            End If
            ' The lookup is read once into a local, so the null check and the member read act on
            ' the same object even if the property changes between them.
            Dim tmpLK As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
            ' With no academic-year lookup available, the flag reads as not archived.
            If tmpLK Is Nothing Then
                Return False
            Else
                Return tmpLK.Archive
            End If
        End Get
    End Property

    ''' <summary>
    ''' The label text comes from the user hook when it reports True. Otherwise it comes from the
    ''' translation table under the key Archive, with Archive as its fallback text.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Label As String
        Get
            Dim lblDsc As String = ""

            ' The hook result is compared to False, so only an explicit False triggers the
            ' translated default. The same order is used by every _Label property below.
            If Me.UserGetLabelDsc("AcademicYear_Archive", lblDsc) = False Then
                lblDsc = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If

            Return lblDsc
        End Get
    End Property


    ''' <summary>
    ''' Under UseDefault, both view-mode branches return True, so only the user hook can hide this
    ''' field. A False archive flag still shows, unlike the zero-hiding rule used for numeric
    ''' fields.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Caches the invoice lookup matching InvoiceTransID. Reading it can trigger a load, and
    ''' setting it also rewrites InvoiceTransID and marks the row modified.
    ''' </summary>
    Public Property InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
        Get
            ' A reload is requested only when an ID is set and the cache is empty or holds another
            ' invoice. For example, InvoiceTransID 42 with a cached ID of 42 reuses the cache,
            ' while a cached ID of 7 or no cache starts a load.
            If Me.InvoiceTransID.HasValue AndAlso (If(m_InvoiceTransID_DLInvoiceLK IsNot Nothing, m_InvoiceTransID_DLInvoiceLK.ID <> Me.InvoiceTransID, True)) Then
                ' Task.Run starts EnsureInvoiceTransID_DLInvoiceLKLoaded on the thread pool
                ' without awaiting it. The getter therefore returns the current cache at once,
                ' which after an ID change can be Nothing or the previous invoice.
                Task.Run(Function() EnsureInvoiceTransID_DLInvoiceLKLoaded())
            End If
            ' This getter is the single source for all InvoiceTransID_ projections below, so each
            ' of them inherits both the possible staleness and the load request.
            Return m_InvoiceTransID_DLInvoiceLK
        End Get
        Set(value As LKDLInvoiceViewModel)
            ' The cache is replaced before the checks, so assigning Nothing clears it but leaves
            ' InvoiceTransID and the modified flags untouched.
            m_InvoiceTransID_DLInvoiceLK = value
            ' The Is Nothing test is needed because comparing a Nothing nullable with <> yields
            ' Nothing, which If treats as False. Without it, picking the first invoice for an
            ' empty row would never copy its ID.
            If m_InvoiceTransID_DLInvoiceLK IsNot Nothing AndAlso
                (Me.InvoiceTransID <> m_InvoiceTransID_DLInvoiceLK.ID OrElse Me.InvoiceTransID Is Nothing) Then
                ' Copying the ID keeps the key in step with the chosen lookup, so the next getter
                ' read sees matching IDs and does not reload.
                Me.InvoiceTransID = m_InvoiceTransID_DLInvoiceLK.ID
                ' When the row belongs to a collection, the collection's Modified flag is raised.
                ' A detached row flags only itself through the base class.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    MyBase.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the lookup's DisplayName, a placeholder text in design mode, or Nothing when no
    ''' invoice is cached.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_DisplayName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If
            Dim tmpLK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
            If tmpLK Is Nothing Then
                Return Nothing
            Else
                Return tmpLK.DisplayName
            End If
        End Get
    End Property


    ''' <summary>
    ''' Maps to the TransNo column of tblDLInvoice. When no lookup is cached, the value is 0, the
    ''' same as an unset number.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransNo")>
    Public ReadOnly Property InvoiceTransID_TransNo As Integer
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 1
            End If
            Dim tmpLK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
            If tmpLK Is Nothing Then
                Return 0
            Else
                Return tmpLK.TransNo
            End If
        End Get
    End Property

    ''' <summary>
    ''' The user hook label is used first. Otherwise the text is the translation of TransNo with
    ''' Trans No as fallback.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransNo_Label As String
        Get
            Dim lblDsc As String = ""

            If Me.UserGetLabelDsc("InvoiceTransID_TransNo", lblDsc) = False Then
                lblDsc = EnsembleViewModel.GetTextString("TransNo", "Trans No")
            End If

            Return lblDsc
        End Get
    End Property


    ''' <summary>
    ''' Uses the same hook-then-view-mode rule as the fields above, with 0 as the empty test.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' A missing lookup also yields 0, so in ViewOnly the field hides both for
                        ' a real zero and while the invoice has not loaded yet.
                        If InvoiceTransID_TransNo = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Maps to the TransDate column of tblDLInvoice.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransDate")>
    Public ReadOnly Property InvoiceTransID_TransDate As Date
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                ' The design-time placeholder is a string literal that is converted to Date when
                ' returned.
                Return "01-Jan-2000"
            End If
            Dim tmpLK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
            If tmpLK Is Nothing Then
                ' Returning Nothing from a Date property gives the default Date value, not an
                ' empty value. The visibility check below relies on this.
                Return Nothing
            Else
                Return tmpLK.TransDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for the transaction date. A user hook can supply it. Otherwise the date uses
    ''' the dd-MMM-yy pattern in the current UI culture: a two-digit day, the culture's abbreviated
    ''' month name and a two-digit year.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransDate_Formatted As String
        Get
            Dim formattedString As String = ""
            If Me.UserGetFormattedValue("InvoiceTransID_TransDate", formattedString) = False Then
                ' When no lookup is cached, this formats the default Date rather than producing
                ' blank text. Callers that need blanks should pair it with
                ' InvoiceTransID_TransDate_Visible.
                formattedString = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.InvoiceTransID_TransDate)
            End If
            Return formattedString
        End Get
    End Property

    ''' <summary>
    ''' The label comes from the user hook, or from the translation of TransDate with Trans Date as
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransDate_Label As String
        Get
            Dim lblDsc As String = ""

            If Me.UserGetLabelDsc("InvoiceTransID_TransDate", lblDsc) = False Then
                lblDsc = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
            End If

            Return lblDsc
        End Get
    End Property


    ''' <summary>
    ''' Uses the same hook-then-view-mode rule. Here "empty" means the default Date.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' Comparing a Date to Nothing tests it against the default Date. So a
                        ' missing lookup hides the field in ViewOnly, while any real date shows
                        ' it.
                        If InvoiceTransID_TransDate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Maps to the Debtor column of tblDLInvoice as a non-nullable Guid.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Debtor")>
    Public ReadOnly Property InvoiceTransID_Debtor As System.Guid
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim tmpLK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
            If tmpLK Is Nothing Then
                ' Nothing converts to the default Guid here, so a missing lookup and an unset
                ' debtor return the same value.
                Return Nothing
            Else
                Return tmpLK.Debtor
            End If
        End Get
    End Property

    ''' <summary>
    ''' The label comes from the user hook, or from the translation of Debtor.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Debtor_Label As String
        Get
            Dim lblDsc As String = ""

            If Me.UserGetLabelDsc("InvoiceTransID_Debtor", lblDsc) = False Then
                lblDsc = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If

            Return lblDsc
        End Get
    End Property


    ''' <summary>
    ''' Under UseDefault, both branches return True, so the debtor shows in every mode unless the
    ''' user hook hides it.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Maps to the TransValue column of tblDLInvoice.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransValue")>
    Public ReadOnly Property InvoiceTransID_TransValue As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 1
            End If
            Dim tmpLK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
            If tmpLK Is Nothing Then
                ' For a Decimal, Nothing becomes 0, so a missing lookup reads as a zero amount.
                Return Nothing
            Else
                Return tmpLK.TransValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted amount from a user hook. Otherwise the value uses the currency format specifier,
    ''' which here follows the thread's current culture, not the UI culture used for TransDate.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransValue_Formatted As String
        Get
            Dim formattedString As String = ""
            If Me.UserGetFormattedValue("InvoiceTransID_TransValue", formattedString) = False Then
                formattedString = String.Format("{0:c}", Me.InvoiceTransID_TransValue)
            End If
            Return formattedString
        End Get
    End Property

    ''' <summary>
    ''' The label comes from the user hook, or from the translation of TransValue with Trans Value
    ''' as fallback.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransValue_Label As String
        Get
            Dim lblDsc As String = ""

            If Me.UserGetLabelDsc("InvoiceTransID_TransValue", lblDsc) = False Then
                lblDsc = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            End If

            Return lblDsc
        End Get
    End Property


    ''' <summary>
    ''' Uses the same hook-then-view-mode rule as the other fields.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' Comparing to Nothing means comparing to 0. In ViewOnly, a value of 0 or
                        ' a missing lookup hides the field, while 12.50 shows it.
                        If InvoiceTransID_TransValue = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Maps to the PaidValue column of tblDLInvoice. As with TransValue, a missing lookup yields 0.
    ''' </summary>
    <VSEditor("tblDLInvoice", "PaidValue")>
    Public ReadOnly Property InvoiceTransID_PaidValue As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 1
            End If
            Dim tmpLK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
            If tmpLK Is Nothing Then
                Return Nothing
            Else
                Return tmpLK.PaidValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted paid amount, using the same hook-first currency formatting in the current culture
    ''' as TransValue.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_PaidValue_Formatted As String
        Get
            Dim formattedString As String = ""
            If Me.UserGetFormattedValue("InvoiceTransID_PaidValue", formattedString) = False Then
                formattedString = String.Format("{0:c}", Me.InvoiceTransID_PaidValue)
            End If
            Return formattedString
        End Get
    End Property

    ''' <summary>
    ''' The label comes from the user hook, or from the translation of PaidValue with Paid Value as
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_PaidValue_Label As String
        Get
            Dim lblDsc As String = ""

            If Me.UserGetLabelDsc("InvoiceTransID_PaidValue", lblDsc) = False Then
                lblDsc = EnsembleViewModel.GetTextString("PaidValue", "Paid Value")
            End If

            Return lblDsc
        End Get
    End Property


    ''' <summary>
    ''' Uses the same hook-then-view-mode rule as the other fields.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' An unpaid invoice, whose amount is 0, is hidden in ViewOnly, the same as
                        ' a missing lookup.
                        If InvoiceTransID_PaidValue = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Maps to the one-character Status column of tblDLInvoice. The design-time placeholder returns
    ''' one of the codes that the formatter below knows.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
    Public ReadOnly Property InvoiceTransID_Status As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "D"
            End If
            Dim tmpLK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
            If tmpLK Is Nothing Then
                ' A missing lookup returns Nothing for this string, not an empty string.
                Return Nothing
            Else
                Return tmpLK.Status
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the status code into display text unless a user hook supplies it.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Formatted As String
        Get
            Dim formattedString As String = ""
            If Me.UserGetFormattedValue("InvoiceTransID_Status", formattedString) = False Then
                ' Nothing is handled before the Select so a missing lookup gives blank text.
                If Me.InvoiceTransID_Status Is Nothing Then
                    formattedString = ""
                Else
                    ' Only the three listed codes get names, and any other code formats as blank
                    ' text. For example, N gives Normal.
                    Select Case Me.InvoiceTransID_Status
                        Case "D" : formattedString = "Disputed"
                        Case "N" : formattedString = "Normal"
                        Case "R" : formattedString = "Review"
                        Case Else : formattedString = ""
                    End Select
                End If
            End If
            Return formattedString
        End Get
    End Property

    ''' <summary>
    ''' The label comes from the user hook, or from the translation of Status.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Label As String
        Get
            Dim lblDsc As String = ""

            If Me.UserGetLabelDsc("InvoiceTransID_Status", lblDsc) = False Then
                lblDsc = EnsembleViewModel.GetTextString("Status", "Status")
            End If

            Return lblDsc
        End Get
    End Property


    ''' <summary>
    ''' Uses the same hook-then-view-mode rule as the other fields.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' For strings, VB treats Nothing and an empty string as equal under =, so
                        ' both hide the field in ViewOnly.
                        If InvoiceTransID_Status = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Maps to the OrderNo column of tblDLInvoice, with a declared maximum length of 50.
    ''' </summary>
    <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
    Public ReadOnly Property InvoiceTransID_OrderNo As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(OrderNo Value)"
            End If
            Dim tmpLK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
            If tmpLK Is Nothing Then
                Return Nothing
            Else
                Return tmpLK.OrderNo
            End If
        End Get
    End Property

    ''' <summary>
    ''' The label comes from the user hook, or from the translation of OrderNo with Order No as
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_OrderNo_Label As String
        Get
            Dim lblDsc As String = ""

            If Me.UserGetLabelDsc("InvoiceTransID_OrderNo", lblDsc) = False Then
                lblDsc = EnsembleViewModel.GetTextString("OrderNo", "Order No")
            End If

            Return lblDsc
        End Get
    End Property


    ''' <summary>
    ''' Uses the same hook-then-view-mode rule as the other fields.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_OrderNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_OrderNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' As with Status, both a missing lookup and an empty order number hide the
                        ' field in ViewOnly.
                        If InvoiceTransID_OrderNo = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Maps to the InvoiceHeading column of tblDLInvoice, with a declared maximum length of 255.
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
    Public ReadOnly Property InvoiceTransID_InvoiceHeading As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(InvoiceHeading Value)"
            End If
            Dim tmpLK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
            If tmpLK Is Nothing Then
                Return Nothing
            Else
                Return tmpLK.InvoiceHeading
            End If
        End Get
    End Property

    ''' <summary>
    ''' The label comes from the user hook, or from the translation of InvoiceHeading with Invoice
    ''' Heading as fallback.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Label As String
        Get
            Dim lblDsc As String = ""

            If Me.UserGetLabelDsc("InvoiceTransID_InvoiceHeading", lblDsc) = False Then
                lblDsc = EnsembleViewModel.GetTextString("InvoiceHeading", "Invoice Heading")
            End If

            Return lblDsc
        End Get
    End Property


    ''' <summary>
    ''' Uses the same hook-then-view-mode rule as the other fields.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceHeading")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' Nothing and empty headings are treated alike here, so either one hides
                        ' the field in ViewOnly.
                        If InvoiceTransID_InvoiceHeading = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Maps to the nullable AcademicYear column of tblDLInvoice. Nothing means either no lookup or
    ''' no year on the invoice.
    ''' </summary>
    <VSEditor("tblDLInvoice", "AcademicYear")>
    Public ReadOnly Property InvoiceTransID_AcademicYear As System.Nullable(Of System.Guid)
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim tmpLK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
            If tmpLK Is Nothing Then
                Return Nothing
            Else
                Return tmpLK.AcademicYear
            End If
        End Get
    End Property

    ''' <summary>
    ''' The label comes from the user hook, or from the translation of AcademicYear with Academic
    ''' Year as fallback.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_AcademicYear_Label As String
        Get
            Dim lblDsc As String = ""

            If Me.UserGetLabelDsc("InvoiceTransID_AcademicYear", lblDsc) = False Then
                lblDsc = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
            End If

            Return lblDsc
        End Get
    End Property


    ''' <summary>
    ''' Uses the same hook-then-view-mode rule as the other fields.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' Because the value is nullable, Is Nothing tests for a missing value
                        ' directly, rather than comparing with a default.
                        If InvoiceTransID_AcademicYear Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Maps to the nullable InvoiceType column of tblDLInvoice, a small code that the formatter
    ''' below turns into text.
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceType")>
    Public ReadOnly Property InvoiceTransID_InvoiceType As System.Nullable(Of Byte)
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 1
            End If
            Dim tmpLK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
            If tmpLK Is Nothing Then
                Return Nothing
            Else
                Return tmpLK.InvoiceType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the invoice type code into a name unless a user hook supplies the text.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_Formatted As String
        Get
            Dim formattedString As String = ""
            If Me.UserGetFormattedValue("InvoiceTransID_InvoiceType", formattedString) = False Then
                ' Each code matches one Case, so their order does not matter. A Nothing value
                ' matches none of the numeric cases and ends in Case Else. For example, 12 gives
                ' Event, while Nothing or 4 gives blank text.
                Select Case Me.InvoiceTransID_InvoiceType
                    Case 1 : formattedString = "Pupil Charge"
                    Case 11 : formattedString = "Audition"
                    Case 12 : formattedString = "Event"
                    Case 13 : formattedString = "Study"
                    Case 15 : formattedString = "Exams Sessions"
                    Case 2 : formattedString = "Group Membership"
                    Case 3 : formattedString = "Hire Charge"
                    Case Else : formattedString = ""
                End Select
            End If
            Return formattedString
        End Get
    End Property

    ''' <summary>
    ''' The label comes from the user hook, or from the translation of InvoiceType with Invoice Type
    ''' as fallback.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_Label As String
        Get
            Dim lblDsc As String = ""

            If Me.UserGetLabelDsc("InvoiceTransID_InvoiceType", lblDsc) = False Then
                lblDsc = EnsembleViewModel.GetTextString("InvoiceType", "Invoice Type")
            End If

            Return lblDsc
        End Get
    End Property


    ''' <summary>
    ''' Under UseDefault, both branches return True, so the type shows in every mode, even when
    ''' unset, unless the user hook hides it.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Design Time Constructors "

    ''' <summary>
    ''' Builds a fresh instance for designers: a new empty collection, the constructor's True flag,
    ''' and a blank PackageModel as the item model, so bindings have an object to read.
    ''' </summary>
    Public Shared ReadOnly Property PackageViewModel_DesignMode As PackageViewModel
        Get
            ' Each read of this shared property creates a new instance and collection. Nothing is
            ' cached between reads.
            Dim object_PackageViewModel As PackageViewModel = New PackageViewModel(New PackageViewModelCollection, True)
            Dim tmp_ContactModel As Tortenix.Models.PackageModel = New Tortenix.Models.PackageModel()
            ' The model is assigned after construction, so the instance has an empty model before
            ' any design-time getter runs.
            object_PackageViewModel.ItemModelBase = tmp_ContactModel
            Return object_PackageViewModel
        End Get
    End Property

#End Region


End Class
