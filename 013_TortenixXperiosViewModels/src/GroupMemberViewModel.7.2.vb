' Exposes read-only display properties on GroupMemberViewModel for two invoice lines, each read
' through its own lookup object: Term1InvoiceLineID_DLInvoiceLineLK or
' Term2InvoiceLineID_DLInvoiceLineLK. Each field follows one pattern. A value getter returns a
' fixed value in design mode and otherwise reads the lookup with null-conditional access. A _Label
' getter, and sometimes a _Formatted getter, tries a user-code hook before falling back to a
' default. A _Visible getter lets UserCodeCheckVisibility decide first; when that is left
' unspecified, most field flags hide an empty value in View mode and show it in every other mode.
' No getter here stores anything, so every read recomputes from the lookup.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region "TransLine 1 Properties"

#Region "Term1InvoiceLineID_SourceType_TuitionCharge Properties"
    ''' <summary>
    ''' Visibility flag for the TuitionCharge source type of the first invoice line. It reads no
    ''' invoice data, so ViewMode and a missing lookup record have no effect on it. Only a Hide
    ''' result, or a value outside the three named cases, turns it off.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
        Get
            ' The key passed to the user-code hook is the property name without its _Visible
            ' suffix. Every flag in this file uses that convention, so renaming a property without
            ' changing its key string would detach it from any user rule.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_TuitionCharge")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' An unspecified result is treated exactly like Show, so a source type stays
                ' visible until user code explicitly hides it.
                Case CheckVisibilityEnum.Notspecified
                    Return True
                ' Any other enum value falls through to hidden. This keeps the flag conservative
                ' if CheckVisibilityEnum gains members this Select does not name.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term1InvoiceLineID_SourceType_Audition Properties"
    ''' <summary>
    ''' Audition source-type flag. It uses the same three-way mapping, keyed on its own name.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_Audition")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term1InvoiceLineID_SourceType_EventCharge Properties"
    ''' <summary>
    ''' EventCharge flag. Like every source-type flag here, it returns True for both Show and
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_EventCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_EventCharge")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term1InvoiceLineID_SourceType_StudyCharge Properties"
    Public ReadOnly Property Term1InvoiceLineID_SourceType_StudyCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_StudyCharge")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term1InvoiceLineID_SourceType_ExamSessionCharge Properties"
    Public ReadOnly Property Term1InvoiceLineID_SourceType_ExamSessionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_ExamSessionCharge")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term1InvoiceLineID_SourceType_GroupMembershipExtra Properties"
    ''' <summary>
    ''' GroupMembershipExtra flag. It is independent of the plain GroupMembership flag further down,
    ''' so user code can hide one and keep the other.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_GroupMembershipExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_GroupMembershipExtra")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term1InvoiceLineID_SourceType_EventExtra Properties"
    Public ReadOnly Property Term1InvoiceLineID_SourceType_EventExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_EventExtra")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term1InvoiceLineID_SourceType_ExamSessionAccompanist Properties"
    Public ReadOnly Property Term1InvoiceLineID_SourceType_ExamSessionAccompanist_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_ExamSessionAccompanist")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term1InvoiceLineID_SourceType_DeliveryCharge Properties"
    Public ReadOnly Property Term1InvoiceLineID_SourceType_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_DeliveryCharge")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term1InvoiceLineID_SourceType_GroupMembership Properties"
    ''' <summary>
    ''' GroupMembership flag, keyed separately from GroupMembershipExtra.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_GroupMembership_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_GroupMembership")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term1InvoiceLineID_SourceType_ExamCertificateCost Properties"
    Public ReadOnly Property Term1InvoiceLineID_SourceType_ExamCertificateCost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_ExamCertificateCost")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term1InvoiceLineID_SourceType_ResourcePurchase Properties"
    Public ReadOnly Property Term1InvoiceLineID_SourceType_ResourcePurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_ResourcePurchase")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term1InvoiceLineID_SourceType_HireCharge Properties"
    Public ReadOnly Property Term1InvoiceLineID_SourceType_HireCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_HireCharge")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term1InvoiceLineID_SourceType_SchoolContract Properties"
    Public ReadOnly Property Term1InvoiceLineID_SourceType_SchoolContract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_SchoolContract")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term1InvoiceLineID_SourceType_TuitionSubsidy Properties"
    ''' <summary>
    ''' TuitionSubsidy flag. The subsidy source types share the identical rule with the charge
    ''' types; nothing here links their visibility to the Term2 Subsidy fields.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_TuitionSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_TuitionSubsidy")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term1InvoiceLineID_SourceType_HireSubsidy Properties"
    ''' <summary>
    ''' HireSubsidy flag. It is the last of the source-type flags, and after it the Term1 block
    ''' switches to fields that read the lookup record.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_HireSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_HireSubsidy")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term1InvoiceLineID_SourceID Properties"
    ''' <summary>
    ''' The VSEditor attribute pairs this property with table tblDLInvoiceLine and column SourceID,
    ''' which is the member read from the lookup below. The result is a nullable Guid. It is Nothing
    ''' when the Term1 lookup object is Nothing or when its SourceID is itself Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term1InvoiceLineID_SourceID As Guid?
        Get
            ' In design mode a fixed Guid is returned and the lookup object is never touched, so
            ' the getter works without a loaded record.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.SourceID
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label text comes from user code if it supplies one; otherwise it comes from the language
    ''' table under key "SourceID", with "Source ID" used when no translation exists.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceID_Label As String
        Get
            Dim returnValue As String = ""
            ' When UserGetLabelDsc reports True, returnValue is returned exactly as it stands
            ' after the call. When it reports False, the empty initial value is discarded and the
            ' language lookup runs instead.
            If UserGetLabelDsc("Term1InvoiceLineID_SourceID", returnValue) Then Return returnValue
            Return XperiosLanguage.GetLanguageString("SourceID", "Source ID")
        End Get
    End Property
    ''' <summary>
    ''' In View mode the field hides itself when it has no value; in any other mode it is shown even
    ''' when empty. Example: in View mode with no Term1 lookup object, SourceID evaluates to Nothing
    ''' and this returns False.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' This calls the value getter again rather than reading the lookup
                        ' directly. In design mode it therefore sees the fixed Guid, which is not
                        ' Nothing, and returns True.
                        If Term1InvoiceLineID_SourceID Is Nothing Then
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

