' Decides whether a named application function is switched on, so callers can hide or block
' functions the setup does not use. IsEnabled matches the key against groups of known function
' names and returns one settings flag per group. Most flags come from the education or finance
' parameter table for this class's ConnectionKey. A few keys depend instead on the customer's
' product or licence, or on the machine the code runs on. Any key not listed returns True, so new
' or misspelt keys count as enabled.
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Common

Partial Public Class PluginDefinition
    Implements IPluginDefinitionInterface
#Region "Functions"
    ''' <summary>
    ''' Several keys share one Case, so a whole feature area, such as every resource screen, turns
    ''' on or off with a single setting.
    ''' </summary>
    Public Function IsEnabled(FunctionKey As String) As Boolean Implements IPluginDefinitionInterface.IsEnabled
        Select Case FunctionKey
            ' These three application-entry keys follow UseApplications. The course application
            ' keys further down follow UseCourses instead.
            Case "EnterSchoolTuitionApplication", "EnterCentreTuitionApplication", "EnterResourceApplication"
                Return ParameterEducation.tblParameterEducation(ConnectionKey).UseApplications
            Case "Area"
                ' The Zendevio product always shows Area and ignores the UseArea setting.
                If Common.CurrentCustomer.ProductId = TortenixProductID.Zendevio Then
                    Return True
                Else
                    Return ParameterEducation.tblParameterEducation(ConnectionKey).UseArea
                End If

            Case "Faculty"
                Return ParameterEducation.tblParameterEducation(ConnectionKey).UseFaculty
            Case "Funding"
                Return ParameterEducation.tblParameterEducation(ConnectionKey).UseFunding
            Case "Department"
                Return ParameterEducation.tblParameterEducation(ConnectionKey).UseDepartment

            ' The pupil report keys depend on the customer's ReportMasterLicence and not on any
            ' connection parameter.
            Case "PupilReportReview"
                Return Common.CurrentCustomer.ReportMasterLicence
            Case "PupilReports"
                Return Common.CurrentCustomer.ReportMasterLicence
            Case "PrintPupilReportReview"
                Return Common.CurrentCustomer.ReportMasterLicence

            Case "AllocHour"
                Return ParameterEducation.tblParameterEducation(ConnectionKey).UseAllocHour
            Case "ResourceLocation"
                ' Resource locations need both UseResources and UseResourceLocation to be True.
                ' For example, UseResources False with UseResourceLocation True gives False. IIf
                ' evaluates both branches before choosing, and its Object result is converted back
                ' to Boolean on return.
                Return IIf(ParameterEducation.tblParameterEducation(ConnectionKey).UseResources, ParameterEducation.tblParameterEducation(ConnectionKey).UseResourceLocation, False)
            Case "EthnicGroup"
                Return ParameterEducation.tblParameterEducation(ConnectionKey).UseEthnicGroups
            Case "Genre"
                Return ParameterEducation.tblParameterEducation(ConnectionKey).UseGenres
            Case "InvoiceSet", "PrintInvoiceSets"
                Return ParameterFinance.tblParameterFinance(ConnectionKey).UseInvoiceSets
            Case "PayScale", "TeacherPayActions", "ProcessPayClaims", "TeacherClaimReport"
                Return ParameterEducation.tblParameterEducation(ConnectionKey).UsePayscales
            Case "TeacherContract", "PrintTeacherAgreement"
                Return ParameterEducation.tblParameterEducation(ConnectionKey).UseTeacherContracts
            Case "CoachRoute", "CoachPupilListing", "CoachRegister", "GroupCoachPupilListing", "GroupCoachRegister"
                Return ParameterEducation.tblParameterEducation(ConnectionKey).UseCoachRoutes

            Case "ActivityClassification"
                Return ParameterEducation.tblParameterEducation(ConnectionKey).UseActivityClassifications
            Case "ActivityGroup"
                Return ParameterEducation.tblParameterEducation(ConnectionKey).UseActivityGroups
            Case "Subject"
                Return ParameterEducation.tblParameterEducation(ConnectionKey).UseSubjects
            Case "Sponsor"
                Return ParameterEducation.tblParameterEducation(ConnectionKey).UseSponsors
            Case "Remission", "PrintPayerRemissions", "PupilRemissionListing", "RemissionAnalysis"
                Return ParameterEducation.tblParameterEducation(ConnectionKey).UseRemissions
            Case "PrintTeacherAdmissionLetter"
                Return ParameterEducation.tblParameterEducation(ConnectionKey).UseTeacherAdmissionLetters
            Case "Subsidy"
                Return ParameterEducation.tblParameterEducation(ConnectionKey).UseSubsidies

            ' Every resource, hire, repair and sync key depends on the one UseResources flag,
            ' which also gates ResourceLocation above.
            Case "ExtractResource", "ResourceBatch", "Resource", "ResourceOnHire", "ResourceStockReport", "ResourceDisposal", "UnsignedHireAgreement", "HireAgreement", "ResourceType", "ResourceGroup", "ResourceCategory", "Repairer", "ResourceSync", "NewResourceHireLoan", "ResourceRequirement", "ResourceBarCodeLabels"
                Return ParameterEducation.tblParameterEducation(ConnectionKey).UseResources

            Case "EnterSchoolCourseApplication", "EnterCentreCourseApplication"
                Return ParameterEducation.tblParameterEducation(ConnectionKey).UseCourses
            Case "Subscription"
                Return ParameterEducation.tblParameterEducation(ConnectionKey).UseSubscriptions
            Case "CreditReason"
                Return ParameterFinance.tblParameterFinance(ConnectionKey).UseCreditReasons
            ' ProvisionType and ProvisionTypeSingle read the same flag with opposite sense, so for
            ' any connection exactly one of the two is enabled.
            Case "ProvisionType"
                Return ParameterEducation.tblParameterEducation(ConnectionKey).UseComplexProvisions
            Case "ProvisionTypeSingle"
                Return Not ParameterEducation.tblParameterEducation(ConnectionKey).UseComplexProvisions
            Case "TuitionCreditAnalysis"
                Return ParameterFinance.tblParameterFinance(ConnectionKey).UseTuitionCredit

            Case "Course"
                Return ParameterEducation.tblParameterEducation(ConnectionKey).UseCourses

            Case "EnterSchoolPupilWaitingList", "EnterCentrePupilWaitingList", "EnterGroupWaitingList"
                Return ParameterEducation.tblParameterEducation(ConnectionKey).UseWaitingLists

            ' Import depends on the machine the code runs on, not on any customer or connection
            ' setting.
            Case "ImportData"
                Return Tortenix.CoreV4.CoreFunctions.IsRunningOnTortenixMachine


            ' Unlisted keys are treated as enabled, so a function is only gated once its key is
            ' added to a Case above.
            Case Else
                Return True
        End Select
    End Function
#End Region
End Class
