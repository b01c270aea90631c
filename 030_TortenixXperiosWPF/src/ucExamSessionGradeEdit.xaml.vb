Imports System.Windows

Partial Public Class ucExamSessionGradeEdit : Inherits UserControlBaseView


End Class
