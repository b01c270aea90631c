Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class LKParameterPortalViewModel
    ''' <summary>
    ''' Inside this function ID is the parameter, which shadows the ID property of the view
    ''' model.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of Global.Tortenix.Xperios.Core.ServerReplyContext)

        ' A fetch happens only when no model is held. If a model is already present, nothing
        ' is fetched and success is returned, even when ID names a different record. Set the
        ' model to Nothing first to force a reload.
        If LKParameterPortalModel Is Nothing Then
            ' A new proxy is created for each call that actually loads.
            Dim getModelContext = Await New ParameterPortalProxy().ParameterPortalLookupItemAsync(ID)
            ' On failure the model stays Nothing and the proxy's failure is passed back as a
            ' reply context. Every getter then keeps returning its design or unloaded
            ' fallback.
            If getModelContext.Success = False Then Return getModelContext.ToServerReplyContext()

            ' Assigning through the property stores the model into the base model and raises
            ' the change event for this property.
            LKParameterPortalModel = getModelContext.Model
        End If

        ' A default reply context is the success result, both after a fresh load and when a
        ' model was already held.
        Return New ServerReplyContext()

    End Function

End Class
