' Holds one centre row with contact details, address and a financial code. Area and Manager are
' optional Guid links, and ID returns CentreID to meet ILKRowBaseModel along with Archive.
Imports Tortenix.Core

Public Class LKCentreModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Sub New()
        MyBase.New()
    End Sub

    Public Property CentreID As Guid
    Public Property ContactName As String
    ''' <summary>
    ''' Both links are nullable, so a centre may have no area or no manager.
    ''' </summary>
    Public Property Area As Nullable(Of Guid)
    Public Property Manager As Nullable(Of Guid)
    Public Property FinancialCode As String
    Public Property Email As String
    Public Property WorkEmail As String
    Public Property Mobile1 As String
    Public Property AddressLine1 As String
    Public Property AddressLine2 As String
    Public Property Town As String
    Public Property County As String
    Public Property PostCode As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return CentreID
        End Get
    End Property
End Class
