Partial Public Class ucVideoRecorder

End Class