#Region "Term1InvoiceLineID_ActivityRate Properties"
    ''' <summary>
    ''' ActivityRate is read as a nullable Guid, not a number, so its visibility test below checks
    ''' for Nothing rather than zero.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property Term1InvoiceLineID_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.ActivityRate
            End If
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_ActivityRate_Label As String
        Get
            Dim returnValue As String = ""
            ' The language key "ActivityRate" has the fallback text "Activity Rate".
            If UserGetLabelDsc("Term1InvoiceLineID_ActivityRate", returnValue) Then Return returnValue
            Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_ActivityRate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' A missing lookup object and a stored Nothing both hide the field in View
                        ' mode; the two cases cannot be told apart here.
                        If Term1InvoiceLineID_ActivityRate Is Nothing Then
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

#Region "Term1InvoiceLineID_PupilID Properties"
    ''' <summary>
    ''' PupilID on the first invoice line. It is a nullable Guid taken straight from the lookup, and
    ''' it is Nothing when no record is loaded.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "PupilID")>
    Public ReadOnly Property Term1InvoiceLineID_PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.PupilID
            End If
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_PupilID_Label As String
        Get
            Dim returnValue As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_PupilID", returnValue) Then Return returnValue
            Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_PupilID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Hidden in View mode only when no pupil Guid is available.
                        If Term1InvoiceLineID_PupilID Is Nothing Then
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

