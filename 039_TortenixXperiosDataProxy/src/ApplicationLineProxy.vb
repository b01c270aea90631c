Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class ApplicationLineProxy
    Inherits TortenixBaseProxy

#Region "Constructor"
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Unlike the Boolean-only constructor, this one defaults UseUnauthorisedAPIService to True, so
    ''' omitting it here selects the unauthorised service.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub
#End Region


#Region "Fetch"

    ''' <summary>
    ''' With the defaults this sends "IncludeArchive=False&amp;Offset=0&amp;Take=10000".
    ''' </summary>
    Public Async Function GetApplicationLineModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))

        ' Create parameter string
        Dim Parameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        ' Return model list from the server based on url, parameters and decryption 
        Return Await GetModelListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineModelList", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetApplicationLineModelAsync(ByVal ApplicationLine As Guid, ByVal ApplicationLineDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of ApplicationLineModel))

        ' Create parameter string
        Dim Parameters As String = $"ApplicationLine={ApplicationLine}&ApplicationLineDependantsMask={ApplicationLineDependantsMask}"

        ' Return model from the server based on url, parameters and decryption 
        Return Await GetModelAsync(Of ApplicationLineModel)("ApplicationLine", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetApplicationLineModelListByApplicationIDAsync(ByVal ApplicationID As Guid, ByVal ApplicationLineDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))

        ' Create parameter string
        Dim Parameters As String = $"ApplicationID={ApplicationID}&ApplicationLineDependantsMask={ApplicationLineDependantsMask}"

        ' Return model list from the server based on url, parameters and decryption 
        Return Await GetModelListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineModelListByApplicationID", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetApplicationLineModelListByContact2IDAsync(ByVal Contact2ID As Guid, ByVal ApplicationLineDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))

        ' Create parameter string
        Dim Parameters As String = $"Contact2ID={Contact2ID}&ApplicationLineDependantsMask={ApplicationLineDependantsMask}"

        ' Return model list from the server based on url, parameters and decryption 
        Return Await GetModelListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineModelListByContact2ID", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetApplicationLineModelListByInvoiceLineTransIDAsync(ByVal InvoiceLineTransID As Guid, ByVal ApplicationLineDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))

        ' Create parameter string
        Dim Parameters As String = $"InvoiceLineTransID={InvoiceLineTransID}&ApplicationLineDependantsMask={ApplicationLineDependantsMask}"

        ' Return model list from the server based on url, parameters and decryption 
        Return Await GetModelListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineModelListByInvoiceLineTransID", Parameters).ConfigureAwait(False)

    End Function
    Public Async Function GetApplicationLineModelListByExamCentreAsync(ByVal ExamCentre As Guid, ByVal ApplicationLineDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))

        ' Create parameter string
        Dim Parameters As String = $"ExamCentre={ExamCentre}&ApplicationLineDependantsMask={ApplicationLineDependantsMask}"

        ' Return model list from the server based on url, parameters and decryption 
        Return Await GetModelListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineModelListByExamCentre", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetApplicationLineModelListByExamBoardGradeAsync(ByVal ExamBoardGrade As Guid, ByVal ApplicationLineDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))

        ' Create parameter string
        Dim Parameters As String = $"ExamBoardGrade={ExamBoardGrade}&ApplicationLineDependantsMask={ApplicationLineDependantsMask}"

        ' Return model list from the server based on url, parameters and decryption 
        Return Await GetModelListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineModelListByExamBoardGrade", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetApplicationLineModelListByExamSessionTimeSlotAsync(ByVal ExamSessionTimeSlot As Guid, ByVal ApplicationLineDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))

        ' Create parameter string
        Dim Parameters As String = $"ExamSessionTimeSlot={ExamSessionTimeSlot}&ApplicationLineDependantsMask={ApplicationLineDependantsMask}"

        ' Return model list from the server based on url, parameters and decryption 
        Return Await GetModelListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineModelListByExamSessionTimeSlot", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetApplicationLineModelListByGenderAsync(ByVal Gender As Guid, ByVal ApplicationLineDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))

        ' Create parameter string
        Dim Parameters As String = $"Gender={Gender}&ApplicationLineDependantsMask={ApplicationLineDependantsMask}"

        ' Return model list from the server based on url, parameters and decryption 
        Return Await GetModelListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineModelListByGender", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetApplicationLineModelListByAdditionalInformationFormAsync(ByVal AdditionalInformationForm As Guid, ByVal ApplicationLineDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))

        ' Create parameter string
        Dim Parameters As String = $"AdditionalInformationForm={AdditionalInformationForm}&ApplicationLineDependantsMask={ApplicationLineDependantsMask}"

        ' Return model list from the server based on url, parameters and decryption 
        Return Await GetModelListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineModelListByAdditionalInformationForm", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetApplicationLineModelListByHireInformationFormAsync(ByVal HireInformationForm As Guid, ByVal ApplicationLineDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))

        ' Create parameter string
        Dim Parameters As String = $"HireInformationForm={HireInformationForm}&ApplicationLineDependantsMask={ApplicationLineDependantsMask}"

        ' Return model list from the server based on url, parameters and decryption 
        Return Await GetModelListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineModelListByHireInformationForm", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetApplicationLineModelListByMedicalInformationFormAsync(ByVal MedicalInformationForm As Guid, ByVal ApplicationLineDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))

        ' Create parameter string
        Dim Parameters As String = $"MedicalInformationForm={MedicalInformationForm}&ApplicationLineDependantsMask={ApplicationLineDependantsMask}"

        ' Return model list from the server based on url, parameters and decryption 
        Return Await GetModelListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineModelListByMedicalInformationForm", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetApplicationLineModelListByPupilIDAsync(ByVal PupilID As Guid, ByVal ApplicationLineDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))

        ' Create parameter string
        Dim Parameters As String = $"PupilID={PupilID}&ApplicationLineDependantsMask={ApplicationLineDependantsMask}"

        ' Return model list from the server based on url, parameters and decryption 
        Return Await GetModelListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineModelListByPupilID", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetApplicationLineModelListByResourceGroupAsync(ByVal ResourceGroup As Guid, ByVal ApplicationLineDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))

        ' Create parameter string
        Dim Parameters As String = $"ResourceGroup={ResourceGroup}&ApplicationLineDependantsMask={ApplicationLineDependantsMask}"

        ' Return model list from the server based on url, parameters and decryption 
        Return Await GetModelListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineModelListByResourceGroup", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetApplicationLineModelListByServiceTypeAsync(ByVal ServiceType As Guid, ByVal ApplicationLineDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))

        ' Create parameter string
        Dim Parameters As String = $"ServiceType={ServiceType}&ApplicationLineDependantsMask={ApplicationLineDependantsMask}"

        ' Return model list from the server based on url, parameters and decryption 
        Return Await GetModelListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineModelListByServiceType", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetApplicationLineModelListBySubjectAsync(ByVal Subject As Guid, ByVal ApplicationLineDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))

        ' Create parameter string
        Dim Parameters As String = $"Subject={Subject}&ApplicationLineDependantsMask={ApplicationLineDependantsMask}"

        ' Return model list from the server based on url, parameters and decryption 
        Return Await GetModelListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineModelListBySubject", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetApplicationLineModelListByTransferedFromAsync(ByVal TransferedFrom As Guid, ByVal ApplicationLineDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))

        ' Create parameter string
        Dim Parameters As String = $"TransferedFrom={TransferedFrom}&ApplicationLineDependantsMask={ApplicationLineDependantsMask}"

        ' Return model list from the server based on url, parameters and decryption 
        Return Await GetModelListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineModelListByTransferedFrom", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetApplicationLineModelListByVATCodeAsync(ByVal VATCode As Guid, ByVal ApplicationLineDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))

        ' Create parameter string
        Dim Parameters As String = $"VATCode={VATCode}&ApplicationLineDependantsMask={ApplicationLineDependantsMask}"

        ' Return model list from the server based on url, parameters and decryption 
        Return Await GetModelListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineModelListByVATCode", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetApplicationLineModelListByActivityRateAsync(ByVal ActivityRate As Guid, ByVal ApplicationLineDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))

        ' Create parameter string
        Dim Parameters As String = $"ActivityRate={ActivityRate}&ApplicationLineDependantsMask={ApplicationLineDependantsMask}"

        ' Return model list from the server based on url, parameters and decryption 
        Return Await GetModelListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineModelListByActivityRate", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetApplicationLineModelListByAuditionTimeSlotAsync(ByVal AuditionTimeSlot As Guid, ByVal ApplicationLineDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))

        ' Create parameter string
        Dim Parameters As String = $"AuditionTimeSlot={AuditionTimeSlot}&ApplicationLineDependantsMask={ApplicationLineDependantsMask}"

        ' Return model list from the server based on url, parameters and decryption 
        Return Await GetModelListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineModelListByAuditionTimeSlot", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetApplicationLineModelListByBursary1Async(ByVal Bursary1 As Guid, ByVal ApplicationLineDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))

        ' Create parameter string
        Dim Parameters As String = $"Bursary1={Bursary1}&ApplicationLineDependantsMask={ApplicationLineDependantsMask}"

        ' Return model list from the server based on url, parameters and decryption 
        Return Await GetModelListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineModelListByBursary1", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetApplicationLineModelListByBursary2Async(ByVal Bursary2 As Guid, ByVal ApplicationLineDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))

        ' Create parameter string
        Dim Parameters As String = $"Bursary2={Bursary2}&ApplicationLineDependantsMask={ApplicationLineDependantsMask}"

        ' Return model list from the server based on url, parameters and decryption 
        Return Await GetModelListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineModelListByBursary2", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetApplicationLineModelListByContact1IDAsync(ByVal Contact1ID As Guid, ByVal ApplicationLineDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))

        ' Create parameter string
        Dim Parameters As String = $"Contact1ID={Contact1ID}&ApplicationLineDependantsMask={ApplicationLineDependantsMask}"

        ' Return model list from the server based on url, parameters and decryption 
        Return Await GetModelListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineModelListByContact1ID", Parameters).ConfigureAwait(False)

    End Function


