''' <summary>
''' Model representing a row in the [LKACTIVITYSECTION] table.
''' </summary>
Public Class LKActivitySectionModel
    Inherits Core.BaseModel
    Implements Core.ILKRowBaseModel

#Region " Properties "

    ''' <summary>
    ''' Gets and sets the value for the ActivitySection property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property ActivitySection() As Guid

    ''' <summary>
    ''' Gets and sets the value for the ActivitySectionDsc property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property ActivitySectionDsc() As String

    ''' <summary>
    ''' Gets and sets the value for the ActivitySectionNarrative property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property ActivitySectionNarrative() As String

    ''' <summary>
    ''' Gets and sets the value for the Archive property.
    ''' </summary>
    Public Overloads Property Archive() As Boolean Implements Core.ILKRowBaseModel.Archive

    ''' <summary>
    ''' ILKRowBaseModel Property Stub
    ''' </summary>
    Public Overloads ReadOnly Property ID() As System.Guid Implements Core.ILKRowBaseModel.ID
        Get
            ' ID is computed from ActivitySection on each read and has no setter, so the identity
            ' changes only when ActivitySection is assigned. Neither ID nor Archive is marked
            ' DataMember, unlike the three fields above.
            Return Me.ActivitySection
        End Get
    End Property

#End Region

End Class
