' Exposes read-only display properties on DLInvoiceLineViewModel for fields of three related
' records: a linked invoice line reached through SubsidyTransLineID, a ledger code and a pupil.
' Fields come in groups of a value getter, a _Label, sometimes a _Formatted text, and a _Visible
' flag. Value getters read through a lookup object with ?., so a missing record yields Nothing, 0
' or False instead of an exception. Labels and formatted texts take a user-supplied string first
' and fall back to built-in text. Every _Visible getter asks UserCodeCheckVisibility first, so an
' explicit Hide or Show decides the result before the view mode is consulted.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceLineViewModel

#Region "SubsidyTransLineID PupilID Visibility"

    ''' <summary>
    ''' Visibility of the pupil reference held on the linked subsidy line; because the value is
    ''' nullable, emptiness is tested with HasValue rather than by comparing with an empty string as
    ''' the text fields below do.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_PupilID_Visible As Boolean
        Get
            ' The key passed is the property name without its _Visible suffix; Hide and Show are
            ' answered immediately, so a user rule always overrides the view-mode default that
            ' follows.
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Notspecified falls back to the default rule: in View mode an unset value is
                ' hidden, while Insert, Edit and any other mode show the field so it can be filled
                ' in.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViews.TortenixViewModeEnum.View Then
                        If Not SubsidyTransLineID_PupilID.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                ' Any enum value other than the three handled ones hides the field rather than
                ' showing it.
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "SubsidyTransLineID Reference"

    ''' <summary>
    ''' The attribute arguments name the source table and column and a MaxLength of 100 for this
    ''' text.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
    Public ReadOnly Property SubsidyTransLineID_Reference As String
        Get
            ' In design mode a fixed placeholder is returned so the field shows text without any
            ' loaded lookup record.
            If Bootstrapper.IsDesignMode Then Return "(Reference Value)"
            ' When the linked line lookup is Nothing, ?. short-circuits and the property returns
            ' Nothing instead of throwing.
            Return SubsidyTransLineID_DLInvoiceLineLK?.Reference
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_Reference_Label As String
        Get
            ' lblDsc starts empty and is filled through UserGetLabelDsc's second argument; it is
            ' used only when that call returns True.
            Dim lblDsc As String = ""
            If UserGetLabelDsc("SubsidyTransLineID_Reference", lblDsc) Then Return lblDsc
            ' Fallback label from XperiosLanguage.GetLanguageString, called with a key and a
            ' display text.
            Return XperiosLanguage.GetLanguageString("Reference", "Reference")
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_Reference_Visible As Boolean
        Get
            ' Same Hide/Show-first pattern as the other _Visible getters, keyed on this property's
            ' name.
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_Reference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViews.TortenixViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "", so both an empty
                        ' Reference and a missing linked line hide the field in View mode; for
                        ' example, a lookup of Nothing makes the getter return Nothing, Nothing =
                        ' "" is True, and the result is False.
                        If SubsidyTransLineID_Reference = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "SubsidyTransLineID CalculationDsc"

    ''' <summary>
    ''' Same table as Reference but with a MaxLength of 10000.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "CalculationDsc", MaxLength:=10000)>
    Public ReadOnly Property SubsidyTransLineID_CalculationDsc As String
        Get
            ' Design-mode placeholder, kept separate from the Reference placeholder so the two
            ' fields can be told apart in the designer.
            If Bootstrapper.IsDesignMode Then Return "(CalculationDsc Value)"
            ' Read from the same linked-line lookup as Reference; Nothing when that lookup is
            ' missing.
            Return SubsidyTransLineID_DLInvoiceLineLK?.CalculationDsc
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_CalculationDsc_Label As String
        Get
            Dim lblDsc As String = ""
            ' A user label wins; otherwise the language string keyed on CalculationDsc is used.
            If UserGetLabelDsc("SubsidyTransLineID_CalculationDsc", lblDsc) Then Return lblDsc
            Return XperiosLanguage.GetLanguageString("CalculationDsc", "Calculation")
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_CalculationDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_CalculationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViews.TortenixViewModeEnum.View Then
                        ' In View mode a missing linked line or an empty description hides the
                        ' field, because Nothing compares equal to "".
                        If SubsidyTransLineID_CalculationDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "LedgerCode LedgerCodeDsc"

    ''' <summary>
    ''' The ledger code fields are read from a separate lookup, LedgerCode_LedgerCodeLK, with a
    ''' MaxLength of 50.
    ''' </summary>
    <VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeDsc As String
        Get
            ' In design mode a placeholder is returned without touching the ledger code lookup.
            If Bootstrapper.IsDesignMode Then Return "(LedgerCodeDsc Value)"
            ' Nothing when no ledger code lookup is loaded.
            Return LedgerCode_LedgerCodeLK?.LedgerCodeDsc
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Label As String
        Get
            Dim lblDsc As String = ""
            ' A user-supplied label takes precedence over the language text.
            If UserGetLabelDsc("LedgerCode_LedgerCodeDsc", lblDsc) Then Return lblDsc
            Return XperiosLanguage.GetLanguageString("LedgerCodeDsc", "Ledger Code")
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViews.TortenixViewModeEnum.View Then
                        ' In View mode a blank description or a missing ledger code lookup hides
                        ' the field.
                        If LedgerCode_LedgerCodeDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "LedgerCode LedgerCodeRef"

    ''' <summary>
    ''' Reference of the same ledger code record, also limited to 50 characters.
    ''' </summary>
    <VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeRef As String
        Get
            ' Design-mode placeholder for the reference text.
            If Bootstrapper.IsDesignMode Then Return "(LedgerCodeRef Value)"
            ' Reads from the same lookup object as LedgerCode_LedgerCodeDsc, so both fields are
            ' blank together when it is missing.
            Return LedgerCode_LedgerCodeLK?.LedgerCodeRef
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeRef_Label As String
        Get
            Dim lblDsc As String = ""
            ' A user label overrides the language text for this field.
            If UserGetLabelDsc("LedgerCode_LedgerCodeRef", lblDsc) Then Return lblDsc
            Return XperiosLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViews.TortenixViewModeEnum.View Then
                        ' Hidden in View mode when blank; a missing lookup also reads as blank
                        ' here.
                        If LedgerCode_LedgerCodeRef = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "LedgerCode LedgerCodeType"

    ''' <summary>
    ''' Integer-backed type column, so the attribute carries no MaxLength.
    ''' </summary>
    <VSEditor("tblLedgerCode", "LedgerCodeType")>
    Public ReadOnly Property LedgerCode_LedgerCodeType As Integer
        Get
            ' Design mode returns the Asset member, so in the designer _Formatted shows "Asset"
            ' unless a user-formatted value is supplied.
            If Bootstrapper.IsDesignMode Then Return LedgerCodeModel.LedgerCodeTypeEnum.Asset
            ' If with a nullable first operand turns a missing ledger code lookup into 0, which
            ' the View-mode check in _Visible then hides.
            Return If(LedgerCode_LedgerCodeLK?.LedgerCodeType, 0)
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeType_Formatted As String
        Get
            ' frmVal starts empty and is used only when UserGetFormattedValue returns True, so
            ' user formatting overrides the built-in names.
            Dim frmVal As String = ""
            If UserGetFormattedValue("LedgerCode_LedgerCodeType", frmVal) Then Return frmVal
            ' The stored Integer is compared against the LedgerCodeTypeEnum members and mapped to
            ' a fixed English word.
            Select Case LedgerCode_LedgerCodeType
                Case LedgerCodeModel.LedgerCodeTypeEnum.Asset : Return "Asset"
                Case LedgerCodeModel.LedgerCodeTypeEnum.Income : Return "Income"
                ' Any value other than the Asset and Income members formats as an empty string.
                Case Else : Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeType_Label As String
        Get
            Dim lblDsc As String = ""
            ' A user label overrides the language text for the type field.
            If UserGetLabelDsc("LedgerCode_LedgerCodeType", lblDsc) Then Return lblDsc
            Return XperiosLanguage.GetLanguageString("LedgerCodeType", "Ledger Code Type")
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViews.TortenixViewModeEnum.View Then
                        ' A type of 0, which is what a missing lookup yields, hides the field in
                        ' View mode.
                        If LedgerCode_LedgerCodeType = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Asset choice within the type field; Notspecified shows it in every view
    ''' mode and the current type value is not consulted.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeType_Asset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType_Asset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Unlike the field-level getters, there is no View-mode emptiness test for this
                ' option.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Income choice; it follows the same rules as the Asset choice above, under
    ''' its own key.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeType_Income_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType_Income")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Shown by default in all view modes; only Hide, or an unhandled enum value,
                ' removes it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "LedgerCode Archive"

    ''' <summary>
    ''' Label for the ledger code Archive flag, using the same user-then-language order as the other
    ''' labels.
    ''' </summary>
    Public ReadOnly Property LedgerCode_Archive_Label As String
        Get
            Dim lblDsc As String = ""
            If UserGetLabelDsc("LedgerCode_Archive", lblDsc) Then Return lblDsc
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Archive_Visible As Boolean
        Get
            ' Only Hide, or an unhandled enum value, makes this return False.
            Select Case UserCodeCheckVisibility("LedgerCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' For Notspecified the result is True in every view mode, so the flag is not
                ' hidden in View mode the way empty text fields are.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixViews.TortenixViewModeEnum.Insert
                        Case TortenixViews.TortenixViewModeEnum.Edit
                        Case TortenixViews.TortenixViewModeEnum.View
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID PupilLK"


#End Region

#Region "PupilID PupilNo"

    ''' <summary>
    ''' Integer pupil number read through the pupil lookup, PupilID_PupilLK.
    ''' </summary>
    <VSEditor("tblPupil", "PupilNo")>
    Public ReadOnly Property PupilID_PupilNo As Integer
        Get
            ' Design mode returns 1, which is nonzero, so the View-mode check in _Visible keeps
            ' the field shown in the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing pupil lookup gives 0.
            Return If(PupilID_PupilLK?.PupilNo, 0)
        End Get
    End Property

    Public ReadOnly Property PupilID_PupilNo_Label As String
        Get
            Dim lblDsc As String = ""
            ' A user label takes precedence over the language text.
            If UserGetLabelDsc("PupilID_PupilNo", lblDsc) Then Return lblDsc
            Return XperiosLanguage.GetLanguageString("PupilNo", "Pupil No")
        End Get
    End Property

    Public ReadOnly Property PupilID_PupilNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PupilNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViews.TortenixViewModeEnum.View Then
                        ' A pupil number of 0, including the missing-lookup case, hides the field
                        ' in View mode; for example, PupilID_PupilLK is Nothing, PupilID_PupilNo
                        ' is 0 and the result is False.
                        If PupilID_PupilNo = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID LastName"

    ''' <summary>
    ''' The attribute names tblContact rather than tblPupil, although the value is still read
    ''' through PupilID_PupilLK.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property PupilID_LastName As String
        Get
            ' Design-mode placeholder for the last name.
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            ' Nothing when no pupil lookup is loaded.
            Return PupilID_PupilLK?.LastName
        End Get
    End Property

    Public ReadOnly Property PupilID_LastName_Label As String
        Get
            Dim lblDsc As String = ""
            If UserGetLabelDsc("PupilID_LastName", lblDsc) Then Return lblDsc
            Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
        End Get
    End Property

    Public ReadOnly Property PupilID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViews.TortenixViewModeEnum.View Then
                        ' A blank or missing last name hides the field in View mode.
                        If PupilID_LastName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID DietaryNeeds"

    ''' <summary>
    ''' Long pupil text with a MaxLength of 10000.
    ''' </summary>
    <VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DietaryNeeds As String
        Get
            ' Design-mode placeholder for this text.
            If Bootstrapper.IsDesignMode Then Return "(DietaryNeeds Value)"
            ' Read from the same pupil lookup as the other PupilID_ fields; Nothing when that
            ' lookup is missing.
            Return PupilID_PupilLK?.DietaryNeeds
        End Get
    End Property

    Public ReadOnly Property PupilID_DietaryNeeds_Label As String
        Get
            Dim lblDsc As String = ""
            If UserGetLabelDsc("PupilID_DietaryNeeds", lblDsc) Then Return lblDsc
            Return XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
        End Get
    End Property

    Public ReadOnly Property PupilID_DietaryNeeds_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DietaryNeeds")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViews.TortenixViewModeEnum.View Then
                        ' Hidden in View mode when blank, including when there is no pupil lookup.
                        If PupilID_DietaryNeeds = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID MedicalNotes"

    ''' <summary>
    ''' Long pupil text with a MaxLength of 10000, read like DietaryNeeds.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalNotes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MedicalNotes Value)"
            ' Nothing when no pupil lookup is loaded.
            Return PupilID_PupilLK?.MedicalNotes
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalNotes_Label As String
        Get
            Dim lblDsc As String = ""
            If UserGetLabelDsc("PupilID_MedicalNotes", lblDsc) Then Return lblDsc
            Return XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MedicalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViews.TortenixViewModeEnum.View Then
                        ' A blank value hides the field in View mode; in other modes it stays
                        ' visible so it can be entered.
                        If PupilID_MedicalNotes = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID MedicalInformationXML"

    ''' <summary>
    ''' Raw XML text from the pupil record, with a MaxLength of 10000.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalInformationXML As String
        Get
            ' Design-mode placeholder, which is plain text rather than XML.
            If Bootstrapper.IsDesignMode Then Return "(MedicalInformationXML Value)"
            Return PupilID_PupilLK?.MedicalInformationXML
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
        Get
            ' frmVal starts empty; a True return from UserGetFormattedValue makes it the result,
            ' so user formatting overrides the XML formatter.
            Dim frmVal As String = ""
            If UserGetFormattedValue("PupilID_MedicalInformationXML", frmVal) Then Return frmVal
            ' Otherwise the raw string, which is Nothing when the pupil lookup is missing, is
            ' passed to CoreFunctions.FormatXMLContent.
            Return CoreFunctions.FormatXMLContent(PupilID_MedicalInformationXML)
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Label As String
        Get
            Dim lblDsc As String = ""
            If UserGetLabelDsc("PupilID_MedicalInformationXML", lblDsc) Then Return lblDsc
            Return XperiosLanguage.GetLanguageString("MedicalInformationXML", "Medical Information XML")
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MedicalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViews.TortenixViewModeEnum.View Then
                        ' Emptiness is judged on the raw XML value, not on the formatted text.
                        If PupilID_MedicalInformationXML = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID UPID"

    ''' <summary>
    ''' Pupil identifier text limited to 50 characters.
    ''' </summary>
    <VSEditor("tblPupil", "UPID", MaxLength:=50)>
    Public ReadOnly Property PupilID_UPID As String
        Get
            ' Design-mode placeholder for the identifier.
            If Bootstrapper.IsDesignMode Then Return "(UPID Value)"
            ' Nothing when no pupil lookup is loaded.
            Return PupilID_PupilLK?.UPID
        End Get
    End Property

    Public ReadOnly Property PupilID_UPID_Label As String
        Get
            Dim lblDsc As String = ""
            If UserGetLabelDsc("PupilID_UPID", lblDsc) Then Return lblDsc
            Return XperiosLanguage.GetLanguageString("UPID", "UPID")
        End Get
    End Property

    Public ReadOnly Property PupilID_UPID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_UPID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViews.TortenixViewModeEnum.View Then
                        ' A blank identifier hides the field in View mode.
                        If PupilID_UPID = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID SEND"

    ''' <summary>
    ''' Boolean pupil flag, so the attribute carries no MaxLength.
    ''' </summary>
    <VSEditor("tblPupil", "SEND")>
    Public ReadOnly Property PupilID_SEND As Boolean
        Get
            ' Design mode returns False, the same value an unset or missing flag reads as.
            If Bootstrapper.IsDesignMode Then Return False
            ' If with a nullable first operand turns a missing pupil lookup into False.
            Return If(PupilID_PupilLK?.SEND, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_SEND_Label As String
        Get
            Dim lblDsc As String = ""
            ' A user label overrides the language text for this flag.
            If UserGetLabelDsc("PupilID_SEND", lblDsc) Then Return lblDsc
            Return XperiosLanguage.GetLanguageString("SEND", "SEND")
        End Get
    End Property

    Public ReadOnly Property PupilID_SEND_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SEND")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' For Notspecified the flag stays visible in every view mode, so a False value is
                ' still shown in View mode rather than being treated as empty.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixViews.TortenixViewModeEnum.Insert
                        Case TortenixViews.TortenixViewModeEnum.Edit
                        Case TortenixViews.TortenixViewModeEnum.View
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID LookedAfterChild"

    ''' <summary>
    ''' Boolean pupil flag read the same way as SEND.
    ''' </summary>
    <VSEditor("tblPupil", "LookedAfterChild")>
    Public ReadOnly Property PupilID_LookedAfterChild As Boolean
        Get
            ' Design mode returns False.
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing pupil lookup reads as False.
            Return If(PupilID_PupilLK?.LookedAfterChild, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_LookedAfterChild_Label As String
        Get
            Dim lblDsc As String = ""
            If UserGetLabelDsc("PupilID_LookedAfterChild", lblDsc) Then Return lblDsc
            Return XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
        End Get
    End Property

    Public ReadOnly Property PupilID_LookedAfterChild_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LookedAfterChild")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Shown in every view mode when Notspecified, even when the flag is False.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixViews.TortenixViewModeEnum.Insert
                        Case TortenixViews.TortenixViewModeEnum.Edit
                        Case TortenixViews.TortenixViewModeEnum.View
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID Adult"

    ''' <summary>
    ''' Boolean pupil flag read the same way as SEND and LookedAfterChild.
    ''' </summary>
    <VSEditor("tblPupil", "Adult")>
    Public ReadOnly Property PupilID_Adult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing pupil lookup reads as False.
            Return If(PupilID_PupilLK?.Adult, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_Adult_Label As String
        Get
            Dim lblDsc As String = ""
            If UserGetLabelDsc("PupilID_Adult", lblDsc) Then Return lblDsc
            Return XperiosLanguage.GetLanguageString("Adult", "Adult")
        End Get
    End Property

    Public ReadOnly Property PupilID_Adult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Adult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' As with the other Boolean flags, Notspecified leaves the field visible
                ' regardless of the view mode or the value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixViews.TortenixViewModeEnum.Insert
                        Case TortenixViews.TortenixViewModeEnum.Edit
                        Case TortenixViews.TortenixViewModeEnum.View
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID DisabilityNote"

    ''' <summary>
    ''' Long pupil text with a MaxLength of 10000.
    ''' </summary>
    <VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DisabilityNote As String
        Get
            ' Design-mode placeholder for the note.
            If Bootstrapper.IsDesignMode Then Return "(DisabilityNote Value)"
            ' Nothing when no pupil lookup is loaded.
            Return PupilID_PupilLK?.DisabilityNote
        End Get
    End Property

    Public ReadOnly Property PupilID_DisabilityNote_Label As String
        Get
            Dim lblDsc As String = ""
            If UserGetLabelDsc("PupilID_DisabilityNote", lblDsc) Then Return lblDsc
            Return XperiosLanguage.GetLanguageString("DisabilityNote", "Disability Note")
        End Get
    End Property

    Public ReadOnly Property PupilID_DisabilityNote_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DisabilityNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViews.TortenixViewModeEnum.View Then
                        ' A blank note, or no pupil lookup, hides the field in View mode.
                        If PupilID_DisabilityNote = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID Disability1"

    ''' <summary>
    ''' Nullable Guid pupil column; no MaxLength applies.
    ''' </summary>
    <VSEditor("tblPupil", "Disability1")>
    Public ReadOnly Property PupilID_Disability1 As Guid?
        Get
            ' Design mode returns a fixed parsed Guid; because it is wrapped in a Guid?, HasValue
            ' is True and the View-mode check keeps the field shown.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A missing pupil lookup makes ?. return Nothing.
            Return PupilID_PupilLK?.Disability1
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability1_Label As String
        Get
            Dim lblDsc As String = ""
            ' A user label overrides the language text for this field.
            If UserGetLabelDsc("PupilID_Disability1", lblDsc) Then Return lblDsc
            Return XperiosLanguage.GetLanguageString("Disability1", "Disability 1")
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViews.TortenixViewModeEnum.View Then
                        ' In View mode an unset value hides the field; any Guid value, whatever it
                        ' is, shows it.
                        If Not PupilID_Disability1.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID Disability2"

    ''' <summary>
    ''' Second nullable Guid pupil column, read the same way as Disability1.
    ''' </summary>
    <VSEditor("tblPupil", "Disability2")>
    Public ReadOnly Property PupilID_Disability2 As Guid?
        Get
            ' Design-mode Guid placeholder; HasValue is True, so the field is visible in View
            ' mode.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when no pupil lookup is loaded.
            Return PupilID_PupilLK?.Disability2
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability2_Label As String
        Get
            Dim lblDsc As String = ""
            If UserGetLabelDsc("PupilID_Disability2", lblDsc) Then Return lblDsc
            Return XperiosLanguage.GetLanguageString("Disability2", "Disability 2")
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViews.TortenixViewModeEnum.View Then
                        ' Hidden in View mode only when no value is set.
                        If Not PupilID_Disability2.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID Disability3"

    ''' <summary>
    ''' Third nullable Guid pupil column, read the same way as Disability1.
    ''' </summary>
    <VSEditor("tblPupil", "Disability3")>
    Public ReadOnly Property PupilID_Disability3 As Guid?
        Get
            ' Design-mode Guid placeholder, read as a set value by the View-mode check.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A missing pupil lookup yields Nothing.
            Return PupilID_PupilLK?.Disability3
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability3_Label As String
        Get
            Dim lblDsc As String = ""
            If UserGetLabelDsc("PupilID_Disability3", lblDsc) Then Return lblDsc
            Return XperiosLanguage.GetLanguageString("Disability3", "Disability 3")
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViews.TortenixViewModeEnum.View Then
                        ' Hidden in View mode only when HasValue is False.
                        If Not PupilID_Disability3.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID Disability4"

    ''' <summary>
    ''' Fourth nullable Guid pupil column, read the same way as Disability1 to Disability3.
    ''' </summary>
    <VSEditor("tblPupil", "Disability4")>
    Public ReadOnly Property PupilID_Disability4 As Guid?
        Get
            ' Design mode returns the same fixed Guid placeholder as the other Disability fields.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when no pupil lookup is loaded.
            Return PupilID_PupilLK?.Disability4
        End Get
    End Property

#End Region

End Class
