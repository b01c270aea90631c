' Client for the ITortenixHelp service whose three methods pass a help name straight to the remote
' call. GetHelpFile returns a page as a byte array, GetHelpVersionDate returns a DateTime, and
' GetHelpImageList returns a string array for a subfolder.
Imports System.ServiceModel.Channels
Imports System.ServiceModel
Public Class TortenixHelp
  Inherits ManagerWCFClientBase(Of Tortenix.Manager.IDataAccess.ITortenixHelp)
    Protected Overloads Overrides Function GetEndPoint() As EndpointAddress

        Return New EndpointAddress(ManagerCloudService.GetManagerEndpointAddress("TortenixHelp", ""))
    End Function


    Public Function GetHelpFile(ByVal HelpName As String, ByVal PageName As String) As Byte()
        Dim ret As Byte()
        ' The array is handed back exactly as received, so an empty or Nothing reply reaches the
        ' caller unchanged.
        ret = Me.Client.GetHelpFile(HelpName, PageName)
        Return ret
    End Function

    Public Function GetHelpVersionDate(ByVal HelpName As String) As DateTime
        Dim ret As DateTime
        ret = Me.Client.GetHelpVersionDate(HelpName)
        Return ret
    End Function

    Public Function GetHelpImageList(ByVal HelpName As String, ByVal SubFolder As String) As String()
        Dim ret As String()
        ret = Me.Client.GetHelpImageList(HelpName, SubFolder)
        Return ret
    End Function


End Class
