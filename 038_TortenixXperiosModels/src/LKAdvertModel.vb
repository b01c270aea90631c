''' <summary>
''' Model representing a row in the [LKADVERT] table.
''' </summary>
Public Class LKAdvertModel
    Inherits Core.BaseModel
    Implements Core.ILKRowBaseModel

#Region " Properties "

    ''' <summary>
    ''' Gets and sets the value for the AdvertID property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property AdvertID() As Guid

    ''' <summary>
    ''' Gets and sets the value for the AdvertDsc property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property AdvertDsc() As String

    ''' <summary>
    ''' Gets and sets the value for the AdvertTitle property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property AdvertTitle() As String

    ''' <summary>
    ''' Gets and sets the value for the AdvertType property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property AdvertType() As Integer

    ''' <summary>
    ''' Gets and sets the value for the AdvertDetail property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property AdvertDetail() As String

    ''' <summary>
    ''' Gets and sets the value for the ContactCategory property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property ContactCategory() As Integer

    ''' <summary>
    ''' Gets and sets the value for the ExpiresDate property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property ExpiresDate() As DateTime?

    ''' <summary>
    ''' Gets and sets the value for the Link property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property Link() As String

    ''' <summary>
    ''' Gets and sets the value for the Archive property.
    ''' </summary>
    Public Overloads Property Archive() As Boolean Implements Core.ILKRowBaseModel.Archive

    ''' <summary>
    ''' ILKRowBaseModel Property Stub
    ''' </summary>
    Public Overloads ReadOnly Property ID() As System.Guid Implements Core.ILKRowBaseModel.ID
        Get
            ' Here the key is named AdvertID, and ID simply returns it on every read, so assigning
            ' AdvertID is the only way to change the identity. ExpiresDate is nullable and
            ' separate from Archive. Nothing in this class links the two, so a passed ExpiresDate
            ' does not by itself set Archive.
            Return Me.AdvertID
        End Get
    End Property

#End Region

End Class
