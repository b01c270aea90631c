' Records which pay scale, and which point on it, a teacher contract is placed on from an
' effective date, exposed as an ILKRowBaseModel row.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class LKTeacherPayScaleModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region "Properties"
    <DataMember>
    Public Property TeacherPayscale As Guid
    <DataMember>
    Public Property TeacherContract As Guid
    <DataMember>
    Public Property EffectiveDate As Date
    <DataMember>
    Public Property PayScale As Guid
    <DataMember>
    Public Property PayScalePoint As Byte

    Public Property [Archive] As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' ID reads TeacherPayscale, so that Guid alone identifies the row.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.TeacherPayscale
        End Get
    End Property
#End Region

#Region "Methods"

#End Region

End Class
