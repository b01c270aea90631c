Imports System.Runtime.Serialization

''' <summary>
''' Selects a summary of ZendevioPosts in a Group
''' </summary>
Public Class ZendevioPost_SelectSummaryByGroupModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

#Region "Properties"
    ''' <summary>
    ''' As in the detail model, this starts with a fresh key and the local construction time
    ''' until loaded.
    ''' </summary>
    <DataMember>
    Public Property ZendevioPost As Guid = Guid.NewGuid

    <DataMember>
    Public Property PostDateTime As Date = Now()

    <DataMember>
    Public Property ZendevioPostName As String = ""


#End Region

End Class
