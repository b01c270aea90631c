Imports System.Windows

Partial Public Class ucExamSessionTimeSlot : Inherits UserControlBaseView


End Class
