Option Explicit On : Option Strict On : Option Infer On
Imports Tortenix.Xperios.Core.TortenixCore
Imports Tortenix.Xperios.Models.MSSQL

''' <summary>
''' Methods and properties for the tblDLTuitionInvoiceLine table.
''' </summary>
''' <remarks>This class represents a row of data, and can be added to a DataObservableCollection.</remarks>
Partial Public Class tblDLTuitionInvoiceLineViewModel

#Region "Form Action Defaults (DONT PUT THINGS BEYOND THIS SECTION)"
    'If you want to view actions/properties below this section, you can use "#Region "Form Action Defaults", next middle mouse button click on close region.
    Public Overridable ReadOnly Property ManualAmount_Visible As Boolean
        Get
            ' A user-code Hide or Show decides outright. The check is repeated on each line, so
            ' UserCodeCheckVisibility can run up to three times per read.
            If Me.UserCodeCheckVisibility("ManualAmount") = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If Me.UserCodeCheckVisibility("ManualAmount") = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            If Me.UserCodeCheckVisibility("ManualAmount") = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                ' With no user-code rule, the amount is offered only while adding or editing; View
                ' and any other mode hide it.
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then Return True
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then Return True
                Return False
            End If
            Return False
        End Get
    End Property
#End Region 'Form Action Defaults
End Class
