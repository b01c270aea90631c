Partial Public Class ExamRecordViewModel

#Region "Lookup loading"
#End Region

End Class
