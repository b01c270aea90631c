' Holds one contact-license row and presents it through ILKRowBaseModel, returning ContactLicense
' as its ID.
Imports Tortenix.Core

Public Class LKContactLicenseModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property ContactLicense As Guid

    Public Property ContactID As Guid

    Public Property ProductID As Guid

    Public Property FromDate As Date

    ''' <summary>
    ''' Nullable while FromDate is not, and no ordering between the two dates is checked here.
    ''' </summary>
    Public Property ToDate As Date?

    Public Property UserID As Guid

    Public Property DateStamp As Date
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ContactLicense
        End Get
    End Property

End Class
