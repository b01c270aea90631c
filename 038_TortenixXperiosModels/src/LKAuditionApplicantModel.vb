Imports Tortenix.Xperios.Core

''' <summary>
''' Inherits LKPupilActivityModel rather than BaseModel, unlike the other rows.
''' </summary>
Public Class LKAuditionApplicantModel : Inherits LKPupilActivityModel : Implements ILKRowBaseModel

    ''' <summary>
    ''' Declared explicitly so a public parameterless constructor remains if another constructor is
    ''' added. VB supplies none once one exists.
    ''' </summary>
    Public Sub New()
        'default parameterless constructor for deserialisation
    End Sub

    'this NEEDS to be implemented with the individual ID field for the row when the interface Is implemented.
Public Overloads ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            ' Row key for interface callers. It is Guid.Empty until set.
            Return AuditionApplicant
        End Get
    End Property
    <System.Runtime.Serialization.DataMember()>
    Public Property AuditionApplicant As Guid
    <System.Runtime.Serialization.DataMember()>
    Public Property Reason As String
    <System.Runtime.Serialization.DataMember()>
    Public Property Experience As String
    <System.Runtime.Serialization.DataMember()>
    Public Property AuditionDsc As String
    <System.Runtime.Serialization.DataMember()>
    Public Property ServiceTypeDsc As String
    ''' <summary>
    ''' Byte holds 0 to 255. A larger value raises OverflowException on assignment.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()>
    Public Property ServiceTypeCategory As Byte
    <System.Runtime.Serialization.DataMember()>
    Public Property AcademicYear As Guid

    ''' <summary>
    ''' No DataMember attribute, so a data contract omits it.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
End Class