#Region "Term1InvoiceLineID_PaidValue Properties"
    ''' <summary>
    ''' PaidValue is a non-nullable Decimal. If coalesces a Nothing produced by the null-conditional
    ''' read to 0D, so a missing Term1 record reads as zero rather than raising an error.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "PaidValue")>
    Public ReadOnly Property Term1InvoiceLineID_PaidValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode yields Decimal.One, which is non-zero, so the visibility rule below
                ' shows the field in the designer.
                Return Decimal.One
            Else
                Return If(Term1InvoiceLineID_DLInvoiceLineLK?.PaidValue, 0D)
            End If
        End Get
    End Property
    ''' <summary>
    ''' The display string comes from user code first; otherwise it uses the "c" currency format of
    ''' the current culture. Example: 12.5 becomes the culture's currency rendering of 12.50, and a
    ''' missing record renders as the currency form of zero.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_PaidValue_Formatted As String
        Get
            Dim returnValue As String = ""
            ' UserGetFormattedValue works like the label hook: True means its returnValue is used
            ' as is.
            If UserGetFormattedValue("Term1InvoiceLineID_PaidValue", returnValue) Then Return returnValue
            Return String.Format("{0:c}", Term1InvoiceLineID_PaidValue)
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_PaidValue_Label As String
        Get
            Dim returnValue As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_PaidValue", returnValue) Then Return returnValue
            Return XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_PaidValue")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' A genuine paid value of 0 and a missing record both give 0 here, so both
                        ' hide the field in View mode.
                        If Term1InvoiceLineID_PaidValue() = 0 Then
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

#Region "Term1InvoiceLineID_Reference Properties"
    ''' <summary>
    ''' The attribute also carries MaxLength 100 for the Reference column. This getter does not
    ''' truncate, so it returns whatever length the lookup holds.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
    Public ReadOnly Property Term1InvoiceLineID_Reference As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode text is a literal string returned without touching the lookup.
                Return "(Reference Value)"
            Else
                ' The result is Nothing when the Term1 lookup object is Nothing.
                Return Term1InvoiceLineID_DLInvoiceLineLK?.Reference
            End If
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_Reference_Label As String
        Get
            Dim returnValue As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_Reference", returnValue) Then Return returnValue
            Return XperiosLanguage.GetLanguageString("Reference", "Reference")
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_Reference_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Reference")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Visual Basic string equality treats Nothing as equal to "", so this
                        ' single test hides the field in View mode both for a missing record and
                        ' for a blank reference.
                        If Term1InvoiceLineID_Reference() = "" Then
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

#End Region

#Region "TransLine 2 Properties"

#Region "Term2InvoiceLineID_TransID Properties"
    ''' <summary>
    ''' From here on, fields read the second invoice line through
    ''' Term2InvoiceLineID_DLInvoiceLineLK. TransID is a non-nullable Guid, and a missing record
    ''' coalesces to Guid.Empty.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransID")>
    Public ReadOnly Property Term2InvoiceLineID_TransID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(Term2InvoiceLineID_DLInvoiceLineLK?.TransID, Guid.Empty)
            End If
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_TransID_Label As String
        Get
            Dim returnValue As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_TransID", returnValue) Then Return returnValue
            Return XperiosLanguage.GetLanguageString("TransID", "Trans ID")
        End Get
    End Property
    ''' <summary>
    ''' Unlike most field flags, this one performs no emptiness test. Both branches of the ViewMode
    ''' check return True, so TransID is shown in every mode unless user code hides it.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_TransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_TransID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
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

#Region "Term2InvoiceLineID_TransLineNo Properties"
    ''' <summary>
    ''' TransLineNo is an Integer that falls back to 0 when the Term2 lookup object is Nothing.
    ''' Design mode returns 1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public ReadOnly Property Term2InvoiceLineID_TransLineNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(Term2InvoiceLineID_DLInvoiceLineLK?.TransLineNo, 0)
            End If
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_TransLineNo_Label As String
        Get
            Dim returnValue As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_TransLineNo", returnValue) Then Return returnValue
            Return XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_TransLineNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_TransLineNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' A line number of 0, whether stored or produced by the fallback, hides
                        ' the field in View mode.
                        If Term2InvoiceLineID_TransLineNo() = 0 Then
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

