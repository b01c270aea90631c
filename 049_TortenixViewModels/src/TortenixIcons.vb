''' <summary>供Tortenix系统使用的所有图标提供程序。</summary>
Partial Public Class TortenixIcons
    Inherits Core.ViewModels.IconProviderBase

    Public Sub New()
        ' Runs the IconProviderBase parameterless constructor and adds no setup of its own.
        MyBase.New()
    End Sub
End Class
