Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Partial Class DLAdjustmentViewModel























  ''' <summary>
  ''' A credit shows as a negative TransValue, which becomes a positive refund. For example,
  ''' -25.00 gives 25.00, while +10.00 or a status of "P" gives 0.
  ''' </summary>
  Public ReadOnly Property RefundRequired As Decimal
    Get
      Dim DueValue As Decimal = 0
      If Me.Status <> "P" Then
        DueValue += Me.TransValue

      End If
      Return If(DueValue < 0, Math.Abs(DueValue), 0D)
    End Get
  End Property













End Class
