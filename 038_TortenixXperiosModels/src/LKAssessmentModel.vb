''' <summary>
''' Model representing a row in the [LKASSESSMENT] table.
''' </summary>
Public Class LKAssessmentModel
    Inherits Core.BaseModel
    Implements Core.ILKRowBaseModel

#Region " Properties "

    ''' <summary>
    ''' Gets and sets the value for the Assessment property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property Assessment() As Guid

    ''' <summary>
    ''' Gets and sets the value for the AssessmentCode property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property AssessmentCode() As String

    ''' <summary>
    ''' Gets and sets the value for the Position property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property Position() As Integer

    ''' <summary>
    ''' Gets and sets the value for the AssessmentValue property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property AssessmentValue() As Integer

    ''' <summary>
    ''' Gets and sets the value for the NQEQUIV property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property NQEQUIV() As Integer

    ''' <summary>
    ''' Gets and sets the value for the Archive property.
    ''' </summary>
    Public Overloads Property Archive() As Boolean Implements Core.ILKRowBaseModel.Archive

    ''' <summary>
    ''' ILKRowBaseModel Property Stub
    ''' </summary>
    Public Overloads ReadOnly Property ID() As System.Guid Implements Core.ILKRowBaseModel.ID
        Get
            ' ID returns the Assessment Guid, not AssessmentCode, Position or AssessmentValue.
            ' Identity therefore depends on the Guid alone, and rows with the same code or
            ' position are told apart only by their Assessment values. ID has no setter and
            ' changes only when Assessment is assigned.
            Return Me.Assessment
        End Get
    End Property

#End Region

End Class
