' Exposes an invoice line's unit charge to the UI, with its formatted text, label, visibility and
' tooltip. The value comes from the line's item model, or else from a linked view model when no
' item model is present. Setting it writes only to the item model, raises change notifications and
' flags the model, the view model and, when attached, the parent collection as modified. Each
' companion property asks a user hook first and falls back to a built-in default.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Windows 

Partial Public Class DLInvoiceLineViewModel

#Region "Properties"

















    Public ReadOnly Property UnitCharge_Formatted As String
        Get
            Dim Formatted As String = ""
            If Not UserGetFormattedValue("UnitCharge", Formatted) Then
                ' "{0:c}" formats with the current culture's currency settings, so 12.5 becomes
                ' "£12.50" under en-GB and "$12.50" under en-US. A user-supplied format takes
                ' precedence.
                Formatted = String.Format("{0:c}", UnitCharge)
            End If
            Return Formatted
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "UnitCharge")>
    Public Property UnitCharge As Decimal
        Get
            ' Design mode returns a fixed 1 so the designer shows a sample value without any
            ' backing data.
            If Bootstrapper.IsDesignMode Then
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.UnitCharge
            ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
                Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("UnitCharge")
            Else
                Return 0D
            End If
        End Get
        Set(value As Decimal)
            ' With no item model the assignment is dropped, even when a linked view model supplies
            ' the value the getter reads.
            If ItemModel IsNot Nothing Then
                ' The old value is kept before the change so PropertyModified can receive it.
                Dim OldValue As Decimal = ItemModel.UnitCharge
                If ChangePropertyValue(ItemModel.UnitCharge, value, "UnitCharge") Then
                    RaisePropertyChanged("UnitCharge")
                    ' UnitCharge_Formatted depends on UnitCharge, so bindings to both are
                    ' refreshed.
                    RaisePropertyChanged("UnitCharge_Formatted")
                End If
                ' The modified flags and PropertyModified run even when ChangePropertyValue
                ' returns False.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("UnitCharge", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property UnitCharge_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("UnitCharge", Label) Then
                Label = XperiosLanguage.GetLanguageString("UnitCharge", "Unit Charge")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property UnitCharge_Visible As Boolean
        Get
            ' An explicit Hide or Show from the user hook wins over the view-mode rule, and any
            ' other result hides the field.
            Select Case UserCodeCheckVisibility("UnitCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A zero charge is hidden in view mode, so a line with no charge shows no
                        ' unit charge field.
                        If UnitCharge = 0D Then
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

    Public ReadOnly Property UnitCharge_ToolTip As String
        Get
            Dim Tip As String = UserDefinedToolTip("UnitCharge")
            ' An empty user tooltip falls back to the language string keyed "UnitCharge_ToolTip".
            If Tip = "" Then
                Tip = XperiosLanguage.GetLanguageString("UnitCharge_ToolTip", "Enter Unit Charge")
            End If
            Return Tip
        End Get
    End Property















#End Region

#Region "Constructors"
#End Region

#Region "CRUD Functions"




#End Region

#Region "Command Processing"



#End Region

#Region "Standard Properties"



#End Region

#Region "Advanced Properties"




#End Region

#Region "Custom Property Code"
#End Region
End Class
