' Declares the DL adjustment view model contract on top of IContactLedgerViewModel. For VATRate
' and VATValue it gives the editable value plus read-only formatted text, label, visibility and
' tooltip for views to bind.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Imports DBC = Tortenix.Xperios.DataProxy.XperiosDatabaseConstants(Of Microsoft.Data.Sqlite.SqliteConnection, Microsoft.Data.Sqlite.SqliteTransaction)

Interface IDLAdjustmentViewModel : Inherits IContactLedgerViewModel
#Region "Properties"
#Region "DLAdjustment properties"
#Region "DLAdjustment_VATRate"
	''' <summary>
	''' Here VSEditor tags the formatted member with its tblDLAdjustment column, and the value
	''' property carries none.
	''' </summary>
	<VSEditor("tblDLAdjustment", "VATRate")> ReadOnly Property VATRate_Formatted As String
	Property VATRate As Single
	ReadOnly Property VATRate_Label As String
	ReadOnly Property VATRate_Visible As Boolean
	ReadOnly Property VATRate_ToolTip As String
#End Region 
#Region "DLAdjustment_VATValue"
	<VSEditor("tblDLAdjustment", "VATValue")> ReadOnly Property VATValue_Formatted As String
	Property VATValue As Decimal
	ReadOnly Property VATValue_Label As String
	ReadOnly Property VATValue_Visible As Boolean
	ReadOnly Property VATValue_ToolTip As String
#End Region 
#End Region

#End Region


End Interface
