' Represents an activity category as a record-card model. It carries a Guid key and a description,
' which the overrides expose as the unique ID and display text alongside the table name
' "tblActivityCategory".
Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Model for "Activity Category" data
''' </summary>
Public Class ActivityCategoryModel
    Inherits RecordCardBaseModel


#Region "Model"

    <DataMember()>
    Public Property ActivityCategory() As Guid

    <DataMember()>
    Public Property ActivityCategoryDsc() As String

#End Region

#Region "Record Card Base"

    Public Overrides ReadOnly Property RecordTypeDsc() As String
        Get
            Return Me.ActivityCategoryDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable() As String
        Get
            Return "tblActivityCategory"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID() As Guid
        Get
            Return Me.ActivityCategory
        End Get
    End Property

#End Region

    Public Sub New()
        ' Every new category gets a fresh key immediately, and the inherited Archive flag starts
        ' false.
        Me.ActivityCategory = Guid.NewGuid
        Me.ActivityCategoryDsc = ""
        Me.Archive = False
    End Sub

End Class
