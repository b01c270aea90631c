' Provides read-only display properties on the applicant view model for the paid value of a term-1
' invoice line and for several fields of a related hire record. Each field has a raw value getter
' that reads the loaded lookup object through null-conditional access, plus Formatted, Label and
' Visible companions built on that getter. Formatted and Label first call user hooks that fill a
' ByRef string, and they use built-in formatting or a language-table string only when the hook
' returns False. Visible uses UserCodeCheckVisibility; only when that returns Notspecified does
' ViewMode decide, and in View mode empty values are then hidden. The hire properties read
' HireID_HireLK, and EnsureHireID_HireLKLoadedAsync awaits its async getter so that it can be run
' before these synchronous reads.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Partial Public Class TuitionApplicantViewModel


















    <VSEditor("tblDLInvoiceLine", "PaidValue")>
    Public ReadOnly Property Term1InvoiceLineID_PaidValue() As System.Decimal
        Get
            ' In the designer the getter returns before the lookup is read, so a design surface
            ' never needs a loaded invoice line.
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If
            ' The null-conditional yields Nothing when no invoice line is loaded, and If turns
            ' that into 0D, so the property is never Nothing.
            Return If(Term1InvoiceLineID_DLInvoiceLineLK?.PaidValue, 0D)
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_PaidValue_Formatted As String
        Get
            Dim [nothing] As String = ""
            ' The "c" format uses the thread's CurrentCulture, not the CurrentUICulture that the
            ' date fields use. For example, 1234.5 formats as "$1,234.50" under en-US. A hook that
            ' returns True keeps its own text, even an empty one.
            If Not UserGetFormattedValue("Term1InvoiceLineID_PaidValue", [nothing]) Then [nothing] = String.Format("{0:c}", Term1InvoiceLineID_PaidValue)
            Return [nothing]
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_PaidValue_Label As String
        Get
            Dim dsc As String = ""
            ' The first argument is the language-table key, and the second is the English text
            ' used when the key has no entry.
            If Not UserGetLabelDsc("Term1InvoiceLineID_PaidValue", dsc) Then dsc = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_PaidValue_Visible As Boolean
        Get
            ' Hide and Show from user code win over ViewMode, so a Show answer displays the field
            ' even when it is zero.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' Because a missing invoice line is coalesced to 0, this test cannot
                            ' tell "no invoice line" from "paid nothing". Both hide the field in
                            ' View mode.
                            If Me.Term1InvoiceLineID_PaidValue = 0 Then
                                Return False
                            End If
                            Return True
                        ' Outside View mode the field is shown whatever its value, zero included.
                        Case Else : Return True
                    End Select
                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field.
                Case Else : Return False
            End Select
        End Get
    End Property















    ''' <summary>
    ''' The lookup result is discarded. Only the completion of the awaited getter matters, so a
    ''' caller can await this before reading the synchronous HireID_ properties.
    ''' </summary>
    Public Async Function EnsureHireID_HireLKLoadedAsync() As Task
        Await GetHireID_HireLKAsync() ' ensure the property is populated without needing to call it. This can be used within a LoadValidateCode target
    End Function

    <VSEditor("tblHire", "ApplicationDateTime")>
    Public ReadOnly Property HireID_ApplicationDateTime() As System.DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses the text using the current culture. This value is only returned
                ' when Bootstrapper.IsDesignMode is True.
                Return CDate("01-Jan-2000")
            End If
            ' DateTime is not nullable, so a missing hire falls back to DateTime.MinValue instead
            ' of Nothing. The Formatted and Visible properties below test for that sentinel.
            Return If(HireID_HireLK?.ApplicationDateTime, DateTime.MinValue)
        End Get
    End Property

    Public ReadOnly Property HireID_ApplicationDateTime_Formatted As String
        Get
            Dim [nothing] As String = ""
            ' The date fields use CurrentUICulture, so month abbreviations follow the UI language.
            ' "dd-MMM-yy" gives a two-digit day, an abbreviated month name and a two-digit year.
            ' With no hire loaded, the MinValue fallback gives an empty string, as an empty
            ' nullable date does.
            If Not UserGetFormattedValue("HireID_ApplicationDateTime", [nothing]) AndAlso HireID_ApplicationDateTime <> DateTime.MinValue Then [nothing] = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_ApplicationDateTime)
            Return [nothing]
        End Get
    End Property

    Public ReadOnly Property HireID_ApplicationDateTime_Label As String
        Get
            Dim dsc As String = ""
            ' A label from the user hook replaces the language lookup entirely; the language table
            ' is consulted only when the hook returns False.
            If Not UserGetLabelDsc("HireID_ApplicationDateTime", dsc) Then dsc = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property HireID_ApplicationDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' Comparing against MinValue detects the fallback above. A stored
                            ' value equal to MinValue would also be hidden in View mode.
                            If Me.HireID_ApplicationDateTime = DateTime.MinValue Then
                                Return False
                            End If
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "OfferDate")>
    Public ReadOnly Property HireID_OfferDate() As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' The date is nullable, so a missing hire and a hire with no offer date both give
            ' Nothing without a sentinel.
            Return HireID_HireLK?.OfferDate
        End Get
    End Property

    Public ReadOnly Property HireID_OfferDate_Formatted As String
        Get
            Dim [nothing] As String = ""
            ' The HasValue check runs only when the user hook did not supply text, so a hook can
            ' still format an empty date.
            If Not UserGetFormattedValue("HireID_OfferDate", [nothing]) Then
                If Me.HireID_OfferDate.HasValue Then
                    ' String.Format receives the boxed DateTime because the nullable has a value.
                    ' Under an English UI culture the design-mode date 1 January 2000 prints as
                    ' "01-Jan-00".
                    [nothing] = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_OfferDate)
                End If
            End If
            Return [nothing]
        End Get
    End Property

    Public ReadOnly Property HireID_OfferDate_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("HireID_OfferDate", dsc) Then dsc = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property HireID_OfferDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' For a Nullable, Is Nothing is True exactly when HasValue is False.
                            ' This covers both an unloaded hire and an empty column.
                            If Me.HireID_OfferDate Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "AcceptedDate")>
    Public ReadOnly Property HireID_AcceptedDate() As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' This follows the same nullable pattern as OfferDate. Nothing means either no hire
            ' record or no accepted date.
            Return HireID_HireLK?.AcceptedDate
        End Get
    End Property

    Public ReadOnly Property HireID_AcceptedDate_Formatted As String
        Get
            Dim [nothing] As String = ""
            ' The hook is asked first under the property's own name, "HireID_AcceptedDate", which
            ' is also the key used for its label and visibility hooks.
            If Not UserGetFormattedValue("HireID_AcceptedDate", [nothing]) Then
                If Me.HireID_AcceptedDate.HasValue Then
                    [nothing] = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_AcceptedDate)
                End If
            End If
            Return [nothing]
        End Get
    End Property

    Public ReadOnly Property HireID_AcceptedDate_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("HireID_AcceptedDate", dsc) Then dsc = XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property HireID_AcceptedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_AcceptedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' In View mode an accepted date that was never set hides the row,
                            ' while edit-style modes keep it visible.
                            If Me.HireID_AcceptedDate Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "FinishDate")>
    Public ReadOnly Property HireID_FinishDate() As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' Nothing is returned both when the hire lookup is absent and when FinishDate itself
            ' is empty.
            Return HireID_HireLK?.FinishDate
        End Get
    End Property

    Public ReadOnly Property HireID_FinishDate_Formatted As String
        Get
            Dim [nothing] As String = ""
            If Not UserGetFormattedValue("HireID_FinishDate", [nothing]) Then
                If Me.HireID_FinishDate.HasValue Then
                    ' Formatting uses the UI culture, so the month abbreviation follows the
                    ' interface language rather than the regional format settings.
                    [nothing] = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_FinishDate)
                End If
            End If
            Return [nothing]
        End Get
    End Property

    Public ReadOnly Property HireID_FinishDate_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("HireID_FinishDate", dsc) Then dsc = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property HireID_FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' The empty check mirrors the HasValue guard in the Formatted
                            ' property, so a hidden field and an empty formatted string go
                            ' together.
                            If Me.HireID_FinishDate Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "StartDate")>
    Public ReadOnly Property HireID_StartDate() As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' The start date passes through unchanged from the hire lookup; no fallback date is
            ' substituted.
            Return HireID_HireLK?.StartDate
        End Get
    End Property

    Public ReadOnly Property HireID_StartDate_Formatted As String
        Get
            Dim [nothing] As String = ""
            If Not UserGetFormattedValue("HireID_StartDate", [nothing]) Then
                If Me.HireID_StartDate.HasValue Then
                    ' This uses the same dd-MMM-yy pattern as the other hire dates, so all of them
                    ' read alike on screen.
                    [nothing] = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_StartDate)
                End If
            End If
            Return [nothing]
        End Get
    End Property

    Public ReadOnly Property HireID_StartDate_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("HireID_StartDate", dsc) Then dsc = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property HireID_StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' With no start date the field is hidden in View mode unless user code
                            ' answered Show.
                            If Me.HireID_StartDate Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "ServiceType")>
    Public ReadOnly Property HireID_ServiceType() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Guid is a value type, so a missing hire is coalesced to Guid.Empty and the property
            ' never returns Nothing.
            Return If(HireID_HireLK?.ServiceType, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property HireID_ServiceType_Label As String
        Get
            Dim dsc As String = ""
            ' As with the other fields, the label comes from the hook when it returns True and
            ' otherwise from the "ServiceType" language key.
            If Not UserGetLabelDsc("HireID_ServiceType", dsc) Then dsc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property HireID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Here ViewMode has only a Case Else, so when user code returns Notspecified
                    ' the field is shown in every mode, including View mode with Guid.Empty. The
                    ' date fields, by contrast, hide an empty value in View mode.
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property



End Class
