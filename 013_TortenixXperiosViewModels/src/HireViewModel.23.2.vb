' Exposes fields of the invoice line reached through Term4InvoiceLineID_DLInvoiceLineLK as
' read-only properties, grouped per field into a value, for some fields a formatted string, a
' label and a visibility flag. Value getters read straight from the lookup object, so they reflect
' whatever that object holds at the moment a view reads them. Label, formatted and visibility
' getters first ask the user-code hooks UserGetLabelDsc, UserGetFormattedValue and
' UserCodeCheckVisibility with the key "Term4InvoiceLineID_" plus the field name, and fall back to
' built-in defaults. Visibility can depend on the value getter and on ViewMode, so a field can
' hide itself in Browse mode when it holds nothing.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

Partial Public Class HireViewModel

#Region "DLInvoiceLine Fields"
#Region "TransID"
    ''' <summary>
    ''' Label text comes from the user hook when it reports success; otherwise the language table is
    ''' asked for key "TransID", with "Trans ID" used as the default text.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_TransID_Label As String
        Get
            Dim value As String = ""
            ' The hook fills value by reference and returns a Boolean; on False, whatever it wrote
            ' is replaced by the language lookup, so the empty initial string is never returned
            ' from this branch.
            If Not UserGetLabelDsc("Term4InvoiceLineID_TransID", value) Then
                value = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Maps the hook's result to a flag: NoClearValue and NoUserCode show the field, while
    ''' NoAllowEdit and any other result hide it.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_TransID_Visible AS Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoAllowEdit
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoClearValue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "TransLineNo"
    ''' <summary>
    ''' Tagged with the table and column it belongs to; reads the lookup on every get and keeps no
    ''' cached copy.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public ReadOnly Property Term4InvoiceLineID_TransLineNo As Integer
        Get
            ' In design mode the getter returns a fixed 1 without touching the lookup, so
            ' designers can render the field with no loaded data.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            ' If the lookup is Nothing, the null-conditional yields Nothing, which becomes 0 when
            ' assigned to an Integer, so callers cannot tell a missing line from line number 0.
            Dim retVal As Integer = Me.Term4InvoiceLineID_DLInvoiceLineLK?.TransLineNo
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_TransLineNo_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_TransLineNo", value) Then
                value = XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Same mapping as the other visibility getters, with an extra rule for NoUserCode that depends
    ''' on both the view mode and the field's value.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_TransLineNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_TransLineNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoAllowEdit
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoClearValue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
                    ' Only Browse mode hides empty values; in any other mode a NoUserCode result
                    ' always shows the field, even when it holds 0.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Example: with no lookup loaded the value reads as 0, so in Browse mode
                        ' the field is hidden; a line number of 3 keeps it visible.
                        If Me.Term4InvoiceLineID_TransLineNo = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region

