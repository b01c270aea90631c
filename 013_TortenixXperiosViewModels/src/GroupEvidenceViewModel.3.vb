' Exposes the fields of the group-member record held in GroupMemberID_GroupMemberLK as read-only
' view-model properties, each named with the GroupMemberID_ prefix. Most fields come as a set of
' properties: the raw value, a caption, a visibility flag and, for XML, money and date fields, a
' display string. Each caption, display string and visibility getter first calls a user-code hook,
' passing NameOf the value property as the key, and uses its built-in default only when the hook
' gives no answer. In designer mode every value getter returns a fixed placeholder instead of
' reading the record, so the derived properties still have something to work on. Visibility also
' depends on the shared ViewMode: list views hide empty values, while editable and read-only views
' show every field unless a hook says otherwise.
Option Explicit On
Option Infer Off
Imports Tortenix.Xperios.Core

Partial Public Class GroupEvidenceViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Works out whether the additional-information form is shown. The user-code hook decides
    ''' first; only when it returns Notspecified does ViewMode and the value's emptiness matter. The
    ''' later _Visible getters all follow this same three-way pattern, so a change to the rule has
    ''' to be made in each of them.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AdditionalInformationForm_Visible As Boolean
        Get
            ' NameOf produces the property name, so the hook key is
            ' "GroupMemberID_AdditionalInformationForm". Renaming the property changes the key
            ' that user code must match.
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_AdditionalInformationForm))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only list mode looks at the value. Editable and read-only forms keep the
                    ' field visible even when empty, so the user can still see or fill it.
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            ' In a list, a row with no form attached hides this column entry
                            ' rather than showing a blank cell.
                            If GroupMemberID_AdditionalInformationForm Is Nothing Then Return False
                        Case Else 'ViewModeEnum.Editable, ViewModeEnum.Read_Only
                    End Select
                    ' Reached by list rows that hold a value and by every non-list view mode.
                    Return True
                ' Any hook result other than the three handled values hides the field, so a new
                ' enum member defaults to hidden here.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Raw XML text from the group-member record. The null-conditional returns Nothing when
    ''' GroupMemberID_GroupMemberLK is Nothing, so callers and the getters below must accept
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblGroupMember", "AdditionalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property GroupMemberID_AdditionalInformationXML As String
        Get
            ' Designer placeholder text; it is non-empty, so the list-mode check in the _Visible
            ' getter below shows the field at design time.
            If Bootstrapper.IsDesignMode Then Return "(AdditionalInformationXML Value)"
            Return GroupMemberID_GroupMemberLK?.AdditionalInformationXML
        End Get
    End Property

    ''' <summary>
    ''' Display text for the XML field. A user-code override wins; otherwise the raw XML is passed
    ''' through CoreFunctions.FormatXMLContent.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AdditionalInformationXML_Formatted As String
        Get
            ' Starts empty and is handed to the hook, which may fill it.
            Dim _FormattedValue As String = ""
            'See if Formatted Value has been overridden by user code
            If UserGetFormattedValue(NameOf(GroupMemberID_AdditionalInformationXML), _FormattedValue) Then Return _FormattedValue
            ' Calls the value getter again, so in designer mode the placeholder text is what gets
            ' formatted.
            Return CoreFunctions.FormatXMLContent(GroupMemberID_AdditionalInformationXML)
        End Get
    End Property

    ''' <summary>
    ''' Caption for the XML field: the data-structure caption when the hook supplies one, otherwise
    ''' a language-table lookup.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AdditionalInformationXML_Label As String
        Get
            Dim sLabelCaption As String = ""
            'Label from Data Structure if available
            If UserGetLabelDsc(NameOf(GroupMemberID_AdditionalInformationXML), sLabelCaption) Then Return sLabelCaption
            'Default Label Value if not found within the Data Structure
            Return XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the XML field, using the same hook-then-ViewMode rule as the form's visibility
    ''' above.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AdditionalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_AdditionalInformationXML))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            ' In Visual Basic, comparing a String with "" using = is also True
                            ' when the string is Nothing. So in a list this hides both a missing
                            ' record and an empty XML value.
                            If GroupMemberID_AdditionalInformationXML = "" Then Return False
                        Case Else 'ViewModeEnum.Editable, ViewModeEnum.Read_Only
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Identifier held in the record's AuditionApplicant column, or Nothing when the record or the
    ''' column has no value.
    ''' </summary>
    <VSEditor("tblGroupMember", "AuditionApplicant")>
    Public ReadOnly Property GroupMemberID_AuditionApplicant As Guid?
        Get
            ' The designer placeholder is a parsed fixed Guid, not Nothing, so list-mode
            ' visibility treats it as a present value at design time.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'No View/Model Control(UniqueIdentifier)
            Return GroupMemberID_GroupMemberLK?.AuditionApplicant
        End Get
    End Property

    ''' <summary>
    ''' Caption for AuditionApplicant; no _Formatted property exists for this identifier, so only
    ''' the caption and visibility are derived from it.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AuditionApplicant_Label As String
        Get
            Dim sLabelCaption As String = ""
            'Label from Data Structure if available
            If UserGetLabelDsc(NameOf(GroupMemberID_AuditionApplicant), sLabelCaption) Then Return sLabelCaption
            'Default Label Value if not found within the Data Structure
            Return XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for AuditionApplicant, following the shared hook-then-ViewMode rule.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AuditionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_AuditionApplicant))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            ' A Guid? with no value counts as empty here, so list rows without an
                            ' applicant hide the entry.
                            If GroupMemberID_AuditionApplicant Is Nothing Then Return False
                        Case Else 'ViewModeEnum.Editable, ViewModeEnum.Read_Only
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Identifier from the record's Debtor column; Nothing when the record is absent or the column
    ''' holds no value.
    ''' </summary>
    <VSEditor("tblGroupMember", "Debtor")>
    Public ReadOnly Property GroupMemberID_Debtor As Guid?
        Get
            ' A fixed placeholder identifier for the designer, which the list-mode check treats as
            ' present.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'No View/Model Control(UniqueIdentifier)
            Return GroupMemberID_GroupMemberLK?.Debtor
        End Get
    End Property

    ''' <summary>
    ''' Caption for Debtor; the language-table default is the same word as the key.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Debtor_Label As String
        Get
            Dim sLabelCaption As String = ""
            'Label from Data Structure if available
            If UserGetLabelDsc(NameOf(GroupMemberID_Debtor), sLabelCaption) Then Return sLabelCaption
            'Default Label Value if not found within the Data Structure
            Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Debtor: the hook result first, then in list mode only a Debtor with a value
    ''' is shown.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Debtor))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            If GroupMemberID_Debtor Is Nothing Then Return False
                        Case Else 'ViewModeEnum.Editable, ViewModeEnum.Read_Only
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Identifier from the record's ActivityRate column; despite the name, the type is Guid?, not a
    ''' number, so it is compared with Nothing rather than zero.
    ''' </summary>
    <VSEditor("tblGroupMember", "ActivityRate")>
    Public ReadOnly Property GroupMemberID_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'No View/Model Control(UniqueIdentifier)
            Return GroupMemberID_GroupMemberLK?.ActivityRate
        End Get
    End Property

    ''' <summary>
    ''' Caption for ActivityRate; the fallback default inserts a space between the words.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ActivityRate_Label As String
        Get
            Dim sLabelCaption As String = ""
            'Label from Data Structure if available
            If UserGetLabelDsc(NameOf(GroupMemberID_ActivityRate), sLabelCaption) Then Return sLabelCaption
            'Default Label Value if not found within the Data Structure
            Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for ActivityRate; in a list, only a non-Nothing identifier makes it visible.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_ActivityRate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            If GroupMemberID_ActivityRate Is Nothing Then Return False
                        Case Else 'ViewModeEnum.Editable, ViewModeEnum.Read_Only
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Identifier from the Bursary1 column; the matching money amount is GroupMemberID_Bursary1Amt
    ''' further down.
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary1")>
    Public ReadOnly Property GroupMemberID_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'No View/Model Control(UniqueIdentifier)
            Return GroupMemberID_GroupMemberLK?.Bursary1
        End Get
    End Property

    ''' <summary>
    ''' Caption for Bursary1, falling back to the language entry keyed "Bursary1".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary1_Label As String
        Get
            Dim sLabelCaption As String = ""
            'Label from Data Structure if available
            If UserGetLabelDsc(NameOf(GroupMemberID_Bursary1), sLabelCaption) Then Return sLabelCaption
            'Default Label Value if not found within the Data Structure
            Return XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Bursary1. It is computed independently of Bursary1Amt, so a list can show the
    ''' bursary without its amount or the reverse.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Bursary1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            If GroupMemberID_Bursary1 Is Nothing Then Return False
                        Case Else 'ViewModeEnum.Editable, ViewModeEnum.Read_Only
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Identifier from the Bursary2 column, paired with GroupMemberID_Bursary2Amt.
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary2")>
    Public ReadOnly Property GroupMemberID_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'No View/Model Control(UniqueIdentifier)
            Return GroupMemberID_GroupMemberLK?.Bursary2
        End Get
    End Property

    ''' <summary>
    ''' Caption for Bursary2, falling back to the language entry keyed "Bursary2".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary2_Label As String
        Get
            Dim sLabelCaption As String = ""
            'Label from Data Structure if available
            If UserGetLabelDsc(NameOf(GroupMemberID_Bursary2), sLabelCaption) Then Return sLabelCaption
            'Default Label Value if not found within the Data Structure
            Return XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Bursary2, using the same rule as Bursary1.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Bursary2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            If GroupMemberID_Bursary2 Is Nothing Then Return False
                        Case Else 'ViewModeEnum.Editable, ViewModeEnum.Read_Only
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Money amount for the first bursary. Unlike the identifier and date getters, the return type
    ''' is a plain Decimal, so the nullable result of the ?. lookup is converted to Decimal on
    ''' return.
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary1Amt")>
    Public ReadOnly Property GroupMemberID_Bursary1Amt As Decimal
        Get
            ' Designer placeholder of 1.0; being non-zero, it keeps the field visible in list mode
            ' at design time and gives the currency formatter a sample value.
            If Bootstrapper.IsDesignMode Then Return 1.0
            Return GroupMemberID_GroupMemberLK?.Bursary1Amt
        End Get
    End Property

    ''' <summary>
    ''' Display text for Bursary1Amt. A user-code override wins; otherwise the amount is rendered
    ''' with the standard currency format.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary1Amt_Formatted As String
        Get
            Dim _FormattedValue As String = ""
            'See if Formatted Value has been overridden by user code
            If UserGetFormattedValue(NameOf(GroupMemberID_Bursary1Amt), _FormattedValue) Then Return _FormattedValue
            ' "{0:c}" uses the thread's current culture (not the UI culture the date fields use).
            ' For example, 1234.5 under en-US gives "$1,234.50" and under en-GB gives "£1,234.50".
            Return String.Format("{0:c}", GroupMemberID_Bursary1Amt)
        End Get
    End Property

    ''' <summary>
    ''' Caption for Bursary1Amt; the default text keeps the abbreviation "Amt".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary1Amt_Label As String
        Get
            Dim sLabelCaption As String = ""
            'Label from Data Structure if available
            If UserGetLabelDsc(NameOf(GroupMemberID_Bursary1Amt), sLabelCaption) Then Return sLabelCaption
            'Default Label Value if not found within the Data Structure
            Return XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Bursary1Amt, with the same structure as the others but with a numeric
    ''' emptiness test.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Bursary1Amt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            ' In a list, an amount of exactly zero is treated as empty and hidden,
                            ' so a real zero bursary looks the same as an unset one. 0.00 is
                            ' hidden, while 0.01 is shown.
                            If GroupMemberID_Bursary1Amt = 0 Then Return False
                        Case Else 'ViewModeEnum.Editable, ViewModeEnum.Read_Only
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Money amount for the second bursary, returned as a plain Decimal like Bursary1Amt.
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary2Amt")>
    Public ReadOnly Property GroupMemberID_Bursary2Amt As Decimal
        Get
            ' Non-zero designer placeholder, for the same reasons as Bursary1Amt.
            If Bootstrapper.IsDesignMode Then Return 1.0
            Return GroupMemberID_GroupMemberLK?.Bursary2Amt
        End Get
    End Property

    ''' <summary>
    ''' Display text for Bursary2Amt: a user-code override, or else current-culture currency
    ''' formatting.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary2Amt_Formatted As String
        Get
            Dim _FormattedValue As String = ""
            'See if Formatted Value has been overridden by user code
            If UserGetFormattedValue(NameOf(GroupMemberID_Bursary2Amt), _FormattedValue) Then Return _FormattedValue
            ' Under en-US, 250 renders as "$250.00". The currency symbol and separators change
            ' with the thread culture, not with any setting on the record.
            Return String.Format("{0:c}", GroupMemberID_Bursary2Amt)
        End Get
    End Property

    ''' <summary>
    ''' Caption for Bursary2Amt, falling back to the language entry keyed "Bursary2Amt".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary2Amt_Label As String
        Get
            Dim sLabelCaption As String = ""
            'Label from Data Structure if available
            If UserGetLabelDsc(NameOf(GroupMemberID_Bursary2Amt), sLabelCaption) Then Return sLabelCaption
            'Default Label Value if not found within the Data Structure
            Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Bursary2Amt. In list mode a zero amount is hidden; other modes always show it
    ''' unless the hook says Hide.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Bursary2Amt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            ' The zero test covers negative values as well: −5 is non-zero and is
                            ' therefore shown.
                            If GroupMemberID_Bursary2Amt = 0 Then Return False
                        Case Else 'ViewModeEnum.Editable, ViewModeEnum.Read_Only
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Identifier from the Remission column, or Nothing when the record or the column has no value.
    ''' </summary>
    <VSEditor("tblGroupMember", "Remission")>
    Public ReadOnly Property GroupMemberID_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'No View/Model Control(UniqueIdentifier)
            Return GroupMemberID_GroupMemberLK?.Remission
        End Get
    End Property

    ''' <summary>
    ''' Caption for Remission, falling back to the language entry keyed "Remission".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Remission_Label As String
        Get
            Dim sLabelCaption As String = ""
            'Label from Data Structure if available
            If UserGetLabelDsc(NameOf(GroupMemberID_Remission), sLabelCaption) Then Return sLabelCaption
            'Default Label Value if not found within the Data Structure
            Return XperiosLanguage.GetLanguageString("Remission", "Remission")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Remission; list rows with no remission identifier hide the entry.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Remission))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            If GroupMemberID_Remission Is Nothing Then Return False
                        Case Else 'ViewModeEnum.Editable, ViewModeEnum.Read_Only
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text description of the discount, of up to the MaxLength given in the editor attribute.
    ''' It is separate from the numeric GroupMemberID_Discount below.
    ''' </summary>
    <VSEditor("tblGroupMember", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property GroupMemberID_DiscountDsc As String
        Get
            ' Non-empty designer placeholder, so the list-mode string check shows it.
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
            Return GroupMemberID_GroupMemberLK?.DiscountDsc
        End Get
    End Property

    ''' <summary>
    ''' Caption for DiscountDsc. Its default text is "Discount", the same default as
    ''' GroupMemberID_Discount_Label, so unless the data structure or language table gives different
    ''' captions, the two fields appear under one label.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_DiscountDsc_Label As String
        Get
            Dim sLabelCaption As String = ""
            'Label from Data Structure if available
            If UserGetLabelDsc(NameOf(GroupMemberID_DiscountDsc), sLabelCaption) Then Return sLabelCaption
            'Default Label Value if not found within the Data Structure
            Return XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for DiscountDsc; in a list, a description that is Nothing or empty hides the
    ''' entry.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_DiscountDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            ' The Visual Basic = "" comparison also matches Nothing, so a missing
                            ' record hides the entry too.
                            If GroupMemberID_DiscountDsc = "" Then Return False
                        Case Else 'ViewModeEnum.Editable, ViewModeEnum.Read_Only
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Numeric discount from the record's Discount column, converted to a non-nullable Decimal on
    ''' return like the bursary amounts.
    ''' </summary>
    <VSEditor("tblGroupMember", "Discount")>
    Public ReadOnly Property GroupMemberID_Discount As Decimal
        Get
            ' Non-zero designer placeholder that keeps the field visible and formatted at design
            ' time.
            If Bootstrapper.IsDesignMode Then Return 1.0
            Return GroupMemberID_GroupMemberLK?.Discount
        End Get
    End Property

    ''' <summary>
    ''' Display text for Discount. It is always rendered as currency, so a discount held as a
    ''' percentage would still show a currency symbol unless user code overrides it.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Discount_Formatted As String
        Get
            Dim _FormattedValue As String = ""
            'See if Formatted Value has been overridden by user code
            If UserGetFormattedValue(NameOf(GroupMemberID_Discount), _FormattedValue) Then Return _FormattedValue
            ' Under en-US, 12.5 renders as "$12.50".
            Return String.Format("{0:c}", GroupMemberID_Discount)
        End Get
    End Property

    ''' <summary>
    ''' Caption for the numeric discount; same default text as the description's caption.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Discount_Label As String
        Get
            Dim sLabelCaption As String = ""
            'Label from Data Structure if available
            If UserGetLabelDsc(NameOf(GroupMemberID_Discount), sLabelCaption) Then Return sLabelCaption
            'Default Label Value if not found within the Data Structure
            Return XperiosLanguage.GetLanguageString("Discount", "Discount")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Discount; in list mode a zero discount is hidden like an absent one.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Discount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            If GroupMemberID_Discount = 0 Then Return False
                        Case Else 'ViewModeEnum.Editable, ViewModeEnum.Read_Only
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Short free-text narrative from the record, or Nothing when no record is loaded.
    ''' </summary>
    <VSEditor("tblGroupMember", "Narrative", MaxLength:=255)>
    Public ReadOnly Property GroupMemberID_Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
            Return GroupMemberID_GroupMemberLK?.Narrative
        End Get
    End Property

    ''' <summary>
    ''' Caption for Narrative, falling back to the language entry keyed "Narrative".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Narrative_Label As String
        Get
            Dim sLabelCaption As String = ""
            'Label from Data Structure if available
            If UserGetLabelDsc(NameOf(GroupMemberID_Narrative), sLabelCaption) Then Return sLabelCaption
            'Default Label Value if not found within the Data Structure
            Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Narrative; in list mode an empty or missing narrative is hidden.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Narrative))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            If GroupMemberID_Narrative = "" Then Return False
                        Case Else 'ViewModeEnum.Editable, ViewModeEnum.Read_Only
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Longer free-text experience notes from the record; the editor attribute gives a larger
    ''' MaxLength than Narrative.
    ''' </summary>
    <VSEditor("tblGroupMember", "Experience", MaxLength:=4000)>
    Public ReadOnly Property GroupMemberID_Experience As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Experience Value)"
            Return GroupMemberID_GroupMemberLK?.Experience
        End Get
    End Property

    ''' <summary>
    ''' Caption for Experience, falling back to the language entry keyed "Experience".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Experience_Label As String
        Get
            Dim sLabelCaption As String = ""
            'Label from Data Structure if available
            If UserGetLabelDsc(NameOf(GroupMemberID_Experience), sLabelCaption) Then Return sLabelCaption
            'Default Label Value if not found within the Data Structure
            Return XperiosLanguage.GetLanguageString("Experience", "Experience")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Experience, using the string emptiness test in list mode.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Experience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Experience))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            If GroupMemberID_Experience = "" Then Return False
                        Case Else 'ViewModeEnum.Editable, ViewModeEnum.Read_Only
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text reason from the record, with the same MaxLength as Experience.
    ''' </summary>
    <VSEditor("tblGroupMember", "Reason", MaxLength:=4000)>
    Public ReadOnly Property GroupMemberID_Reason As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Reason Value)"
            Return GroupMemberID_GroupMemberLK?.Reason
        End Get
    End Property

    ''' <summary>
    ''' Caption for Reason, falling back to the language entry keyed "Reason".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Reason_Label As String
        Get
            Dim sLabelCaption As String = ""
            'Label from Data Structure if available
            If UserGetLabelDsc(NameOf(GroupMemberID_Reason), sLabelCaption) Then Return sLabelCaption
            'Default Label Value if not found within the Data Structure
            Return XperiosLanguage.GetLanguageString("Reason", "Reason")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Reason; Nothing and "" both hide it in a list.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Reason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Reason))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            If GroupMemberID_Reason = "" Then Return False
                        Case Else 'ViewModeEnum.Editable, ViewModeEnum.Read_Only
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Date held in the record's InviteAuditionSent column, as a nullable Date so that an unset
    ''' date stays Nothing rather than becoming a default date.
    ''' </summary>
    <VSEditor("tblGroupMember", "InviteAuditionSent")>
    Public ReadOnly Property GroupMemberID_InviteAuditionSent As Date?
        Get
            ' A fixed placeholder date for the designer; having a value, it shows the field and
            ' gives the formatter something to render.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return GroupMemberID_GroupMemberLK?.InviteAuditionSent
        End Get
    End Property

    ''' <summary>
    ''' Display text for InviteAuditionSent. A user-code override wins; otherwise a present date is
    ''' formatted and a missing one yields the empty starting value.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_InviteAuditionSent_Formatted As String
        Get
            Dim _FormattedValue As String = ""
            'See if Formatted Value has been overridden by user code
            If UserGetFormattedValue(NameOf(GroupMemberID_InviteAuditionSent), _FormattedValue) Then Return _FormattedValue
            ' The pattern gives a two-digit day, an abbreviated month name and a two-digit year,
            ' separated by hyphens. It uses CurrentUICulture, so the month abbreviation follows
            ' the UI language rather than the formatting culture used by the currency fields.
            If GroupMemberID_InviteAuditionSent.HasValue Then Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_InviteAuditionSent)
            ' Reached only when the date has no value; returns the local, which was initialised to
            ' "" before the hook call.
            Return _FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Caption for InviteAuditionSent, falling back to the language entry keyed
    ''' "InviteAuditionSent".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_InviteAuditionSent_Label As String
        Get
            Dim sLabelCaption As String = ""
            'Label from Data Structure if available
            If UserGetLabelDsc(NameOf(GroupMemberID_InviteAuditionSent), sLabelCaption) Then Return sLabelCaption
            'Default Label Value if not found within the Data Structure
            Return XperiosLanguage.GetLanguageString("InviteAuditionSent", "Invite Audition Sent")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for InviteAuditionSent; in list mode a date with no value hides the entry.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_InviteAuditionSent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_InviteAuditionSent))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            If GroupMemberID_InviteAuditionSent Is Nothing Then Return False
                        Case Else 'ViewModeEnum.Editable, ViewModeEnum.Read_Only
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Identifier from the InviteAuditionApplicant column, or Nothing when the record or the column
    ''' has no value.
    ''' </summary>
    <VSEditor("tblGroupMember", "InviteAuditionApplicant")>
    Public ReadOnly Property GroupMemberID_InviteAuditionApplicant As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'No View/Model Control(UniqueIdentifier)
            Return GroupMemberID_GroupMemberLK?.InviteAuditionApplicant
        End Get
    End Property

    ''' <summary>
    ''' Caption for InviteAuditionApplicant, falling back to the language entry of the same key.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_InviteAuditionApplicant_Label As String
        Get
            Dim sLabelCaption As String = ""
            'Label from Data Structure if available
            If UserGetLabelDsc(NameOf(GroupMemberID_InviteAuditionApplicant), sLabelCaption) Then Return sLabelCaption
            'Default Label Value if not found within the Data Structure
            Return XperiosLanguage.GetLanguageString("InviteAuditionApplicant", "Invite Audition Applicant")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for InviteAuditionApplicant; list rows without an identifier hide the entry.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_InviteAuditionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_InviteAuditionApplicant))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            If GroupMemberID_InviteAuditionApplicant Is Nothing Then Return False
                        Case Else 'ViewModeEnum.Editable, ViewModeEnum.Read_Only
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Date from the AuditionApprovedDate column, nullable so that an unset date stays Nothing.
    ''' </summary>
    <VSEditor("tblGroupMember", "AuditionApprovedDate")>
    Public ReadOnly Property GroupMemberID_AuditionApprovedDate As Date?
        Get
            ' The same fixed designer placeholder date used by InviteAuditionSent.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return GroupMemberID_GroupMemberLK?.AuditionApprovedDate
        End Get
    End Property

    ''' <summary>
    ''' Display text for AuditionApprovedDate, built the same way as InviteAuditionSent_Formatted:
    ''' user override, then the UI-culture short date, then "".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AuditionApprovedDate_Formatted As String
        Get
            Dim _FormattedValue As String = ""
            'See if Formatted Value has been overridden by user code
            If UserGetFormattedValue(NameOf(GroupMemberID_AuditionApprovedDate), _FormattedValue) Then Return _FormattedValue
            ' HasValue guards the format call, so a missing approval date produces no text instead
            ' of a formatted default date.
            If GroupMemberID_AuditionApprovedDate.HasValue Then Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_AuditionApprovedDate)
            Return _FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Caption for AuditionApprovedDate, falling back to the language entry keyed
    ''' "AuditionApprovedDate".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AuditionApprovedDate_Label As String
        Get
            Dim sLabelCaption As String = ""
            'Label from Data Structure if available
            If UserGetLabelDsc(NameOf(GroupMemberID_AuditionApprovedDate), sLabelCaption) Then Return sLabelCaption
            'Default Label Value if not found within the Data Structure
            Return XperiosLanguage.GetLanguageString("AuditionApprovedDate", "Audition Approved Date")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for AuditionApprovedDate; only a date with a value is shown in list mode.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AuditionApprovedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_AuditionApprovedDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            If GroupMemberID_AuditionApprovedDate Is Nothing Then Return False
                        Case Else 'ViewModeEnum.Editable, ViewModeEnum.Read_Only
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tags text from the record, of up to the MaxLength given in the editor attribute. It is
    ''' returned as stored, with no splitting or formatting.
    ''' </summary>
    <VSEditor("tblGroupMember", "Tags", MaxLength:=4000)>
    Public ReadOnly Property GroupMemberID_Tags As String
        Get
            ' Non-empty designer placeholder for the tags text.
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            Return GroupMemberID_GroupMemberLK?.Tags
        End Get
    End Property

    ''' <summary>
    ''' Caption for Tags, using the data-structure caption when the hook supplies one, otherwise the
    ''' language entry keyed "Tags".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Tags_Label As String
        Get
            Dim sLabelCaption As String = ""
            'Label from Data Structure if available
            If UserGetLabelDsc(NameOf(GroupMemberID_Tags), sLabelCaption) Then Return sLabelCaption
            'Default Label Value if not found within the Data Structure
            Return XperiosLanguage.GetLanguageString("Tags", "Tags")
        End Get
    End Property

End Class
