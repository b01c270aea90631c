Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel

    Inherits PupilActivityViewModel

    Public ReadOnly Property Term4InvoiceLineID_GoodsValue_Formatted() As String
        Get
            Dim retVariable As String = ""

            If UserGetFormattedValue("Term4InvoiceLineID_GoodsValue", retVariable) = False Then
                retVariable = String.Format("{0:c}", Me.Term4InvoiceLineID_GoodsValue)
            End If

            Return retVariable
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_GoodsValue_Label() As String
        Get
            Dim retVariable As String = ""

            If UserGetLabelDsc("Term4InvoiceLineID_GoodsValue", retVariable) = False Then
                retVariable = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If

            Return retVariable
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_GoodsValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideNullValues
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Term4InvoiceLineID_GoodsValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term4InvoiceLineID_VATValue() As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If

            Dim invoLine = Me.Term4InvoiceLineID_DLInvoiceLineLK
            If invoLine Is Nothing Then
                Return Nothing
            Else
                Return invoLine.VATValue
            End If
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_VATValue_Formatted() As String
        Get
            Dim retVariable As String = ""

            If UserGetFormattedValue("Term4InvoiceLineID_VATValue", retVariable) = False Then
                retVariable = String.Format("{0:c}", Me.Term4InvoiceLineID_VATValue)
            End If

            Return retVariable
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_VATValue_Label() As String
        Get
            Dim retVariable As String = ""

            If UserGetLabelDsc("Term4InvoiceLineID_VATValue", retVariable) = False Then
                retVariable = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If

            Return retVariable
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_VATValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideNullValues
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Term4InvoiceLineID_VATValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=255)>
    Public ReadOnly Property Term4InvoiceLineID_Narrative() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Narrative Value)"
            End If

            Dim invoLine = Me.Term4InvoiceLineID_DLInvoiceLineLK
            If invoLine Is Nothing Then
                Return Nothing
            Else
                Return invoLine.Narrative
            End If
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Narrative_Label() As String
        Get
            Dim retVariable As String = ""

            If UserGetLabelDsc("Term4InvoiceLineID_Narrative", retVariable) = False Then
                retVariable = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If

            Return retVariable
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Narrative_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideNullValues
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Term4InvoiceLineID_Narrative = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term4InvoiceLineID_LedgerCode() As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim invoLine = Me.Term4InvoiceLineID_DLInvoiceLineLK
            If invoLine Is Nothing Then
                Return Nothing
            Else
                Return invoLine.LedgerCode
            End If
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_LedgerCode_Label() As String
        Get
            Dim retVariable As String = ""

            If UserGetLabelDsc("Term4InvoiceLineID_LedgerCode", retVariable) = False Then
                retVariable = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If

            Return retVariable
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_LedgerCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideNullValues
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term4InvoiceLineID_ServiceType() As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim invoLine = Me.Term4InvoiceLineID_DLInvoiceLineLK
            If invoLine Is Nothing Then
                Return Nothing
            Else
                Return invoLine.ServiceType
            End If
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_ServiceType_Label() As String
        Get
            Dim retVariable As String = ""

            If UserGetLabelDsc("Term4InvoiceLineID_ServiceType", retVariable) = False Then
                retVariable = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If

            Return retVariable
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_ServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideNullValues
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term4InvoiceLineID_SourceType() As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Nothing
            End If

            Dim invoLine = Me.Term4InvoiceLineID_DLInvoiceLineLK
            If invoLine Is Nothing Then
                Return Nothing
            Else
                Return invoLine.SourceType
            End If
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceType_Formatted() As String
        Get
            Dim retVariable As String = ""

            If UserGetFormattedValue("Term4InvoiceLineID_SourceType", retVariable) = False Then
                Select Case Term4InvoiceLineID_SourceType
                    Case 0
                        retVariable = "Manual"
                    Case 1
                        retVariable = "Tuition Charge"
                    Case 11
                        retVariable = "Audition"
                    Case 12
                        retVariable = "Event Charge"
                    Case 13
                        retVariable = "Study Charge"
                    Case 15
                        retVariable = "Exam Session Charge"
                    Case 16
                        retVariable = "Group Membership Extra"
                    Case 17
                        retVariable = "Event Extra"
                    Case 18
                        retVariable = "Exam Session Accompanist"
                    Case 19
                        retVariable = "Delivery Charge"
                    Case 2
                        retVariable = "Group Membership"
                    Case 3
                        retVariable = "Hire Charge"
                    Case 4
                        retVariable = "School Contract"
                    Case 5
                        retVariable = "Tuition Subsidy"
                    Case 6
                        retVariable = "Hire Subsidy"
                    Case Else
                        retVariable = ""
                End Select

            End If

            Return retVariable
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceType_Label() As String
        Get
            Dim retVariable As String = ""

            If UserGetLabelDsc("Term4InvoiceLineID_SourceType", retVariable) = False Then
                retVariable = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If

            Return retVariable
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideNullValues
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceType_Manual_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_Manual")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideNullValues
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceType_TuitionCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_TuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideNullValues
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceType_Audition_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideNullValues
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceType_EventCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_EventCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideNullValues
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceType_StudyCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_StudyCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideNullValues
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceType_ExamSessionCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_ExamSessionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideNullValues
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceType_GroupMembershipExtra_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_GroupMembershipExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideNullValues
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceType_EventExtra_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_EventExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideNullValues
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceType_ExamSessionAccompanist_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_ExamSessionAccompanist")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideNullValues
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceType_DeliveryCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideNullValues
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceType_GroupMembership_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideNullValues
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceType_HireCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_HireCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideNullValues
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceType_SchoolContract_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_SchoolContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideNullValues
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceType_TuitionSubsidy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_TuitionSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideNullValues
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceType_HireSubsidy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_HireSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideNullValues
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term4InvoiceLineID_SourceID() As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim invoLine = Me.Term4InvoiceLineID_DLInvoiceLineLK
            If invoLine Is Nothing Then
                Return Nothing
            Else
                Return invoLine.SourceID
            End If
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceID_Label() As String
        Get
            Dim retVariable As String = ""

            If UserGetLabelDsc("Term4InvoiceLineID_SourceID", retVariable) = False Then
                retVariable = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If

            Return retVariable
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideNullValues
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Term4InvoiceLineID_SourceID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property Term4InvoiceLineID_ActivityRate() As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim invoLine = Me.Term4InvoiceLineID_DLInvoiceLineLK
            If invoLine Is Nothing Then
                Return Nothing
            Else
                Return invoLine.ActivityRate
            End If
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_ActivityRate_Label() As String
        Get
            Dim retVariable As String = ""

            If UserGetLabelDsc("Term4InvoiceLineID_ActivityRate", retVariable) = False Then
                retVariable = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If

            Return retVariable
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_ActivityRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideNullValues
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Term4InvoiceLineID_ActivityRate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "PupilID")>
    Public ReadOnly Property Term4InvoiceLineID_PupilID() As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim invoLine = Me.Term4InvoiceLineID_DLInvoiceLineLK
            If invoLine Is Nothing Then
                Return Nothing
            Else
                Return invoLine.PupilID
            End If
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_PupilID_Label() As String
        Get
            Dim retVariable As String = ""

            If UserGetLabelDsc("Term4InvoiceLineID_PupilID", retVariable) = False Then
                retVariable = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If

            Return retVariable
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_PupilID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideNullValues
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Term4InvoiceLineID_PupilID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "PaidValue")>
    Public ReadOnly Property Term4InvoiceLineID_PaidValue() As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If

            Dim invoLine = Me.Term4InvoiceLineID_DLInvoiceLineLK
            If invoLine Is Nothing Then
                Return Nothing
            Else
                Return invoLine.PaidValue
            End If
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_PaidValue_Formatted() As String
        Get
            Dim retVariable As String = ""

            If UserGetFormattedValue("Term4InvoiceLineID_PaidValue", retVariable) = False Then
                retVariable = String.Format("{0:c}", Me.Term4InvoiceLineID_PaidValue)
            End If

            Return retVariable
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_PaidValue_Label() As String
        Get
            Dim retVariable As String = ""

            If UserGetLabelDsc("Term4InvoiceLineID_PaidValue", retVariable) = False Then
                retVariable = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If

            Return retVariable
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_PaidValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideNullValues
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Term4InvoiceLineID_PaidValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
    Public ReadOnly Property Term4InvoiceLineID_Reference() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Reference Value)"
            End If

            Dim invoLine = Me.Term4InvoiceLineID_DLInvoiceLineLK
            If invoLine Is Nothing Then
                Return Nothing
            Else
                Return invoLine.Reference
            End If
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Reference_Label() As String
        Get
            Dim retVariable As String = ""

            If UserGetLabelDsc("Term4InvoiceLineID_Reference", retVariable) = False Then
                retVariable = XperiosLanguage.GetLanguageString("Reference", "Reference")
            End If

            Return retVariable
        End Get
    End Property

End Class
