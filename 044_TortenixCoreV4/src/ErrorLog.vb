' Client for the error-log service. LogException turns an exception and an optional user ID into a
' tblErrorLog record and sends it through a short-lived client. Dispose closes the channel
' factory.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.IDataAccess

Public Class ErrorLog
    Inherits DashboardWCFClientBase(Of IErrorLog)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("ErrorLog", "Dashboard"), {})
    End Function

    Public Shared Sub LogException(ConnectionKey As ConnectionContext, ExceptionToLog As Exception, Optional UserID As Guid? = Nothing)
        ' Every failure is swallowed, whether in building the record or in reaching the service,
        ' so logging never throws back into the caller's error handling.
        Try
            Dim tblErrorLog As New Models.tblErrorLog(ExceptionToLog, UserID)
            Using ErrorLog As New ErrorLog(ConnectionKey)
                ErrorLog.Client.InsertErrorLog(ConnectionKey, tblErrorLog)
            End Using
        Catch ex As Exception

        End Try
    End Sub

#Region " IDisposable Support "

    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overrides Sub Dispose(disposing As Boolean)
        If Not disposedValue Then
            If channelFactory IsNot Nothing Then
                ' Communication and timeout errors while closing are ignored; any other exception
                ' is rethrown.
                Try
                    channelFactory.Close()
                Catch eFaultExcept As ServiceModel.CommunicationException
                Catch eFaultExcept As TimeoutException
                Catch ex As Exception
                    Throw
                End Try
                channelFactory = Nothing
            End If
        End If
        ' The flag is set even when there was no factory, so repeated calls do nothing.
        disposedValue = True
    End Sub

#End Region

End Class
