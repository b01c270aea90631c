' Cycles Status from N to D to R and back to N once the item is loaded; any other value is left
' unchanged.
Imports Tortenix.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLInvoiceViewModel

	Inherits ContactLedgerViewModel

	Public Async Function ToggleStatusAsync() As Task

		Await EnsureItemLoadedAsync()

		Select Case Status

			Case "N"

				Status = "D"

			Case "D"

				Status = "R"

			Case "R"

				Status = "N"

		End Select

	End Function










End Class
