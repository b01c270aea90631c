' Exposes fields of three looked-up records (a discount code, a ledger code and a pupil) as flat
' read-only properties for UI binding, reading each through its lookup property with
' null-conditional access so a missing record yields Nothing, False or 0 instead of throwing. Each
' value property comes with a Label property and a Visible property, and some also have a
' Formatted one. Each Label and Visible first asks a user hook keyed by the property's full name
' and uses the built-in rule only when the hook does not decide. When no user rule applies in
' Standard view mode, a field whose value is empty is hidden. In design mode the value properties
' return fixed values without touching any lookup.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Public Partial Class DLAdjustmentViewModel

    ''' <summary>
    ''' The attribute carries the source table and column for this value. The value is Nothing both
    ''' when DiscountCodeID_DiscountCodeLK is not loaded and when the loaded code has no
    ''' ActivityLevel, and callers cannot tell these apart.
    ''' </summary>
    <VSEditor("tblDiscountCode", "ActivityLevel")>
    Public ReadOnly Property DiscountCodeID_ActivityLevel() As Guid?
        Get
            ' Returning before the lookup is read lets a designer render the property without a
            ' loaded discount code.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return DiscountCodeID_DiscountCodeLK?.ActivityLevel
        End Get
    End Property

    ''' <summary>
    ''' Label resolution has two stages. UserGetLabelDsc may supply a custom caption keyed by the
    ''' full property name. If it reports False, the language table is asked for the bare column
    ''' key, with the English text as fallback.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_ActivityLevel_Label() As String
        Get
            Dim strOut As String = ""

            ' The override key includes the "DiscountCodeID_" prefix, but the language key does
            ' not. A translation of "ActivityLevel" is therefore shared by any property using that
            ' bare key, while overrides stay per property.
            If Not UserGetLabelDsc("DiscountCodeID_ActivityLevel", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If

            Return strOut
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in order: an explicit Hide or Show from UserCodeCheckVisibility wins.
    ''' Only Notspecified falls through to the view-mode rule below.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_ActivityLevel_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Standard mode an empty field is hidden. In every other view mode the
                    ' field is shown regardless of its value.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Standard
                            ' This reads the value property above, so a missing lookup and a null
                            ' column both hide the field. In design mode the fixed value is not
                            ' Nothing, so the field is shown.
                            If DiscountCodeID_ActivityLevel Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

            ' This line is reached only when the visibility check yields a value other than the
            ' three cases handled above.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as ActivityLevel, but reading the Audition column of the discount code lookup,
    ''' so an unloaded lookup also gives Nothing here.
    ''' </summary>
    <VSEditor("tblDiscountCode", "Audition")>
    Public ReadOnly Property DiscountCodeID_Audition() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return DiscountCodeID_DiscountCodeLK?.Audition
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Audition_Label() As String
        Get
            Dim strOut As String = ""

            If Not UserGetLabelDsc("DiscountCodeID_Audition", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If

            Return strOut
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Audition_Visible() As Boolean
        Get
            ' The hook key matches the property name, so a user rule written for
            ' "DiscountCodeID_Audition" affects only this field.
            Select Case UserCodeCheckVisibility("DiscountCodeID_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Standard
                            If DiscountCodeID_Audition Is Nothing Then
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
    ''' This is a nullable Guid read from the ExamSession column of the same discount code lookup,
    ''' so it shares that lookup's loaded or missing state with the other DiscountCodeID_
    ''' properties.
    ''' </summary>
    <VSEditor("tblDiscountCode", "ExamSession")>
    Public ReadOnly Property DiscountCodeID_ExamSession() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return DiscountCodeID_DiscountCodeLK?.ExamSession
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ExamSession_Label() As String
        Get
            Dim strOut As String = ""

            If Not UserGetLabelDsc("DiscountCodeID_ExamSession", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If

            Return strOut
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ExamSession_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Standard
                            ' In Standard mode, a discount code with no ExamSession hides this
                            ' field even though the lookup itself is loaded.
                            If DiscountCodeID_ExamSession Is Nothing Then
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
    ''' This is the EventID of the discount code lookup, exposed as a nullable Guid like the other
    ''' DiscountCodeID_ columns.
    ''' </summary>
    <VSEditor("tblDiscountCode", "EventID")>
    Public ReadOnly Property DiscountCodeID_EventID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return DiscountCodeID_DiscountCodeLK?.EventID
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_EventID_Label() As String
        Get
            Dim strOut As String = ""

            If Not UserGetLabelDsc("DiscountCodeID_EventID", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            End If

            Return strOut
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_EventID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Standard
                            ' Nothing hides the field in Standard mode. Any non-null Guid shows
                            ' it.
                            If DiscountCodeID_EventID Is Nothing Then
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
    ''' No Archive value property accompanies this label. The language key "Archive" is also used by
    ''' LedgerCode_Archive_Label, so both share one translation but keep separate override keys.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_Archive_Label() As String
        Get
            Dim strOut As String = ""

            If Not UserGetLabelDsc("DiscountCodeID_Archive", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return strOut
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Archive_Visible() As Boolean
        Get
            ' Unlike the value-backed fields, there is no emptiness test here: with no user rule
            ' the Archive element is always shown.
            Select Case UserCodeCheckVisibility("DiscountCodeID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so every view mode, Standard included,
                    ' returns True.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property


    ''' <summary>
    ''' The value is a string of at most 50 characters per the attribute, taken from
    ''' LedgerCode_LedgerCodeLK. It is Nothing when that lookup is absent.
    ''' </summary>
    <VSEditor("tblLedgerCode", "LedgerCodeDsc", maxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeDsc() As String
        Get
            ' The design-time value is non-empty text, so the Visible rule below shows the field
            ' in the designer.
            If Bootstrapper.IsDesignMode Then Return "(LedgerCodeDsc Value)"
            Return LedgerCode_LedgerCodeLK?.LedgerCodeDsc
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Label() As String
        Get
            Dim strOut As String = ""

            If Not UserGetLabelDsc("LedgerCode_LedgerCodeDsc", strOut) Then
                ' The default caption "Ledger Code" differs from the column name; the language key
                ' stays "LedgerCodeDsc".
                strOut = XperiosLanguage.GetLanguageString("LedgerCodeDsc", "Ledger Code")
            End If

            Return strOut
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Standard
                            ' VB string equality treats Nothing as equal to "". A missing ledger
                            ' lookup (Nothing) and a blank description therefore both hide the
                            ' field in Standard mode.
                            If LedgerCode_LedgerCodeDsc = "" Then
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
    ''' This is the LedgerCodeRef column of the ledger lookup, capped at 50 characters by the
    ''' attribute. It shares the lookup's availability with LedgerCode_LedgerCodeDsc.
    ''' </summary>
    <VSEditor("tblLedgerCode", "LedgerCodeRef", maxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeRef() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LedgerCodeRef Value)"
            Return LedgerCode_LedgerCodeLK?.LedgerCodeRef
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeRef_Label() As String
        Get
            Dim strOut As String = ""

            If Not UserGetLabelDsc("LedgerCode_LedgerCodeRef", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
            End If

            Return strOut
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Standard
                            ' A ledger code with a description but no reference hides only this
                            ' field, because each Visible tests its own value.
                            If LedgerCode_LedgerCodeRef = "" Then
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
    ''' Unlike the string and Guid properties, this one is a non-nullable Integer. If(..., 0) turns
    ''' a missing lookup or a null type into 0.
    ''' </summary>
    <VSEditor("tblLedgerCode", "LedgerCodeType")>
    Public ReadOnly Property LedgerCode_LedgerCodeType() As Integer
        Get
            ' In design mode this returns 10, which the Formatted property below maps to "Asset".
            If Bootstrapper.IsDesignMode Then Return 10
            Return If(LedgerCode_LedgerCodeLK?.LedgerCodeType, 0)
        End Get
    End Property

    ''' <summary>
    ''' A user hook may supply display text. Otherwise a fixed mapping is used: 10 gives "Asset", 60
    ''' gives "Income", and any other number gives "".
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeType_Formatted() As String
        Get
            Dim strOut As String = ""

            If Not UserGetFormattedValue("LedgerCode_LedgerCodeType", strOut) Then
                ' For example, a loaded ledger code of type 60 returns "Income". With no lookup
                ' loaded the value is 0, which falls to Case Else and returns "".
                Select Case LedgerCode_LedgerCodeType
                    Case 10
                        ' These texts are returned as literals and are not passed through
                        ' XperiosLanguage, unlike the labels.
                        Return "Asset"
                    Case 60
                        Return "Income"
                    Case Else
                        Return ""
                End Select
            End If

            ' strOut reaches this return only when UserGetFormattedValue reported True, because
            ' every fallback branch above returns directly.
            Return strOut
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeType_Label() As String
        Get
            Dim strOut As String = ""

            If Not UserGetLabelDsc("LedgerCode_LedgerCodeType", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("LedgerCodeType", "Ledger Code Type")
            End If

            Return strOut
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Standard
                            If LedgerCode_LedgerCodeType = 0 Then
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
    ''' This controls visibility of the Asset choice (type 10) on its own. With no user rule it is
    ''' shown in every view mode, whatever the current type is.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeType_Asset_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType_Asset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' This is the matching switch for the Income choice (type 60). It has no ViewMode test, so
    ''' only a user rule can hide it.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeType_Income_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType_Income")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The override key is "LedgerCode_Archive", which is distinct from the discount code's Archive
    ''' label, though both fall back to the same "Archive" language entry.
    ''' </summary>
    Public ReadOnly Property LedgerCode_Archive_Label() As String
        Get
            Dim strOut As String = ""

            If Not UserGetLabelDsc("LedgerCode_Archive", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return strOut
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Archive_Visible() As Boolean
        Get
            ' As with the discount code Archive, nothing here depends on ledger data; visibility
            ' comes only from the user hook or defaults to shown.
            Select Case UserCodeCheckVisibility("LedgerCode_Archive")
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
    ''' The pupil number is read from PupilID_PupilLK, and If(..., 0) makes a missing pupil read as
    ''' 0. The design-time value 1 keeps the field visible in the designer.
    ''' </summary>
    <VSEditor("tblPupil", "PupilNo")>
    Public ReadOnly Property PupilID_PupilNo() As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(PupilID_PupilLK?.PupilNo, 0)
        End Get
    End Property

    Public ReadOnly Property PupilID_PupilNo_Label() As String
        Get
            Dim strOut As String = ""

            If Not UserGetLabelDsc("PupilID_PupilNo", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("PupilNo", "Pupil No")
            End If

            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_PupilNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PupilNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Standard
                            ' A pupil number of 0 cannot be told apart from no pupil, and both
                            ' hide this field in Standard mode.
                            If PupilID_PupilNo = 0 Then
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
    ''' The attribute names tblContact rather than tblPupil, but the value is still read from the
    ''' pupil lookup. It is Nothing when no pupil is loaded.
    ''' </summary>
    <VSEditor("tblContact", "LastName", maxLength:=30)>
    Public ReadOnly Property PupilID_LastName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return PupilID_PupilLK?.LastName
        End Get
    End Property

    Public ReadOnly Property PupilID_LastName_Label() As String
        Get
            Dim strOut As String = ""

            If Not UserGetLabelDsc("PupilID_LastName", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If

            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Standard
                            ' Because Nothing equals "" in VB comparisons, an unloaded pupil hides
                            ' the last name in Standard mode without a separate null check.
                            If PupilID_LastName = "" Then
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
    ''' This is free text of up to 10000 characters from the pupil lookup, and it is Nothing when no
    ''' pupil is loaded.
    ''' </summary>
    <VSEditor("tblPupil", "DietaryNeeds", maxLength:=10000)>
    Public ReadOnly Property PupilID_DietaryNeeds() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DietaryNeeds Value)"
            Return PupilID_PupilLK?.DietaryNeeds
        End Get
    End Property

    Public ReadOnly Property PupilID_DietaryNeeds_Label() As String
        Get
            Dim strOut As String = ""

            If Not UserGetLabelDsc("PupilID_DietaryNeeds", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
            End If

            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_DietaryNeeds_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DietaryNeeds")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Standard
                            ' A pupil record with blank dietary needs hides this field in Standard
                            ' mode, but it stays visible in other view modes.
                            If PupilID_DietaryNeeds = "" Then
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
    ''' These are medical notes from the pupil lookup, also capped at 10000 characters by the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalNotes", maxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalNotes() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MedicalNotes Value)"
            Return PupilID_PupilLK?.MedicalNotes
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalNotes_Label() As String
        Get
            Dim strOut As String = ""

            If Not UserGetLabelDsc("PupilID_MedicalNotes", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
            End If

            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalNotes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MedicalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Standard
                            ' Whitespace-only notes are not equal to "", so such a value still
                            ' counts as non-empty and shows the field.
                            If PupilID_MedicalNotes = "" Then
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
    ''' This is the raw XML text from the pupil lookup. Display formatting is done separately by the
    ''' Formatted property below.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalInformationXML", maxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalInformationXML() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MedicalInformationXML Value)"
            Return PupilID_PupilLK?.MedicalInformationXML
        End Get
    End Property

    ''' <summary>
    ''' Unless a user hook supplies text, the raw XML string is passed to
    ''' CoreFunctions.FormatXMLContent and that result is returned directly. In design mode it
    ''' receives the design-time text rather than XML.
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalInformationXML_Formatted() As String
        Get
            Dim strOut As String = ""

            If Not UserGetFormattedValue("PupilID_MedicalInformationXML", strOut) Then
                Return CoreFunctions.FormatXMLContent(PupilID_MedicalInformationXML)
            End If

            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Label() As String
        Get
            Dim strOut As String = ""

            If Not UserGetLabelDsc("PupilID_MedicalInformationXML", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("MedicalInformationXML", "Medical Information XML")
            End If

            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MedicalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Standard
                            ' Visibility tests the raw XML value, not the formatted text, so what
                            ' FormatXMLContent returns has no effect on whether the field appears.
                            If PupilID_MedicalInformationXML = "" Then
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
    ''' The UPID is a string of at most 50 characters from the pupil lookup, and it is Nothing when
    ''' no pupil is loaded.
    ''' </summary>
    <VSEditor("tblPupil", "UPID", maxLength:=50)>
    Public ReadOnly Property PupilID_UPID() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(UPID Value)"
            Return PupilID_PupilLK?.UPID
        End Get
    End Property

    Public ReadOnly Property PupilID_UPID_Label() As String
        Get
            Dim strOut As String = ""

            If Not UserGetLabelDsc("PupilID_UPID", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("UPID", "UPID")
            End If

            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_UPID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_UPID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Standard
                            ' A pupil without a UPID hides this field in Standard mode, and other
                            ' pupil fields are unaffected.
                            If PupilID_UPID = "" Then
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
    ''' This is a non-nullable Boolean. If(..., False) makes a missing pupil or a null column read
    ''' as False, the same as an explicit False.
    ''' </summary>
    <VSEditor("tblPupil", "SEND")>
    Public ReadOnly Property PupilID_SEND() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Because of this fallback, a caller reading False cannot tell whether a pupil is
            ' loaded.
            Return If(PupilID_PupilLK?.SEND, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_SEND_Label() As String
        Get
            Dim strOut As String = ""

            If Not UserGetLabelDsc("PupilID_SEND", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("SEND", "SEND")
            End If

            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_SEND_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SEND")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Boolean fields have no emptiness test. With no user rule they show in every
                    ' view mode, so a False flag is displayed rather than hidden.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' This follows the same Boolean pattern as SEND, reading the LookedAfterChild column with
    ''' False when the pupil lookup is missing.
    ''' </summary>
    <VSEditor("tblPupil", "LookedAfterChild")>
    Public ReadOnly Property PupilID_LookedAfterChild() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(PupilID_PupilLK?.LookedAfterChild, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_LookedAfterChild_Label() As String
        Get
            Dim strOut As String = ""

            If Not UserGetLabelDsc("PupilID_LookedAfterChild", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
            End If

            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_LookedAfterChild_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LookedAfterChild")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with SEND, only a user rule can hide this flag; every view mode shows it
                    ' by default.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' The Adult flag from the pupil lookup reads as False when no pupil is loaded, and it returns
    ''' False in design mode as well.
    ''' </summary>
    <VSEditor("tblPupil", "Adult")>
    Public ReadOnly Property PupilID_Adult() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(PupilID_PupilLK?.Adult, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_Adult_Label() As String
        Get
            Dim strOut As String = ""

            If Not UserGetLabelDsc("PupilID_Adult", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("Adult", "Adult")
            End If

            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_Adult_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Adult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The default is to show the flag in every view mode, including Standard, even
                    ' when its value is False.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' This is disability note text of up to 10000 characters. It is Nothing without a pupil, which
    ''' the Visible rule treats as empty.
    ''' </summary>
    <VSEditor("tblPupil", "DisabilityNote", maxLength:=10000)>
    Public ReadOnly Property PupilID_DisabilityNote() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisabilityNote Value)"
            Return PupilID_PupilLK?.DisabilityNote
        End Get
    End Property

    Public ReadOnly Property PupilID_DisabilityNote_Label() As String
        Get
            Dim strOut As String = ""

            If Not UserGetLabelDsc("PupilID_DisabilityNote", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("DisabilityNote", "Disability Note")
            End If

            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_DisabilityNote_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DisabilityNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Standard
                            ' Nothing and "" both hide the note in Standard mode, so an unloaded
                            ' pupil and a pupil with no note look the same.
                            If PupilID_DisabilityNote = "" Then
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
    ''' This is a nullable Guid from the pupil lookup's Disability1 column. Unlike the Boolean pupil
    ''' fields it keeps Nothing rather than substituting a default.
    ''' </summary>
    <VSEditor("tblPupil", "Disability1")>
    Public ReadOnly Property PupilID_Disability1() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Disability1
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability1_Label() As String
        Get
            Dim strOut As String = ""

            If Not UserGetLabelDsc("PupilID_Disability1", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("Disability1", "Disability 1")
            End If

            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Standard
                            ' Nothing hides the field in Standard mode. In design mode the fixed
                            ' Guid is returned, so the field shows.
                            If PupilID_Disability1 Is Nothing Then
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

End Class
