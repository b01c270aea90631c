Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel



#Region "Field methods for LK: tblDLInvoiceLine, Term: Term5InvoiceLineID"
    ''' <summary>
    ''' Every field in this region reads from the Term5 invoice line lookup. Each comes with label
    ''' and visibility companions, and some also have a formatted one. The key passed to the
    ''' user-code hooks is a string literal, so renaming a property does not change its key.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term5InvoiceLineID_GoodsValue As Decimal
        Get
            ' Design mode returns a fixed value before the lookup is read, so the designer needs
            ' no loaded invoice line.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Return m_Term5InvoiceLineID_DLInvoiceLineLK?.GoodsValue
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_GoodsValue_Formatted As String
        Get
            Dim ReturnValue As String = ""
            ' A value from user code replaces the default currency text entirely.
            If Not UserGetFormattedValue("Term5InvoiceLineID_GoodsValue", ReturnValue) Then
                ' "{0:c}" uses the current culture's currency symbol and decimal places. For
                ' example, 12.5 shows as "£12.50" under en-GB and "$12.50" under en-US.
                ReturnValue = String.Format("{0:c}", Term5InvoiceLineID_GoodsValue)
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_GoodsValue_Label As String
        Get
            Dim ReturnValue As String = ""
            ' A label from user code wins. Otherwise the language string is looked up by key, with
            ' the English text as the default.
            If Not UserGetLabelDsc("Term5InvoiceLineID_GoodsValue", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            ' User code decides first. Show or Hide is final, and only Notspecified falls through
            ' to the built-in rule below.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.ModelState.Create, Core.ModelState.Edit, Core.ModelState.Read

                            ' A zero goods value hides the field in Create, Edit and Read, while
                            ' any other view mode shows it regardless of value. Design mode
                            ' returns 1, so the field stays visible in the designer.
                            If Term5InvoiceLineID_GoodsValue = 0 Then Return False
                            Return True

                        Case Else
                            Return True
                    End Select
                ' Any visibility result other than Hide, Show or Notspecified hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term5InvoiceLineID_VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Return m_Term5InvoiceLineID_DLInvoiceLineLK?.VATValue
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_VATValue_Formatted As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetFormattedValue("Term5InvoiceLineID_VATValue", ReturnValue) Then
                ' Formatted with the current culture's currency, the same way as the goods value.
                ReturnValue = String.Format("{0:c}", Term5InvoiceLineID_VATValue)
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_VATValue_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_VATValue", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.ModelState.Create, Core.ModelState.Edit, Core.ModelState.Read

                            ' A zero VAT value hides the field in Create, Edit and Read. Design
                            ' mode returns 1, so the designer still shows it.
                            If Term5InvoiceLineID_VATValue = 0 Then Return False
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
    ''' MaxLength describes the editor field only. This read-only getter neither checks nor trims
    ''' the length.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=1000)>
    Public ReadOnly Property Term5InvoiceLineID_Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is non-empty, so the visibility rule shows the field in the
                ' designer.
                Return "(Narrative Value)"
            End If

            ' When no invoice line is linked, ?. yields Nothing for the narrative instead of
            ' throwing.
            Return m_Term5InvoiceLineID_DLInvoiceLineLK?.Narrative
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_Narrative_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_Narrative", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.ModelState.Create, Core.ModelState.Edit, Core.ModelState.Read

                            ' In VB, comparing Nothing with "" using = gives True. So a narrative
                            ' that is Nothing is hidden just like an empty one. That includes the
                            ' case where no invoice line is loaded and ?. yields Nothing.
                            If Term5InvoiceLineID_Narrative = "" Then Return False
                            Return True

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term5InvoiceLineID_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode a fixed Guid is returned and the lookup field is never read.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return m_Term5InvoiceLineID_DLInvoiceLineLK?.LedgerCode
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_LedgerCode_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_LedgerCode", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.ModelState.Create, Core.ModelState.Edit, Core.ModelState.Read

                            ' Both ViewMode branches show the field. Only a Hide from user code,
                            ' or a visibility result outside the three named values, can hide the
                            ' ledger code.
                            Return True

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term5InvoiceLineID_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return m_Term5InvoiceLineID_DLInvoiceLineLK?.ServiceType
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_ServiceType_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_ServiceType", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.ModelState.Create, Core.ModelState.Edit, Core.ModelState.Read

                            ' As with the ledger code, the built-in rule always shows the service
                            ' type, so hiding it is left to user code.
                            Return True

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term5InvoiceLineID_SourceType As Byte
        Get
            ' Design mode returns 0, which the formatted property shows as "Manual".
            If Bootstrapper.IsDesignMode Then
                Return 0
            End If

            Return m_Term5InvoiceLineID_DLInvoiceLineLK?.SourceType
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SourceType_Formatted As String
        Get
            Dim ReturnValue As String = ""
            ' When user code supplies a formatted value, it is returned at the final Return.
            ' Otherwise each case below returns at once, so the final Return is reached only
            ' through the override.
            If Not UserGetFormattedValue("Term5InvoiceLineID_SourceType", ReturnValue) Then
                ' Select Case matches by value, so listing the cases out of numeric order (11
                ' before 2) has no effect. Codes with no case, such as 7 to 10, 14 and anything
                ' above 21, format as an empty string.
                Select Case Term5InvoiceLineID_SourceType
                    Case 0
                        Return "Manual"
                    Case 1
                        Return "Tuition Charge"
                    Case 11
                        Return "Audition"
                    Case 12
                        Return "Event Charge"
                    Case 13
                        Return "Study Charge"
                    Case 15
                        Return "Exam Session Charge"
                    Case 16
                        Return "Group Membership Extra"
                    Case 17
                        Return "Event Extra"
                    Case 18
                        Return "Exam Session Accompanist"
                    Case 19
                        Return "Delivery Charge"
                    Case 2
                        Return "Group Membership"
                    Case 20
                        Return "Exam Certificate Cost"
                    Case 21
                        Return "Resource Purchase"
                    Case 3
                        Return "Hire Charge"
                    Case 4
                        Return "School Contract"
                    Case 5
                        Return "Tuition Subsidy"
                    Case 6
                        Return "Hire Subsidy"
                    Case Else
                        Return ""
                End Select
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_SourceType_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_SourceType", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_SourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.ModelState.Create, Core.ModelState.Edit, Core.ModelState.Read

                            ' The built-in rule always shows the source type, whatever its value,
                            ' including 0.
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
    ''' The per-option source type flags ignore ViewMode and the current value. Each option shows
    ''' unless user code hides it. The key is the source type key followed by the option name.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_Manual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_Manual")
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

    Public ReadOnly Property Term5InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_TuitionCharge")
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

    Public ReadOnly Property Term5InvoiceLineID_SourceType_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_Audition")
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

    Public ReadOnly Property Term5InvoiceLineID_SourceType_EventCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_EventCharge")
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

    Public ReadOnly Property Term5InvoiceLineID_SourceType_StudyCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_StudyCharge")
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

    Public ReadOnly Property Term5InvoiceLineID_SourceType_ExamSessionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_ExamSessionCharge")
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

    Public ReadOnly Property Term5InvoiceLineID_SourceType_GroupMembershipExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_GroupMembershipExtra")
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

    Public ReadOnly Property Term5InvoiceLineID_SourceType_EventExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_EventExtra")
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

    Public ReadOnly Property Term5InvoiceLineID_SourceType_ExamSessionAccompanist_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_ExamSessionAccompanist")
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

    Public ReadOnly Property Term5InvoiceLineID_SourceType_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_DeliveryCharge")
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

    Public ReadOnly Property Term5InvoiceLineID_SourceType_GroupMembership_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_GroupMembership")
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

    Public ReadOnly Property Term5InvoiceLineID_SourceType_ExamCertificateCost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_ExamCertificateCost")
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

    Public ReadOnly Property Term5InvoiceLineID_SourceType_ResourcePurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_ResourcePurchase")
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

    Public ReadOnly Property Term5InvoiceLineID_SourceType_HireCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_HireCharge")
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

    Public ReadOnly Property Term5InvoiceLineID_SourceType_SchoolContract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_SchoolContract")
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

    Public ReadOnly Property Term5InvoiceLineID_SourceType_TuitionSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_TuitionSubsidy")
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

    Public ReadOnly Property Term5InvoiceLineID_SourceType_HireSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_HireSubsidy")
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

    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term5InvoiceLineID_SourceID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return m_Term5InvoiceLineID_DLInvoiceLineLK?.SourceID
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_SourceID_Label As String
        Get
            ' The label follows the same rule as the other fields: user code first, then the
            ' language string with its English default.
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_SourceID", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_SourceID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.ModelState.Create, Core.ModelState.Edit, Core.ModelState.Read

                            ' Hidden when SourceID has no value. Because ?. yields Nothing when no
                            ' invoice line is linked, a missing line also hides it.
                            If Term5InvoiceLineID_SourceID Is Nothing Then Return False
                            Return True

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property Term5InvoiceLineID_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return m_Term5InvoiceLineID_DLInvoiceLineLK?.ActivityRate
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_ActivityRate_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_ActivityRate", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.ModelState.Create, Core.ModelState.Edit, Core.ModelState.Read

                            ' Hidden when the activity rate has no value, including when no
                            ' invoice line is linked.
                            If Term5InvoiceLineID_ActivityRate Is Nothing Then Return False
                            Return True

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "PupilID")>
    Public ReadOnly Property Term5InvoiceLineID_PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return m_Term5InvoiceLineID_DLInvoiceLineLK?.PupilID
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_PupilID_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_PupilID", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.ModelState.Create, Core.ModelState.Edit, Core.ModelState.Read

                            ' Hidden when the pupil id has no value, including when no invoice
                            ' line is linked.
                            If Term5InvoiceLineID_PupilID Is Nothing Then Return False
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
    ''' MaxLength is an editor hint here. The getter returns the stored text as it is.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
    Public ReadOnly Property Term5InvoiceLineID_Reference As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Reference Value)"
            End If

            Return m_Term5InvoiceLineID_DLInvoiceLineLK?.Reference
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_Reference_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_Reference", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("Reference", "Reference")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_Reference_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Reference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.ModelState.Create, Core.ModelState.Edit, Core.ModelState.Read

                            ' As with the narrative, a reference that is Nothing or empty hides
                            ' the field in Create, Edit and Read.
                            If Term5InvoiceLineID_Reference = "" Then Return False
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
    ''' MaxLength is an editor hint here. The getter returns the stored text as it is.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "CalculationDsc", MaxLength:=10000)>
    Public ReadOnly Property Term5InvoiceLineID_CalculationDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is non-empty, so the field shows in the designer.
                Return "(CalculationDsc Value)"
            End If

            Return m_Term5InvoiceLineID_DLInvoiceLineLK?.CalculationDsc
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_CalculationDsc_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_CalculationDsc", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("CalculationDsc", "Calculation")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_CalculationDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_CalculationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.ModelState.Create, Core.ModelState.Edit, Core.ModelState.Read

                            ' A calculation description that is Nothing or empty hides the field
                            ' in Create, Edit and Read. Any other view mode shows it.
                            If Term5InvoiceLineID_CalculationDsc = "" Then Return False
                            Return True

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "Field methods for LK: tblDLInvoiceLine, Term: Term6InvoiceLineID"

    ''' <summary>
    ''' This region reads a separate lookup field from the Term5 region, and exposes only the
    ''' transaction id of that line.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransID")>
    Public ReadOnly Property Term6InvoiceLineID_TransID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' This value comes from the Term6 invoice line, not the Term5 line used above.
            Return m_Term6InvoiceLineID_DLInvoiceLineLK?.TransID
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_TransID_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_TransID", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_TransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.ModelState.Create, Core.ModelState.Edit, Core.ModelState.Read

                            ' The transaction id is always shown by the built-in rule. Only user
                            ' code can hide it.
                            Return True

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


End Class