#Region "Term2InvoiceLineID_VATCode Properties"
    ''' <summary>
    ''' VATCode is a non-nullable Guid that coalesces to Guid.Empty when no Term2 record is loaded.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATCode")>
    Public ReadOnly Property Term2InvoiceLineID_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(Term2InvoiceLineID_DLInvoiceLineLK?.VATCode, Guid.Empty)
            End If
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_VATCode_Label As String
        Get
            Dim returnValue As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_VATCode", returnValue) Then Return returnValue
            ' The label key and its fallback text are both "VATCode", with no space inserted.
            Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
        End Get
    End Property
    ''' <summary>
    ''' VATCode follows the same always-visible rule as TransID: when user code leaves visibility
    ''' unspecified, it is shown in View mode and in every other mode alike.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_VATCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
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

#Region "Term2InvoiceLineID_VATRate Properties"
    ''' <summary>
    ''' VATRate is a Single that falls back to 0.0F when no record is loaded. Design mode returns
    ''' 1.0F.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property Term2InvoiceLineID_VATRate As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            Else
                Return If(Term2InvoiceLineID_DLInvoiceLineLK?.VATRate, 0.0F)
            End If
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_VATRate_Formatted As String
        Get
            Dim returnValue As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_VATRate", returnValue) Then Return returnValue
            ' The default "{0}" format adds no percent sign or fixed decimals. Example: a rate of
            ' 20 renders as "20", and 17.5 renders as "17.5" under a culture that uses a dot as
            ' the decimal separator.
            Return String.Format("{0}", Term2InvoiceLineID_VATRate)
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_VATRate_Label As String
        Get
            Dim returnValue As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_VATRate", returnValue) Then Return returnValue
            Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_VATRate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' This is an exact floating-point comparison with zero. Any non-zero rate,
                        ' however small, keeps the field visible in View mode.
                        If Term2InvoiceLineID_VATRate() = 0 Then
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

#Region "Term2InvoiceLineID_Cost Properties"
    ''' <summary>
    ''' Cost is a Decimal that falls back to 0D for a missing Term2 record.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property Term2InvoiceLineID_Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return Decimal.One
            Else
                Return If(Term2InvoiceLineID_DLInvoiceLineLK?.Cost, 0D)
            End If
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_Cost_Formatted As String
        Get
            Dim returnValue As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_Cost", returnValue) Then Return returnValue
            ' With no user override, Cost is rendered in the current culture's currency format, in
            ' the same way as PaidValue.
            Return String.Format("{0:c}", Term2InvoiceLineID_Cost)
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_Cost_Label As String
        Get
            Dim returnValue As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_Cost", returnValue) Then Return returnValue
            Return XperiosLanguage.GetLanguageString("Cost", "Cost")
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Cost")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' A zero cost is hidden in View mode but still shown in other modes.
                        If Term2InvoiceLineID_Cost() = 0 Then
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

#Region "Term2InvoiceLineID_Subsidy Properties"
    ''' <summary>
    ''' Subsidy is a nullable Guid. It is Nothing either when the Term2 lookup object is Nothing or
    ''' when the line carries no subsidy value.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property Term2InvoiceLineID_Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Term2InvoiceLineID_DLInvoiceLineLK?.Subsidy
            End If
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_Subsidy_Label As String
        Get
            Dim returnValue As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_Subsidy", returnValue) Then Return returnValue
            Return XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Subsidy")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' In View mode the field is hidden exactly when the Guid is Nothing;
                        ' design mode's fixed Guid keeps it visible.
                        If Term2InvoiceLineID_Subsidy Is Nothing Then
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

#Region "Term2InvoiceLineID_SubsidyAmt Properties"
    ''' <summary>
    ''' SubsidyAmt is a Decimal that coalesces to 0D. It is read independently of Subsidy, so the
    ''' two can disagree, for example a Subsidy Guid alongside a zero amount.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term2InvoiceLineID_SubsidyAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return Decimal.One
            Else
                Return If(Term2InvoiceLineID_DLInvoiceLineLK?.SubsidyAmt, 0D)
            End If
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_SubsidyAmt_Formatted As String
        Get
            Dim returnValue As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_SubsidyAmt", returnValue) Then Return returnValue
            ' The fallback format is the currency format, as used for Cost and PaidValue.
            Return String.Format("{0:c}", Term2InvoiceLineID_SubsidyAmt)
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_SubsidyAmt_Label As String
        Get
            Dim returnValue As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_SubsidyAmt", returnValue) Then Return returnValue
            Return XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_SubsidyAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SubsidyAmt")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Both a zero amount and a missing record hide the field in View mode.
                        If Term2InvoiceLineID_SubsidyAmt() = 0 Then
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

#Region "Term2InvoiceLineID_SubsidyTransLineID Properties"
    ''' <summary>
    ''' SubsidyTransLineID is read as a nullable Guid from the Term2 lookup. It is Nothing when that
    ''' object is Nothing. Design mode returns the same fixed Guid used by the other Guid fields.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term2InvoiceLineID_SubsidyTransLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Term2InvoiceLineID_DLInvoiceLineLK?.SubsidyTransLineID
            End If
        End Get
    End Property
#End Region

#End Region

End Class
