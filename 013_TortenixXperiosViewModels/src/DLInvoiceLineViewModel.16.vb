' Exposes, for one invoice line, read-only fields of its linked service type, subsidy and VAT
' code, each paired with a label, a visibility flag and, for some fields, a formatted text for a
' bound view. Values are read through the line's lookup objects with null-conditional access, and
' each value getter returns a fixed value when Bootstrapper reports design mode. Labels and
' formatted texts first ask UserGetLabelDsc or UserGetFormattedValue and use built-in text only
' when that call returns False. Visibility flags likewise ask UserCodeCheckVisibility before
' applying any ViewMode rule. The line also derives its transaction value from its goods and VAT
' values, reads its status from the parent invoice, and stores neither when a caller writes to
' them.
Option Explicit On
Option Infer Off

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Imports System.ComponentModel
Imports System.Threading

Public Partial Class DLInvoiceLineViewModel

#Region "Properties"

#Region "Ledger Properties"

    ''' <summary>
    ''' Visibility is decided in two stages: an explicit Hide or Show from the user-code check wins
    ''' outright, and only Notspecified falls through to the view-mode rules below.
    ''' </summary>
    Public ReadOnly Property ServiceType_SLABased_Visible As Boolean
        Get
            ' The string key passed here is matched by the override hook, so renaming it detaches
            ' any user-code visibility rule written for this field.
            Select Case Me.UserCodeCheckVisibility("ServiceType_SLABased")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select holds only Case Else, so for Notspecified the field shows
                    ' in every view mode, edit mode included.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                ' Any enum value other than the three handled above hides the field, so a new
                ' CheckVisibilityEnum member defaults to hidden until it is handled here.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Area is nullable, so when no service type is linked the null-conditional read yields Nothing
    ''' rather than a default Guid.
    ''' </summary>
    <VSEditor("tblServiceType", "Area")>
    Public ReadOnly Property ServiceType_Area As Guid?
        Get
            ' At design time a fixed Guid is returned and ServiceType_ServiceTypeLK is never read,
            ' so the designer renders without a loaded record.
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return ServiceType_ServiceTypeLK?.Area
        End Get
    End Property

    ''' <summary>
    ''' Each label getter follows one rule: a True result from UserGetLabelDsc returns val as it
    ''' stands after the call, and only a False result uses the language string.
    ''' </summary>
    Public ReadOnly Property ServiceType_Area_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("ServiceType_Area", val) = False Then
                ' The first argument is the language key and the second is the text used when that
                ' key has no translation; the key drops the ServiceType_ prefix, so it is shared
                ' with other tables' Area labels.
                val = XperiosLanguage.GetLanguageString("Area", "Area")
            End If

            Return val
        End Get
    End Property

    ''' <summary>
    ''' Unlike the SLA flag, this field hides in edit mode when it has no value. For example, with
    ''' no service type linked, ServiceType_Area is Nothing, so edit mode returns False while any
    ''' other mode returns True.
    ''' </summary>
    Public ReadOnly Property ServiceType_Area_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.EditMode
                            ' This reads ServiceType_Area again, so in design mode the fixed Guid
                            ' is never Nothing and the field shows.
                            If (Me.ServiceType_Area Is Nothing) Then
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

    <VSEditor("tblServiceType", "InvoiceFrom")>
    Public ReadOnly Property ServiceType_InvoiceFrom As Date?
        Get
            ' CDate parses this literal with the current culture's rules, so month-name parsing
            ' depends on the thread culture at design time.
            If (Bootstrapper.IsDesignMode) Then Return CDate("01-Jan-2000")

            Return ServiceType_ServiceTypeLK?.InvoiceFrom
        End Get
    End Property

    ''' <summary>
    ''' The fixed dd-MMM-yy pattern is applied only when the user-code hook declines; a null date
    ''' yields an empty string rather than a formatted default.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrom_Formatted As String
        Get
            Dim val As String = ""
            If UserGetFormattedValue("ServiceType_InvoiceFrom", val) = False Then
                If Me.ServiceType_InvoiceFrom IsNot Nothing Then
                    ' The pattern is formatted with the UI culture, so month names follow the
                    ' display language. For example, 1 January 2000 under an English UI culture
                    ' gives 01-Jan-00.
                    val = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ServiceType_InvoiceFrom)
                End If
            End If

            Return val
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrom_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("ServiceType_InvoiceFrom", val) = False Then
                val = XperiosLanguage.GetLanguageString("InvoiceFrom", "Invoice From")
            End If

            Return val
        End Get
    End Property

    ''' <summary>
    ''' The edit-mode rule hides the date when no service type is linked or the linked record has no
    ''' InvoiceFrom, because both cases reach Nothing.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrom_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_InvoiceFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.EditMode
                            If (Me.ServiceType_InvoiceFrom Is Nothing) Then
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
    ''' Only a label and a flag exist for Archive here, with no value getter; its language key
    ''' "Archive" is shared with the Subsidy and VAT code Archive labels below, while the override
    ''' keys stay distinct.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("ServiceType_Archive", val) = False Then
                val = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return val
        End Get
    End Property

    ''' <summary>
    ''' Archive never applies an edit-mode emptiness rule, so without a user-code decision it shows
    ''' in every mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
    ''' Descriptions pass straight through from the subsidy lookup; a missing subsidy gives Nothing,
    ''' not an empty string.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)>
    Public ReadOnly Property Subsidy_SubsidyDsc As String
        Get
            ' The design-time text is returned verbatim, so an edit-mode emptiness check never
            ' hides the field in the designer.
            If (Bootstrapper.IsDesignMode) Then Return "(SubsidyDsc Value)"

            Return Subsidy_SubsidyLK?.SubsidyDsc
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyDsc_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("Subsidy_SubsidyDsc", val) = False Then
                val = XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
            End If

            Return val
        End Get
    End Property

    ''' <summary>
    ''' Text fields use an empty-string test in edit mode instead of the Nothing test used for dates
    ''' and Guids.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.EditMode
                            ' In Visual Basic, comparing a string with = treats Nothing as equal
                            ' to "", so this hides the field both when the description is blank
                            ' and when no subsidy is linked.
                            If (Me.Subsidy_SubsidyDsc = "") Then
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
    ''' The full description follows the same rules as SubsidyDsc, with a longer MaxLength declared
    ''' on the attribute.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyFullDsc", MaxLength:=500)>
    Public ReadOnly Property Subsidy_SubsidyFullDsc As String
        Get
            If (Bootstrapper.IsDesignMode) Then Return "(SubsidyFullDsc Value)"

            Return Subsidy_SubsidyLK?.SubsidyFullDsc
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyFullDsc_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("Subsidy_SubsidyFullDsc", val) = False Then
                val = XperiosLanguage.GetLanguageString("SubsidyFullDsc", "Subsidy Full")
            End If

            Return val
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyFullDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.EditMode
                            ' As with SubsidyDsc, a Nothing value compares equal to "" here, so a
                            ' missing subsidy hides this field in edit mode.
                            If (Me.Subsidy_SubsidyFullDsc = "") Then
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
    ''' SchoolID is declared as a non-nullable Guid, unlike ServiceType_Area, so callers receive a
    ''' Guid value rather than Nothing.
    ''' </summary>
    <VSEditor("tblSubsidy", "SchoolID")>
    Public ReadOnly Property Subsidy_SchoolID As Guid
        Get
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return Subsidy_SubsidyLK?.SchoolID
        End Get
    End Property

    Public ReadOnly Property Subsidy_SchoolID_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("Subsidy_SchoolID", val) = False Then
                val = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If

            Return val
        End Get
    End Property

    ''' <summary>
    ''' No emptiness rule is applied, so SchoolID shows in every view mode unless user code decides
    ''' otherwise.
    ''' </summary>
    Public ReadOnly Property Subsidy_SchoolID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
    ''' SubsidyType holds a one-character code; the formatted getter below turns it into display
    ''' text.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)>
    Public ReadOnly Property Subsidy_SubsidyType As String
        Get
            ' The design-time code "P" makes the formatted getter show the percentage text in the
            ' designer.
            If (Bootstrapper.IsDesignMode) Then Return "P"

            Return Subsidy_SubsidyLK?.SubsidyType
        End Get
    End Property

    ''' <summary>
    ''' Formatted text comes from the user-code hook first; only when it declines is the code mapped
    ''' to a fixed English phrase, with no language lookup.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_Formatted As String
        Get
            Dim val As String = ""
            If UserGetFormattedValue("Subsidy_SubsidyType", val) = False Then
                ' Nothing is handled before the Select so a missing subsidy gives an empty string
                ' explicitly.
                If Me.Subsidy_SubsidyType Is Nothing Then
                    val = ""
                Else
                    ' Only the exact codes "P" and "V" map to text; the comparison is
                    ' case-sensitive by default, so "p" or any other code gives an empty string.
                    ' For example, "V" yields Value Subsidy.
                    Select Case Me.Subsidy_SubsidyType
                        Case "P"
                            val = "Percentage Subsidy"
                        Case "V"
                            val = "Value Subsidy"
                        Case Else
                            val = ""
                    End Select
                End If
            End If

            Return val
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyType_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("Subsidy_SubsidyType", val) = False Then
                val = XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
            End If

            Return val
        End Get
    End Property

    ''' <summary>
    ''' The edit-mode test uses the raw code, not the formatted text, so an unrecognised code such
    ''' as "X" still shows even though its formatted text is empty.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.EditMode
                            ' A Nothing code compares equal to "" here, so a line without a
                            ' subsidy hides the type in edit mode.
                            If (Me.Subsidy_SubsidyType = "") Then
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
    ''' The per-option flag for the percentage choice skips the view-mode stage entirely:
    ''' Notspecified simply shows it.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_PercentageSubsidy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyType_PercentageSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified returns True directly, so this option is never hidden by edit
                    ' mode or by an empty value.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mirrors the percentage flag for the value option: only an explicit Hide from user code hides
    ''' it.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_ValueSubsidy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyType_ValueSubsidy")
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
    ''' Single is used for the subsidy amount, while VATRate below is Decimal.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyValue")>
    Public ReadOnly Property Subsidy_SubsidyValue As Single
        Get
            ' The Double literal 1.0 converts implicitly to Single here.
            If (Bootstrapper.IsDesignMode) Then Return 1.0

            ' If coalesces the null-conditional result to 0, so a line without a subsidy reports 0
            ' rather than Nothing.
            Return If(Subsidy_SubsidyLK?.SubsidyValue, 0.0F)
        End Get
    End Property

    ''' <summary>
    ''' Unlike InvoiceFrom, no pattern is applied; the number is written in its general form.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyValue_Formatted As String
        Get
            Dim val As String = ""
            If UserGetFormattedValue("Subsidy_SubsidyValue", val) = False Then
                ' String.Format without a provider uses the thread's current culture, not the UI
                ' culture used for dates, so 12.5 may appear as 12.5 or 12,5 depending on that
                ' culture.
                val = String.Format("{0}", Me.Subsidy_SubsidyValue)
            End If

            Return val
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyValue_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("Subsidy_SubsidyValue", val) = False Then
                val = XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
            End If

            Return val
        End Get
    End Property

    ''' <summary>
    ''' Because the value is coalesced to 0, an edit-mode view hides it both for a zero subsidy and
    ''' when no subsidy is linked.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.EditMode
                            ' This is an exact equality test on a Single, so only a value of
                            ' exactly zero hides the field.
                            If (Me.Subsidy_SubsidyValue = 0) Then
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
    ''' The Boolean flags below show in every view mode unless user code decides, since a False
    ''' value is not treated as empty.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyCoversOutOfSchoolActivity")>
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity As Boolean
        Get
            If (Bootstrapper.IsDesignMode) Then Return False

            Return Subsidy_SubsidyLK?.SubsidyCoversOutOfSchoolActivity
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("Subsidy_SubsidyCoversOutOfSchoolActivity", val) = False Then
                val = XperiosLanguage.GetLanguageString("SubsidyCoversOutOfSchoolActivity", "Subsidy Covers Out Of School Activity")
            End If

            Return val
        End Get
    End Property

    ''' <summary>
    ''' No edit-mode test is applied, so the flag stays visible even when its value is False.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyCoversOutOfSchoolActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
    ''' Same shape as the out-of-school flag: design mode returns False and the value comes from the
    ''' subsidy lookup.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyCoversTuition")>
    Public ReadOnly Property Subsidy_SubsidyCoversTuition As Boolean
        Get
            If (Bootstrapper.IsDesignMode) Then Return False

            Return Subsidy_SubsidyLK?.SubsidyCoversTuition
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("Subsidy_SubsidyCoversTuition", val) = False Then
                val = XperiosLanguage.GetLanguageString("SubsidyCoversTuition", "Subsidy Covers Tuition")
            End If

            Return val
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyCoversTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
    ''' The hire flag follows the same design-mode and lookup pattern as the other cover flags.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyCoversHire")>
    Public ReadOnly Property Subsidy_SubsidyCoversHire As Boolean
        Get
            If (Bootstrapper.IsDesignMode) Then Return False

            Return Subsidy_SubsidyLK?.SubsidyCoversHire
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversHire_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("Subsidy_SubsidyCoversHire", val) = False Then
                val = XperiosLanguage.GetLanguageString("SubsidyCoversHire", "Subsidy Covers Hire")
            End If

            Return val
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversHire_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyCoversHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
    ''' FromSchoolYear is exposed as a Byte, so any value the lookup holds must fit 0 to 255.
    ''' </summary>
    <VSEditor("tblSubsidy", "FromSchoolYear")>
    Public ReadOnly Property Subsidy_FromSchoolYear() As Byte
        Get
            ' Design mode returns 1 for both school-year bounds, giving the designer a range with
            ' equal ends.
            If (Bootstrapper.IsDesignMode) Then Return 1

            Return Subsidy_SubsidyLK?.FromSchoolYear
        End Get
    End Property

    Public ReadOnly Property Subsidy_FromSchoolYear_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("Subsidy_FromSchoolYear", val) = False Then
                val = XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
            End If

            Return val
        End Get
    End Property

    Public ReadOnly Property Subsidy_FromSchoolYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_FromSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
    ''' ToSchoolYear is read the same way as FromSchoolYear; this getter does not check that it is
    ''' no smaller than FromSchoolYear.
    ''' </summary>
    <VSEditor("tblSubsidy", "ToSchoolYear")>
    Public ReadOnly Property Subsidy_ToSchoolYear() As Byte
        Get
            If (Bootstrapper.IsDesignMode) Then Return 1

            Return Subsidy_SubsidyLK?.ToSchoolYear
        End Get
    End Property

    Public ReadOnly Property Subsidy_ToSchoolYear_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("Subsidy_ToSchoolYear", val) = False Then
                val = XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
            End If

            Return val
        End Get
    End Property

    Public ReadOnly Property Subsidy_ToSchoolYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_ToSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
    ''' LimitToOne follows the Boolean pattern: design mode returns False and the visibility flag
    ''' has no emptiness rule.
    ''' </summary>
    <VSEditor("tblSubsidy", "LimitToOne")>
    Public ReadOnly Property Subsidy_LimitToOne As Boolean
        Get
            If (Bootstrapper.IsDesignMode) Then Return False

            Return Subsidy_SubsidyLK?.LimitToOne
        End Get
    End Property

    Public ReadOnly Property Subsidy_LimitToOne_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("Subsidy_LimitToOne", val) = False Then
                val = XperiosLanguage.GetLanguageString("LimitToOne", "Limit To One")
            End If

            Return val
        End Get
    End Property

    Public ReadOnly Property Subsidy_LimitToOne_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_LimitToOne")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
    ''' OfferApplicants follows the same Boolean pattern as LimitToOne.
    ''' </summary>
    <VSEditor("tblSubsidy", "OfferApplicants")>
    Public ReadOnly Property Subsidy_OfferApplicants As Boolean
        Get
            If (Bootstrapper.IsDesignMode) Then Return False

            Return Subsidy_SubsidyLK?.OfferApplicants
        End Get
    End Property


    Public ReadOnly Property Subsidy_OfferApplicants_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("Subsidy_OfferApplicants", val) = False Then
                val = XperiosLanguage.GetLanguageString("OfferApplicants", "Offer Applicants")
            End If

            Return val
        End Get
    End Property

    Public ReadOnly Property Subsidy_OfferApplicants_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_OfferApplicants")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
    ''' Shares the "Archive" language key with the service type and VAT code, but the distinct
    ''' override key lets user code relabel each one separately.
    ''' </summary>
    Public ReadOnly Property Subsidy_Archive_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("Subsidy_Archive", val) = False Then
                val = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return val
        End Get
    End Property

    ''' <summary>
    ''' As with the other Archive flags, visibility falls back to True in every mode.
    ''' </summary>
    Public ReadOnly Property Subsidy_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
    ''' The VAT code description is read from VATCode_VATCodeLK the same way subsidy text is read
    ''' from its lookup.
    ''' </summary>
    <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeDsc As String
        Get
            If (Bootstrapper.IsDesignMode) Then Return "(VATCodeDsc Value)"

            Return VATCode_VATCodeLK?.VATCodeDsc
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("VATCode_VATCodeDsc", val) = False Then
                ' The default text differs from the key, so an untranslated label reads VATCode
                ' rather than VATCodeDsc.
                val = XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
            End If

            Return val
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATCode_VATCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.EditMode
                            ' A blank description or a missing VAT code both compare equal to ""
                            ' and hide the field in edit mode.
                            If (Me.VATCode_VATCodeDsc = "") Then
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
    ''' VATRate is Decimal, so rates keep exact decimal digits, unlike the Single subsidy value.
    ''' </summary>
    <VSEditor("tblVATCode", "VATRate")>
    Public ReadOnly Property VATCode_VATRate As Decimal
        Get
            If (Bootstrapper.IsDesignMode) Then Return 1

            ' Coalescing to 0D means a line without a VAT code reports a zero rate rather than
            ' Nothing.
            Return If(VATCode_VATCodeLK?.VATRate, 0D)
        End Get
    End Property


    ''' <summary>
    ''' The rate is written as a plain number with no percent sign or fixed decimals, for example 20
    ''' rather than 20%.
    ''' </summary>
    Public ReadOnly Property VATCode_VATRate_Formatted As String
        Get
            Dim val As String = ""
            If UserGetFormattedValue("VATCode_VATRate", val) = False Then
                ' As with the subsidy value, the number is formatted with the current culture, not
                ' the UI culture.
                val = String.Format("{0}", Me.VATCode_VATRate)
            End If

            Return val
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("VATCode_VATRate", val) = False Then
                val = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If

            Return val
        End Get
    End Property

    ''' <summary>
    ''' In edit mode a zero rate is hidden, so a zero-rated code and a missing VAT code look the
    ''' same on screen.
    ''' </summary>
    Public ReadOnly Property VATCode_VATRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATCode_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.EditMode
                            ' Decimal compares exactly, so a rate of 0.00 also equals 0 and is
                            ' hidden.
                            If (Me.VATCode_VATRate = 0) Then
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
    ''' The reference text follows the description's rules, including the 30-character MaxLength on
    ''' the attribute.
    ''' </summary>
    <VSEditor("tblVATCode", "VATCodeRef", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeRef As String
        Get
            If (Bootstrapper.IsDesignMode) Then Return "(VATCodeRef Value)"

            Return VATCode_VATCodeLK?.VATCodeRef
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeRef_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("VATCode_VATCodeRef", val) = False Then
                val = XperiosLanguage.GetLanguageString("VATCodeRef", "VATCode Ref")
            End If

            Return val
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeRef_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATCode_VATCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.EditMode
                            ' Nothing equals "" in this comparison, so a missing VAT code hides
                            ' the reference in edit mode.
                            If (Me.VATCode_VATCodeRef = "") Then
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
    ''' Third use of the shared "Archive" language key, with its own override key VATCode_Archive.
    ''' </summary>
    Public ReadOnly Property VATCode_Archive_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("VATCode_Archive", val) = False Then
                val = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return val
        End Get
    End Property

    ''' <summary>
    ''' With no user-code decision, VAT code Archive shows in every view mode.
    ''' </summary>
    Public ReadOnly Property VATCode_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' A line reads its invoice's status. Every write throws. Unlike the TransValue setter, a
    ''' caller or binding that sets Status on a line gets an exception, not a message.
    ''' </summary>
    Public Overrides Property Status As String
        Get
            ' The null-conditional read makes a line with no parent DLInvoiceViewModel report
            ' Nothing instead of throwing.
            Return Me.DLInvoiceViewModel?.Status
        End Get
        Set(ByVal value As String)
            Throw New Exception("Invalid attempt to set Status on DLInvoiceViewModel")
        End Set
    End Property

    ''' <summary>
    ''' The value is always derived, never stored, so it changes whenever GoodsValue or VATValue
    ''' changes.
    ''' </summary>
    Public Overrides Property TransValue() As Decimal
        Get
            ' For example, GoodsValue 100 and VATValue 20 give a TransValue of 120.
            Return Me.GoodsValue + Me.VATValue
        End Get
        Set(ByVal value As Decimal)
            ' The setter only displays a message and discards the value, so a binding that writes
            ' here leaves the line unchanged.
            Call BaseViewModel.DisplayMessage(
                "Set TransValue",
                "You can't set the TransValue on an Invoice Line, set the GoodsValue and VATValue"
                )
        End Set
    End Property

    ''' <summary>
    ''' Combines the transaction number and line number into one key for display.
    ''' </summary>
    Public Overrides ReadOnly Property TransNoLineNo() As String
        Get
            ' The & operator converts both operands to strings, so TransNo 1045 and TransLineNo 3
            ' give 1045/3; a Nothing operand contributes an empty string.
            Return Me.TransNo & "/" & Me.TransLineNo
        End Get
    End Property

    ''' <summary>
    ''' The derived total is formatted as currency, unlike the plain number formats used for rates
    ''' and subsidy values.
    ''' </summary>
    Public ReadOnly Property TransValue_Formatted As String
        Get
            ' The c format uses the current culture's currency symbol and decimal places, so 120
            ' becomes £120.00 under en-GB.
            Return String.Format("{0:c}", Me.TransValue)
        End Get
    End Property
#End Region

End Class
