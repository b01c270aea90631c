' Partial half of the exam board entity that supplies the IRecordCard members: names of the
' description and key properties, the key value, archive flag access, deletion, a display label
' and the bindable property list. Several members return property names as strings rather than
' values.
Imports System.ComponentModel.DataAnnotations

Namespace Models
Partial Public Class tblExamBoard
    Implements IRecordCard

#Region "Properties"

    Public readonly Property RecordCardDsc() As String Implements IRecordCard.RecordCardDsc
        Get
            ' Returns the name of the property used as the record's description, not its current
            ' value, so callers must resolve it by name.
            Return "ExamBoardName"
        End Get
    End Property

    Public readonly Property RecordCardID() As Guid Implements IRecordCard.RecordCardID
        Get
            ' Reads the key through the ExamBoard property, while EntityKey reads the backing
            ' field directly; both yield the same Guid.
            Return ExamBoard
        End Get
    End Property

    ''' <summary>
    ''' The primary key column name
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>This is mandatory interface method for IRecordCard</remarks>
    Public ReadOnly Property RecordCardIDColumnName() As String Implements IRecordCard.RecordCardIDColumnName
        Get
            ' Must match the key property's name exactly, because callers look the column up by
            ' this string.
            Return "ExamBoard"
        End Get
    End Property

#End Region

#Region "Functions"

    Public Sub SetArchive(ByVal Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub

    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Archive
    End Function

    Public Sub Delete() Implements IRecordCard.Delete
        Me.MarkAsDeleted()
    End Sub

    Public Function EntityKey() As Guid Implements IRecordCard.EntityKey
        Return _examBoard
    End Function

    Public Function GetRecordKey() As String Implements IRecordCard.GetRecordKey
        Return "Exam Board"
    End Function

    ''' <summary>
    ''' Returns all properties that can be data bound
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>This is mandatory interface method for IRecordCard</remarks>
    Public Function GetDataboundProperties() As System.Collections.Generic.List(Of String) Implements IRecordCard.GetDataboundProperties
        ' A new list is built on each call, so callers may change it freely; the key and the
        ' tblExams collection are not included.
        Dim properties As New List(Of String)

        properties.Add("ExamBoardName")
        properties.Add("Archive")

        Return properties
    End Function
#End Region

End Class
End namespace
