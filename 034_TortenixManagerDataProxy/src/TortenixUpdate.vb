' Client for the ITortenixUpdate service. GetManifest lists update items for a release level.
' GetAssemblyChunk and GetFileHash each address one file of that level: the first returns the
' bytes starting at Offset for a BufferSize, the second a hash string.
Imports System.ServiceModel.Channels
Imports System.ServiceModel
Public Class TortenixUpdate
  Inherits ManagerWCFClientBase(Of Tortenix.Manager.IDataAccess.ITortenixUpdate)
    Protected Overloads Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(ManagerCloudService.GetManagerEndpointAddress("TortenixUpdate", ""))
    End Function

  Public Function GetManifest(ByVal ReleaseLevel As String) As List(Of DataObject.dtoTortenixUpdateItem)
    Return New List(Of DataObject.dtoTortenixUpdateItem)(Me.Client.GetManifest(ReleaseLevel))
  End Function

  ''' <summary>
  ''' Offset is a Long so positions past Integer.MaxValue can be addressed, while the requested
  ''' chunk size is an Integer.
  ''' </summary>
  Public Function GetAssemblyChunk(ByVal ReleaseLevel As String, ByVal FileName As String, ByVal Offset As Long, ByVal BufferSize As Integer) As Byte()
    Return Me.Client.GetAssemblyChunk(ReleaseLevel, FileName, Offset, BufferSize)
  End Function

  Public Function GetFileHash(ByVal ReleaseLevel As String, ByVal FileName As String) As String
    Return Me.Client.GetFileHash(ReleaseLevel, FileName)
  End Function

End Class