#Region "VATCode"
    ''' <summary>
    ''' Non-nullable Guid property: a missing lookup yields the default Guid value rather than
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATCode")>
    Public ReadOnly Property Term4InvoiceLineID_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing from the null-conditional converts to the Guid default, so this getter never
            ' returns Nothing.
            Dim retVal As Guid = Me.Term4InvoiceLineID_DLInvoiceLineLK?.VATCode
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_VATCode_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_VATCode", value) Then
                value = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Unlike the numeric fields, this flag has no Browse-mode check, so NoUserCode shows the field
    ''' whatever its value.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoAllowEdit
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoClearValue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region
#Region "VATRate"
    ''' <summary>
    ''' Single-precision value read from the lookup; a missing lookup reads as 0, and design mode
    ''' returns 1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property Term4InvoiceLineID_VATRate As Single
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Dim retVal As Single = Me.Term4InvoiceLineID_DLInvoiceLineLK?.VATRate
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' Uses the user hook's formatted text when it succeeds; otherwise the plain "{0}" format,
    ''' which applies the current culture's number rules with no currency symbol.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_VATRate_Formatted As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_VATRate", value) Then
                ' Example: a rate of 17.5 becomes "17.5" under an invariant-style culture, or
                ' "17,5" where the comma is the decimal separator.
                value = String.Format("{0}", Me.Term4InvoiceLineID_VATRate)
            End If

            Return value
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_VATRate_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_VATRate", value) Then
                value = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' A rate of exactly 0, including the 0 that a missing lookup produces, hides the field in
    ''' Browse mode when the hook returns NoUserCode.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoAllowEdit
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoClearValue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If Me.Term4InvoiceLineID_VATRate = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region
#Region "Cost"
    ''' <summary>
    ''' Decimal amount from the lookup; the null-conditional result converts to 0 when the lookup is
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property Term4InvoiceLineID_Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Dim retVal As Decimal = Me.Term4InvoiceLineID_DLInvoiceLineLK?.Cost
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the "{0:c}" currency format, so the symbol, separators and decimal places
    ''' follow the current culture.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Cost_Formatted As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_Cost", value) Then
                ' Example: 12.5 formats as "£12.50" under en-GB and "$12.50" under en-US.
                value = String.Format("{0:c}", Me.Term4InvoiceLineID_Cost)
            End If

            Return value
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Cost_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_Cost", value) Then
                value = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' A zero cost hides the field in Browse mode; negative amounts are not zero and stay visible.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoAllowEdit
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoClearValue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If Me.Term4InvoiceLineID_Cost = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region
#Region "Subsidy"
    ''' <summary>
    ''' Nullable Guid: a missing lookup or an unset subsidy both come back as Nothing, which the
    ''' visibility getter treats as empty.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property Term4InvoiceLineID_Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim retVal As Guid? = Me.Term4InvoiceLineID_DLInvoiceLineLK?.Subsidy
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Subsidy_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_Subsidy", value) Then
                value = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoAllowEdit
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoClearValue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' For this nullable field, emptiness means no value at all rather than a
                        ' zero, so HasValue drives the Browse-mode hiding.
                        If Me.Term4InvoiceLineID_Subsidy.HasValue = False Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region
#Region "SubsidyAmt"
    ''' <summary>
    ''' Decimal amount read from the lookup; a missing lookup reads as 0, and design mode returns 1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term4InvoiceLineID_SubsidyAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Dim retVal As Decimal = Me.Term4InvoiceLineID_DLInvoiceLineLK?.SubsidyAmt
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the "{0:c}" currency format, so the symbol, separators and decimal places
    ''' follow the current culture.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SubsidyAmt_Formatted As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_SubsidyAmt", value) Then
                value = String.Format("{0:c}", Me.Term4InvoiceLineID_SubsidyAmt)
            End If

            Return value
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SubsidyAmt_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_SubsidyAmt", value) Then
                value = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SubsidyAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoAllowEdit
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoClearValue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' In Browse mode a subsidy amount of 0 hides the field; any other amount,
                        ' positive or negative, keeps it visible.
                        If Me.Term4InvoiceLineID_SubsidyAmt = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region
#Region "SubsidyTransLineID"
    ''' <summary>
    ''' Nullable Guid read from the lookup. It has no label or visibility companion here, so views
    ''' binding to one get no value from these properties.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term4InvoiceLineID_SubsidyTransLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Stays Nothing both when the lookup is absent and when the line has no subsidy
            ' transaction line, so callers cannot tell these two cases apart from the value alone.
            Dim retVal As Guid? = Me.Term4InvoiceLineID_DLInvoiceLineLK?.SubsidyTransLineID
            Return retVal
        End Get
    End Property




#End Region
#Region "Bursary1"




#End Region
#Region "Bursary2"




#End Region
#Region "Bursary1Amt"



#End Region
#Region "Bursary2Amt"



#End Region
#Region "Remission"




#End Region
#Region "RemissionAmt"



#End Region
#Region "DiscountCodeID"




#End Region
#Region "DiscountCodeAmt"

#End Region
#End Region

End Class
