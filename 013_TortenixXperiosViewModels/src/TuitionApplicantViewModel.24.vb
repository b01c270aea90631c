' Exposes read-only, display-ready projections of fields taken from three related records
' (HireID_HireLK, InterestSource_InterestSourceLK and LeaveReason_LeaveReasonLK). Each field comes
' as a group of properties: the raw value, sometimes a _Formatted text, a _Label and a _Visible
' flag. The value getters return fixed placeholders in design mode and otherwise read the related
' record through a null-conditional access. The label, formatted and visibility getters first ask
' a user-override hook keyed by the field's name and fall back to built-in logic only when the
' hook does not decide. Nothing is cached, so every read recomputes and the getters can be called
' in any order.
Imports Tortenix.Xperios.Core

Public Partial Class TuitionApplicantViewModel

#Region "Hire"
    ''' <summary>
    ''' Decides whether the hire's service type description is shown. The user hook's Hide or Show
    ''' answer wins outright; with no answer, Browse mode hides an empty value and every other mode
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property HireID_ServiceTypeDsc_Visible() As Boolean
        Get

            ' The string key passed to the hook must match this property's field name exactly, or
            ' user code cannot target this field.
            Select Case UserCodeCheckVisibility("HireID_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified means the user hook gave no ruling, so visibility falls through to
                ' the view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' VB's string "=" treats Nothing as equal to "", so a missing hire record,
                        ' a null description and an empty one all hide the field in Browse.
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            'If filtering allow no value
                            If HireID_ServiceTypeDsc = "" Then
                                'Browse mode, no value
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

            ' Reached only if the hook returns a value other than the three cases handled above,
            ' and then the field stays hidden.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Service type category of the linked hire as a Byte. Unlike the nullable fields below, it has
    ''' no empty state that the visibility logic tests.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property HireID_ServiceTypeCategory() As Byte
        Get
            ' In design mode no record is loaded, so a fixed placeholder of 1 is returned to let
            ' the designer render the field.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return HireID_HireLK?.ServiceTypeCategory
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label text: a user-supplied label wins when UserGetLabelDsc returns True. Otherwise the
    ''' language lookup runs with key "ServiceTypeCategory" and the English text as its second
    ''' argument.
    ''' </summary>
    Public ReadOnly Property HireID_ServiceTypeCategory_Label() As String
        Get
            Dim strAns As String = ""
            ' strAns starts as "" so a defined value is in place before the hook is consulted.
            If Not UserGetLabelDsc("HireID_ServiceTypeCategory", strAns) Then
                strAns = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return strAns
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the service type category: a Byte has no "no value" test, so with no user
    ''' ruling it shows in every view mode, Browse included.
    ''' </summary>
    Public ReadOnly Property HireID_ServiceTypeCategory_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireID_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Select has only Case Else, so ViewMode does not affect the outcome here.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Hire this one progressed to, as a nullable Guid.
    ''' </summary>
    <VSEditor("tblHire", "ProgressedTo")>
    Public ReadOnly Property HireID_ProgressedTo() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' If HireID_HireLK is Nothing, the null-conditional yields Nothing and the
                ' property returns an empty Guid? rather than throwing.
                Return HireID_HireLK?.ProgressedTo
            End If
        End Get
    End Property
    Public ReadOnly Property HireID_ProgressedTo_Label() As String
        Get
            Dim strAns As String = ""
            If Not UserGetLabelDsc("HireID_ProgressedTo", strAns) Then
                strAns = XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
            End If
            Return strAns
        End Get
    End Property
    ''' <summary>
    ''' Same pattern as the other visibility getters. In Browse the field hides when ProgressedTo
    ''' has no value: a hire with no progression shows nothing there, while edit-type modes still
    ''' show the empty field.
    ''' </summary>
    Public ReadOnly Property HireID_ProgressedTo_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireID_ProgressedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Example: ViewMode Browse and ProgressedTo Nothing gives False; the same
                        ' record in any other mode gives True.
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            'If filtering allow no value
                            If Not HireID_ProgressedTo.HasValue Then
                                'Browse mode, no value
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Hire this one progressed from; read the same way as ProgressedTo, Nothing when no hire
    ''' record is present.
    ''' </summary>
    <VSEditor("tblHire", "ProgressedFrom")>
    Public ReadOnly Property HireID_ProgressedFrom() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return HireID_HireLK?.ProgressedFrom
            End If
        End Get
    End Property
    Public ReadOnly Property HireID_ProgressedFrom_Label() As String
        Get
            Dim strAns As String = ""
            If Not UserGetLabelDsc("HireID_ProgressedFrom", strAns) Then
                strAns = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If
            Return strAns
        End Get
    End Property
    ''' <summary>
    ''' Hidden in Browse only when ProgressedFrom has no value, unless the user hook returns Hide or
    ''' Show.
    ''' </summary>
    Public ReadOnly Property HireID_ProgressedFrom_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireID_ProgressedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            'If filtering allow no value
                            If Not HireID_ProgressedFrom.HasValue Then
                                'Browse mode, no value
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Date of the progression notification, nullable so a hire without one yields Nothing.
    ''' </summary>
    <VSEditor("tblHire", "ProgressedNotification")>
    Public ReadOnly Property HireID_ProgressedNotification() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return HireID_HireLK?.ProgressedNotification
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for the notification date. A user-formatted value wins; otherwise a present
    ''' date is formatted and a missing one gives "".
    ''' </summary>
    Public ReadOnly Property HireID_ProgressedNotification_Formatted() As String
        Get
            'Check for User override
            Dim strAns As String = ""
            If Not UserGetFormattedValue("HireID_ProgressedNotification", strAns) Then
                ' Without this check a missing date would be formatted as an empty string anyway,
                ' but the test keeps strAns at its initial "" explicitly.
                If HireID_ProgressedNotification IsNot Nothing Then
                    ' The format uses CurrentUICulture, so month abbreviations follow the UI
                    ' language. Under an English culture the design-mode date 1 Jan 2000 renders
                    ' as "01-Jan-00", the year reduced to two digits.
                    strAns = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_ProgressedNotification)
                End If
            End If
            Return strAns
        End Get
    End Property
    Public ReadOnly Property HireID_ProgressedNotification_Label() As String
        Get
            Dim strAns As String = ""
            If Not UserGetLabelDsc("HireID_ProgressedNotification", strAns) Then
                strAns = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            End If
            Return strAns
        End Get
    End Property
    ''' <summary>
    ''' In Browse, a hire with no notification date hides the field when the user hook has no
    ''' ruling.
    ''' </summary>
    Public ReadOnly Property HireID_ProgressedNotification_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireID_ProgressedNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            'If filtering allow no value
                            If Not HireID_ProgressedNotification.HasValue Then
                                'Browse mode, no value
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 1 matches the single-character status codes that HireID_TuitionStatus_Formatted
    ''' decodes.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TuitionStatus", MaxLength:=1)>
    Public ReadOnly Property HireID_TuitionStatus() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-mode placeholder "A", which the formatted property turns into "Active".
                Return "A"
            Else
                Return HireID_HireLK?.TuitionStatus
            End If
        End Get
    End Property
    ''' <summary>
    ''' Turns the one-letter tuition status into its display text, unless UserGetFormattedValue
    ''' supplies its own text.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_Formatted() As String
        Get
            'Check for User override
            Dim strAns As String = ""
            If Not UserGetFormattedValue("HireID_TuitionStatus", strAns) Then
                'Handling empty strings
                If HireID_TuitionStatus Is Nothing Then
                    strAns = ""
                Else
                    ' Each recognised code returns its text at once, e.g. "O" gives "Offered" and
                    ' "W" gives "Waiting List". Matching is exact and case-sensitive under the
                    ' default Option Compare Binary.
                    Select Case HireID_TuitionStatus
                        Case "A" : Return "Active"
                        Case "C" : Return "Cancelled Application"
                        Case "D" : Return "Offer Declined"
                        Case "E" : Return "Evaluating"
                        Case "L" : Return "Considering"
                        Case "M" : Return "Modification Requested"
                        Case "O" : Return "Offered"
                        Case "R" : Return "RequestedCancellation"
                        Case "V" : Return "Validation Required"
                        Case "W" : Return "Waiting List"
                        ' Any unrecognised code, including "" or a lower-case letter, yields an
                        ' empty display text.
                        Case Else : strAns = ""
                    End Select
                End If
            End If
            Return strAns
        End Get
    End Property
    Public ReadOnly Property HireID_TuitionStatus_Label() As String
        Get
            Dim strAns As String = ""
            If Not UserGetLabelDsc("HireID_TuitionStatus", strAns) Then
                strAns = XperiosLanguage.GetLanguageString("TuitionStatus", "Tuition Status")
            End If
            Return strAns
        End Get
    End Property
    ''' <summary>
    ''' Browse hides the status when it is Nothing or "", using the same VB string equality as the
    ''' other text fields.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireID_TuitionStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            'If filtering allow no value
                            If HireID_TuitionStatus = "" Then
                                'Browse mode, no value
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Separate visibility switches, one per status code, each keyed to its own hook name. They
    ''' depend only on the user hook and never on ViewMode or the current status.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_Active_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With no user ruling the option is shown, so only an explicit Hide from user code
                ' removes it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            ' Only reached for a hook result outside the three listed cases.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Switch for the "C" (Cancelled Application) status, shown unless the hook returns Hide.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_Cancelled_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Switch for the "D" (Offer Declined) status, shown unless the hook returns Hide.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_OfferDeclined_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_OfferDeclined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Switch for the "E" (Evaluating) status, shown unless the hook returns Hide.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_Evaluating_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_Evaluating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Switch for the "L" (Considering) status, shown unless the hook returns Hide.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_Considering_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_Considering")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Switch for the "M" (Modification Requested) status, shown unless the hook returns Hide.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_ModificationRequested_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Switch for the "O" (Offered) status, shown unless the hook returns Hide.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_Offered_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_Offered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Switch for the "R" status, shown unless the hook returns Hide.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_RequestedCancellation_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_RequestedCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Switch for the "V" (Validation Required) status, shown unless the hook returns Hide.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_ValidationRequired_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_ValidationRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Switch for the "W" (Waiting List) status. Its hook key ends in "_Waiting", so user code must
    ''' use that exact name.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_Waiting_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_Waiting")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Deposit date of the linked hire; Nothing when the hire has none or no hire is loaded.
    ''' </summary>
    <VSEditor("tblDeposit", "DepositDate")>
    Public ReadOnly Property HireID_DepositDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return HireID_HireLK?.DepositDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Deposit date as text in the same dd-MMM-yy form as the notification date, or "" when there
    ''' is no date and no user override.
    ''' </summary>
    Public ReadOnly Property HireID_DepositDate_Formatted() As String
        Get
            'Check for User override
            Dim strAns As String = ""
            If Not UserGetFormattedValue("HireID_DepositDate", strAns) Then
                If HireID_DepositDate IsNot Nothing Then
                    ' Uses CurrentUICulture for the month abbreviation, matching the other date
                    ' fields in this file.
                    strAns = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_DepositDate)
                End If
            End If
            Return strAns
        End Get
    End Property
    Public ReadOnly Property HireID_DepositDate_Label() As String
        Get
            Dim strAns As String = ""
            If Not UserGetLabelDsc("HireID_DepositDate", strAns) Then
                strAns = XperiosLanguage.GetLanguageString("DepositDate", "Deposit Date")
            End If
            Return strAns
        End Get
    End Property
    ''' <summary>
    ''' Browse hides a missing deposit date; other view modes always show the field when the user
    ''' hook has no ruling.
    ''' </summary>
    Public ReadOnly Property HireID_DepositDate_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireID_DepositDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            'If filtering allow no value
                            If Not HireID_DepositDate.HasValue Then
                                'Browse mode, no value
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Deposit amount as a non-nullable Decimal, so it has no "no value" state. Zero is used as the
    ''' empty test in its visibility getter.
    ''' </summary>
    <VSEditor("", "DepositHeld")>
    Public ReadOnly Property HireID_DepositHeld() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return HireID_HireLK?.DepositHeld
            End If
        End Get
    End Property
    ''' <summary>
    ''' Deposit amount as currency text unless the user hook formats it.
    ''' </summary>
    Public ReadOnly Property HireID_DepositHeld_Formatted() As String
        Get
            'Check for User override
            Dim strAns As String = ""
            If Not UserGetFormattedValue("HireID_DepositHeld", strAns) Then
                ' String.Format without a provider uses CurrentCulture, not the UI culture the
                ' date fields use. The design-mode value 1 renders as "$1.00" under en-US and in
                ' the local currency style elsewhere.
                strAns = String.Format("{0:c}", HireID_DepositHeld)
            End If
            Return strAns
        End Get
    End Property
    Public ReadOnly Property HireID_DepositHeld_Label() As String
        Get
            Dim strAns As String = ""
            If Not UserGetLabelDsc("HireID_DepositHeld", strAns) Then
                strAns = XperiosLanguage.GetLanguageString("DepositHeld", "Deposit Held")
            End If
            Return strAns
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the deposit amount. In Browse a zero amount counts as no value.
    ''' </summary>
    Public ReadOnly Property HireID_DepositHeld_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireID_DepositHeld")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            'If filtering allow no value
                            If HireID_DepositHeld = 0 Then
                                'Browse mode, no value
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "Hire.Interest Source"
    ''' <summary>
    ''' Description of the interest source, read from its own lookup record rather than from the
    ''' hire. MaxLength 100 goes to the editor attribute.
    ''' </summary>
    <VSEditor("tblInterestSource", "InterestSourceDsc", MaxLength:=100)>
    Public ReadOnly Property InterestSource_InterestSourceDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(InterestSourceDsc Value)"
            Else
                ' Nothing when InterestSource_InterestSourceLK is not set, which the visibility
                ' getter treats as empty.
                Return InterestSource_InterestSourceLK?.InterestSourceDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the language key "InterestSourceDsc" with "Interest Source" as the English
    ''' text when user code supplies no label.
    ''' </summary>
    Public ReadOnly Property InterestSource_InterestSourceDsc_Label() As String
        Get
            Dim strAns As String = ""
            If Not UserGetLabelDsc("InterestSource_InterestSourceDsc", strAns) Then
                strAns = XperiosLanguage.GetLanguageString("InterestSourceDsc", "Interest Source")
            End If
            Return strAns
        End Get
    End Property
    ''' <summary>
    ''' In Browse an absent or empty interest source description hides the field.
    ''' </summary>
    Public ReadOnly Property InterestSource_InterestSourceDsc_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("InterestSource_InterestSourceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            'If filtering allow no value
                            If InterestSource_InterestSourceDsc = "" Then
                                'Browse mode, no value
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Label for the interest source's archive flag, using the shared "Archive" language key.
    ''' </summary>
    Public ReadOnly Property InterestSource_Archive_Label() As String
        Get
            Dim strAns As String = ""
            If Not UserGetLabelDsc("InterestSource_Archive", strAns) Then
                strAns = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strAns
        End Get
    End Property
    ''' <summary>
    ''' Archive visibility has no value test, so with no user ruling it shows in every view mode.
    ''' </summary>
    Public ReadOnly Property InterestSource_Archive_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("InterestSource_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "Hire.Leave Reason"
    ''' <summary>
    ''' Leave reason description from the leave reason lookup record; the editor attribute limits it
    ''' to 30 characters.
    ''' </summary>
    <VSEditor("tblLeaveReason", "LeaveReasonDsc", MaxLength:=30)>
    Public ReadOnly Property LeaveReason_LeaveReasonDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveReasonDsc Value)"
            Else
                ' Returns Nothing when LeaveReason_LeaveReasonLK is not set.
                Return LeaveReason_LeaveReasonLK?.LeaveReasonDsc
            End If
        End Get
    End Property
    Public ReadOnly Property LeaveReason_LeaveReasonDsc_Label() As String
        Get
            Dim strAns As String = ""
            If Not UserGetLabelDsc("LeaveReason_LeaveReasonDsc", strAns) Then
                strAns = XperiosLanguage.GetLanguageString("LeaveReasonDsc", "Leave Reason")
            End If
            Return strAns
        End Get
    End Property
    ''' <summary>
    ''' Browse hides a missing or empty leave reason; other modes show it when the user hook has no
    ''' ruling.
    ''' </summary>
    Public ReadOnly Property LeaveReason_LeaveReasonDsc_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("LeaveReason_LeaveReasonDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            'If filtering allow no value
                            If LeaveReason_LeaveReasonDsc = "" Then
                                'Browse mode, no value
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Flag on the leave reason read as a plain Boolean. Design mode shows False so the checkbox
    ''' renders unticked.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToTuition")>
    Public ReadOnly Property LeaveReason_ApplyToTuition() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return LeaveReason_LeaveReasonLK?.ApplyToTuition
            End If
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToTuition_Label() As String
        Get
            Dim strAns As String = ""
            If Not UserGetLabelDsc("LeaveReason_ApplyToTuition", strAns) Then
                strAns = XperiosLanguage.GetLanguageString("ApplyToTuition", "Apply To Tuition")
            End If
            Return strAns
        End Get
    End Property
    ''' <summary>
    ''' Boolean flags have no empty test, so this shows in all view modes unless user code returns
    ''' Hide.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToTuition_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Second leave-reason flag, read the same way as ApplyToTuition, with False in design mode.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToGroupMemberships")>
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return LeaveReason_LeaveReasonLK?.ApplyToGroupMemberships
            End If
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships_Label() As String
        Get
            Dim strAns As String = ""
            If Not UserGetLabelDsc("LeaveReason_ApplyToGroupMemberships", strAns) Then
                strAns = XperiosLanguage.GetLanguageString("ApplyToGroupMemberships", "Apply To Group Memberships")
            End If
            Return strAns
        End Get
    End Property
    ''' <summary>
    ''' Shown in every view mode unless the user hook returns Hide.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToGroupMemberships")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Leave-reason flag read from LeaveReason_LeaveReasonLK, False in design mode.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToHires")>
    Public ReadOnly Property LeaveReason_ApplyToHires() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return LeaveReason_LeaveReasonLK?.ApplyToHires
            End If
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToHires_Label() As String
        Get
            Dim strAns As String = ""
            If Not UserGetLabelDsc("LeaveReason_ApplyToHires", strAns) Then
                strAns = XperiosLanguage.GetLanguageString("ApplyToHires", "Apply To Hires")
            End If
            Return strAns
        End Get
    End Property
    ''' <summary>
    ''' Visibility depends only on the user hook; with Notspecified it is shown regardless of
    ''' ViewMode.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToHires_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToHires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Last leave-reason flag in this group, with the same design-mode placeholder False.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToEvents")>
    Public ReadOnly Property LeaveReason_ApplyToEvents() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return LeaveReason_LeaveReasonLK?.ApplyToEvents
            End If
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToEvents_Label() As String
        Get
            Dim strAns As String = ""
            If Not UserGetLabelDsc("LeaveReason_ApplyToEvents", strAns) Then
                strAns = XperiosLanguage.GetLanguageString("ApplyToEvents", "Apply To Events")
            End If
            Return strAns
        End Get
    End Property
    ''' <summary>
    ''' Like the other flag fields, shown unless user code hides it; the final Return False covers
    ''' only unexpected hook results.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToEvents_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToEvents")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
#End Region

End Class
