Imports System.Windows

Partial Public Class ucExamSessionSubject : Inherits UserControlBaseView


End Class
