' Exposes the applicant-record columns of an exam record as read-only view-model properties. Each
' column gets up to four members: a raw value, a formatted text, a label and a visibility flag.
' Raw values come from ExamSessionApplicant_ExamSessionApplicantLK through null-conditional
' access, or are replaced by fixed placeholders while Bootstrapper.IsDesignMode is set. Formatted,
' label and visibility getters first ask a per-field hook keyed by the property-name prefix, and
' fall back to built-in formatting, XperiosLanguage text or a ViewMode-and-emptiness rule only
' when the hook declines. Visibility getters read the matching value property, so they inherit its
' design-mode and missing-record behaviour.
Imports System.ComponentModel
Imports SkiaSharp
Imports System.Threading
Imports System.Xml.Serialization
Imports Tortenix.Xperios.Core

Partial Public Class ExamRecordViewModel

    ' *********************** PRAGMA generated code 

    ''' <summary>
    ''' Access tblExamSessionApplicant.ApplicationDateTime formatted value
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_ApplicationDateTime_Formatted As String
        Get
            ' The key passed to UserGetFormattedValue is the property name without its suffix, so
            ' renaming a property means changing this string too or the hook will no longer match
            ' it.
            Dim result As String = ""
            If Not UserGetFormattedValue("ExamSessionApplicant_ApplicationDateTime", result) Then
                ' The built-in format is used only when the hook returns False. It uses the UI
                ' culture, so the abbreviated month name follows the display language: a two-digit
                ' day, a short month name and a two-digit year, joined by hyphens.
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSessionApplicant_ApplicationDateTime)
            End If
            ' Reached only when the hook reported True, so text supplied through the hook takes
            ' priority over the built-in date format.
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Indicated tblExamSessionApplicant.ApplicationDateTime Label
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_ApplicationDateTime_Label As String
        Get
            ' The label hook follows the same pattern as the formatted hook: a True return means
            ' result already holds the label to show.
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSessionApplicant_ApplicationDateTime", result) Then
                ' The language lookup is keyed by the bare column name, not the prefixed property
                ' name used for the hook. The second argument is the English text used when no
                ' translation is found.
                Return XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return result

        End Get
    End Property

    ''' <summary>
    ''' Indicates tblExamSessionApplicant.ApplicationDateTime Visibility
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_ApplicationDateTime_Visible As Boolean
        Get
            ' The hook's answer is checked first. Hide and Show are absolute and override both
            ' ViewMode and whether the field holds a value.
            Select Case UserCodeCheckVisibility("ExamSessionApplicant_ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no override, ViewMode 0 shows the field only when it holds a value, so
                    ' an empty field drops out of that mode. Every other ViewMode shows the field
                    ' regardless of its content.
                    If ViewMode = 0 Then
                        If ExamSessionApplicant_ApplicationDateTime = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 'Non-View Mode ViewStates
                        Return True
                    End If
                ' Any CheckVisibilityEnum value other than the three handled above hides the field
                ' rather than raising an error.
                Case Else 'Not Defined
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Access tblExamSessionApplicant.ApplicationRef value
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property ExamSessionApplicant_ApplicationRef As String
        Get
            ' Design mode skips the record lookup entirely and returns a non-empty placeholder
            ' naming the column. As a result, the Visible getter below treats the field as filled
            ' in view mode.
            If Bootstrapper.IsDesignMode Then
                Return "(ApplicationRef Value)"
            Else
                ' The ?. operator returns Nothing when the lookup object is absent, so a missing
                ' record yields Nothing instead of an exception. The attribute above gives this
                ' column a MaxLength of 20.
                Return ExamSessionApplicant_ExamSessionApplicantLK?.ApplicationRef
            End If
        End Get
    End Property

    ''' <summary>
    ''' Indicated tblExamSessionApplicant.ApplicationRef Label
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_ApplicationRef_Label As String
        Get
            ' The label hook key matches the value property's name, so the formatted, label and
            ' visibility hooks for one field all share a single key.
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSessionApplicant_ApplicationRef", result) Then
                Return XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return result

        End Get
    End Property

    ''' <summary>
    ''' Indicates tblExamSessionApplicant.ApplicationRef Visibility
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_ApplicationRef_Visible As Boolean
        Get
            ' A Hide or Show result from the hook wins outright. Only Notspecified falls through
            ' to the ViewMode rule below.
            Select Case UserCodeCheckVisibility("ExamSessionApplicant_ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' VB string = treats Nothing as equal to an empty string. So in ViewMode
                        ' 0, an absent record and a blank reference both hide the field, while a
                        ' single space would still show it.
                        If ExamSessionApplicant_ApplicationRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 'Non-View Mode ViewStates
                        Return True
                    End If
                Case Else 'Not Defined
                    ' Enum values outside the three handled cases hide the reference instead of
                    ' throwing.
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Access tblExamSessionApplicant.DiscountCodeID value
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "DiscountCodeID")>
    Public ReadOnly Property ExamSessionApplicant_DiscountCodeID As Guid?
        Get
            ' Design mode returns a parsed, non-null Guid. The Visible getter's Is Nothing test
            ' therefore passes, and the field shows in view mode.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The result is Nothing both when the lookup object is absent and when
                ' DiscountCodeID itself is null. Callers cannot tell these two cases apart from
                ' this property.
                Return ExamSessionApplicant_ExamSessionApplicantLK?.DiscountCodeID
            End If
        End Get
    End Property

    ''' <summary>
    ''' Indicated tblExamSessionApplicant.DiscountCodeID Label
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_DiscountCodeID_Label As String
        Get
            ' If UserGetLabelDsc returns False, the label falls back to the XperiosLanguage lookup
            ' below.
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSessionApplicant_DiscountCodeID", result) Then
                Return XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return result

        End Get
    End Property

    ''' <summary>
    ''' Indicates tblExamSessionApplicant.DiscountCodeID Visibility
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_DiscountCodeID_Visible As Boolean
        Get
            ' Visibility re-reads ExamSessionApplicant_DiscountCodeID on every call; these getters
            ' store nothing themselves.
            Select Case UserCodeCheckVisibility("ExamSessionApplicant_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' For a Guid? only a null counts as empty, so any non-null identifier
                        ' shows the field in ViewMode 0.
                        If ExamSessionApplicant_DiscountCodeID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 'Non-View Mode ViewStates
                        Return True
                    End If
                Case Else 'Not Defined
                    ' Unlisted enum values hide the discount code.
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Access tblExamSessionApplicant.Bursary1 value
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "Bursary1")>
    Public ReadOnly Property ExamSessionApplicant_Bursary1 As Guid?
        Get
            ' The design-mode Guid is non-null, so Bursary1_Visible reports the field as filled
            ' while designing.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A missing lookup object or a null Bursary1 column both produce Nothing here.
                Return ExamSessionApplicant_ExamSessionApplicantLK?.Bursary1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Indicated tblExamSessionApplicant.Bursary1 Label
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_Bursary1_Label As String
        Get
            ' The hook key has to match the value property's name exactly for a custom label to be
            ' picked up.
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSessionApplicant_Bursary1", result) Then
                Return XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return result

        End Get
    End Property

    ''' <summary>
    ''' Indicates tblExamSessionApplicant.Bursary1 Visibility
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_Bursary1_Visible As Boolean
        Get
            ' The hook result is evaluated once per read. Binding engines that re-query visibility
            ' will call UserCodeCheckVisibility again each time.
            Select Case UserCodeCheckVisibility("ExamSessionApplicant_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' In ViewMode 0 the bursary reference is hidden only when it is null; any
                        ' Guid value, whatever it is, shows it.
                        If ExamSessionApplicant_Bursary1 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 'Non-View Mode ViewStates
                        Return True
                    End If
                Case Else 'Not Defined
                    ' Any other enum value hides Bursary1.
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Access tblExamSessionApplicant.Bursary2 value
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "Bursary2")>
    Public ReadOnly Property ExamSessionApplicant_Bursary2 As Guid?
        Get
            ' Design mode returns a non-null Guid, so the Is Nothing test in Bursary2_Visible
            ' passes.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing is returned when either the lookup object or its Bursary2 column is
                ' null.
                Return ExamSessionApplicant_ExamSessionApplicantLK?.Bursary2
            End If
        End Get
    End Property

    ''' <summary>
    ''' Indicated tblExamSessionApplicant.Bursary2 Label
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_Bursary2_Label As String
        Get
            ' When the hook returns False, the label comes from the language table, keyed by the
            ' column name "Bursary2".
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSessionApplicant_Bursary2", result) Then
                Return XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return result

        End Get
    End Property

    ''' <summary>
    ''' Indicates tblExamSessionApplicant.Bursary2 Visibility
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_Bursary2_Visible As Boolean
        Get
            ' Show and Hide from the hook apply in every ViewMode. Notspecified defers to the
            ' value test below.
            Select Case UserCodeCheckVisibility("ExamSessionApplicant_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' The emptiness test for a Guid? is a null check only.
                        If ExamSessionApplicant_Bursary2 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 'Non-View Mode ViewStates
                        Return True
                    End If
                Case Else 'Not Defined
                    ' Unrecognised enum values hide Bursary2.
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Access tblExamSessionApplicant.Bursary1Amt value
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "Bursary1Amt")>
    Public ReadOnly Property ExamSessionApplicant_Bursary1Amt As Decimal
        Get
            ' Design mode returns 1, a non-zero amount. The currency format then has something to
            ' render, and Bursary1Amt_Visible shows the field in view mode.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' If(…, 0D) turns both a missing lookup object and a null amount into 0, so this
                ' property never returns Nothing. For example, when no lookup object is loaded the
                ' result is 0D.
                Return If(ExamSessionApplicant_ExamSessionApplicantLK?.Bursary1Amt, 0D)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Access tblExamSessionApplicant.Bursary1Amt formatted value
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_Bursary1Amt_Formatted As String
        Get
            ' As with the date field, a True return from UserGetFormattedValue means the hook's
            ' text is returned and the currency format is skipped.
            Dim result As String = ""
            If Not UserGetFormattedValue("ExamSessionApplicant_Bursary1Amt", result) Then
                ' {0:c} with no format provider uses the thread's CurrentCulture, unlike the date
                ' getters, which pass CurrentUICulture. Under en-US, 1250.5 renders as $1,250.50
                ' and 0 as $0.00.
                Return String.Format("{0:c}", ExamSessionApplicant_Bursary1Amt)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Indicated tblExamSessionApplicant.Bursary1Amt Label
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_Bursary1Amt_Label As String
        Get
            ' The label text is resolved on every read, so a change of language takes effect the
            ' next time the binding reads this property.
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSessionApplicant_Bursary1Amt", result) Then
                Return XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return result

        End Get
    End Property

    ''' <summary>
    ''' Indicates tblExamSessionApplicant.Bursary1Amt Visibility
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_Bursary1Amt_Visible As Boolean
        Get
            ' As with every other field, Hide and Show override the amount-based rule that
            ' follows.
            Select Case UserCodeCheckVisibility("ExamSessionApplicant_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Because the value property maps null to 0, a genuine zero bursary and a
                        ' missing one both hide the field in ViewMode 0. Any non-zero amount,
                        ' including a negative one, shows it.
                        If ExamSessionApplicant_Bursary1Amt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 'Non-View Mode ViewStates
                        Return True
                    End If
                Case Else 'Not Defined
                    ' Unhandled enum values hide the amount.
                    Return False
            End Select


        End Get
    End Property


    ''' <summary>
    ''' Access tblExamSessionApplicant.Bursary2Amt value
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "Bursary2Amt")>
    Public ReadOnly Property ExamSessionApplicant_Bursary2Amt As Decimal
        Get
            ' A design-mode value of 1 keeps Bursary2Amt visible in view mode and gives the
            ' formatter a non-zero figure.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' A null record or a null column both become 0D, so callers never need to test
                ' this Decimal for Nothing.
                Return If(ExamSessionApplicant_ExamSessionApplicantLK?.Bursary2Amt, 0D)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Access tblExamSessionApplicant.Bursary2Amt formatted value
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_Bursary2Amt_Formatted As String
        Get
            ' The hook key is the value property's name, without the _Formatted suffix.
            Dim result As String = ""
            If Not UserGetFormattedValue("ExamSessionApplicant_Bursary2Amt", result) Then
                ' Currency formatting follows CurrentCulture. Under en-US, for example, 75 renders
                ' as $75.00.
                Return String.Format("{0:c}", ExamSessionApplicant_Bursary2Amt)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Indicated tblExamSessionApplicant.Bursary2Amt Label
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_Bursary2Amt_Label As String
        Get
            ' When the hook returns False, the fallback label is the language entry "Bursary2Amt",
            ' with English text as the default.
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSessionApplicant_Bursary2Amt", result) Then
                Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Indicates tblExamSessionApplicant.Bursary2Amt Visibility
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_Bursary2Amt_Visible As Boolean
        Get
            ' The visibility result comes from the hook first; ViewMode matters only when the hook
            ' returns Notspecified.
            Select Case UserCodeCheckVisibility("ExamSessionApplicant_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' A zero amount, whether stored or defaulted from a null, hides the field
                        ' in ViewMode 0.
                        If ExamSessionApplicant_Bursary2Amt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 'Non-View Mode ViewStates
                        Return True
                    End If
                Case Else 'Not Defined
                    ' Enum values the switch does not list hide the field.
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Access tblExamSessionApplicant.InterestSource value
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "InterestSource")>
    Public ReadOnly Property ExamSessionApplicant_InterestSource As Guid?
        Get
            ' A non-null design-mode Guid makes InterestSource_Visible show the field while
            ' designing.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The result is Nothing when the lookup object is absent or InterestSource is
                ' null.
                Return ExamSessionApplicant_ExamSessionApplicantLK?.InterestSource
            End If
        End Get
    End Property

    ''' <summary>
    ''' Indicated tblExamSessionApplicant.InterestSource Label
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_InterestSource_Label As String
        Get
            ' A True return from UserGetLabelDsc replaces the language-table label for this field.
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSessionApplicant_InterestSource", result) Then
                Return XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If
            Return result

        End Get
    End Property

    ''' <summary>
    ''' Indicates tblExamSessionApplicant.InterestSource Visibility
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_InterestSource_Visible As Boolean
        Get
            ' Hide and Show from the hook bypass both the ViewMode check and the null check.
            Select Case UserCodeCheckVisibility("ExamSessionApplicant_InterestSource")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Only a null InterestSource counts as empty in ViewMode 0.
                        If ExamSessionApplicant_InterestSource Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 'Non-View Mode ViewStates
                        Return True
                    End If
                Case Else 'Not Defined
                    ' Any other enum value hides InterestSource.
                    Return False
            End Select


        End Get
    End Property


    ''' <summary>
    ''' Access tblExamSessionApplicant.AdditionalInformationXML value
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "AdditionalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property ExamSessionApplicant_AdditionalInformationXML As String
        Get
            ' Design mode returns a plain-text placeholder, not XML. The formatted getter
            ' therefore passes that placeholder text to the XML formatter in the designer.
            If Bootstrapper.IsDesignMode Then
                Return "(AdditionalInformationXML Value)"
            Else
                ' The attribute above allows this column up to 10000 characters. An absent lookup
                ' object gives Nothing.
                Return ExamSessionApplicant_ExamSessionApplicantLK?.AdditionalInformationXML
            End If
        End Get
    End Property

    ''' <summary>
    ''' Access tblExamSessionApplicant.AdditionalInformationXML formatted value
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_AdditionalInformationXML_Formatted As String
        Get
            ' Custom formatting from the hook, when the hook accepts, replaces the XML formatting
            ' below.
            Dim result As String = ""
            If Not UserGetFormattedValue("ExamSessionApplicant_AdditionalInformationXML", result) Then
                ' The raw column text, which may be Nothing, is handed to
                ' Core.CoreFunctions.FormatXMLContent for display. How it treats Nothing or
                ' malformed text is decided inside that function.
                Return Core.CoreFunctions.FormatXMLContent(ExamSessionApplicant_AdditionalInformationXML)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Indicated tblExamSessionApplicant.AdditionalInformationXML Label
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_AdditionalInformationXML_Label As String
        Get
            ' The label falls back to the language entry keyed "AdditionalInformationXML" when the
            ' hook declines.
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSessionApplicant_AdditionalInformationXML", result) Then
                Return XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Indicates tblExamSessionApplicant.AdditionalInformationXML Visibility
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_AdditionalInformationXML_Visible As Boolean
        Get
            ' The hook's Show or Hide decision is final; Notspecified falls through to the
            ' emptiness rule.
            Select Case UserCodeCheckVisibility("ExamSessionApplicant_AdditionalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Under VB string =, Nothing and an empty string both count as empty. A
                        ' whitespace-only XML string still counts as present and shows in ViewMode
                        ' 0.
                        If ExamSessionApplicant_AdditionalInformationXML = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 'Non-View Mode ViewStates
                        Return True
                    End If
                Case Else 'Not Defined
                    ' Unlisted enum values hide the XML field.
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Access tblExamSessionApplicant.AdditionalInformationForm value
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "AdditionalInformationForm")>
    Public ReadOnly Property ExamSessionApplicant_AdditionalInformationForm As Guid?
        Get
            ' Design mode returns a non-null Guid, so this form reference shows in view mode while
            ' designing.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The result is Nothing when either the lookup object or the column is null.
                Return ExamSessionApplicant_ExamSessionApplicantLK?.AdditionalInformationForm
            End If
        End Get
    End Property

    ''' <summary>
    ''' Indicated tblExamSessionApplicant.AdditionalInformationForm Label
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_AdditionalInformationForm_Label As String
        Get
            ' The label hook key must match the value property's name, like the other fields in
            ' this class.
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSessionApplicant_AdditionalInformationForm", result) Then
                Return XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return result

        End Get
    End Property

    ''' <summary>
    ''' Indicates tblExamSessionApplicant.AdditionalInformationForm Visibility
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_AdditionalInformationForm_Visible As Boolean
        Get
            ' Show and Hide from the hook apply regardless of ViewMode.
            Select Case UserCodeCheckVisibility("ExamSessionApplicant_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' A null form reference hides the field in ViewMode 0; any non-null Guid
                        ' shows it.
                        If ExamSessionApplicant_AdditionalInformationForm Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 'Non-View Mode ViewStates
                        Return True
                    End If
                Case Else 'Not Defined
                    ' Other enum values hide the form reference.
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Access tblExamSessionApplicant.LeaveRequestDate value
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "LeaveRequestDate")>
    Public ReadOnly Property ExamSessionApplicant_LeaveRequestDate As Date?
        Get
            ' Design mode returns a fixed date built by CDate from a literal. Both the formatted
            ' and Visible getters then have a non-null value to work with.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' The nullable date is Nothing when the lookup object is absent or the column is
                ' null.
                Return ExamSessionApplicant_ExamSessionApplicantLK?.LeaveRequestDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Access tblExamSessionApplicant.LeaveRequestDate formatted value
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_LeaveRequestDate_Formatted As String
        Get
            ' The hook runs first. Only when it declines is the date itself checked and formatted.
            Dim result As String = ""
            If Not UserGetFormattedValue("ExamSessionApplicant_LeaveRequestDate", result) Then
                ' When the hook declined and there is no date, nothing is formatted and execution
                ' falls through. The getter then returns result as it stands after the hook call,
                ' which is blank text unless the hook set it.
                If ExamSessionApplicant_LeaveRequestDate IsNot Nothing Then
                    ' The date uses the same UI-culture day-month-year pattern as the application
                    ' date, so the month name follows the display language.
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSessionApplicant_LeaveRequestDate)
                End If
            End If
            ' This line is reached either because the hook supplied text or because the date was
            ' null.
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Indicated tblExamSessionApplicant.LeaveRequestDate Label
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_LeaveRequestDate_Label As String
        Get
            ' When the hook returns False, the language table supplies the label, keyed
            ' "LeaveRequestDate".
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSessionApplicant_LeaveRequestDate", result) Then
                Return XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return result

        End Get
    End Property

    ''' <summary>
    ''' Indicates tblExamSessionApplicant.LeaveRequestDate Visibility
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_LeaveRequestDate_Visible As Boolean
        Get
            ' The hook's answer overrides everything below; Notspecified defers to ViewMode and
            ' the null test.
            Select Case UserCodeCheckVisibility("ExamSessionApplicant_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' A null leave-request date hides the field in ViewMode 0; any date shows
                        ' it.
                        If ExamSessionApplicant_LeaveRequestDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 'Non-View Mode ViewStates
                        Return True
                    End If
                Case Else 'Not Defined
                    ' Enum values outside the handled three hide the field.
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Access tblExamSessionApplicant.LeaveRequestInfo value
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "LeaveRequestInfo", MaxLength:=255)>
    Public ReadOnly Property ExamSessionApplicant_LeaveRequestInfo As String
        Get
            ' The design-mode placeholder is non-empty, so the Visible getter shows this field in
            ' view mode.
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveRequestInfo Value)"
            Else
                ' The attribute above gives this column a MaxLength of 255. A missing lookup
                ' object returns Nothing.
                Return ExamSessionApplicant_ExamSessionApplicantLK?.LeaveRequestInfo
            End If
        End Get
    End Property

    ''' <summary>
    ''' Indicated tblExamSessionApplicant.LeaveRequestInfo Label
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_LeaveRequestInfo_Label As String
        Get
            ' The label comes from the hook when the hook accepts, and otherwise from the language
            ' entry "LeaveRequestInfo".
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSessionApplicant_LeaveRequestInfo", result) Then
                Return XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return result

        End Get
    End Property

    ''' <summary>
    ''' Indicates tblExamSessionApplicant.LeaveRequestInfo Visibility
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_LeaveRequestInfo_Visible As Boolean
        Get
            ' Show and Hide from the hook override the empty-text rule.
            Select Case UserCodeCheckVisibility("ExamSessionApplicant_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Nothing and an empty string both hide the field in ViewMode 0, because
                        ' of how VB compares strings with =.
                        If ExamSessionApplicant_LeaveRequestInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 'Non-View Mode ViewStates
                        Return True
                    End If
                Case Else 'Not Defined
                    ' Unhandled enum values hide the leave-request text.
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Access tblExamSessionApplicant.LeaveReason value
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "LeaveReason")>
    Public ReadOnly Property ExamSessionApplicant_LeaveReason As Guid?
        Get
            ' Design mode returns a non-null Guid, so LeaveReason_Visible shows the field in view
            ' mode.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing results when the lookup object is absent or LeaveReason is null.
                Return ExamSessionApplicant_ExamSessionApplicantLK?.LeaveReason
            End If
        End Get
    End Property

    ''' <summary>
    ''' Indicated tblExamSessionApplicant.LeaveReason Label
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_LeaveReason_Label As String
        Get
            ' The language key is the column name "LeaveReason", not the prefixed property name.
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSessionApplicant_LeaveReason", result) Then
                Return XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return result

        End Get
    End Property

    ''' <summary>
    ''' Indicates tblExamSessionApplicant.LeaveReason Visibility
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_LeaveReason_Visible As Boolean
        Get
            ' The hook decides first; only Notspecified reaches the ViewMode check.
            Select Case UserCodeCheckVisibility("ExamSessionApplicant_LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' A null LeaveReason hides the field in ViewMode 0.
                        If ExamSessionApplicant_LeaveReason Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 'Non-View Mode ViewStates
                        Return True
                    End If
                Case Else 'Not Defined
                    ' Other enum values hide LeaveReason.
                    Return False
            End Select


        End Get
    End Property


    ''' <summary>
    ''' Access tblExamSessionApplicant.LeaveReasonInfo value
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "LeaveReasonInfo", MaxLength:=255)>
    Public ReadOnly Property ExamSessionApplicant_LeaveReasonInfo As String
        Get
            ' A non-empty design-mode placeholder keeps this field visible in view mode.
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveReasonInfo Value)"
            Else
                ' The attribute above caps this column at 255 characters. A missing lookup object
                ' gives Nothing.
                Return ExamSessionApplicant_ExamSessionApplicantLK?.LeaveReasonInfo
            End If
        End Get
    End Property

    ''' <summary>
    ''' Indicated tblExamSessionApplicant.LeaveReasonInfo Label
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_LeaveReasonInfo_Label As String
        Get
            ' A True return from the label hook overrides the language-table text.
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSessionApplicant_LeaveReasonInfo", result) Then
                Return XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Indicates tblExamSessionApplicant.LeaveReasonInfo Visibility
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_LeaveReasonInfo_Visible As Boolean
        Get
            ' Hide and Show from the hook take priority over the ViewMode rule.
            Select Case UserCodeCheckVisibility("ExamSessionApplicant_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' An empty string or Nothing hides the reason text in ViewMode 0; any
                        ' other text, even a single space, shows it.
                        If ExamSessionApplicant_LeaveReasonInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 'Non-View Mode ViewStates
                        Return True
                    End If
                Case Else 'Not Defined
                    ' Unlisted enum values hide the reason text.
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Access tblExamSessionApplicant.FinishDate value
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "FinishDate")>
    Public ReadOnly Property ExamSessionApplicant_FinishDate As Date?
        Get
            ' Design mode returns a fixed CDate-parsed date, so the field is non-null while
            ' designing.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' The result is Nothing when the lookup object is absent or FinishDate is null.
                Return ExamSessionApplicant_ExamSessionApplicantLK?.FinishDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Access tblExamSessionApplicant.FinishDate formatted value
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_FinishDate_Formatted As String
        Get
            ' The hook is consulted before any null check, so it can supply text even when
            ' FinishDate is null.
            Dim result As String = ""
            If Not UserGetFormattedValue("ExamSessionApplicant_FinishDate", result) Then
                ' This guard stops a null date from being formatted; result is returned instead.
                If ExamSessionApplicant_FinishDate IsNot Nothing Then
                    ' The date is formatted with the UI-culture short pattern, matching the other
                    ' date fields.
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSessionApplicant_FinishDate)
                End If
            End If
            ' The getter returns the hook's text, or the value result held before formatting when
            ' the date is null.
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Indicated tblExamSessionApplicant.FinishDate Label
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_FinishDate_Label As String
        Get
            ' The label falls back to the language entry "FinishDate" when the hook returns False.
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSessionApplicant_FinishDate", result) Then
                Return XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Indicates tblExamSessionApplicant.FinishDate Visibility
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_FinishDate_Visible As Boolean
        Get
            ' A Show or Hide from the hook applies in every ViewMode.
            Select Case UserCodeCheckVisibility("ExamSessionApplicant_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' A missing finish date hides the field in ViewMode 0 and shows it in
                        ' every other mode.
                        If ExamSessionApplicant_FinishDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 'Non-View Mode ViewStates
                        Return True
                    End If
                Case Else 'Not Defined
                    ' Any other enum value hides FinishDate.
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Access tblExamSessionApplicant.ChangeRequestDate value
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "ChangeRequestDate")>
    Public ReadOnly Property ExamSessionApplicant_ChangeRequestDate As Date?
        Get
            ' Design mode returns a fixed parsed date, so the formatted and Visible getters see a
            ' value.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' A null column or an absent lookup object gives Nothing.
                Return ExamSessionApplicant_ExamSessionApplicantLK?.ChangeRequestDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Access tblExamSessionApplicant.ChangeRequestDate formatted value
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_ChangeRequestDate_Formatted As String
        Get
            ' The hook wins when it accepts. Otherwise the date is formatted only if it is
            ' present.
            Dim result As String = ""
            If Not UserGetFormattedValue("ExamSessionApplicant_ChangeRequestDate", result) Then
                ' This null test keeps an absent change-request date as blank text instead of
                ' formatting it.
                If ExamSessionApplicant_ChangeRequestDate IsNot Nothing Then
                    ' The same UI-culture day-month-year pattern is used as for the other date
                    ' fields in this class.
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSessionApplicant_ChangeRequestDate)
                End If
            End If
            ' The getter returns the hook's text, or the starting value of result when there is no
            ' date.
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Indicated tblExamSessionApplicant.ChangeRequestDate Label
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_ChangeRequestDate_Label As String
        Get
            ' When the hook declines, the label comes from the language table under
            ' "ChangeRequestDate".
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSessionApplicant_ChangeRequestDate", result) Then
                Return XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Indicates tblExamSessionApplicant.ChangeRequestDate Visibility
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_ChangeRequestDate_Visible As Boolean
        Get
            ' The hook's answer comes first; only Notspecified reaches the ViewMode rule.
            Select Case UserCodeCheckVisibility("ExamSessionApplicant_ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' In ViewMode 0 the field is hidden when the date is null and shown
                        ' otherwise.
                        If ExamSessionApplicant_ChangeRequestDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else 'Non-View Mode ViewStates
                        Return True
                    End If
                Case Else 'Not Defined
                    ' Unhandled enum values hide the change-request date.
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Access tblExamSessionApplicant.ChangeRequestInfo value
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "ChangeRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property ExamSessionApplicant_ChangeRequestInfo As String
        Get
            ' Design mode returns a non-empty placeholder naming the column instead of reading the
            ' record.
            If Bootstrapper.IsDesignMode Then
                Return "(ChangeRequestInfo Value)"
            Else
                ' The attribute above allows up to 1000 characters. An absent lookup object
                ' returns Nothing.
                Return ExamSessionApplicant_ExamSessionApplicantLK?.ChangeRequestInfo
            End If
        End Get
    End Property

    ''' <summary>
    ''' Indicated tblExamSessionApplicant.ChangeRequestInfo Label
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_ChangeRequestInfo_Label As String
        Get
            ' The label hook key matches the value property's name, as it does for every field in
            ' this class.
            Dim result As String = ""
            If Not UserGetLabelDsc("ExamSessionApplicant_ChangeRequestInfo", result) Then
                Return XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
            End If
            ' Reached only when the hook accepted, so the hook's label replaces the language-table
            ' text.
            Return result
        End Get
    End Property

End Class
