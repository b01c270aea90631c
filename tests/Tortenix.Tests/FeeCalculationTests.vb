Imports System.IO
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.ViewModels
Imports Xunit

' The activities' fees: a hire, a group membership and the invoice recalculation ask
' 013's view models for CalculateValuesAsync, which post the activity's values through 039's
' CalculationManagerProxy to the data server's stand-in (stubs/DataServer, in process on a free
' 127.0.0.1 port). The rates, charges, discount codes and VAT codes are rows stored there first,
' in the customer's database the picked customer's key names.
<Collection("LocalDatabase")>
Public Class FeeCalculationTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "tortenix-fees-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Server As StandInServer
    Private ReadOnly Platform As New TestPlatform
    Private ReadOnly WasDesignMode As Boolean = Bootstrapper.IsDesignMode
    Private ReadOnly Year As Guid = Guid.NewGuid

    Public Sub New()
        Server = New StandInServer(Path.Combine(Folder, "server"))
        Bootstrapper.IsDesignMode = False
        Bootstrapper.PlatformHelper = CType(Platform.GetTransparentProxy(), IPlatformHelper)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Bootstrapper.PlatformHelper = Nothing
        Bootstrapper.IsDesignMode = WasDesignMode
        Server.Dispose()
        Try
            Directory.Delete(Folder, True)
        Catch ex As IOException
        End Try
    End Sub

    ''' <summary>
    ''' The customer stands in the master database and its key is the one the proxies send, as a
    ''' picked database leaves it.
    ''' </summary>
    Private Async Function PickCustomerAsync() As Task
        Dim Customer As New CustomerModel With {.CustomerID = Guid.NewGuid, .CustomerNo = 300000 + New Random().Next(1, 99999), .APIKey0 = Guid.NewGuid}
        Using Master As New CustomerProxy(True)
            Dim Saved = Await Master.UpdateCustomerModelAsync(Customer)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        ProxyHelper.CustomerNo = Customer.CustomerNo
        ProxyHelper.CustomerAPIKey = Customer.APIKey0.ToString.ToUpper
    End Function

    ''' <summary>
    ''' An activity rate of the given type with its charge for the test's academic year.
    ''' </summary>
    Private Async Function StoreRateAsync(RateType As String, Charge As Decimal) As Task(Of Guid)
        Dim Rate As New ActivityRateModel With {.ActivityRateDsc = "Rate " & RateType, .ActivityRateType = RateType}
        Using Proxy As New ActivityRateProxy
            Dim Saved = Await Proxy.UpdateActivityRateModelAsync(Rate)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Using Proxy As New ActivityRateChargeProxy
            Dim Saved = Await Proxy.UpdateActivityRateChargeModelAsync(New ActivityRateChargeModel With {.ActivityRate = Rate.ActivityRate, .AcademicYear = Year, .Charge = Charge})
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Return Rate.ActivityRate
    End Function

    <Fact>
    Public Async Function HireOnAStoredRateGetsItsFeeVatAndNettFee() As Task
        Await PickCustomerAsync()
        Dim Rate = Await StoreRateAsync("H", 12.5D)
        Dim VAT As New VATCodeModel With {.VATCodeDsc = "Standard", .VATRate = 20D}
        Using Proxy As New VATCodeProxy
            Assert.True((Await Proxy.UpdateVATCodeModelAsync(VAT)).Success)
        End Using
        Dim Hire As New HireViewModel(Nothing, False, New HireModel With {
            .ServiceType = Guid.NewGuid, .AcademicYear = Year, .StartDate = New Date(2025, 9, 1), .ActivityRate = Rate, .Quantity = 2, .VATCode = VAT.VATCode})

        Dim Reply = Await CType(Hire, IPupilActivityViewModel).CalculateValuesAsync(Nothing)

        Assert.True(Reply.Success, Reply.ErrorContext?.Message)
        Assert.Equal(25D, Hire.CalculationOutput.FeeApplied)
        Assert.Equal(5D, Hire.CalculationOutput.VATAmtApplied)
        Assert.Equal(30D, Hire.NettValue)
    End Function

    <Fact>
    Public Async Function GroupMembershipWithADiscountCodeHasTheDiscountTakenOff() As Task
        Await PickCustomerAsync()
        Dim Rate = Await StoreRateAsync("G", 40D)
        Dim Code As New DiscountCodeModel With {.DiscountCodeID = Guid.NewGuid, .DiscountCode = "SIBLING10", .DiscountCodeDsc = "Second child",
            .DiscountCodeType = DiscountCodeModel.DiscountCodeTypeEnum.Percentage, .DiscountCodeValue = 10, .Email = ""}
        Using Proxy As New DiscountCodeProxy
            Dim Saved = Await Proxy.UpdateDiscountCodeModelAsync(Code)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Dim Member As New GroupMemberViewModel(Nothing, False, Nothing, New LKGroupMemberViewModel With {.LKGroupMemberModel = New LKGroupMemberModel With {
            .GroupMemberID = Guid.NewGuid, .AcademicYear = Year, .StartDate = New Date(2025, 9, 1), .ActivityRate = Rate, .DiscountCodeID = Code.DiscountCodeID}})

        Dim Reply = Await CType(Member, IPupilActivityViewModel).CalculateValuesAsync(Nothing)

        Assert.True(Reply.Success, Reply.ErrorContext?.Message)
        Assert.Equal(40D, Reply.ReplyObject.FeeApplied)
        Assert.Equal(4D, Reply.ReplyObject.DiscountCodeAmtApplied)
        Assert.Equal(36D, Reply.ReplyObject.NettFeeApplied)
    End Function

    <Fact>
    Public Async Function RateTheServerDoesNotHoldIsShownAsTheRecalculationsError() As Task
        Await PickCustomerAsync()
        Dim Missing = Guid.NewGuid
        Dim Hire As New HireViewModel(Nothing, False, New HireModel With {.ServiceType = Guid.NewGuid, .AcademicYear = Year, .StartDate = New Date(2025, 9, 1), .ActivityRate = Missing, .Quantity = 1})
        Dim Recalculate As New DLInvoiceRecalculateViewModel(Hire, Hire)

        Dim Reply = Await Recalculate.DefineForRecalculationAsync(Nothing, Hire)

        Assert.False(Reply.Success)
        Assert.Null(Recalculate.CalculationOutput)
        Dim Shown = Assert.Single(Platform.Errors)
        Assert.StartsWith("Calculate: ", Shown)
        Assert.Contains($"The activity rate {Missing} is not held", Shown)
    End Function

    ''' <summary>
    ''' A new termly schedule: the delivery charge and its VAT stand once in the first payment.
    ''' </summary>
    <Fact>
    Public Sub TermlyScheduleChargesDeliveryOnce()
        Dim Calc As New CalculationInfoModel With {
            .OfferInstallments = True, .InvoiceType = DLInvoiceModel.InvoiceTypeEnum.TermlyInvoice, .CalculationTermNo = 1,
            .CalculationTermInfoList = New List(Of CalculationTermInfo) From {New CalculationTermInfo With {.FromDate = Date.Today.AddDays(60), .ToDate = Date.Today.AddDays(150)}},
            .DeliveryAmt = 10D, .DeliveryVATValue = 2D}

        Dim Reply = Calc.CalculateInstallments(112D, 0D, DataEnums.PaymentProviderEnum.None, False)

        Assert.True(Reply.Success, Reply.ErrorContext?.Message)
        Assert.Equal(112D, Assert.Single(Calc.TermlyInstallments).ScheduleAmount)
    End Sub

    ''' <summary>
    ''' The platform's UI calls (030's WPF PlatformHelper in the program): error messages are kept.
    ''' </summary>
    Private Class TestPlatform
        Inherits RealProxy

        Public ReadOnly Errors As New List(Of String)

        Public Sub New()
            MyBase.New(GetType(IPlatformHelper))
        End Sub

        Public Overrides Function Invoke(Message As IMessage) As IMessage
            Dim Method = CType(Message, IMethodCallMessage)
            Select Case Method.MethodName
                Case NameOf(IPlatformHelper.DisplayErrorMessage)
                    Errors.Add(Method.Args(0) & ": " & If(TryCast(Method.Args(1), IErrorContext)?.Message, Method.Args(1)))
                Case Else
                    Return New ReturnMessage(New NotSupportedException(Method.MethodName), Method)
            End Select
            Return New ReturnMessage(Nothing, Nothing, 0, Method.LogicalCallContext, Method)
        End Function
    End Class

End Class
