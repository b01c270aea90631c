' Gives the hire screens their data in two ways. Withdrawal-request tasks are read straight from
' the local SQLite tables. Hire lists, single hires and fee calculations are requested from the
' server through the inherited GetModelListAsync and GetModelAsync, each given an endpoint path
' and a query string built here. Failures come back inside the reply context rather than as
' exceptions.
Imports System.Net.Http.Headers
Imports System.Net.Mime.MediaTypeNames
Imports Azure.Core
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class HireProxy
    Inherits TortenixBaseProxy
    ' ------------------------- WEB methods --------------------------------------------------
#Region "WEB Methods - Hire"


    Public Async Function SelectWithdrawalRequestTasksAsync() As Task(Of ServerModelListReplyContext(Of WithdrawalRequest_TaskModel))
        Dim lvModel As New ServerModelListReplyContext(Of WithdrawalRequest_TaskModel)
        Dim lvCommandText As String
        ' Only hires with Status 'R' that are not deleted are returned. The left join keeps hires
        ' with no resource group, and ifnull turns their description into an empty string. The
        ' inner join drops any hire whose PupilID has no contact row.
        lvCommandText = "Select" & vbTab & "tblHire.HireID,        LeaveRequestDate, " & vbTab & vbTab & "FirstName,        LastName,        ifnull(ResourceGroupDsc,'') ResourceGroupDsc,        tblHire.PupilID " & vbTab & "from tblHire " & vbTab & "left join tblResourceGroup on tblResourceGroup.ResourceGroup = tblHire.ResourceGroup    inner join tblContact on tblHire.PupilID = tblContact.ContactID " & vbTab & "where Status = 'R' and tblHire.RecordDeleted = 0"

        Using lvDBConn As New DatabaseConnection
            Using lvCommand As New SqliteCommand(lvCommandText, lvDBConn.Connection)
                Try
                    lvCommand.CommandType = CommandType.Text
                    Dim lvTimeTableReader As SqliteDataReader = Await lvCommand.ExecuteReaderAsync().ConfigureAwait(False)
                    Using lvTimeTableReader
                        Do While lvTimeTableReader.Read
                            ' Every row becomes a Hire_Request task, and PupilActivityID carries
                            ' the pupil's ID. Guid.Parse throws on text that is not a GUID; the
                            ' Catch then returns the reply with the rows added so far still in
                            ' ModelList.
                            lvModel.ModelList.Add(New WithdrawalRequest_TaskModel With {.PupilActivityType = WithdrawalRequest_TaskModel.PupilActivityTypeEnum.Hire_Request,
                            .ID = Guid.Parse(lvTimeTableReader("HireID")), .LeaveRequestDate = lvTimeTableReader("LeaveRequestDate"), .PupilFirstName = lvTimeTableReader("FirstName"), .PupilLastName = lvTimeTableReader("LastName"),
                            .PupilActivityDsc = lvTimeTableReader("ResourceGroupDsc"), .PupilActivityID = Guid.Parse(lvTimeTableReader("PupilID"))})
                        Loop

                    End Using

                    ' Success is not set on this path, so it keeps whatever value the reply
                    ' context starts with.
                    Return lvModel
                Catch ex As Exception
                    lvModel.Success = False
                    ' The error context records the method signature, and the SQL command text is
                    ' attached so the failing query can be inspected.
                    lvModel.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    lvModel.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lvCommand)
                    Return lvModel
                End Try
            End Using
        End Using

    End Function

    Public Async Function GetHireModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of HireModel))
        ' With the defaults, this builds "IncludeArchive=False&Offset=0&Take=10000", because
        ' Boolean interpolation writes True or False.
        Dim lvGetData = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Dim lvModel As ServerModelListReplyContext(Of HireModel)
        lvModel = Await Me.GetModelListAsync(Of HireModel)("Hire/GetHireModelList", lvGetData).ConfigureAwait(False)
        Return lvModel
    End Function
#End Region

    ' BROWSER - API
    Public Async Function GetHireModelAsync(HireID As Guid) As Task(Of ServerModelReplyContext(Of HireModel))
        ' The Guid is interpolated in its default hyphenated form.
        Dim lvGetData = $"HireID={HireID}"
        Return Await Me.GetModelAsync(Of HireModel)("Hire", lvGetData).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The server's fee calculation for a hire: one model per term. StartDate uses the same UTC millisecond
    ''' format as TuitionApplicantProxy.FeeCalculationAsync.
    ''' </summary>
    Public Async Function FeeCalculationAsync(AcademicYear As Guid, AcademicYearTerm As Guid, StartDate As Date, ActivityRate As Guid,
                                              Subsidy As Guid, Remission As Guid, DiscountCodeID As Guid, Debtor As Guid, PupilID As Guid,
                                              HireID As Guid, VATCode As Guid, ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of Hire_FeeCalculationModel))
        ' The twelve arguments fill placeholders {0} to {11} in order, so reordering either list
        ' sends values under the wrong keys. The separators in the date format are quoted, so they
        ' are written literally.
        Dim QueryString As String = String.Format("AcademicYear={0}&AcademicYearTerm={1}&StartDate={2}&ActivityRate={3}&Subsidy={4}&Remission={5}&DiscountCodeID={6}&Debtor={7}&PupilID={8}&HireID={9}&VATCode={10}&ServiceType={11}",
                                        AcademicYear, AcademicYearTerm, StartDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"),
                                        ActivityRate, Subsidy, Remission, DiscountCodeID, Debtor, PupilID, HireID, VATCode, ServiceType)
        Return Await GetModelListAsync(Of Hire_FeeCalculationModel)("Hire/FeeCalculation", QueryString).ConfigureAwait(False)
    End Function

End Class
