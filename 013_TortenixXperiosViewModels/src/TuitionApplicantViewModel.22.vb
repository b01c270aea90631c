' Exposes fields of the linked hire record (reached through HireID_HireLK) as read-only view-model
' properties, each paired with a label, a visibility flag and, for money and status fields,
' display text. Every value getter returns a fixed placeholder in design mode; otherwise it reads
' the hire record through the null-conditional operator, so when no hire record is loaded the
' reference-typed results come back as Nothing. Labels and formatted text let user code answer
' first and fall back to language strings or built-in formatting. Visibility also asks user code
' first; when it has no opinion, View mode hides empty values and every other mode shows the
' field.
Imports Tortenix.Xperios.Core

Public Partial Class TuitionApplicantViewModel

#Region "LKHire"

    ''' <summary>
    ''' Value of the hire record's ActivityRate. In design mode a fixed parsed Guid is returned, so
    ''' HasValue is True and the field appears with its label in the designer without a loaded
    ''' record.
    ''' </summary>
    <VSEditor("tblHire", "ActivityRate")>
    Public ReadOnly Property HireID_ActivityRate As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The ?. operator yields Nothing when HireID_HireLK is Nothing, so a view model
                ' with no hire record gives an empty Nullable here instead of throwing.
                Return HireID_HireLK?.ActivityRate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label lookup runs in two stages. UserGetLabelDsc is tried first, and when it returns True
    ''' the text it leaves in _Label is used. Otherwise the language table is queried with key
    ''' "ActivityRate" and the English text "Activity Rate" as the default.
    ''' </summary>
    Public ReadOnly Property HireID_ActivityRate_Label() As String
        Get
            ' Starts empty, so an override that reports success without supplying text produces an
            ' empty label rather than the language default.
            Dim _Label As String = ""
            If UserGetLabelDsc("HireID_ActivityRate", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return _Label
        End Get
    End Property
    ''' <summary>
    ''' Decides visibility in two layers. An explicit Hide or Show from user code for the key
    ''' "HireID_ActivityRate" is final. Only when user code returns Notspecified does the view mode
    ''' and the current value decide.
    ''' </summary>
    Public ReadOnly Property HireID_ActivityRate_Visible() As Boolean
        Get
            ' User code is consulted on every read. The result is not cached, so a change in the
            ' user rules shows up the next time a binding re-reads the property.
            Select Case UserCodeCheckVisibility("HireID_ActivityRate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified only View mode looks at the value. Edit and any other
                    ' mode show the field so the user can enter or change it even while it is
                    ' empty.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A read-only view hides an unset reference. For example, with no hire
                            ' record loaded, HireID_ActivityRate is Nothing, HasValue is False,
                            ' and the field is hidden.
                            If HireID_ActivityRate.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                ' Any enum value other than the three handled above hides the field, so a new
                ' visibility option added later defaults to hidden here.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Remission reference from the hire record. It follows the same design-mode placeholder and
    ''' null-conditional read as ActivityRate.
    ''' </summary>
    <VSEditor("tblHire", "Remission")>
    Public ReadOnly Property HireID_Remission As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return HireID_HireLK?.Remission
            End If
        End Get
    End Property
    ''' <summary>
    ''' Override key "HireID_Remission" first, then language key "Remission" with the same English
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property HireID_Remission_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("HireID_Remission", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return _Label
        End Get
    End Property
    ''' <summary>
    ''' Hidden in View mode when Remission has no value. User code can force it either way through
    ''' the "HireID_Remission" key.
    ''' </summary>
    Public ReadOnly Property HireID_Remission_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Remission")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If HireID_Remission.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' First bursary reference on the hire record. It is independent of Bursary1Amt below, which
    ''' carries the amount as a Decimal.
    ''' </summary>
    <VSEditor("tblHire", "Bursary1")>
    Public ReadOnly Property HireID_Bursary1 As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return HireID_HireLK?.Bursary1
            End If
        End Get
    End Property
    ''' <summary>
    ''' Language key "Bursary1" falls back to "Bursary 1" when neither user code nor the language
    ''' table supplies text.
    ''' </summary>
    Public ReadOnly Property HireID_Bursary1_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("HireID_Bursary1", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return _Label
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the other Guid fields: a read-only view with no Bursary1 reference hides the
    ''' field unless user code returns Show.
    ''' </summary>
    Public ReadOnly Property HireID_Bursary1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Bursary1")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If HireID_Bursary1.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Second bursary reference. It has the same shape as Bursary1 but separate user-code keys, so
    ''' the two can be labelled and shown independently.
    ''' </summary>
    <VSEditor("tblHire", "Bursary2")>
    Public ReadOnly Property HireID_Bursary2 As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return HireID_HireLK?.Bursary2
            End If
        End Get
    End Property
    Public ReadOnly Property HireID_Bursary2_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("HireID_Bursary2", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return _Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility for Bursary2 is decided by the "HireID_Bursary2" key and, in View mode, by
    ''' whether Bursary2 has a value.
    ''' </summary>
    Public ReadOnly Property HireID_Bursary2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Bursary2")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If HireID_Bursary2.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' First bursary amount as a Decimal. In design mode it returns 1, which is non-zero, so the
    ''' designer shows the field in View mode and formats it as one currency unit.
    ''' </summary>
    <VSEditor("tblHire", "Bursary1Amt")>
    Public ReadOnly Property HireID_Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return HireID_HireLK?.Bursary1Amt
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for the amount. UserGetFormattedValue may supply it under the key
    ''' "HireID_Bursary1Amt". Otherwise "{0:c}" formats with the current culture's currency rules;
    ''' for example 1250.5 becomes "$1,250.50" under en-US.
    ''' </summary>
    Public ReadOnly Property HireID_Bursary1Amt_Formatted() As String
        Get
            Dim _FormattedValue As String = ""
            If UserGetFormattedValue("HireID_Bursary1Amt", _FormattedValue) = False Then
                _FormattedValue = String.Format("{0:c}", HireID_Bursary1Amt)
            End If
            Return _FormattedValue
        End Get
    End Property
    ''' <summary>
    ''' Only the label goes through the language table; the number itself is formatted by culture,
    ''' not by language string.
    ''' </summary>
    Public ReadOnly Property HireID_Bursary1Amt_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("HireID_Bursary1Amt", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return _Label
        End Get
    End Property
    ''' <summary>
    ''' Amount fields use zero, not Nothing, as their empty test, because the property type is a
    ''' plain Decimal.
    ''' </summary>
    Public ReadOnly Property HireID_Bursary1Amt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Bursary1Amt")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Only exactly zero hides the field in View mode. A negative amount
                            ' such as -50 is non-zero and stays visible.
                            If HireID_Bursary1Amt = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Second bursary amount, built the same way as Bursary1Amt, including the design-mode value of
    ''' 1.
    ''' </summary>
    <VSEditor("tblHire", "Bursary2Amt")>
    Public ReadOnly Property HireID_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return HireID_HireLK?.Bursary2Amt
            End If
        End Get
    End Property
    ''' <summary>
    ''' Currency text for Bursary2Amt, unless user code supplies its own through
    ''' "HireID_Bursary2Amt".
    ''' </summary>
    Public ReadOnly Property HireID_Bursary2Amt_Formatted() As String
        Get
            Dim _FormattedValue As String = ""
            If UserGetFormattedValue("HireID_Bursary2Amt", _FormattedValue) = False Then
                _FormattedValue = String.Format("{0:c}", HireID_Bursary2Amt)
            End If
            Return _FormattedValue
        End Get
    End Property
    ''' <summary>
    ''' Language key "Bursary2Amt" with fallback "Bursary 2 Amt".
    ''' </summary>
    Public ReadOnly Property HireID_Bursary2Amt_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("HireID_Bursary2Amt", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return _Label
        End Get
    End Property
    Public ReadOnly Property HireID_Bursary2Amt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Bursary2Amt")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A zero Bursary2Amt is treated as absent in View mode and hidden. Any
                            ' other value, positive or negative, shows.
                            If HireID_Bursary2Amt = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Subsidy reference on the hire record. It is empty (Nothing) when no hire record is loaded.
    ''' </summary>
    <VSEditor("tblHire", "Subsidy")>
    Public ReadOnly Property HireID_Subsidy As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return HireID_HireLK?.Subsidy
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label falls back to "Subsidy" through the language table when user code gives no text.
    ''' </summary>
    Public ReadOnly Property HireID_Subsidy_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("HireID_Subsidy", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return _Label
        End Get
    End Property
    ''' <summary>
    ''' In View mode Subsidy shows only when HasValue is True; Edit and other modes always show it
    ''' under Notspecified.
    ''' </summary>
    Public ReadOnly Property HireID_Subsidy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Subsidy")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If HireID_Subsidy.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Free-text discount description, capped at 255 characters by the attribute. Design mode
    ''' returns a bracketed placeholder string so layout can be judged in the designer.
    ''' </summary>
    <VSEditor("tblHire", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property HireID_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DiscountDsc Value)"
            Else
                Return HireID_HireLK?.DiscountDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' The language key "DiscountDsc" defaults to "Discount", the same English text as the Discount
    ''' amount's label, so both fields read "Discount" unless translations or user code differ.
    ''' </summary>
    Public ReadOnly Property HireID_DiscountDsc_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("HireID_DiscountDsc", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return _Label
        End Get
    End Property
    ''' <summary>
    ''' Text fields use an empty-string test in View mode rather than HasValue.
    ''' </summary>
    Public ReadOnly Property HireID_DiscountDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_DiscountDsc")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' VB string equality treats Nothing as equal to "". So both a missing
                            ' hire record (?. gives Nothing) and an empty description hide the
                            ' field in View mode.
                            If HireID_DiscountDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Discount amount as a Decimal. Design mode returns 1 so the field is non-zero and visible.
    ''' </summary>
    <VSEditor("tblHire", "Discount")>
    Public ReadOnly Property HireID_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return HireID_HireLK?.Discount
            End If
        End Get
    End Property
    ''' <summary>
    ''' Currency formatting with the current culture unless user code overrides through
    ''' "HireID_Discount"; for example 15 becomes "$15.00" under en-US.
    ''' </summary>
    Public ReadOnly Property HireID_Discount_Formatted() As String
        Get
            Dim _FormattedValue As String = ""
            If UserGetFormattedValue("HireID_Discount", _FormattedValue) = False Then
                _FormattedValue = String.Format("{0:c}", HireID_Discount)
            End If
            Return _FormattedValue
        End Get
    End Property
    Public ReadOnly Property HireID_Discount_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("HireID_Discount", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return _Label
        End Get
    End Property
    ''' <summary>
    ''' The visibility key is "HireID_Discount", distinct from "HireID_DiscountDsc", so the amount
    ''' and its description can be hidden separately.
    ''' </summary>
    Public ReadOnly Property HireID_Discount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Discount")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A discount of exactly 0 is hidden in View mode. Any non-zero value,
                            ' including a negative one, is shown.
                            If HireID_Discount = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Free-text narrative, capped at 255 characters by the attribute. Design mode shows a
    ''' bracketed placeholder.
    ''' </summary>
    <VSEditor("tblHire", "Narrative", MaxLength:=255)>
    Public ReadOnly Property HireID_Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Narrative Value)"
            Else
                Return HireID_HireLK?.Narrative
            End If
        End Get
    End Property
    ''' <summary>
    ''' Language key "Narrative" with the same English fallback.
    ''' </summary>
    Public ReadOnly Property HireID_Narrative_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("HireID_Narrative", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return _Label
        End Get
    End Property
    ''' <summary>
    ''' Standard text-field rule: user code first, then in View mode hide when the narrative is
    ''' Nothing or "".
    ''' </summary>
    Public ReadOnly Property HireID_Narrative_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Narrative")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' The = "" test also catches Nothing, because VB compares a Nothing
                            ' string as equal to the empty string.
                            If HireID_Narrative = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' One-character status code, as the MaxLength of 1 on the attribute reflects. Design mode
    ''' returns "A", so the designer's formatted text reads "Active" unless user code overrides it.
    ''' </summary>
    <VSEditor("tblHire", "Status", MaxLength:=1)>
    Public ReadOnly Property HireID_Status As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "A"
            Else
                Return HireID_HireLK?.Status
            End If
        End Get
    End Property
    ''' <summary>
    ''' Turns the status code into display text. A user-code override for "HireID_Status" wins;
    ''' otherwise the code is mapped through the fixed table below.
    ''' </summary>
    Public ReadOnly Property HireID_Status_Formatted() As String
        Get
            Dim _FormattedValue As String = ""
            If UserGetFormattedValue("HireID_Status", _FormattedValue) = False Then
                ' Guards the mapping against a missing value before the code lookup runs.
                Select Case HireID_Status
                    ' Case Nothing uses VB string equality, so both Nothing (no hire record) and
                    ' "" land here and produce empty text.
                    Case Nothing
                        _FormattedValue = ""
                    Case Else
                        ' Codes match exactly and case-sensitively under the default Option
                        ' Compare Binary. For example "W" gives "Waiting List" and "O" gives
                        ' "Offered", while a lowercase "w" falls to Case Else.
                        Select Case HireID_Status
                            Case "A"
                                _FormattedValue = "Active"
                            Case "C"
                                _FormattedValue = "Cancelled Application"
                            Case "D"
                                _FormattedValue = "Offer Declined"
                            Case "E"
                                _FormattedValue = "Evaluating"
                            Case "L"
                                _FormattedValue = "Considering"
                            Case "M"
                                _FormattedValue = "Modification Requested"
                            Case "O"
                                _FormattedValue = "Offered"
                            Case "R"
                                _FormattedValue = "RequestedCancellation"
                            Case "V"
                                _FormattedValue = "Validation Required"
                            Case "W"
                                _FormattedValue = "Waiting List"
                            ' Any code not in the table, such as "X", yields empty text rather
                            ' than the raw code. A new status value needs a new Case here before
                            ' it can display.
                            Case Else
                                _FormattedValue = ""
                        End Select
                End Select
            End If
            Return _FormattedValue
        End Get
    End Property
    ''' <summary>
    ''' The label is language-driven with "Status" as both key and fallback.
    ''' </summary>
    Public ReadOnly Property HireID_Status_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("HireID_Status", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return _Label
        End Get
    End Property
    ''' <summary>
    ''' The status field is hidden in View mode when the code is Nothing or "". Other modes show it
    ''' under Notspecified.
    ''' </summary>
    Public ReadOnly Property HireID_Status_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Status")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If HireID_Status = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Per-status visibility flags ignore both ViewMode and the current status value; only user
    ''' code can hide one. With Notspecified every option is shown, so a view can bind each status
    ''' choice to its own flag.
    ''' </summary>
    Public ReadOnly Property HireID_Status_Active_Visible() As Boolean
        Get
            ' The key "HireID_Status_Active" is separate from "HireID_Status", so hiding the whole
            ' status field does not change this flag, and the reverse is also true.
            Select Case UserCodeCheckVisibility("HireID_Status_Active")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Like the other status flags, this returns True unless user code answers Hide for
    ''' "HireID_Status_Cancelled".
    ''' </summary>
    Public ReadOnly Property HireID_Status_Cancelled_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Status_Cancelled")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Controlled only by the "HireID_Status_OfferDeclined" key. An unrecognised enum result falls
    ''' to Case Else and hides it.
    ''' </summary>
    Public ReadOnly Property HireID_Status_OfferDeclined_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Status_OfferDeclined")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property HireID_Status_Evaluating_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Status_Evaluating")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Shown by default; user code may return Hide for "HireID_Status_Considering".
    ''' </summary>
    Public ReadOnly Property HireID_Status_Considering_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Status_Considering")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property HireID_Status_ModificationRequested_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Status_ModificationRequested")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property HireID_Status_Offered_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Status_Offered")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The key is "HireID_Status_RequestedCancellation"; without a user-code verdict the flag is
    ''' True.
    ''' </summary>
    Public ReadOnly Property HireID_Status_RequestedCancellation_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Status_RequestedCancellation")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property HireID_Status_ValidationRequired_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Status_ValidationRequired")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The key here is "HireID_Status_Waiting", shorter than the "Waiting List" display text, so
    ''' user rules must use this exact key string.
    ''' </summary>
    Public ReadOnly Property HireID_Status_Waiting_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Status_Waiting")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tags text, capped at 4000 characters by the attribute, read from the hire record. Design
    ''' mode returns a bracketed placeholder.
    ''' </summary>
    <VSEditor("tblHire", "Tags", MaxLength:=4000)>
    Public ReadOnly Property HireID_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            Else
                Return HireID_HireLK?.Tags
            End If
        End Get
    End Property
    ''' <summary>
    ''' Language key "Tags" with the same English fallback.
    ''' </summary>
    Public ReadOnly Property HireID_Tags_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("HireID_Tags", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return _Label
        End Get
    End Property
    ''' <summary>
    ''' In View mode tags are hidden when the text is Nothing or "". User code can still force Show.
    ''' </summary>
    Public ReadOnly Property HireID_Tags_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Tags")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If HireID_Tags = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Pupil reference held on the hire record. It is Nothing when no hire record is loaded.
    ''' </summary>
    <VSEditor("tblHire", "PupilID")>
    Public ReadOnly Property HireID_PupilID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return HireID_HireLK?.PupilID
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label falls back to "Pupil ID" from the language key "PupilID".
    ''' </summary>
    Public ReadOnly Property HireID_PupilID_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("HireID_PupilID", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return _Label
        End Get
    End Property
    Public ReadOnly Property HireID_PupilID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_PupilID")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A read-only view with no pupil reference hides the field; in Edit
                            ' and other modes it stays visible for entry.
                            If HireID_PupilID.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean flag from the hire record. Design mode returns False, so the designer shows the
    ''' unchecked state.
    ''' </summary>
    <VSEditor("tblHire", "LinkedHire")>
    Public ReadOnly Property HireID_LinkedHire As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return HireID_HireLK?.LinkedHire
            End If
        End Get
    End Property
    ''' <summary>
    ''' Language key "LinkedHire" with fallback "Linked Hire".
    ''' </summary>
    Public ReadOnly Property HireID_LinkedHire_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("HireID_LinkedHire", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("LinkedHire", "Linked Hire")
            End If
            Return _Label
        End Get
    End Property
    ''' <summary>
    ''' Unlike the value fields, this flag has no emptiness test, because False is a meaningful
    ''' value rather than an absent one.
    ''' </summary>
    Public ReadOnly Property HireID_LinkedHire_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_LinkedHire")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Every branch returns True, so under Notspecified the flag is shown in View,
                    ' Edit, Browse and any other mode, and a False value stays visible in
                    ' read-only views.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View, _
                            TortenixCoreEnums.ViewModeEnum.Edit, TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean flag from the hire record telling whether resources are assigned. Design mode
    ''' returns False.
    ''' </summary>
    <VSEditor("tblHire", "ResourcesAssigned")>
    Public ReadOnly Property HireID_ResourcesAssigned As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return HireID_HireLK?.ResourcesAssigned
            End If
        End Get
    End Property
    ''' <summary>
    ''' Override key "HireID_ResourcesAssigned" first, then language key "ResourcesAssigned" with
    ''' fallback "Resources Assigned".
    ''' </summary>
    Public ReadOnly Property HireID_ResourcesAssigned_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("HireID_ResourcesAssigned", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("ResourcesAssigned", "Resources Assigned")
            End If
            Return _Label
        End Get
    End Property

#End Region
End Class
