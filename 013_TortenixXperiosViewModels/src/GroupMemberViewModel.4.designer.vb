Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel














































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



End Class
