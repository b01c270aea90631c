Imports Xunit
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.ServiceModel.Description
Imports System.ServiceModel.Dispatcher
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

''' <summary>
''' V4 record forms (006) under Windows Forms, each made as PluginDefinition.DisplayForms makes it
''' (New, then Display with the console's display type, the record and the console's list), against
''' the V4 data services hosted on this machine (V4FormSession).
''' </summary>
<Collection("V4 data services")>
Public Class V4FormTests

    ''' <summary>
    ''' Stands in for the V4 data services a form calls: each operation answered in Answers by its
    ''' name; any other has nothing on record, so its reply is an empty one of the type it returns
    ''' (an empty lookup list, a parameter row of defaults, no validation message).
    ''' </summary>
    <ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single, UseSynchronizationContext:=False)>
    Public Class DataServices
        Implements IEndpointBehavior

        Public ReadOnly Answers As New Dictionary(Of String, Func(Of Object(), Object))

        Public Function Answer(Operation As MethodInfo, Args As Object()) As Object
            Dim Reply As Func(Of Object(), Object) = Nothing
            If Answers.TryGetValue(Operation.Name, Reply) Then Return Reply(Args)
            If Operation.ReturnType Is GetType(Void) OrElse Operation.ReturnType Is GetType(String) Then Return Nothing
            Return Activator.CreateInstance(Operation.ReturnType)
        End Function

        ''' <summary>Hosts these services as the V4 data service of each class name and path.</summary>
        Public Sub HostIn(Session As V4FormSession, ParamArray Services As (ClassName As String, Subpath As String)())
            For Each Service In Services
                Dim Contract As Type = GetType(Tortenix.IDataAccess.IJobRole).Assembly.GetType("Tortenix.IDataAccess.I" & Service.ClassName, True, True)
                Session.Host(Me, Contract, Service.ClassName, Service.Subpath, Me)
            Next
        End Sub

        Private Sub ApplyDispatchBehavior(Endpoint As ServiceEndpoint, Dispatcher As EndpointDispatcher) Implements IEndpointBehavior.ApplyDispatchBehavior
            For Each Operation In Dispatcher.DispatchRuntime.Operations
                Operation.Invoker = New Answering(Me, Endpoint.Contract.Operations.Find(Operation.Name).SyncMethod)
            Next
        End Sub

        Private Sub AddBindingParameters(Endpoint As ServiceEndpoint, Parameters As BindingParameterCollection) Implements IEndpointBehavior.AddBindingParameters
        End Sub

        Private Sub ApplyClientBehavior(Endpoint As ServiceEndpoint, Client As ClientRuntime) Implements IEndpointBehavior.ApplyClientBehavior
        End Sub

        Private Sub Validate(Endpoint As ServiceEndpoint) Implements IEndpointBehavior.Validate
        End Sub

        Private Class Answering
            Implements IOperationInvoker

            Private ReadOnly Services As DataServices
            Private ReadOnly Operation As MethodInfo

            Public Sub New(Services As DataServices, Operation As MethodInfo)
                Me.Services = Services
                Me.Operation = Operation
            End Sub

            Public ReadOnly Property IsSynchronous As Boolean Implements IOperationInvoker.IsSynchronous
                Get
                    Return True
                End Get
            End Property

            Public Function AllocateInputs() As Object() Implements IOperationInvoker.AllocateInputs
                Return New Object(Operation.GetParameters.Length - 1) {}
            End Function

            Public Function Invoke(Instance As Object, Inputs() As Object, ByRef Outputs() As Object) As Object Implements IOperationInvoker.Invoke
                Outputs = New Object() {}
                Return Services.Answer(Operation, Inputs)
            End Function

            Public Function InvokeBegin(Instance As Object, Inputs() As Object, Callback As AsyncCallback, State As Object) As IAsyncResult Implements IOperationInvoker.InvokeBegin
                Throw New NotSupportedException
            End Function

            Public Function InvokeEnd(Instance As Object, ByRef Outputs() As Object, Result As IAsyncResult) As Object Implements IOperationInvoker.InvokeEnd
                Throw New NotSupportedException
            End Function
        End Class
    End Class

    ''' <summary>
    ''' The dashboard's plugin (PluginDefinition in the program, which Mono cannot load: a field of
    ''' WPF's BitmapImage type). The forms ask it only for their table's communication columns: none
    ''' here; any other call throws NotSupportedException.
    ''' </summary>
    Private Class TestPlugin
        Inherits RealProxy

        Public Sub New()
            MyBase.New(GetType(IPluginDefinitionInterface))
        End Sub

        Public Overrides Function Invoke(Message As IMessage) As IMessage
            Dim Method = CType(Message, IMethodCallMessage)
            If Method.MethodName <> NameOf(IPluginDefinitionInterface.GetCommunicationInfo) Then Return New ReturnMessage(New NotSupportedException(Method.MethodName), Method)
            Return New ReturnMessage(New List(Of CommunicationInfo), Nothing, 0, Method.LogicalCallContext, Method)
        End Function
    End Class

    ''' <summary>
    ''' The services every record card calls as it opens: the lookup cache, the documents of its
    ''' communication menu, the audit of the record opened, its user tabs and user data.
    ''' </summary>
    Private Shared ReadOnly CardServices As (String, String)() = {("UserField", "Dashboard"), ("UserData", "Dashboard"), ("CacheManager", "Dashboard"), ("AuditEntry", "Dashboard"), ("DocumentManager", "Dashboard")}

    ''' <summary>The session a form opens in, with the plugin the console has.</summary>
    Private Shared Function OpenSession(CustomerNo As Integer, FunctionKey As String, FunctionName As String) As V4FormSession
        Dim Session As New V4FormSession(CustomerNo, FunctionKey, FunctionName)
        Common.PluginDefinition = CType(New TestPlugin().GetTransparentProxy, IPluginDefinitionInterface)
        Return Session
    End Function

    Friend Shared Function Lookup(Of T As DataObjectLookupRowBase)(ParamArray Rows As T()) As DataObjectLookupBase(Of T)
        Return New DataObjectLookupBase(Of T)(Rows.ToList)
    End Function

    <Fact>
    Public Sub ActivityRateCard_OpenedFromTheConsoleList_SavesTheChangedChargeThroughTheService()
        Dim Ledger As New dtoLedgerCodeLookup With {.ID = Guid.NewGuid, .LedgerCodeDsc = "Tuition", .LedgerCodeShortDsc = "TU"}
        Dim Funding As New dtoFundingLookup With {.ID = Guid.NewGuid, .FundingDsc = "Standard"}
        Dim Rate As New tblActivityRate With {.ActivityRateDsc = "Piano 30 minutes", .ActivityRateType = "T", .ChargeType = "H",
                                              .MultiActivityDiscountType = "N", .BandType = "N", .LedgerCodeID = Ledger.ID.Value}
        Dim Saved As tblActivityRate = Nothing

        Dim Services As New DataServices
        Services.Answers("GetActivityRate") = Function(Args) If(CType(Args(1), Guid) = Rate.ActivityRate, Rate, Nothing)
        Services.Answers("UpdateActivityRate") = Function(Args)
                                                      Saved = CType(Args(2), tblActivityRate)
                                                      Return Nothing
                                                  End Function
        Services.Answers("LedgerCodeLK") = Function(Args) Lookup(Ledger)
        Services.Answers("FundingLK") = Function(Args) Lookup(Funding)

        Using Session As V4FormSession = OpenSession(90418, "ActivityRate", "Activity Charges")
            Services.HostIn(Session, CardServices)
            Services.HostIn(Session, ("ActivityRate", "Education"), ("LedgerCode", "EducationFinance"), ("Funding", "Education"), ("ParameterFinance", "Finance"))

            ' The console's list of charges, as the console hands it on with a listed row.
            Dim ConsoleList As New BindingList(Of dtoActivityRateLookup) From {New dtoActivityRateLookup With {.ID = Rate.ActivityRate, .ActivityRateDsc = Rate.ActivityRateDsc, .ActivityRateType = "T"}}
            Dim Card As New Tortenix.Dashboard.frmActivityRate
            Try
                Card.Display(formDisplayType.Properties, Rate.ActivityRate, ConsoleList)
                Assert.True(Card.Exists)
                Dim Description = Card.Controls.Find("txtActivityRateDsc", True).Single
                Assert.Equal("Piano 30 minutes", Description.Text)

                Description.Text = "Piano 45 minutes"
                Assert.True(Card.Modified)
                Card.tbRecordCardBaseToolBarManager.Tools("Save").PerformClick()

                Assert.NotNull(Saved)
                Assert.Equal(Rate.ActivityRate, Saved.ActivityRate)
                Assert.Equal("Piano 45 minutes", Saved.ActivityRateDsc)
                Assert.False(Card.Modified)
            Finally
                Card.Close()
                Card.Dispose()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The resource card's repairer combo (ComboLookup.LookupRepairer): an archived repairer is
    ''' offered only while the console shows the archive.
    ''' </summary>
    <Fact>
    Public Sub RepairerCombo_OffersArchivedRepairersOnlyWhenTheArchiveIsShown()
        Dim Services As New DataServices
        Services.Answers("RepairerLK") = Function(Args) New List(Of dtoRepairerLookup) From {New dtoRepairerLookup With {.ID = Guid.NewGuid, .ContactName = "Hill Pianos"},
                                                                                             New dtoRepairerLookup With {.ID = Guid.NewGuid, .ContactName = "Old Strings", .Archive = True}}
        Dim WasArchive = Common.IncludeArchive
        Using Session As V4FormSession = OpenSession(90419, "Resource", "Resources"), Combo As New Infragistics.Win.UltraWinGrid.UltraCombo
            Services.HostIn(Session, ("ResourceRepairs", "Education"))
            Try
                Common.IncludeArchive = False
                Tortenix.Dashboard.ComboLookup.LookupRepairer(Combo)
                Assert.Equal({"Hill Pianos"}, Combo.Rows.Select(Function(R) R.Cells("ContactName").Text))
                Common.IncludeArchive = True
                Tortenix.Dashboard.ComboLookup.LookupRepairer(Combo)
                Assert.Equal({"Hill Pianos", "Old Strings"}, Combo.Rows.Select(Function(R) R.Cells("ContactName").Text))
            Finally
                Common.IncludeArchive = WasArchive
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' A governor application (frmGovApplication, as TortenixGovApplication opens it): unticking
    ''' the school type after choosing one lists the schools of every type again.
    ''' </summary>
    <Fact>
    Public Sub GovApplication_SchoolTypeUnticked_ListsTheSchoolsOfEveryType()
        Dim Primary As New dtoSchoolTypeLookup With {.ID = Guid.NewGuid, .SchoolTypeDsc = "Primary"}
        Dim Hill As New dtoSchoolLookup With {.ID = Guid.NewGuid, .Name = "Hill Primary"}
        Dim Ridge As New dtoSchoolLookup With {.ID = Guid.NewGuid, .Name = "Ridge Academy"}
        Dim Services As New DataServices
        Services.Answers("SchoolTypeLK") = Function(Args) Lookup(Primary)
        Services.Answers("SchoolLK") = Function(Args) If(Args(1) IsNot Nothing AndAlso CType(Args(1), Guid) = Primary.ID.Value, New List(Of dtoSchoolLookup) From {Hill}, New List(Of dtoSchoolLookup) From {Hill, Ridge})

        Using Session As V4FormSession = OpenSession(90441, "GovApplication", "Governor Applications")
            Services.HostIn(Session, CardServices)
            Services.HostIn(Session, ("SchoolType", "Education"), ("School", "Education"))

            Dim Form As New Tortenix.Dashboard.frmGovApplication
            Try
                Form.AddApplication(Guid.NewGuid)
                Form.Show()
                Dim Check = Function(Name As String) CType(Form.Controls.Find(Name, True).Single, Infragistics.Win.UltraWinEditors.UltraCheckEditor)
                Dim Schools = CType(Form.Controls.Find("cbxSchool", True).Single, Infragistics.Win.UltraWinGrid.UltraCombo)
                Check("chkSchool").Checked = True
                Check("chkSchoolType").Checked = True
                CType(Form.Controls.Find("cbxSchoolType", True).Single, Infragistics.Win.UltraWinGrid.UltraCombo).Value = Primary.ID.Value
                Assert.Equal({"Hill Primary"}, Schools.Rows.Select(Function(R) R.Cells("Name").Text))

                Check("chkSchoolType").Checked = False
                Assert.Equal({"Hill Primary", "Ridge Academy"}, Schools.Rows.Select(Function(R) R.Cells("Name").Text))
            Finally
                Form.Dispose()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The governor card opened from the console's list on a contact that is no governor yet: a
    ''' new governor is made round that contact and shown.
    ''' </summary>
    <Fact>
    Public Sub GovernorCard_OnAContactWithNoGovernorRow_ShowsTheContactAsANewGovernor()
        Dim Contact As New tblContact With {.FirstName = "Ruth", .LastName = "Kemp"}
        Dim Services As New DataServices
        Services.Answers("GetGovernorWithContact") = Function(Args) Nothing
        Services.Answers("GetContact") = Function(Args) If(CType(Args(1), Guid) = Contact.ContactID, Contact, Nothing)
        ' The appointments tab's lists (a grid's drop-down takes no empty list).
        Services.Answers("SchoolLK") = Function(Args) New List(Of dtoSchoolLookup) From {New dtoSchoolLookup With {.ID = Guid.NewGuid, .Name = "Hill Primary"}}
        Services.Answers("GovTypeLK") = Function(Args) Lookup(New dtoGovTypeLookup With {.ID = Guid.NewGuid})
        Services.Answers("GovFinishReasonLK") = Function(Args) Lookup(New dtoGovFinishReasonLookup With {.ID = Guid.NewGuid})

        Using Session As V4FormSession = OpenSession(90442, "Governor", "Governors")
            Services.HostIn(Session, CardServices)
            Services.HostIn(Session, ("Governor1", "Education"), ("Contact", "Dashboard"), ("Committee", "Education"), ("EthnicGroup", "Education"), ("ParameterEducation", "Education"),
                            ("ContactActivity", "Dashboard"), ("ContactDocument", "Dashboard"), ("GovPosition", "Education"), ("GovType", "Education"), ("GovFinishReason", "Education"),
                            ("GovDisclosureDocType", "Education"), ("School", "Education"), ("SchoolType", "Education"))

            Dim ConsoleList As New BindingList(Of dtoGovernorLookup) From {New dtoGovernorLookup With {.ID = Contact.ContactID, .FirstName = "Ruth", .LastName = "Kemp"}}
            Dim Card As New Tortenix.Dashboard.frmGovernor
            Try
                Card.Display(formDisplayType.Properties, Contact.ContactID, ConsoleList)

                Assert.True(Card.Exists)
                Assert.Equal("Kemp", CType(Card.Controls.Find("TortenixName1", True).Single, TortenixName).LastName)
                ' A converted contact opens ready to be saved as a governor.
                Assert.True(Card.Modified)
            Finally
                Card.Dispose()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' A parent card opened from the console's list and saved with only the email changed: the
    ''' change-address prompt (which first reads the parent's relations) is not offered.
    ''' </summary>
    <Fact>
    Public Sub ParentCard_SavedWithTheAddressUntouched_OffersNoAddressChange()
        ' The parent's row, and its contact as the contact service reads it by the same key.
        Dim Record As New tblParent With {.tblContact = Nothing}
        Record.MarkAsUnchanged()
        Dim Contact As New tblContact With {.ContactID = Record.ParentID, .FirstName = "Helen", .LastName = "Shaw", .AddressLine1 = "4 Mill Lane", .Town = "Leeds", .PostCode = "LS1 4AB", .LandLine1 = "01134960000"}
        Contact.MarkAsUnchanged()
        Dim RelationsRead As Boolean = False
        Dim Saved As tblParent = Nothing
        Dim Services As New DataServices
        Services.Answers("GetParent") = Function(Args) If(CType(Args(1), Guid) = Record.ParentID, Record, Nothing)
        Services.Answers("GetContact") = Function(Args) If(CType(Args(1), Guid) = Contact.ContactID, Contact, Nothing)
        Services.Answers("GetRelations") = Function(Args)
                                               RelationsRead = True
                                               Return New List(Of dtoPupilRelation)
                                           End Function
        Services.Answers("UpdateParent") = Function(Args)
                                               Saved = CType(Args(2), tblParent)
                                               Return Nothing
                                           End Function

        Using Session As V4FormSession = OpenSession(90443, "Parent", "Parents")
            Services.HostIn(Session, CardServices)
            Services.HostIn(Session, ("Parent", "Education"), ("Contact", "Dashboard"), ("ContactActivity", "Dashboard"), ("ContactPublishProfile", "Dashboard"), ("ContactDocument", "Dashboard"))

            Dim ConsoleList As New BindingList(Of dtoParentLookup) From {New dtoParentLookup With {.ID = Record.ParentID, .LastName = "Shaw"}}
            Dim Card As New Tortenix.Dashboard.frmParent
            Try
                Card.Display(formDisplayType.Properties, Record.ParentID, ConsoleList)
                Card.Controls.Find("txtEmail", True).Single.Text = "helen.shaw@example.org"
                Card.tbRecordCardBaseToolBarManager.Tools("Save").PerformClick()

                Assert.Equal("helen.shaw@example.org", Saved.tblContact.Email)
                Assert.False(RelationsRead)
            Finally
                Card.Close()
                Card.Dispose()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The attendance dialog made for a provision (its second constructor) shows the activity
    ''' plan's venue on the venue label.
    ''' </summary>
    <Fact>
    Public Sub PupilAttendance_ForAProvision_ShowsThePlansVenue()
        Dim Plan As New tblActivityPlan With {.ActivityPlanDsc = "Piano - Amy Shaw", .VenueDsc = "Hill Primary"}
        Dim Provision As New tblProvision With {.ProvisionDsc = "Autumn 2026", .tblActivityPlan = Plan}
        Dim Pupil As New tblPupilTuition With {.FirstName = "Amy", .LastName = "Shaw"}
        Dim PupilProvision As New tblPupilProvision With {.tblPupilTuitionDetail = New tblPupilTuitionDetail With {.tblPupilTuition = Pupil}}
        Dim Services As New DataServices

        Using Session As V4FormSession = OpenSession(90444, "PupilAttendance", "Pupil Attendance")
            Services.HostIn(Session, CardServices)
            Services.HostIn(Session, ("RegisterKey", "Education"), ("Schedule", "Education"))

            Dim Form As New Tortenix.Dashboard.frmPupilAttendance(PupilProvision, Provision, New List(Of tblDiaryVenue))
            Try
                Assert.Equal("Piano - Amy Shaw", Form.Controls.Find("lblActivityPlanDsc", True).Single.Text)
                Assert.Equal("Hill Primary", Form.Controls.Find("lblVenueDsc", True).Single.Text)
            Finally
                Form.Dispose()
            End Try
        End Using
    End Sub

End Class
