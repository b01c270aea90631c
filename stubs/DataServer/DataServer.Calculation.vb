' Stands in for the data server's fee calculation (CalculationManager/<Kind>_CalculateFee, which
' 039's CalculationManagerProxy posts a 038 <Kind>CalculateFeeParams to and reads a CalculationOutput
' from). It works the fee out from the posted values and the rows this database holds:
'   fee        the activity rate's charge for the academic year (tblActivityRateCharge), or the
'              given Cost where no rate is given, times the Quantity where the params carry one;
'   delivery   the charge's DeliveryCharge where DeliveryRequired, deposit its DepositCharge where
'              DepositRequired (the deposit is invoiced on its own, so it stays out of the goods);
'   deductions the subsidy, remission and discount code rows (P a percentage of the fee, V an
'              amount), then the given Discount, Bursary1Amt and Bursary2Amt, each at most what is
'              left of the fee;
'   VAT        the VAT code's VATRate (a percentage) of the goods (fee less deductions plus
'              delivery), rounded to the penny; NettFeeApplied is goods plus VAT.
' Sibling and multi-activity discounts need the pupil's other activities, which this stand-in does
' not weigh: they stay at nothing. A rate, charge, subsidy, remission, discount code or VAT code the
' params name and this database does not hold is refused (404, the reason in the body).
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json.Linq
Imports Tortenix.Xperios.Models

Partial Public Class DataServer

    Private Function CalculateFee(Db As SqliteConnection, Action As String, Body As String, ByRef Status As Integer) As Object
        Dim Kind = Regex.Match(Action, "^(?<k>\w+)_CalculateFee$", RegexOptions.IgnoreCase).Groups("k").Value
        If Kind = "" OrElse ModelAssembly.GetType($"Tortenix.Xperios.Models.{Kind}CalculateFeeParams", False, True) Is Nothing Then
            Status = 404
            Return Nothing
        End If
        Dim Params = JObject.Parse(If(Body = "", "{}", Body))
        Dim Refused As String = Nothing

        Dim Quantity = If(Params.Value(Of Integer?)("Quantity"), 0)
        If Quantity < 1 Then Quantity = 1
        Dim Charge As ActivityRateChargeModel = Nothing
        Dim Rate = GuidOf(Params, "ActivityRate")
        Dim UnitFee As Decimal
        If Rate.HasValue Then
            If HeldRow(Of ActivityRateModel)(Db, "ActivityRate", "ActivityRate", Rate.Value) Is Nothing Then Return Refuse(Status, $"The activity rate {Rate} is not held")
            Charge = ReadModels(Db, HeldTable(Db, "ActivityRateCharge"), New Specialized.NameValueCollection From {
                {"ActivityRate", Rate.Value.ToString()}, {"AcademicYear", If(GuidOf(Params, "AcademicYear"), Guid.Empty).ToString()}}, "").
                OfType(Of ActivityRateChargeModel)().FirstOrDefault()
            If Charge Is Nothing Then Return Refuse(Status, $"The activity rate {Rate} has no charge for the academic year {Params.Value(Of String)("AcademicYear")}")
            UnitFee = Charge.Charge
        Else
            UnitFee = If(Params.Value(Of Decimal?)("Cost"), 0D)
        End If

        Dim Output As New CalculationOutput With {.FeeApplied = UnitFee * Quantity}
        If Charge IsNot Nothing AndAlso Params.Value(Of Boolean)("DeliveryRequired") Then Output.DeliveryAmtApplied = Charge.DeliveryCharge
        If Charge IsNot Nothing AndAlso Params.Value(Of Boolean)("DepositRequired") Then Output.DepositAmtApplied = Charge.DepositCharge

        Dim Remaining = Output.FeeApplied
        Dim Take = Function(Amount As Decimal) As Decimal
                       Dim Taken = Math.Max(0D, Math.Min(Amount, Remaining))
                       Remaining -= Taken
                       Return Taken
                   End Function
        Dim Share = Function(TypeCode As String, Value As Single) As Decimal
                        Return If(TypeCode = "P", Math.Round(Output.FeeApplied * CDec(Value) / 100D, 2, MidpointRounding.AwayFromZero), CDec(Value))
                    End Function

        Dim SubsidyID = GuidOf(Params, "Subsidy")
        If SubsidyID.HasValue Then
            Dim Subsidy = HeldRow(Of SubsidyModel)(Db, "Subsidy", "Subsidy", SubsidyID.Value)
            If Subsidy Is Nothing Then Return Refuse(Status, $"The subsidy {SubsidyID} is not held")
            Output.SubsidyAmtApplied = Take(Share(Subsidy.SubsidyType, Subsidy.SubsidyValue))
        End If
        Dim RemissionID = GuidOf(Params, "Remission")
        If RemissionID.HasValue Then
            Dim Remission = HeldRow(Of RemissionModel)(Db, "Remission", "Remission", RemissionID.Value)
            If Remission Is Nothing Then Return Refuse(Status, $"The remission {RemissionID} is not held")
            Output.RemissionAmtApplied = Take(Share(Remission.RemissionType, Remission.RemissionValue))
        End If
        Dim DiscountCodeID = GuidOf(Params, "DiscountCodeID")
        If DiscountCodeID.HasValue Then
            Dim Code = HeldRow(Of DiscountCodeModel)(Db, "DiscountCode", "DiscountCodeID", DiscountCodeID.Value)
            If Code Is Nothing Then Return Refuse(Status, $"The discount code {DiscountCodeID} is not held")
            Output.DiscountCodeAmtApplied = Take(Share(Code.DiscountCodeType, Code.DiscountCodeValue))
        End If
        Output.DiscountAmtApplied = Take(If(Params.Value(Of Decimal?)("Discount"), 0D))
        Output.Bursary1AmtApplied = Take(If(Params.Value(Of Decimal?)("Bursary1Amt"), 0D))
        Output.Bursary2AmtApplied = Take(If(Params.Value(Of Decimal?)("Bursary2Amt"), 0D))
        Output.GoodsAmtApplied = Remaining + Output.DeliveryAmtApplied

        Dim VATCodeID = GuidOf(Params, "VATCode")
        If VATCodeID.HasValue Then
            Dim VATCode = HeldRow(Of VATCodeModel)(Db, "VATCode", "VATCode", VATCodeID.Value)
            If VATCode Is Nothing Then Return Refuse(Status, $"The VAT code {VATCodeID} is not held")
            Output.VATRateApplied = VATCode.VATRate
        End If
        Output.VATAmtApplied = Math.Round(Output.GoodsAmtApplied * Output.VATRateApplied / 100D, 2, MidpointRounding.AwayFromZero)
        Output.NettFeeApplied = Output.GoodsAmtApplied + Output.VATAmtApplied
        Return Output
    End Function

    ''' <summary>
    ''' A key the params give; an absent, empty or all-zero one gives Nothing.
    ''' </summary>
    Private Shared Function GuidOf(Params As JObject, Name As String) As Guid?
        Dim Text = Params.Value(Of String)(Name)
        Dim Key As Guid
        If String.IsNullOrEmpty(Text) OrElse Not Guid.TryParse(Text, Key) OrElse Key = Guid.Empty Then Return Nothing
        Return Key
    End Function

    Private Function HeldTable(Db As SqliteConnection, Name As String) As ModelTable
        Dim Found = GetModelTable(Name)
        EnsureTable(Db, Found)
        Return Found
    End Function

    Private Function HeldRow(Of T)(Db As SqliteConnection, Name As String, KeyName As String, Key As Guid) As T
        Return ReadModels(Db, HeldTable(Db, Name), New Specialized.NameValueCollection From {{KeyName, Key.ToString()}}, "").OfType(Of T)().FirstOrDefault()
    End Function

    Private Shared Function Refuse(ByRef Status As Integer, Reason As String) As Object
        Status = 404
        Return New With {Key .Message = Reason}
    End Function

End Class
