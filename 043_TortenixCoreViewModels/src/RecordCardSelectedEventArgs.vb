''' <summary>
''' Event data carrying a record card view model, an ILKBaseViewModel and an IsClicked flag, each
''' copied from its constructor argument without checking for Nothing.
''' </summary>
Public Class RecordCardSelectedEventArgs
    Inherits EventArgs
    Public Property RecordCardViewModel As IRecordCardBaseViewModel
    Public Property LKViewModel As ILKBaseViewModel
    Public Property IsClicked As Boolean
    Public Sub New(RecordCardViewModel As IRecordCardBaseViewModel, LKViewModel As ILKBaseViewModel, isClicked As Boolean)
        MyBase.New
        Me.RecordCardViewModel = RecordCardViewModel
        Me.IsClicked = isClicked
        Me.LKViewModel = LKViewModel
    End Sub

End Class
