Public Class TeacherContractView

#Region " Constructor "
    Public Sub New()
        MyBase.New()						' This call is required by the designer.
        ' Loads teachercontractview.xaml from this assembly's resources and links Tab0_Col0.
        Me.InitializeComponent()			' Add any initialization after the InitializeComponent() call.
    End Sub
#End Region

End Class
