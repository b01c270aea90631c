' Lines of another version moved out of UserGroupRightNode.vb (out of the build, see the vbproj)
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Galsania.DataProxy.Core
Imports Tortenix.Galsania.Models
Imports Tortenix.Galsania.Core.TortenixCoreEnums

Namespace Global.Tortenix.Xperios.ViewModels
Partial Public Class UserGroupRightNode
                    ' List tabs fall under neither ShowReadWrite nor ShowExecute, so they show no
                    ' access controls. Record cards use read/write instead of execute.
                    Case MenuCommandType.StaticListTab, MenuCommandType.DynamicListTab, MenuCommandType.RecordCard
                    ' List tabs have no access of their own to describe, so the text is always
                    ' empty for them.
                    Case MenuCommandType.StaticListTab, MenuCommandType.DynamicListTab
                        Return ""

End Class
End Namespace
