''' <summary>
''' Model representing a row in the [LKACTIVITYRATELANGUAGE] table.
''' </summary>
Public Class LKActivityRateLanguageModel
    Inherits Core.BaseModel
    Implements Core.ILKRowBaseModel

#Region " Properties "

    ''' <summary>
    ''' Gets and sets the value for the ActivityRateLanguage property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property ActivityRateLanguage() As Guid

    ''' <summary>
    ''' Gets and sets the value for the ActivityRate property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property ActivityRate() As Guid

    ''' <summary>
    ''' Gets and sets the value for the Language property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property Language() As Guid

    ''' <summary>
    ''' Gets and sets the value for the ActivityRateDsc property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property ActivityRateDsc() As String

    ''' <summary>
    ''' Gets and sets the value for the Archive property.
    ''' </summary>
    Public Overloads Property Archive() As Boolean Implements Core.ILKRowBaseModel.Archive

    ''' <summary>
    ''' ILKRowBaseModel Property Stub
    ''' </summary>
    Public Overloads ReadOnly Property ID() As System.Guid Implements Core.ILKRowBaseModel.ID
        Get
            ' ID always reads through to ActivityRateLanguage, not to ActivityRate or Language.
            ' Because it is computed on each read, assigning a new ActivityRateLanguage changes
            ' the identity seen through Core.ILKRowBaseModel.
            Return Me.ActivityRateLanguage
        End Get
    End Property

#End Region

End Class
