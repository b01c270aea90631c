' Defines a learning method record card holding only a Guid key and a description. The overridden
' base properties return that key as RecordUniqueID, the description as RecordTypeDsc and the
' fixed table name. The constructor assigns a fresh key, an empty description and Archive set to
' False.
Imports Newtonsoft.Json
Imports System.ComponentModel.DataAnnotations
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class LearningMethodModel
    Inherits RecordCardBaseModel

#Region "Properties"
    ' Table Properties
    Public Overrides ReadOnly Property RecordTypeDsc() As String
        Get
            Return LearningMethodDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable() As String
        Get
            Return "tblLearningMethod"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return LearningMethod
        End Get
    End Property

    ' Column Properties
    <DataMember()> Public Property LearningMethod() As Guid

    <DataMember()> Public Property LearningMethodDsc() As String
#End Region

#Region "Methods"
    Public Sub New()
        MyBase.New()

        LearningMethod = Guid.NewGuid()
        LearningMethodDsc = ""
        Archive = False

    End Sub
#End Region

End Class
