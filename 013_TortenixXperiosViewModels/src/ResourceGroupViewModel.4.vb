' Exposes fields of a record's related lookups (ledger code, additional-information form, resource
' category and VAT code) as read-only properties that a view can bind to. Most displayed fields
' come as a group: a value, a _Label, a _Visible and sometimes a _Formatted property. Value
' properties return fixed samples in design mode and otherwise read through the matching *LK
' object with null-conditional access. The label, formatted and visibility getters first ask a
' hook keyed by the property's own name, and use their built-in default only when the hook gives
' no answer. Every _Visible getter here goes through the UserCodeCheckVisibility override at the
' end, so a key handled there changes that field before the base class is consulted.
Imports Tortenix.Xperios.Core


Partial Public Class ResourceGroupViewModel

#Region "ResourceGroup_Props"

    ''' <summary>
    ''' Visibility is decided in two stages. A hook answer of Hide or Show wins outright, and only
    ''' Notspecified falls through to the built-in rule. For example, an unset ledger code type of 0
    ''' gives False in record-card mode but True in any other view mode.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeType_Visible As Boolean
        Get
            ' The key passed is the property name without the _Visible suffix. This lets the
            ' override below, or the base implementation, target one field by name.
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only record-card mode applies the zero test; every other view mode shows the
                    ' field.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCard Then
                        If LedgerCode_LedgerCodeType = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any CheckVisibilityEnum value other than the three handled above hides the field
                ' rather than showing it.
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Asset option of the ledger code type. Unlike the field-level rule, it
    ''' ignores ViewMode and the current value, so it is shown unless the hook answers Hide or an
    ''' unlisted enum value.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeType_Asset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType_Asset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Same default as the Asset option: the Income option is shown whenever the hook returns
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeType_Income_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType_Income")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' UserGetLabelDsc gets the first chance to supply the caption, and when it returns True,
    ''' whatever it left in label is returned. Otherwise the text comes from XperiosLanguage with
    ''' key "Archive" and "Archive" as the second argument. All four Archive labels in this file
    ''' pass that same key and argument, and differ only in their hook key.
    ''' </summary>
    Public ReadOnly Property LedgerCode_Archive_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("LedgerCode_Archive", label) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return label
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both ViewMode branches return True, so without a hook decision Archive is visible in every
    ''' mode. This includes record cards, where the description and type fields hide when empty.
    ''' </summary>
    Public ReadOnly Property LedgerCode_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCard Then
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

#Region "AdditionalInformation_Props"
    ''' <summary>
    ''' VSEditor ties this value to table tblTortenixForm, column TortenixFormDsc, with a MaxLength
    ''' of 100.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc As String
        Get
            ' Design mode returns a fixed placeholder text instead of reading the lookup object.
            If Bootstrapper.IsDesignMode = True Then
                Return "(TortenixFormDsc Value)"
            End If
            ' The ?. operator yields Nothing for this String when
            ' AdditionalInformationForm_TortenixFormLK is Nothing, instead of throwing.
            Return Me.AdditionalInformationForm_TortenixFormLK?.TortenixFormDsc
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("AdditionalInformationForm_TortenixFormDsc", label) = False Then
                Return XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form")
            Else
                Return label
            End If
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCard Then
                        ' VB string equality treats Nothing as equal to "". So on a record card, a
                        ' missing form lookup and an empty description both hide the field.
                        If AdditionalInformationForm_TortenixFormDsc = "" Then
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
    ''' Integer value; the design-mode sample of 1 is what the _Formatted property below turns into
    ''' "Audition Application", unless its hook supplies other text.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormType")>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Return Me.AdditionalInformationForm_TortenixFormLK?.TortenixFormType
        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue may supply the display text. Otherwise the numeric form type is mapped
    ''' to fixed English texts for codes 1 to 8. For example, 5 gives "Tuition Application", while 0
    ''' or 9 reach Case Else and give an empty string. These texts do not go through
    ''' XperiosLanguage, unlike the labels.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Formatted As String
        Get
            Dim formatted As String = ""
            If UserGetFormattedValue("AdditionalInformationForm_TortenixFormType", formatted) = False Then
                Select Case Me.AdditionalInformationForm_TortenixFormType
                    Case 1
                        Return "Audition Application"
                    Case 2
                        Return "Event Application"
                    Case 3
                        Return "Exam Application"
                    Case 4
                        Return "Group Application"
                    Case 5
                        Return "Tuition Application"
                    Case 6
                        Return "Hire Application"
                    Case 7
                        Return "Record Card"
                    Case 8
                        Return "Note Of Interest"
                    ' Unmapped codes, including 0 for an unset type, display as an empty string
                    ' rather than as the raw number.
                    Case Else
                        Return ""
                End Select
            Else
                Return formatted
            End If

        End Get
    End Property

    ''' <summary>
    ''' Label key TortenixFormType with "Tortenix Form Type" as the second argument; the hook result
    ''' is still preferred when it returns True.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("AdditionalInformationForm_TortenixFormType", label) = False Then
                Return XperiosLanguage.GetLanguageString("TortenixFormType", "Tortenix Form Type")
            Else
                Return label
            End If
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCard Then
                        ' Comparing an Integer with Nothing in VB compares it with 0. So an unset
                        ' form type hides the field on a record card, while any nonzero code, such
                        ' as 3, shows it.
                        If AdditionalInformationForm_TortenixFormType = Nothing Then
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
    ''' This is the first of eight option-level flags, one per form type text mapped in _Formatted,
    ''' from AuditionApplication to NoteOfInterest. None of them looks at ViewMode or the current
    ''' type, so each is shown unless its hook answers Hide.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_AuditionApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_AuditionApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' EventApplication option, code 2 in the formatted mapping; shown by default.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_EventApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_EventApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' ExamApplication option, code 3; only a Hide or unlisted hook result removes it.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_ExamApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_ExamApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' GroupApplication option, code 4; same always-shown default.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_GroupApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_GroupApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' TuitionApplication option, code 5; same always-shown default.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_TuitionApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_TuitionApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' HireApplication option, code 6; same always-shown default.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_HireApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_HireApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Here RecordCard is form type option 7. It is unrelated to ViewModeEnum.RecordCard, which the
    ''' field-level visibility rules test.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_RecordCard_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_RecordCard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' NoteOfInterest option, code 8, the last mapped form type; shown by default.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_NoteOfInterest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_NoteOfInterest")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Boolean value read from the form lookup; design mode returns False.
    ''' </summary>
    <VSEditor("tblTortenixForm", "AllowTeacherToView")>
    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Return Me.AdditionalInformationForm_TortenixFormLK?.AllowTeacherToView
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("AdditionalInformationForm_AllowTeacherToView", label) = False Then
                Return XperiosLanguage.GetLanguageString("AllowTeacherToView", "Allow Teacher To View")
            Else
                Return label
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both ViewMode branches return True, so this flag stays visible even when its value is False.
    ''' Only the hook can hide it, unlike the description fields, which hide on record cards when
    ''' empty.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_AllowTeacherToView")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCard Then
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
    ''' Shares the "Archive" language key with the other Archive labels. Its own hook key,
    ''' AdditionalInformationForm_Archive, lets it be relabelled on its own.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_Archive_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("AdditionalInformationForm_Archive", label) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return label
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visible in every view mode unless the hook answers Hide, matching the other Archive
    ''' visibility getters.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCard Then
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

#Region "ResourceCategory_Props"
    ''' <summary>
    ''' Resource category value read from ResourceCategory_ResourceCategoryLK, with MaxLength 100;
    ''' design mode returns a placeholder.
    ''' </summary>
    <VSEditor("tblResourceCategory", "ResourceCategoryDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceCategory_ResourceCategoryDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(ResourceCategoryDsc Value)"
            End If
            Return Me.ResourceCategory_ResourceCategoryLK?.ResourceCategoryDsc
        End Get
    End Property

    Public ReadOnly Property ResourceCategory_ResourceCategoryDsc_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceCategory_ResourceCategoryDsc", label) = False Then
                Return XperiosLanguage.GetLanguageString("ResourceCategoryDsc", "Resource Category")
            Else
                Return label
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceCategory_ResourceCategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceCategory_ResourceCategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCard Then
                        ' Because Nothing = "" is True in VB, a record card with no category
                        ' lookup hides the description just as an empty one does.
                        If ResourceCategory_ResourceCategoryDsc = "" Then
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
    ''' MaxLength:=1 matches the one-letter codes that _Formatted maps. Design mode returns "C",
    ''' which formats as "Costumes".
    ''' </summary>
    <VSEditor("tblResourceCategory", "ResourceCategoryType", MaxLength:=1)>
    Public ReadOnly Property ResourceCategory_ResourceCategoryType As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "C"
            End If
            Return Me.ResourceCategory_ResourceCategoryLK?.ResourceCategoryType
        End Get
    End Property

    Public ReadOnly Property ResourceCategory_ResourceCategoryType_Formatted As String
        Get
            Dim formatted As String = ""
            If UserGetFormattedValue("ResourceCategory_ResourceCategoryType", formatted) = False Then
                ' A Nothing code returns "" here before the Select Case. If it reached the Select
                ' Case instead, it would match no letter and also give "" from Case Else.
                If Me.ResourceCategory_ResourceCategoryType Is Nothing Then
                    Return ""
                End If
                ' Each letter maps to a fixed English text. "M" gives "Sheet Music" and "S" gives
                ' "Service", and any other string gives "".
                Select Case Me.ResourceCategory_ResourceCategoryType
                    Case "C"
                        Return "Costumes"
                    Case "E"
                        Return "Equipment"
                    Case "I"
                        Return "Instruments"
                    Case "L"
                        Return "License"
                    Case "M"
                        Return "Sheet Music"
                    Case "S"
                        Return "Service"
                    Case Else
                        Return ""
                End Select
            Else
                Return formatted
            End If

        End Get
    End Property

    Public ReadOnly Property ResourceCategory_ResourceCategoryType_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceCategory_ResourceCategoryType", label) = False Then
                Return XperiosLanguage.GetLanguageString("ResourceCategoryType", "Resource Category Type")
            Else
                Return label
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceCategory_ResourceCategoryType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceCategory_ResourceCategoryType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCard Then
                        ' The same Nothing-equals-"" rule applies: on record cards, a missing
                        ' lookup or an empty code hides the type field.
                        If ResourceCategory_ResourceCategoryType = "" Then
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
    ''' This is the first of six option flags, one for each category code mapped above: Costume,
    ''' Equipment, Instrument, License, SheetMusic and Service. Each is shown unless its hook
    ''' answers Hide, whatever the view mode or current code.
    ''' </summary>
    Public ReadOnly Property ResourceCategory_ResourceCategoryType_Costume_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceCategory_ResourceCategoryType_Costume")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Equipment option, code "E"; shown by default.
    ''' </summary>
    Public ReadOnly Property ResourceCategory_ResourceCategoryType_Equipment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceCategory_ResourceCategoryType_Equipment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Instrument option, code "I"; shown by default.
    ''' </summary>
    Public ReadOnly Property ResourceCategory_ResourceCategoryType_Instrument_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceCategory_ResourceCategoryType_Instrument")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' License option, code "L"; shown by default.
    ''' </summary>
    Public ReadOnly Property ResourceCategory_ResourceCategoryType_License_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceCategory_ResourceCategoryType_License")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' SheetMusic option, code "M"; shown by default.
    ''' </summary>
    Public ReadOnly Property ResourceCategory_ResourceCategoryType_SheetMusic_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceCategory_ResourceCategoryType_SheetMusic")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Service option, code "S", the last of the six; shown by default.
    ''' </summary>
    Public ReadOnly Property ResourceCategory_ResourceCategoryType_Service_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceCategory_ResourceCategoryType_Service")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Same "Archive" language key as the other Archive labels, with its own hook key.
    ''' </summary>
    Public ReadOnly Property ResourceCategory_Archive_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceCategory_Archive", label) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return label
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visible in every view mode unless the hook answers Hide.
    ''' </summary>
    Public ReadOnly Property ResourceCategory_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceCategory_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCard Then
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

#Region "VATCode_Props"
    ''' <summary>
    ''' VAT code description from VATCode_VATCodeLK, limited by MaxLength 30; design mode returns a
    ''' placeholder.
    ''' </summary>
    <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(VATCodeDsc Value)"
            End If
            Return Me.VATCode_VATCodeLK?.VATCodeDsc
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("VATCode_VATCodeDsc", label) = False Then
                Return XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
            Else
                Return label
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCard Then
                        ' A missing VAT lookup or an empty description hides this field on record
                        ' cards, since Nothing equals "" in VB string comparison.
                        If VATCode_VATCodeDsc = "" Then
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
    ''' Single-typed rate; design mode returns 1.
    ''' </summary>
    <VSEditor("tblVATCode", "VATRate")>
    Public ReadOnly Property VATCode_VATRate As Single
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Return Me.VATCode_VATCodeLK?.VATRate
        End Get
    End Property

    ''' <summary>
    ''' Without a hook value, String.Format with "{0}" renders the Single under the current culture
    ''' and with no fixed decimals. For example, 20 becomes "20", and 17.5 becomes "17.5" or "17,5"
    ''' depending on the decimal separator.
    ''' </summary>
    Public ReadOnly Property VATCode_VATRate_Formatted As String
        Get
            Dim formatted As String = ""
            If UserGetFormattedValue("VATCode_VATRate", formatted) = False Then
                Return String.Format("{0}", VATCode_VATRate)
            Else
                Return formatted
            End If

        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("VATCode_VATRate", label) = False Then
                Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            Else
                Return label
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCard Then
                        ' A rate of exactly 0 hides the field on a record card, so a zero-rated
                        ' code shows no rate there even though its lookup exists.
                        If VATCode_VATRate = 0 Then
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

    Public ReadOnly Property VATCode_Archive_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("VATCode_Archive", label) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return label
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visible in every view mode unless the hook answers Hide.
    ''' </summary>
    Public ReadOnly Property VATCode_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCard Then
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
    ''' VAT code reference, MaxLength 30, with a design-mode placeholder like the description.
    ''' </summary>
    <VSEditor("tblVATCode", "VATCodeRef", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeRef As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(VATCodeRef Value)"
            End If
            Return Me.VATCode_VATCodeLK?.VATCodeRef
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeRef_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("VATCode_VATCodeRef", label) = False Then
                Return XperiosLanguage.GetLanguageString("VATCodeRef", "VATCode Ref")
            Else
                Return label
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCard Then
                        ' An empty or Nothing reference hides the field on record cards; other
                        ' view modes always show it.
                        If VATCode_VATCodeRef = "" Then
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
#End Region

#Region "Collections_Props"

    ''' <summary>
    ''' Shown only when the collection exists and its VmFilteredList holds at least one item. OrElse
    ''' short-circuits, so Count is never read on a Nothing collection. This getter does not consult
    ''' UserCodeCheckVisibility.
    ''' </summary>
    Public ReadOnly Property ResourceTypeVisible As Boolean
        Get
            If Me.ResourceTypeViewModelCollection Is Nothing OrElse Me.ResourceTypeViewModelCollection.VmFilteredList.Count = 0 Then
                Return False
            End If
            Return True
        End Get
    End Property

#End Region

#Region "UserCodeCheckVisible"
    ''' <summary>
    ''' Intercepts only the exact key "VATCode". Field keys such as "VATCode_VATRate" or
    ''' "VATCode_Archive" do not match it and go to the base implementation unchanged. Since every
    ''' _Visible getter above calls this method, adding a Case here is the way to force one of those
    ''' fields by its key.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case "VATCode"
                ' Answering Notspecified rather than Show leaves the decision to the caller's
                ' default rule, so enabling UseVAT does not force anything visible. When UseVAT is
                ' False, the answer is Hide.
                If XperiosViewModel.CurrentConfiguration.UseVAT = True Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
            Case Else
                ' Every other key returns the base class's answer as it is.
                Return MyBase.UserCodeCheckVisibility(PropertyName)
        End Select
    End Function

#End Region

End Class
