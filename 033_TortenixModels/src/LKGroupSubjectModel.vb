' Links one group to one subject: GroupSubject identifies the link row and is returned as the
' ILKRowBaseModel ID, while GroupID and Subject hold the two linked keys.
Option Explicit On
Option Strict On
Option Infer Off

Imports Newtonsoft.Json
Imports Tortenix.Core

Public Class LKGroupSubjectModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region "Constructor"
    Public Sub New()

    End Sub

#End Region

#Region "Properties"
    Public Property GroupSubject As Guid

    Public Property GroupID As Guid

    Public Property Subject As Guid

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

#End Region


#Region "Public Properties - Interface"
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return GroupSubject
        End Get
    End Property
#End Region

End Class
