' Holds one contact-consent row and presents it through ILKRowBaseModel, with ID mapped to the
' ContactConsent key.
Imports Tortenix.Core

Public Class LKContactConsentModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Property ContactConsent As Guid
    Public Property ContactID As Guid
    Public Property ConsentQuestion As Guid
    ''' <summary>
    ''' Nullable, so a consent row can carry no date at all.
    ''' </summary>
    Public Property ConsentDate As DateTime?
    Public Property ConsentGiven As Boolean
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ContactConsent
        End Get
    End Property
End Class