#End Region


#Region "Update"

    Public Async Function UpdateApplicationLineModelAsync(ByVal ApplicationLineModel As ApplicationLineModel) As Task(Of ServerReplyContext)

        ' Update record to the servers
        Dim ServerReply As ServerReplyContext = Await UpdateModelAsync("ApplicationLine", ApplicationLineModel).ConfigureAwait(False)

        ' If we were successful then call the models accept changes function so that states are updated
        If ServerReply.Success = True Then
            ' Changes are accepted only after a successful reply, so a failed save leaves the
            ' model still marked as pending. Because of ConfigureAwait(False), this may run off
            ' the caller's context.
            ApplicationLineModel.AcceptAllChanges()
        End If

        ' Return the result
        Return ServerReply

    End Function


    Public Async Function UpdateApplicationLineModelListAsync(ByVal ApplicationLineModels As List(Of ApplicationLineModel)) As Task(Of ServerReplyContext)

        ' The list must not be Nothing, since Count is read before any other check.
        If ApplicationLineModels.Count > 0 Then

            ' Create a list of models that have changes
            Dim ChangedModels As List(Of ApplicationLineModel) = ApplicationLineModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()

            ' Update record to the servers
            Dim ServerReply As ServerReplyContext = Await UpdateModelListAsync("ApplicationLine", ChangedModels).ConfigureAwait(False)

            ' If we were successful then call the models accept changes function so that states are updated
            If ServerReply.Success = True Then
                ' Only the models that were sent are accepted; unchanged ones are left as they
                ' are. On failure none are accepted, so their pending states remain for a retry.
                For Each ApplicationLineModel In ChangedModels
                    ApplicationLineModel.AcceptAllChanges()
                Next
            End If

            ' Return the server reply context
            Return ServerReply

        Else
            ' An empty list makes no server call and returns a fresh reply context.
            Return New ServerReplyContext
        End If

    End Function

#End Region

End Class
