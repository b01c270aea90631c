' Exposes read-only, display-ready invoice-line fields for a PurchaseViewModel, read through two
' lookups, Term2InvoiceLineID_DLInvoiceLineLK and Term3InvoiceLineID_DLInvoiceLineLK. Most fields
' come as a group: a value getter that reads through the lookup with null-conditional access, a
' label that prefers UserGetLabelDsc over a language-string default, and a visibility flag. The
' flag asks UserCodeCheckVisibility first and, only when that gives no ruling, may hide an empty
' value in View mode. Numeric amounts add a formatted string that prefers UserGetFormattedValue
' over String.Format. No state is stored: every getter recomputes from the lookups, ViewMode and
' Bootstrapper.IsDesignMode on each read.
Imports Tortenix.Xperios.Core

Partial Public Class PurchaseViewModel


#Region "Term2InvoiceLineID"

#Region "Term2 Fields"
    ''' <summary>
    ''' Maps the user-code ruling for this source-type option to a flag. Hide gives False, Show and
    ''' Notspecified give True, and any other enum value gives False. Unlike the field flags further
    ''' down, neither ViewMode nor any value is consulted, so with no ruling the option always
    ''' shows.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_StudyCharge_Visible As Boolean
        Get
            ' The key is the property name without its _Visible suffix, and every flag in this
            ' file follows that convention. Renaming a property without renaming its key would
            ' make it consult a different user-code entry.
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_StudyCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified is treated exactly like Show, so source-type options default to
                ' visible.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Case Else catches any enum member beyond the three named here and falls back to
                ' hiding.
                Case Else
                    Return False
            End Select
        End Get

    End Property
    ''' <summary>
    ''' Same three-way mapping as the StudyCharge flag, keyed by the ExamSessionCharge source type.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_ExamSessionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_ExamSessionCharge")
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
    ''' Same mapping, keyed by GroupMembershipExtra, which is distinct from the plain
    ''' GroupMembership key below, so each has its own ruling.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_GroupMembershipExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_GroupMembershipExtra")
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
    ''' Same mapping, keyed by the EventExtra source type.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_EventExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_EventExtra")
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
    ''' Same mapping, keyed by ExamSessionAccompanist, which is independent of the ExamSessionCharge
    ''' ruling.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_ExamSessionAccompanist_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_ExamSessionAccompanist")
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
    ''' Same mapping, keyed by the DeliveryCharge source type.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_DeliveryCharge")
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
    ''' Same mapping, keyed by GroupMembership.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_GroupMembership_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_GroupMembership")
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
    ''' Same mapping, keyed by ExamCertificateCost.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_ExamCertificateCost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_ExamCertificateCost")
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
    ''' Same mapping, keyed by ResourcePurchase.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_ResourcePurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_ResourcePurchase")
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
    ''' Same mapping, keyed by HireCharge, which is ruled separately from HireSubsidy.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_HireCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_HireCharge")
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
    ''' Same mapping, keyed by SchoolContract.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_SchoolContract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_SchoolContract")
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
    ''' Same mapping, keyed by TuitionSubsidy.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_TuitionSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_TuitionSubsidy")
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
    ''' Same mapping, keyed by HireSubsidy. It is the last of the thirteen source-type flags, all of
    ''' which ignore ViewMode.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_HireSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_HireSubsidy")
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
    ''' The attribute names table tblDLInvoiceLine and column SourceID as this property's editor
    ''' binding. The value is nullable, so a missing lookup and a missing SourceID look the same to
    ''' callers.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term2InvoiceLineID_SourceID As Guid?
        Get
            ' In design mode the getter returns a fixed parsed GUID without touching the lookup.
            ' HasValue is then True, so the View-mode check in the flag below does not hide the
            ' field there.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' The null-conditional access yields Nothing when the lookup itself is Nothing, so no
            ' exception is thrown before a Term2 line has been loaded.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.SourceID
        End Get
    End Property

    ''' <summary>
    ''' Label text comes from a user override when UserGetLabelDsc returns True. Otherwise it comes
    ''' from the language string keyed "SourceID", with "Source ID" as the default text.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceID_Label As String
        Get
            ' The value starts as an empty string. If UserGetLabelDsc returns True, whatever the
            ' value holds after the call is returned as is.
            Dim value As String = ""
            If Not UserGetLabelDsc("Term2InvoiceLineID_SourceID", value) Then
                ' The fallback key is the bare column name, not the prefixed property key. Term3
                ' labels for the same columns would therefore share this language string.
                value = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' A field flag: Hide and Show win outright. With no ruling the field is hidden only in View
    ''' mode and only when it has no value; in every other mode it shows.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The empty Case Else lets every mode other than View fall through to the
                    ' Return True below.
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' For example, in View mode with a loaded line whose SourceID is
                            ' Nothing, HasValue is False and the field is hidden. The same line in
                            ' any other mode still shows the field.
                            If Term2InvoiceLineID_SourceID.HasValue = False Then Return False
                        Case Else
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property
    ''' <summary>
    ''' Typed Guid? like SourceID, so the same null handling applies: Nothing whenever the lookup or
    ''' the column is empty.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property Term2InvoiceLineID_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return Term2InvoiceLineID_DLInvoiceLineLK?.ActivityRate
        End Get
    End Property

    ''' <summary>
    ''' Label override first, then the "ActivityRate" language string with "Activity Rate" as the
    ''' default.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_ActivityRate_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term2InvoiceLineID_ActivityRate", value) Then
                value = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the SourceID flag: with no ruling, hidden only in View mode when ActivityRate
    ''' has no value.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' HasValue is False both when the lookup is missing and when the
                            ' column is null, so either case hides the field in View mode.
                            If Term2InvoiceLineID_ActivityRate.HasValue = False Then Return False
                        Case Else
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property
    ''' <summary>
    ''' Read through the same Term2 lookup; Nothing when that lookup is missing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "PupilID")>
    Public ReadOnly Property Term2InvoiceLineID_PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return Term2InvoiceLineID_DLInvoiceLineLK?.PupilID
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_PupilID_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term2InvoiceLineID_PupilID", value) Then
                value = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Same View-mode-only emptiness rule, applied to PupilID.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If Term2InvoiceLineID_PupilID.HasValue = False Then Return False
                        Case Else
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property
    ''' <summary>
    ''' MaxLength:=100 is carried on the attribute alongside the table and column names; the getter
    ''' itself does not enforce it.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
    Public ReadOnly Property Term2InvoiceLineID_Reference As String
        Get
            ' In design mode the getter returns fixed text, which is non-empty, so the flag below
            ' shows the field there.
            If Bootstrapper.IsDesignMode Then Return "(Reference Value)"

            ' Returns Nothing, not an empty string, when the lookup is missing.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.Reference
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Reference_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term2InvoiceLineID_Reference", value) Then
                value = XperiosLanguage.GetLanguageString("Reference", "Reference")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the other Term2 field flags, with the emptiness test done on text.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Reference_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Reference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In VB, comparing a string with "" is also True when the string is
                            ' Nothing. So a missing lookup and an empty Reference both hide the
                            ' field in View mode.
                            If Term2InvoiceLineID_Reference = "" Then Return False
                        Case Else
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property
#End Region

    ''' <summary>
    ''' Lies outside the inner Term2 Fields region but reads from the same Term2 lookup. Its
    ''' MaxLength of 10000 is a hundred times Reference's.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "CalculationDsc", MaxLength:=10000)>
    Public ReadOnly Property Term2InvoiceLineID_CalculationDsc As String
        Get
            ' Fixed non-empty design-time text, so the field is visible in the designer.
            If Bootstrapper.IsDesignMode Then Return "(CalculationDsc Value)"

            Return Term2InvoiceLineID_DLInvoiceLineLK?.CalculationDsc
        End Get
    End Property

    ''' <summary>
    ''' The fallback label text is "Calculation" rather than the column name.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_CalculationDsc_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term2InvoiceLineID_CalculationDsc", value) Then
                value = XperiosLanguage.GetLanguageString("CalculationDsc", "Calculation")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_CalculationDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_CalculationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' As with Reference, a Nothing value equals "" in VB, so a missing
                            ' lookup hides the field in View mode.
                            If Term2InvoiceLineID_CalculationDsc = "" Then Return False
                        Case Else
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

#End Region

    ''' <summary>
    ''' Unlike the Term2 GUIDs, TransID is a non-nullable Guid, so callers never receive Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransID")>
    Public ReadOnly Property Term3InvoiceLineID_TransID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' If(…, Guid.Empty) coalesces the Nothing produced by a missing Term3 lookup to
            ' Guid.Empty. The lack of a line and a real value therefore cannot be told apart by
            ' type.
            Return If(Term3InvoiceLineID_DLInvoiceLineLK?.TransID, Guid.Empty)
        End Get
    End Property

    ''' <summary>
    ''' Label override first, then the "TransID" language string with "Trans ID" as the default.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_TransID_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_TransID", value) Then
                value = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' With no ruling, this flag returns True in every mode, View included. The View branch
    ''' performs no value check, so TransID is never hidden for being empty.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_TransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches of this inner Select are empty, so control always reaches
                    ' Return True.
                    Select Case ViewMode
                        Case ViewModeEnum.View
                        Case Else
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    ''' <summary>
    ''' A non-nullable Integer column of the Term3 lookup.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public ReadOnly Property Term3InvoiceLineID_TransLineNo As Integer
        Get
            ' The design-time value 1 is non-zero, so the View-mode check below keeps the field
            ' visible in the designer.
            If Bootstrapper.IsDesignMode Then Return 1

            ' A missing Term3 lookup coalesces to 0.
            Return If(Term3InvoiceLineID_DLInvoiceLineLK?.TransLineNo, 0)
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_TransLineNo_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_TransLineNo", value) Then
                value = XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' With no ruling, hidden in View mode when the line number is zero.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_TransLineNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_TransLineNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' For an Integer, = Nothing is the same as = 0. A missing lookup
                            ' (coalesced to 0) and a stored line number of 0 both hide the field
                            ' in View mode, while 1 shows it.
                            If Term3InvoiceLineID_TransLineNo = Nothing Then Return False
                        Case Else
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    ''' <summary>
    ''' Non-nullable Guid, read and coalesced the same way as TransID.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATCode")>
    Public ReadOnly Property Term3InvoiceLineID_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' A missing Term3 lookup coalesces to Guid.Empty.
            Return If(Term3InvoiceLineID_DLInvoiceLineLK?.VATCode, Guid.Empty)
        End Get
    End Property

    ''' <summary>
    ''' The fallback default text is "VATCode" exactly as written, without a space.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_VATCode_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_VATCode", value) Then
                value = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Like the TransID flag, the View branch has no value check, so with no ruling VATCode is
    ''' visible in every mode.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                        Case Else
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property
    ''' <summary>
    ''' A Decimal column, coalesced to 0D when the Term3 lookup is missing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property Term3InvoiceLineID_VATRate As Decimal
        Get
            ' Returns 1 in design mode, so the formatted and visibility properties have a non-zero
            ' value to work with there.
            If Bootstrapper.IsDesignMode Then Return 1

            Return If(Term3InvoiceLineID_DLInvoiceLineLK?.VATRate, 0D)
        End Get
    End Property

    ''' <summary>
    ''' Prefers a user-formatted string; otherwise falls back to plain "{0}" formatting.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_VATRate_Formatted As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("Term3InvoiceLineID_VATRate", value) Then
                ' "{0}" applies no number pattern, so the Decimal's own ToString output under the
                ' current culture is used. For example, 17.5 appears as "17.5" with a dot in an
                ' invariant-style culture, and 20 appears as "20".
                value = String.Format("{0}", Term3InvoiceLineID_VATRate)
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' The fallback default text is "VATRate" as written.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_VATRate_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_VATRate", value) Then
                value = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' With no ruling, VATRate is hidden in View mode when it equals zero.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' For a Decimal, = Nothing means = 0D. A rate of 0, or a missing
                            ' lookup coalesced to 0D, hides the field in View mode; a rate of 20
                            ' shows it.
                            If Term3InvoiceLineID_VATRate = Nothing Then Return False
                        Case Else
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property
    ''' <summary>
    ''' The Cost column, coalesced to 0D when the Term3 lookup is missing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property Term3InvoiceLineID_Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            Return If(Term3InvoiceLineID_DLInvoiceLineLK?.Cost, 0D)
        End Get
    End Property

    ''' <summary>
    ''' Prefers a user-formatted string; otherwise falls back to currency formatting.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Cost_Formatted As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("Term3InvoiceLineID_Cost", value) Then
                ' "{0:c}" uses the current culture's currency pattern. For example, 12.5 under a
                ' culture with two currency decimals becomes 12.50 with that culture's symbol, and
                ' a missing lookup shows as the culture's zero amount.
                value = String.Format("{0:c}", Term3InvoiceLineID_Cost)
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Label override first, then the "Cost" language string.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Cost_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_Cost", value) Then
                value = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Same zero test as VATRate: with no ruling, a Cost of 0 is hidden in View mode.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' For a Decimal, = Nothing compares with 0D, so 0.00 hides the field,
                            ' while any non-zero amount, negative included, shows it.
                            If Term3InvoiceLineID_Cost = Nothing Then Return False
                        Case Else
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property


    ''' <summary>
    ''' Subsidy stays nullable, unlike the neighbouring Term3 columns, so it is Nothing when the
    ''' lookup or the column is empty.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property Term3InvoiceLineID_Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return Term3InvoiceLineID_DLInvoiceLineLK?.Subsidy
        End Get
    End Property

    ''' <summary>
    ''' Label override first, then the "Subsidy" language string.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Subsidy_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_Subsidy", value) Then
                value = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' With no ruling, Subsidy is hidden in View mode when it is Nothing.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Is Nothing on a Guid? is True when it has no value, covering both a
                            ' missing lookup and a null column.
                            If Term3InvoiceLineID_Subsidy Is Nothing Then Return False
                        Case Else
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property
    ''' <summary>
    ''' A Decimal coalesced to 0D when the lookup is missing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term3InvoiceLineID_SubsidyAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            Return If(Term3InvoiceLineID_DLInvoiceLineLK?.SubsidyAmt, 0D)
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the same currency format as Cost when no user formatting applies.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SubsidyAmt_Formatted As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("Term3InvoiceLineID_SubsidyAmt", value) Then
                ' Uses the current culture's currency pattern, as Cost does. For example, 5 would
                ' show as 5.00 with the culture's symbol where that culture uses two decimals.
                value = String.Format("{0:c}", Term3InvoiceLineID_SubsidyAmt)
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_SubsidyAmt_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_SubsidyAmt", value) Then
                value = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' With no ruling, SubsidyAmt is hidden in View mode when it is zero.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SubsidyAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' = Nothing on a Decimal tests for 0D, so a line with a Subsidy set
                            ' but a SubsidyAmt of 0 still hides the amount in View mode.
                            If Term3InvoiceLineID_SubsidyAmt = Nothing Then Return False
                        Case Else
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property
    ''' <summary>
    ''' Nullable Guid: Nothing when the lookup or the column is empty.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term3InvoiceLineID_SubsidyTransLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return Term3InvoiceLineID_DLInvoiceLineLK?.SubsidyTransLineID
        End Get
    End Property

    ''' <summary>
    ''' Label override first, then the "SubsidyTransLineID" language string with "Subsidy Trans Line
    ''' ID" as the default.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SubsidyTransLineID_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_SubsidyTransLineID", value) Then
                value = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' With no ruling, hidden in View mode when SubsidyTransLineID is Nothing.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SubsidyTransLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SubsidyTransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' The Is Nothing test on a Guid? hides the field for both a missing
                            ' Term3 lookup and a null column.
                            If Term3InvoiceLineID_SubsidyTransLineID Is Nothing Then Return False
                        Case Else
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    ''' <summary>
    ''' Nullable Guid from the Term3 lookup, following the same pattern as Subsidy.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property Term3InvoiceLineID_Bursary1 As Guid?
        Get
            ' In design mode the getter returns the same fixed parsed GUID as the other nullable
            ' GUID fields.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Nothing when the Term3 lookup is missing.
            Return Term3InvoiceLineID_DLInvoiceLineLK?.Bursary1
        End Get
    End Property

    ''' <summary>
    ''' Label override first, then the "Bursary1" language string with "Bursary 1" as the default.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Bursary1_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_Bursary1", value) Then
                value = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return value
        End Get
    End Property

End Class
