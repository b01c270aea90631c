Imports Tortenix.Xperios.Client.Environment
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ActivityPlanViewModelCollection
    Inherits ListBaseViewModelCollection(Of ActivityPlanViewModel)
    Implements IHelpPopup, IActivityClientViewModel, IExcelViewModel

#Region "Constructor"


#End Region

#Region "Data Lookup"

    Public Async Function GetLookupBySchoolIDAsync(ByVal SchoolID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()
        Using ActivityPlanProxy As New ActivityPlanProxy(UseMaster, False)

            Dim ModelReply = Await ActivityPlanProxy.ActivityPlanLookupBySchoolIDAsync(SchoolID)
            ' On failure the list has already been cleared when ClearList is True, and returning
            ' here still disposes the proxy.
            If Not ModelReply.Success Then Return ModelReply.ToServerReplyContext


            For Each ActivityPlanModel In ModelReply.ModelList
                'Skip existing in list
                Dim LoopActivityPlanModel = ActivityPlanModel
                ' A plan already in the list is skipped only when appending; after a clear the
                ' list starts empty.
                If Not ClearList AndAlso VmList.Any(Function(x) x.ActivityPlan = LoopActivityPlanModel.ActivityPlan) Then Continue For

                'Get LKVM
                Await New ActivityPlanViewModel(Me, True, Nothing, New LKActivityPlanViewModel With {.LKActivityPlanModel = LoopActivityPlanModel}, False).InitialiseDataloadAsync()
            Next

        End Using
        Return New ServerReplyContext
    End Function

    Public Async Function GetActivityPlanAsync(ActivityPlan As Guid) As Task(Of ServerObjectReplyContext(Of ActivityPlanViewModel))
        Dim ActivityPlanVM As ActivityPlanViewModel
        Dim ReturnContext As New ServerObjectReplyContext(Of ActivityPlanViewModel)
        ' A plan already in the list is returned without a server call.
        ActivityPlanVM = Me.VmList.Where(Function(x) x.ActivityPlan = ActivityPlan).FirstOrDefault
        If ActivityPlanVM Is Nothing Then
            ActivityPlanVM = New ActivityPlanViewModel(Me, False, Nothing, Nothing, False)
            Using ActivityPlanProxy As New ActivityPlanProxy(UseMaster, False)
                Dim DBModel = Await ActivityPlanProxy.GetActivityPlanModelAsync(ActivityPlan, 1)
                If Not DBModel.Success Then
                    ReturnContext.SetError(DBModel.ErrorContext, "")
                    Return ReturnContext
                End If
                ' A successful reply with no model means the plan does not exist and is reported
                ' as a failure.
                If DBModel.Model Is Nothing Then
                    ReturnContext.ResultInformation = ""
                    ReturnContext.Success = False
                    ReturnContext.ErrorContext = New ErrorContext($"ActivityPlan with ID {ActivityPlan} not found", "", "")
                    Return ReturnContext
                End If


                ActivityPlanVM.ItemModel = DBModel.Model
                Me.VmList.Add(ActivityPlanVM)
                ReturnContext.ReplyObject = ActivityPlanVM
                ' Adding a plan loaded from the server leaves the collection unmodified.
                Me.Modified = False
            End Using
        Else
            ReturnContext.ReplyObject = ActivityPlanVM

        End If

        Return ReturnContext
    End Function

#End Region

#Region "SLA"

    ''' <summary>
    ''' Instantiates a new ViewModel Collection that explicity loads the ActivityPlan SLAs for the owner of ActivityPlan contact owner; the model instances are added directly to list of the SLAViewModelCollection
    ''' </summary>
    ''' <param name="SchoolID"></param>
    ''' <returns></returns>
    Public Async Function LoadSLAsAsync(SchoolID As Guid) As Task(Of ServerReplyContext)
        ' The SLA collection is built once and reused for every school, so its toolbar items are
        ' added to the root only once.
        If SLAViewModelCollection Is Nothing Then
            SLAViewModelCollection = New SLAViewModelCollection(RootViewModel, ParentViewModel, False)
            Await SLAViewModelCollection.InitialiseDataloadAsync()
            Await SLAViewModelCollection.LoadLookupsAsync()
            Call RootViewModel.ToolBarItems.AddRange(SLAViewModelCollection.DefineMenuToolBar)

        End If
        If Not SLALoaded.Contains(SchoolID) Then
            ' The school is marked before the request, so a later call for the same school does not
            ' fetch its SLAs again unless this request fails.
            SLALoaded.Add(SchoolID)
            Dim SLAReply = Await SLAViewModelCollection.GetLookupByContactIDAsync(SchoolID, False)
            If Not SLAReply.Success Then
                SLALoaded.Remove(SchoolID)
                Call DisplayErrorMessage("LoadAsync SLAs", SLAReply.ErrorContext, True, Nothing)
                Return SLAReply
            End If
        End If


        Return New ServerReplyContext
    End Function


#End Region

#Region "Lookup Model Lists"

    ''' <summary>
    ''' The lookup models of one kind for an academic year, as the plans of the list share them:
    ''' for ActivityPlanYear, the plan years of that academic year, only those of the school's
    ''' plans when SchoolID is given and of ActivityPlan when given, from Offset on. A failed
    ''' read is returned as it is.
    ''' </summary>
    Public Async Function CoreWarehouse_LKModelListAsync(LKAcademicYearViewModel As LKAcademicYearViewModel, LKModelList As LKModelListEnum, SchoolID As Guid?, Offset As Integer, ActivityPlan As Guid?) As Task(Of ServerReplyContext)
        Dim Reply As New ServerLKModelListReplyContext(Of LKActivityPlanYearModel)

        Select Case LKModelList
            Case LKModelListEnum.ActivityPlanYear
                Using Proxy As New ActivityPlanYearProxy(UseMaster, False)
                    Reply = Await Proxy.ActivityPlanYearLookupByAcademicYearAsync(LKAcademicYearViewModel.ID)
                End Using
                If Not Reply.Success Then Return Reply

                Dim SchoolPlans As List(Of Guid) = Nothing
                If SchoolID IsNot Nothing Then
                    Using Proxy As New ActivityPlanProxy(UseMaster, False)
                        Dim PlanReply = Await Proxy.ActivityPlanLookupBySchoolIDAsync(SchoolID.Value)
                        If Not PlanReply.Success Then Return PlanReply
                        SchoolPlans = PlanReply.ModelList.Select(Function(x) x.ActivityPlan).ToList
                    End Using
                End If

                Reply.ModelList = Reply.ModelList.Where(Function(x) (ActivityPlan Is Nothing OrElse x.ActivityPlan = ActivityPlan.Value) AndAlso
                                                            (SchoolPlans Is Nothing OrElse SchoolPlans.Contains(x.ActivityPlan))).Skip(Offset).ToList
        End Select

        Return Reply
    End Function

#End Region

End Class
