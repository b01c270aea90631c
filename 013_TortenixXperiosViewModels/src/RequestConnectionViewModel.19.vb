Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.PublicEnums
Imports Tortenix.Xperios.DataProxy

Partial Public Class RequestConnectionViewModel

#Region "Commands & Public Routines"

    ''' <summary>
    ''' The mask is stored first, so it is kept even when the method returns early.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        'Store the options
        Me.IncludeDependantsMask = IncludeDependantsMask

        'Call the DB to check it's not somehow changed while on this screen
        If Not Await UpdateRequiredAsync() Then
            ' When no update is required, this returns a fresh reply without loading lookups or
            ' the item.
            Return New ServerReplyContext
        End If

        'Load the lookups
        If Me.ParentCollection Is Nothing Then
            ' Lookups are loaded only when there is no ParentCollection; otherwise LookupsLoaded
            ' is left as it was.
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        'Setup before loading
        BeforeGetItem()

        'Gets the model from the server/offline DB
        Dim ServerReply = Await (New RequestConnectionProxy(UseMaster, False)).GetRequestConnectionModelAsync(ID)
        If ServerReply.Success Then
            ' A successful call with no model means the ID was not found, so it is turned into a
            ' failed reply carrying a not-found error.
            If ServerReply.Model Is Nothing Then
                ' Clear any result text so the caller gets only the error.
                ServerReply.ResultInformation = String.Empty
                ServerReply.Success = False
                ServerReply.ErrorContext = New ErrorContext(String.Format("RequestConnection with ID {0} not found", ID), "", "")
                Return ServerReply.ToServerReplyContext
            End If
            ' ItemModel is replaced only when a model came back, so a missing ID leaves the
            ' current item and the Modified flag untouched.
            ItemModel = ServerReply.Model

            'Call parent
            Dim TbaleReply = Await LoadLinkedTablesAsync()

            'Setup after loading
            Await AfterGetItemAsync()

            'Update the change status
            Modified = False
        End If

        'Return the result
        Return ServerReply.ToServerReplyContext

    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        'Return the result
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        'Return the result
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Each step runs only if the one before it succeeded, and the first failing reply is returned.
    ''' On failure Modified stays as it was and the live data is not touched.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        'Call anything to happen before saving
        Dim PreSaveReply = Await BeforeUpdateUserCodeAsync()

        'Save any changes
        Dim SaveReply = PreSaveReply
        If SaveReply.Success Then

            'Save to both online and offline DB
            Dim RequestConnectionProxy As New RequestConnectionProxy(UseMaster, False)
            ' The same proxy is later passed to UpdateLKDataAsync.
            SaveReply = Await RequestConnectionProxy.UpdateRequestConnectionModelAsync(ItemModel)
            If SaveReply.Success Then

                'Handle any last post save actions that remain user code
                SaveReply = Await AfterUpdateUserCodeAsync()
                ' The live data is updated only after the save and the after-save user code have
                ' both succeeded.
                If SaveReply.Success Then

                    'Update the change status
                    Modified = False

                    'Trigger the live data update
                    Await UpdateLKDataAsync(RequestConnectionProxy)

                End If

            End If
        End If

        'Return the result
        Return SaveReply

    End Function

#End Region

#Region "Sync"

    'Any amendments you make to this routine should be reflected in RequestConnectionWebProxy.UpdateLKData in the Azure Function Proxies Project
    Public Async Function UpdateLKDataAsync(RequestConnectionProxy As RequestConnectionProxy) As Task

        'Add/update the live data
        If ItemModel.WasAddedOrModified Then

            'Convert the model to base type
            Dim RequestConnectionModel As New Models.RequestConnectionModel With {
                	.RequestConnectionID = Me.RequestConnectionID ,
                	.RequestConnectionStatus = Me.RequestConnectionStatus ,
                	.PupilID = Me.PupilID ,
                	.ContactID = Me.ContactID ,
                	.SchoolID = Me.SchoolID ,
                	.TeacherID = Me.TeacherID ,
                	.DietaryNeeds = Me.DietaryNeeds ,
                	.SpecialAccess = Me.SpecialAccess ,
                	.MedicalNotes = Me.MedicalNotes ,
                	.FirstName = Me.FirstName ,
                	.LastName = Me.LastName ,
                	.Email = Me.Email ,
                	.SEND = Me.SEND ,
                	.LookedAfterChild = Me.LookedAfterChild ,
                	.SchoolYearOffset = Me.SchoolYearOffset ,
                	.BeenInCare = Me.BeenInCare ,
                	.TimeInCare = Me.TimeInCare ,
                	.YoungCarer = Me.YoungCarer ,
                	.EthnicGroup = Me.EthnicGroup ,
                	.DOB = Me.DOB ,
                	.NationalityCode = Me.NationalityCode ,
                	.Gender = Me.Gender ,
                	.Pronouns = Me.Pronouns ,
                	.GenderSelfIdentify = Me.GenderSelfIdentify ,
                	.EthnicitySelfIdentify = Me.EthnicitySelfIdentify ,
                	.RelationshipType = Me.RelationshipType ,
                	.RequestDateTime = Me.RequestDateTime ,
                	.HireRequired = Me.HireRequired ,
                	.ResourceGroup = Me.ResourceGroup ,
                	.ResourceType = Me.ResourceType ,
                	.ActivityPlan = Me.ActivityPlan ,
                	.HireRemission = Me.HireRemission }

            'Call the DB to update it
            Await RequestConnectionProxy.UpdateRequestConnectionToSyncAsync(True, RequestConnectionModel)

        ElseIf ItemModel.WasDeleted Then

            'Call the DB to delete it
            Await RequestConnectionProxy.DeleteRequestConnectionToSyncAsync(True, Me.RequestConnectionID)

        End If

    End Function

#End Region

End Class
