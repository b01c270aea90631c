' Learning method data with every property marked DataMember for data contract serialization; it
' implements no ILKRowBaseModel interface.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncLearningMethodModel
    Inherits BaseModel

#Region "Properties"
    <DataMember>
    Public Property LearningMethod As Guid
    <DataMember>
    Public Property LearningMethodDsc As String
    <DataMember>
    Public Property Archive As Boolean
#End Region

End Class
