' Exposes the fields of the hire record reached through HireID_HireLK as read-only properties that
' a view can bind to, with no setters. Each field has a value property, a label property and a
' visibility property, and some also have a formatted-text property. Label and formatted text
' first ask the user-code hooks UserGetLabelDsc and UserGetFormattedValue for an override and fall
' back to a default only when the hook returns False. Visibility asks UserCodeCheckVisibility
' first; only when that answer is Notspecified does the current ViewMode decide. In design mode
' every value property returns a fixed placeholder instead of reading the hire record.
Imports System.ComponentModel

Imports Tortenix.Xperios.Core.TortenixCoreEnums

Partial Public Class ResourceAssignmentViewModel
    Inherits ListModifyItemBaseViewModel


#Region "Entity Columns"
    ''' <summary>
    ''' The attribute names the tblHire column this property mirrors and gives a MaxLength for the
    ''' text; keep the column name in step with the value read below if either changes.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblHire", "AdditionalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property HireID_AdditionalInformationXML As String
        Get
            ' In the designer there is no loaded hire record, so a readable placeholder is
            ' returned. Bound controls then show something at design time, and the lookup below is
            ' never reached.
            If Bootstrapper.IsDesignMode Then
                Return "(AdditionalInformationXML Value)"
            End If
            ' The null-conditional operator yields Nothing when no hire is linked, so callers must
            ' expect Nothing rather than an exception.
            Return Me.HireID_HireLK?.AdditionalInformationXML
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for the XML field. Any override from user code wins; otherwise the raw value
    ''' is passed to the core XML formatting function.
    ''' </summary>
    Public ReadOnly Property HireID_AdditionalInformationXML_Formatted As String
        Get
            Dim mVal As String = ""
            ' UserGetFormattedValue fills mVal by reference and returns True when user code
            ' supplied the text; only a False return falls through to the default formatting.
            If UserGetFormattedValue("HireID_AdditionalInformationXML", mVal) = False Then
                mVal = Tortenix.Xperios.Core.CoreFunctions.FormatXMLContent(Me.HireID_AdditionalInformationXML)
            End If
            Return mVal
        End Get
    End Property

    ''' <summary>
    ''' Same override-then-default scheme as every other _Label property in this class, keyed by the
    ''' property name as a string.
    ''' </summary>
    Public ReadOnly Property HireID_AdditionalInformationXML_Label As String
        Get
            Dim mVal As String = ""
            If UserGetLabelDsc("HireID_AdditionalInformationXML", mVal) = False Then
                ' The first argument is the language key and the second is the text used when no
                ' translation is found. The default here spells the field out in words.
                mVal = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return mVal
        End Get
    End Property

    ''' <summary>
    ''' The visibility rule is shared by the fields in this class: an explicit Hide or Show from
    ''' user code is final, and Notspecified defers to ViewMode.
    ''' </summary>
    Public ReadOnly Property HireID_AdditionalInformationXML_Visible As Boolean
        Get
            ' The key string must match the property name exactly, or user code will not recognise
            ' the field and the default rule applies.
            Select Case Me.UserCodeCheckVisibility("HireID_AdditionalInformationXML")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Only ReadOnly mode is treated specially; every other view mode shows the
                    ' field so it can be edited even when empty.
                    Select Case Me.ViewMode
                        Case ViewModes.ReadOnly
                            ' VB string equality treats Nothing as equal to "", so a missing hire
                            ' record or a null column also hides the field in read-only mode.
                            Return If(Me.HireID_AdditionalInformationXML = "", False, True)
                        Case Else
                            Return True
                    End Select
                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike most of the Guid fields here, this property is a non-nullable Guid, so its visibility
    ''' rule below has no HasValue test to apply.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblHire", "ResourceGroup")>
    Public ReadOnly Property HireID_ResourceGroup As Guid
        Get
            ' Design-time placeholder, parsed from a fixed literal instead of reading the hire
            ' record.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The lookup result is converted to the non-nullable Guid return type, so this
            ' property never returns Nothing to its caller.
            Return Me.HireID_HireLK?.ResourceGroup
        End Get
    End Property


    Public ReadOnly Property HireID_ResourceGroup_Label As String
        Get
            Dim mVal As String = ""
            If UserGetLabelDsc("HireID_ResourceGroup", mVal) = False Then
                ' Default label text is used only when UserGetLabelDsc reports that user code
                ' supplied none.
                mVal = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return mVal
        End Get
    End Property

    Public ReadOnly Property HireID_ResourceGroup_Visible As Boolean
        Get
            ' User code can still hide or show this field explicitly.
            Select Case Me.UserCodeCheckVisibility("HireID_ResourceGroup")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' This Select has only a Case Else, so with Notspecified the field is shown in
                    ' every view mode, read-only included, whatever its value.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid, so an unset column or a missing hire record both come back as a Guid? without
    ''' a value.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblHire", "ResourceType")>
    Public ReadOnly Property HireID_ResourceType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Returns Nothing when HireID_HireLK is Nothing, which the visibility rule below reads
            ' as "no value".
            Return Me.HireID_HireLK?.ResourceType
        End Get
    End Property


    Public ReadOnly Property HireID_ResourceType_Label As String
        Get
            Dim mVal As String = ""
            If UserGetLabelDsc("HireID_ResourceType", mVal) = False Then
                mVal = XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
            End If
            Return mVal
        End Get
    End Property

    Public ReadOnly Property HireID_ResourceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_ResourceType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.ReadOnly
                            ' In read-only mode a resource type without a value is hidden; any
                            ' Guid that has a value is shown.
                            Return If(Me.HireID_ResourceType.HasValue = False, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer field; in design mode it shows 1 so the designer has a non-empty number to lay out.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblHire", "Quantity")>
    Public ReadOnly Property HireID_Quantity As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' The nullable result of the lookup is narrowed to Integer to fit the declared return
            ' type.
            Return Me.HireID_HireLK?.Quantity
        End Get
    End Property

    Public ReadOnly Property HireID_Quantity_Label As String
        Get
            Dim mVal As String = ""
            If UserGetLabelDsc("HireID_Quantity", mVal) = False Then
                ' Key and default text are the same word here, so an untranslated label still
                ' reads "Quantity".
                mVal = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
            End If
            Return mVal
        End Get
    End Property

    Public ReadOnly Property HireID_Quantity_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_Quantity")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.ReadOnly
                            ' In read-only mode a quantity of exactly 0 hides the field; any other
                            ' number, negative ones included, keeps it visible.
                            Return If(Me.HireID_Quantity = 0, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column; its visibility in read-only mode depends on HasValue, as with
    ''' ResourceType.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblHire", "Booker")>
    Public ReadOnly Property HireID_Booker As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing when no hire is linked.
            Return Me.HireID_HireLK?.Booker
        End Get
    End Property


    Public ReadOnly Property HireID_Booker_Label As String
        Get
            Dim mVal As String = ""
            If UserGetLabelDsc("HireID_Booker", mVal) = False Then
                mVal = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return mVal
        End Get
    End Property

    Public ReadOnly Property HireID_Booker_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_Booker")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.ReadOnly
                            ' Read-only mode hides the booker only when no value is present.
                            Return If(Me.HireID_Booker.HasValue = False, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column mirrored from the hire record, following the same pattern as Booker.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblHire", "Debtor")>
    Public ReadOnly Property HireID_Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.HireID_HireLK?.Debtor
        End Get
    End Property


    Public ReadOnly Property HireID_Debtor_Label As String
        Get
            Dim mVal As String = ""
            If UserGetLabelDsc("HireID_Debtor", mVal) = False Then
                mVal = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return mVal
        End Get
    End Property

    Public ReadOnly Property HireID_Debtor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_Debtor")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.ReadOnly
                            ' Read-only mode hides the debtor only when it has no value.
                            Return If(Me.HireID_Debtor.HasValue = False, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date column; design mode returns a fixed date built with CDate from a literal.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblHire", "LeaveRequestNotificationDate")>
    Public ReadOnly Property HireID_LeaveRequestNotificationDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' Nothing when no hire is linked or the column is unset, which leaves the formatted
            ' text empty.
            Return Me.HireID_HireLK?.LeaveRequestNotificationDate
        End Get
    End Property

    ''' <summary>
    ''' Formats the notification date for display unless user code supplies its own text.
    ''' </summary>
    Public ReadOnly Property HireID_LeaveRequestNotificationDate_Formatted As String
        Get
            Dim mVal As String = ""
            If UserGetFormattedValue("HireID_LeaveRequestNotificationDate", mVal) = False Then
                ' With no date the default result stays "", so the formatted text is empty rather
                ' than showing a placeholder.
                If Me.HireID_LeaveRequestNotificationDate.HasValue = True Then
                    ' The pattern gives a two-digit day, the month's abbreviated name in the
                    ' current UI culture, and a two-digit year, joined by hyphens. The UI culture
                    ' is used, not the formatting culture, so the month name follows the display
                    ' language.
                    mVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.HireID_LeaveRequestNotificationDate)
                End If
            End If
            Return mVal
        End Get
    End Property

    Public ReadOnly Property HireID_LeaveRequestNotificationDate_Label As String
        Get
            Dim mVal As String = ""
            If UserGetLabelDsc("HireID_LeaveRequestNotificationDate", mVal) = False Then
                ' The default text is shorter than the field name, so untranslated screens show a
                ' shorter caption for this field.
                mVal = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            End If
            Return mVal
        End Get
    End Property

    Public ReadOnly Property HireID_LeaveRequestNotificationDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_LeaveRequestNotificationDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.ReadOnly
                            ' In read-only mode a missing notification date hides the field.
                            Return If(Me.HireID_LeaveRequestNotificationDate.HasValue = False, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date column, handled exactly like the notification date above.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblHire", "LeaveRequestDate")>
    Public ReadOnly Property HireID_LeaveRequestDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' Nothing when there is no linked hire record.
            Return Me.HireID_HireLK?.LeaveRequestDate
        End Get
    End Property

    Public ReadOnly Property HireID_LeaveRequestDate_Formatted As String
        Get
            Dim mVal As String = ""
            If UserGetFormattedValue("HireID_LeaveRequestDate", mVal) = False Then
                ' Only a date with a value is formatted; otherwise the result is "".
                If Me.HireID_LeaveRequestDate.HasValue = True Then
                    ' Same culture-aware pattern as the notification date, so both dates render
                    ' consistently in one view.
                    mVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.HireID_LeaveRequestDate)
                End If
            End If
            Return mVal
        End Get
    End Property

    Public ReadOnly Property HireID_LeaveRequestDate_Label As String
        Get
            Dim mVal As String = ""
            If UserGetLabelDsc("HireID_LeaveRequestDate", mVal) = False Then
                mVal = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return mVal
        End Get
    End Property

    Public ReadOnly Property HireID_LeaveRequestDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_LeaveRequestDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.ReadOnly
                            ' Read-only mode hides the field when no date is set.
                            Return If(Me.HireID_LeaveRequestDate.HasValue = False, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text column limited by the attribute to 1000 characters.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblHire", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property HireID_LeaveRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveRequestInfo Value)"
            End If
            ' May be Nothing; the visibility check below treats Nothing and "" alike.
            Return Me.HireID_HireLK?.LeaveRequestInfo
        End Get
    End Property

    Public ReadOnly Property HireID_LeaveRequestInfo_Label As String
        Get
            Dim mVal As String = ""
            If UserGetLabelDsc("HireID_LeaveRequestInfo", mVal) = False Then
                mVal = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return mVal
        End Get
    End Property

    Public ReadOnly Property HireID_LeaveRequestInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_LeaveRequestInfo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.ReadOnly
                            ' Empty or Nothing text hides the field in read-only mode.
                            Return If(Me.HireID_LeaveRequestInfo = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text column, also limited to 1000 characters, with the same empty-text hiding rule as
    ''' LeaveRequestInfo.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblHire", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property HireID_LeaveReasonInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveReasonInfo Value)"
            End If
            Return Me.HireID_HireLK?.LeaveReasonInfo
        End Get
    End Property

    Public ReadOnly Property HireID_LeaveReasonInfo_Label As String
        Get
            Dim mVal As String = ""
            If UserGetLabelDsc("HireID_LeaveReasonInfo", mVal) = False Then
                mVal = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return mVal
        End Get
    End Property

    Public ReadOnly Property HireID_LeaveReasonInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_LeaveReasonInfo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.ReadOnly
                            ' "" and Nothing both hide the field in read-only mode.
                            Return If(Me.HireID_LeaveReasonInfo = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid reference column on the hire record.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblHire", "ActivityRate")>
    Public ReadOnly Property HireID_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.HireID_HireLK?.ActivityRate
        End Get
    End Property


    Public ReadOnly Property HireID_ActivityRate_Label As String
        Get
            Dim mVal As String = ""
            If UserGetLabelDsc("HireID_ActivityRate", mVal) = False Then
                mVal = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return mVal
        End Get
    End Property

    Public ReadOnly Property HireID_ActivityRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_ActivityRate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.ReadOnly
                            ' Read-only mode hides the activity rate only when it has no value.
                            Return If(Me.HireID_ActivityRate.HasValue = False, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column following the same HasValue-based visibility rule.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblHire", "Remission")>
    Public ReadOnly Property HireID_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.HireID_HireLK?.Remission
        End Get
    End Property


    Public ReadOnly Property HireID_Remission_Label As String
        Get
            Dim mVal As String = ""
            If UserGetLabelDsc("HireID_Remission", mVal) = False Then
                mVal = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return mVal
        End Get
    End Property

    Public ReadOnly Property HireID_Remission_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_Remission")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.ReadOnly
                            ' Hidden in read-only mode only when no value is set.
                            Return If(Me.HireID_Remission.HasValue = False, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First of two parallel bursary reference columns; Bursary2 below behaves identically.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblHire", "Bursary1")>
    Public ReadOnly Property HireID_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.HireID_HireLK?.Bursary1
        End Get
    End Property


    Public ReadOnly Property HireID_Bursary1_Label As String
        Get
            Dim mVal As String = ""
            If UserGetLabelDsc("HireID_Bursary1", mVal) = False Then
                mVal = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return mVal
        End Get
    End Property

    Public ReadOnly Property HireID_Bursary1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_Bursary1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.ReadOnly
                            ' Read-only mode hides Bursary1 only when it has no value.
                            Return If(Me.HireID_Bursary1.HasValue = False, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second bursary reference, mirrored the same way as Bursary1.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblHire", "Bursary2")>
    Public ReadOnly Property HireID_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.HireID_HireLK?.Bursary2
        End Get
    End Property


    Public ReadOnly Property HireID_Bursary2_Label As String
        Get
            Dim mVal As String = ""
            If UserGetLabelDsc("HireID_Bursary2", mVal) = False Then
                mVal = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return mVal
        End Get
    End Property

    Public ReadOnly Property HireID_Bursary2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_Bursary2")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.ReadOnly
                            ' Hidden in read-only mode when no value is present.
                            Return If(Me.HireID_Bursary2.HasValue = False, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal amount; design mode returns 1 so the currency format has a number to show.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblHire", "Bursary1Amt")>
    Public ReadOnly Property HireID_Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' The nullable lookup result is narrowed to Decimal to fit the declared return type.
            Return Me.HireID_HireLK?.Bursary1Amt
        End Get
    End Property

    Public ReadOnly Property HireID_Bursary1Amt_Formatted As String
        Get
            Dim mVal As String = ""
            If UserGetFormattedValue("HireID_Bursary1Amt", mVal) = False Then
                ' "{0:c}" with no culture argument formats with the thread's current culture, not
                ' the UI culture used by the dates. For example, 1234.5 becomes "$1,234.50" under
                ' en-US.
                mVal = String.Format("{0:c}", Me.HireID_Bursary1Amt)
            End If
            Return mVal
        End Get
    End Property

    Public ReadOnly Property HireID_Bursary1Amt_Label As String
        Get
            Dim mVal As String = ""
            If UserGetLabelDsc("HireID_Bursary1Amt", mVal) = False Then
                mVal = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return mVal
        End Get
    End Property

    Public ReadOnly Property HireID_Bursary1Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_Bursary1Amt")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.ReadOnly
                            ' A zero amount hides the field in read-only mode; negative and
                            ' positive amounts are shown.
                            Return If(Me.HireID_Bursary1Amt = 0, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second bursary amount, formatted and hidden exactly like Bursary1Amt.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblHire", "Bursary2Amt")>
    Public ReadOnly Property HireID_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return Me.HireID_HireLK?.Bursary2Amt
        End Get
    End Property

    Public ReadOnly Property HireID_Bursary2Amt_Formatted As String
        Get
            Dim mVal As String = ""
            If UserGetFormattedValue("HireID_Bursary2Amt", mVal) = False Then
                ' Currency formatting in the current culture, as for Bursary1Amt.
                mVal = String.Format("{0:c}", Me.HireID_Bursary2Amt)
            End If
            Return mVal
        End Get
    End Property

    Public ReadOnly Property HireID_Bursary2Amt_Label As String
        Get
            Dim mVal As String = ""
            If UserGetLabelDsc("HireID_Bursary2Amt", mVal) = False Then
                mVal = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return mVal
        End Get
    End Property

    Public ReadOnly Property HireID_Bursary2Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_Bursary2Amt")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.ReadOnly
                            ' Hidden in read-only mode only when the amount is exactly 0.
                            Return If(Me.HireID_Bursary2Amt = 0, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid reference column with the HasValue visibility rule.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblHire", "Subsidy")>
    Public ReadOnly Property HireID_Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.HireID_HireLK?.Subsidy
        End Get
    End Property


    Public ReadOnly Property HireID_Subsidy_Label As String
        Get
            Dim mVal As String = ""
            If UserGetLabelDsc("HireID_Subsidy", mVal) = False Then
                mVal = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return mVal
        End Get
    End Property

    Public ReadOnly Property HireID_Subsidy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_Subsidy")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.ReadOnly
                            ' Read-only mode hides the subsidy when no value is set.
                            Return If(Me.HireID_Subsidy.HasValue = False, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text describing the discount, limited to 255 characters; the amount itself is the separate
    ''' Discount property below.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblHire", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property HireID_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DiscountDsc Value)"
            End If
            Return Me.HireID_HireLK?.DiscountDsc
        End Get
    End Property

    Public ReadOnly Property HireID_DiscountDsc_Label As String
        Get
            Dim mVal As String = ""
            If UserGetLabelDsc("HireID_DiscountDsc", mVal) = False Then
                ' The default text matches the default for the Discount amount label, so
                ' untranslated screens show both fields under the same caption unless user code
                ' overrides one.
                mVal = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return mVal
        End Get
    End Property

    Public ReadOnly Property HireID_DiscountDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_DiscountDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.ReadOnly
                            ' Empty or Nothing description hides the field in read-only mode.
                            Return If(Me.HireID_DiscountDsc = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal discount amount; design mode returns 1.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblHire", "Discount")>
    Public ReadOnly Property HireID_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return Me.HireID_HireLK?.Discount
        End Get
    End Property

    Public ReadOnly Property HireID_Discount_Formatted As String
        Get
            Dim mVal As String = ""
            If UserGetFormattedValue("HireID_Discount", mVal) = False Then
                ' Currency text in the current culture, the same as the bursary amounts.
                mVal = String.Format("{0:c}", Me.HireID_Discount)
            End If
            Return mVal
        End Get
    End Property

    Public ReadOnly Property HireID_Discount_Label As String
        Get
            Dim mVal As String = ""
            If UserGetLabelDsc("HireID_Discount", mVal) = False Then
                ' The language key differs from DiscountDsc's key, so translations can separate
                ' the two captions even though both defaults read "Discount".
                mVal = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return mVal
        End Get
    End Property

    Public ReadOnly Property HireID_Discount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID_Discount")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.ReadOnly
                            ' A zero discount hides the field in read-only mode; any non-zero
                            ' amount is shown.
                            Return If(Me.HireID_Discount = 0, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Narrative text column limited to 255 characters, read from the hire record like the other
    ''' text fields.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblHire", "Narrative", MaxLength:=255)>
    Public ReadOnly Property HireID_Narrative As String
        Get
            ' Design-time placeholder text, so bound controls show a value in the designer.
            If Bootstrapper.IsDesignMode Then
                Return "(Narrative Value)"
            End If
            ' Nothing when no hire record is linked.
            Return Me.HireID_HireLK?.Narrative
        End Get
    End Property

#End Region

End Class
