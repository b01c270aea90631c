' The view models name TortenixCoreEnums in this namespace (Tortenix.Core.ViewModels.TortenixCoreEnums);
' its enums stand once, in Tortenix.Xperios.Core.TortenixCoreEnums (014), and this class hands them on
' under this name.
Public Class TortenixCoreEnums
    Inherits Global.Tortenix.Xperios.Core.TortenixCoreEnums
End Class
