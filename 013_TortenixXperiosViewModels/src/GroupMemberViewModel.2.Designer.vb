Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel

#Region " Property: 'Pupil Invoice Lines'.'Discount Dsc' "


#End Region

#Region " Property: 'Pupil Invoice Lines'.'Sibling Discount Type' "

    ''' <summary>
    ''' Pupil Invoice Lines'.'Sibling Discount Type' ( [tblDLInvoiceLine].[SiblingDiscountType] )
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountType As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "P"
            Else
                Dim obj As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK
                If obj Is Nothing Then
                    Return Nothing
                Else
                    Return CType(obj.SiblingDiscountType, String)
                End If
            End If

        End Get
    End Property


    ''' <summary>
    ''' Pupil Invoice Lines'.'Sibling Discount Type' ( [tblDLInvoiceLine].[SiblingDiscountType] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_SiblingDiscountType_Formatted() As String
        Get
            Dim Result As String = ""

            If Not UserGetFormattedValue("Term6InvoiceLineID_SiblingDiscountType", Result) Then
                If Term6InvoiceLineID_SiblingDiscountType Is Nothing Then Return ""
                Select Case Term6InvoiceLineID_SiblingDiscountType
                    Case "P" : Return "Percentage"
                    Case "V" : Return "Value"
                    Case Else : Return ""
                End Select
            End If

            Return Result
        End Get
    End Property



#End Region

#Region " Property: 'Pupil Invoice Lines'.'Sibling Discount Type'.'Percentage' "


#End Region

#Region " Property: 'Pupil Invoice Lines'.'Sibling Discount Type'.'Value' "


#End Region

#Region " Property: 'Pupil Invoice Lines'.'Sibling Discount Value' "






#End Region

#Region " Property: 'Pupil Invoice Lines'.'Sibling Discount' "






#End Region

#Region " Property: 'Pupil Invoice Lines'.'Multi Discount Type' "





#End Region

#Region " Property: 'Pupil Invoice Lines'.'Multi Discount Value' "






#End Region

#Region " Property: 'Pupil Invoice Lines'.'Multi Discount' "






#End Region

#Region " Property: 'Pupil Invoice Lines'.'Discount' "






#End Region

#Region " Property: 'Pupil Invoice Lines'.'Goods Value' "






#End Region

#Region " Property: 'Pupil Invoice Lines'.'VATValue' "






#End Region

#Region " Property: 'Pupil Invoice Lines'.'Narrative' "





#End Region

#Region " Property: 'Pupil Invoice Lines'.'Ledger Code' "





#End Region

#Region " Property: 'Pupil Invoice Lines'.'Service Type' "





#End Region

#Region " Property: 'Pupil Invoice Lines'.'Source Type' "






#End Region

#Region " Property: 'Pupil Invoice Lines'.'Source Type'.'Manual' "


#End Region

End Class
