Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class LKConfigurationViewModel
    Inherits LKBaseViewModel
    Implements ILKConfigurationViewModel

    ''' <summary>
    ''' Populates the LKConfigurationModel with an initial lookup 
    ''' </summary>
    ''' <param name="ID">ID of the object value to test</param>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)

        'Need to ensure we have an object first
        If LKConfigurationModel IsNot Nothing Then
            ' A model that is already loaded is kept as is, and no server call is made.
            Return New ServerReplyContext
        Else
            Dim Reply As ServerLKModelReplyContext(Of LKConfigurationModel) =
                    Await New ConfigurationProxy().ConfigurationLookupItemAsync(ID)
            If Not Reply.Success Then
                ' On failure the model stays Nothing, so a later call tries the lookup again.
                Return Reply.ToServerReplyContext
            Else
                LKConfigurationModel = Reply.Model
            End If
        End If

        Return New ServerReplyContext

    End Function


End Class
