' Declares the delegate signatures for callbacks and long-running operations on schools, invoices,
' tuition batches, Gift Aid exports, returns and spreadsheets. Several signatures take
' progress-maximum, progress-value, status-text and completion or grid-refresh callbacks as plain
' System.Delegate parameters. The compiler therefore does not check those callbacks' signatures,
' so any target must accept exactly the arguments the invoking code supplies.
#Region "ExternalPupilImport"

#End Region

#Region "Audit Warning"
''' <summary>
''' Reports progress as a Double percentage, unlike dReportProgress, which takes an Integer.
''' </summary>
Public Delegate Sub dPercentageCompleted(ByVal percentComplete As Double)
#End Region

#Region "Report Progress"
''' <summary>
''' Same parameter shape as BackgroundWorker.ReportProgress: an Integer percentage plus an arbitrary
''' state object.
''' </summary>
Public Delegate Sub dReportProgress(ByVal percentageProgress As Integer, ByVal userState As Object)
#End Region

#Region "Update Provision Charges"
Public Delegate Sub dUpdateProvisionCharges(ByVal ActivityRate As Integer)
#End Region

#Region "AutoTuition Batching"
''' <summary>
''' The tuition batch list is a reference type, so a target can change its contents and the caller
''' sees the changes. InsertWhereNotFound is a flag that the target receives.
''' </summary>
Public Delegate Sub dFindTuitionBatchPupils(ByVal UpdateContext As DataObject.UpdateContext,
                                            ByVal ConnectionKey As DataObject.ConnectionContext,
                                            ByVal InsertWhereNotFound As Boolean,
                                            ByVal dsTuitionBatch As List(Of DataObject.dtoTuitionBatch),
                                            ByVal dSetProgrssMaximum As [Delegate],
                                            ByVal dSetProgressValue As [Delegate],
                                            ByVal dsetStatusText As [Delegate],
                                            ByVal dsetGridRefresh As [Delegate])
#End Region

#Region "Schools And LA"
''' <summary>
''' Both schools are identified by Guid keys rather than by name or number.
''' </summary>
Public Delegate Sub dTransferSchools(ByVal UpdateContext As DataObject.UpdateContext,
                                        ByVal FromSchool As Guid,
                                        ByVal ToSchool As Guid)
#End Region

#Region "Invoice and Credits"
''' <summary>
''' FromDate is the only filter this signature passes besides the update context.
''' </summary>
Public Delegate Sub dUpdateInvoicesAndCreditsWithLedgerCodes(ByVal UpdateContext As DataObject.UpdateContext, ByVal FromDate As Date)
#End Region

#Region "Update Schedule and Teacher Durations Based On Pupil Durations"
Public Delegate Sub dUpdateScheduleAndTeacherDurationsBasedOnPupilDurations(ByVal UpdateContext As DataObject.UpdateContext, ByVal ProvisionPeriod As Guid)
#End Region
#Region "Gift Aid"
''' <summary>
''' Carries two separate date windows, one for invoices and one for Gift Aid registration, plus the
''' output file path and four untyped callbacks.
''' </summary>
Public Delegate Sub dExportGiftAidExtract(ByVal GroupMembershipOnly As Boolean,
                                          ByVal InvoicefromDate As Date,
                                          ByVal InvoiceToDate As Date,
                                          ByVal GARegisteredFromDate As Date,
                                          ByVal GARegisteredToDate As Date,
                                          ByVal OutputFilePath As String,
                                          ByVal dsetProgressMaximum As [Delegate],
                                          ByVal dsetProgressValue As [Delegate],
                                          ByVal dSetStatusText As [Delegate],
                                          ByVal dComplete As [Delegate])
#End Region

#Region "MLAP Returns"
    ''' <summary>
    ''' These three are Friend, so only this assembly can see them. dSetProgress sets value, maximum
    ''' and status text in one call.
    ''' </summary>
    Friend Delegate Sub dSetProgress(ByVal progressValue As Int32, ByVal progressMaxium As Int32, ByVal statusText As String)
    ''' <summary>
    ''' Takes no arguments, so any step size must be decided by the target.
    ''' </summary>
    Friend Delegate Sub dincrementProgressBarValue()
    Friend Delegate Sub dSetResult(ByVal result As String)
#End Region

#Region "Excel export and import"
    ''' <summary>
    ''' FunctionKey is passed through as a string alongside the file path.
    ''' </summary>
    Public Delegate Sub dImportSpreadsheet(ByVal filePath As String, ByVal FunctionKey As String)
    Public Delegate Sub dValidateSpreadsheet(ByVal filePath As String)
#End Region
#Region "Clear Agreed SLa"
    Public Delegate Sub dClearSLAAgreed(ByVal UpdateContext As DataObject.UpdateContext)
#End Region
