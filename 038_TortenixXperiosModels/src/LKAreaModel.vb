''' <summary>
''' Model representing a row in the [LKAREA] table.
''' </summary>
Public Class LKAreaModel
    Inherits Core.BaseModel
    Implements Core.ILKRowBaseModel

#Region " Properties "

    ''' <summary>
    ''' Gets and sets the value for the Area property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property Area() As Guid

    ''' <summary>
    ''' Gets and sets the value for the AreaDsc property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property AreaDsc() As String

    ''' <summary>
    ''' Gets and sets the value for the Archive property.
    ''' </summary>
    Public Overloads Property Archive() As Boolean Implements Core.ILKRowBaseModel.Archive

    ''' <summary>
    ''' ILKRowBaseModel Property Stub
    ''' </summary>
    Public Overloads ReadOnly Property ID() As System.Guid Implements Core.ILKRowBaseModel.ID
        Get
            ' ID reads through to Area on every call and has no setter, so the two always match.
            ' Archive is an independent read-write flag without a DataMember attribute.
            Return Me.Area
        End Get
    End Property

#End Region

End Class
