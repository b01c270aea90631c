Imports System.Windows

Partial Public Class ucExamSessionGrade : Inherits UserControlBaseView


End Class
