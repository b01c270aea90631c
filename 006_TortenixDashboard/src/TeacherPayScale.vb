' Pay-scale access in which the getter builds and returns a new tblTeacherPayScale on every call,
' whatever Guid it is passed.
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject

Public Class TeacherPayScale

    Public Sub New(ByVal ConnectionKey As ConnectionContext)

    End Sub

    Public Function GetTeacherPayScale(ByVal TeacherPayScale As Guid) As tblTeacherPayScale

        Dim obj As New tblTeacherPayScale

        Return obj

    End Function

    Public Sub UpdateTeacherPayScale(ByVal tblTeacherPayScale As tblTeacherPayScale)

    End Sub

End Class
