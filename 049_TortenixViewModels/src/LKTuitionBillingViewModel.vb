' Wraps one tuition billing record for display. Each model field is exposed as a read-only value
' with a _Label text and a _Visible flag, and date and money fields also get a _Formatted string.
' Every value getter reads LKTuitionBillingModel afresh, so that model is the only state the class
' shares; while it is Nothing, or Bootstrapper.isDesignMode is set, getters return fixed values
' instead. Labels come from the per-user label lookup or else from EnsembleViewModel text
' resources, and visibility comes from UserCodeCheckVisibility, sometimes also gated on the field
' being non-empty. GetItem loads a record through TuitionBillingProxy and replaces the model only
' on success.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>
''' Display adapter over LKTuitionBillingModel that implements ILKTuitionBillingViewModel, so
''' callers that hold the interface see only the raw values. The _Label, _Visible and _Formatted
''' members are public only on the class.
''' </summary>
Public Class LKTuitionBillingViewModel
    Inherits LKBaseViewModel
    Implements ILKTuitionBillingViewModel

    ''' <summary>
    ''' Backing record for every getter below. It is replaced wholesale by GetItem on a successful
    ''' lookup and can also be assigned directly. Nothing in this class copies its fields, so a
    ''' change made to the model object shows up on the next read of any getter.
    ''' </summary>
    Public Property LKTuitionBillingModel As LKTuitionBillingModel Implements ILKTuitionBillingViewModel.LKTuitionBillingModel

    ''' <summary>
    ''' Identity of the wrapped record. It returns the model's ID, or a fixed GUID in design mode or
    ''' before a model is assigned, so callers get a value instead of a NullReferenceException.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is tested first because OrElse short-circuits. A designer surface
            ' therefore never reaches the model, even if one has been assigned.
            If Bootstrapper.isDesignMode OrElse LKTuitionBillingModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return LKTuitionBillingModel.ID
        End Get
    End Property


    ''' <summary>
    ''' Label for the record as a whole. Every _Label property in this class follows the same
    ''' two-step lookup shown here, keyed by the field name.
    ''' </summary>
    Public ReadOnly Property TuitionBilling_Label As String
        Get
            Dim lb As String = ""
            ' A True result means a per-user label exists, and lb is returned exactly as the
            ' lookup leaves it. Only a False result falls back to the text resource, whose second
            ' argument is the English default.
            If UserGetLabelDsc("TuitionBilling", lb) = False Then
                lb = EnsembleViewModel.GetTextString("TuitionBilling", "Tuition Billing")
            End If
            Return lb
        End Get
    End Property


    ''' <summary>
    ''' Every _Visible property uses this mapping: Hide gives False, ForceShow gives True, and Show
    ''' gives True unless a field-specific emptiness test says otherwise. For the whole-record key
    ''' here, Show has no extra test.
    ''' </summary>
    Public ReadOnly Property TuitionBilling_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionBilling")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

            End Select
            ' Reached only when UserCodeCheckVisibility returns an enum value not listed above, so
            ' an unknown setting hides the element rather than showing it.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable applicant reference. The model value is passed through unchanged; only the
    ''' design-mode or missing-model path substitutes a fixed GUID.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant As Guid Implements ILKTuitionBillingViewModel.TuitionApplicant
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionBillingModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return LKTuitionBillingModel.TuitionApplicant
        End Get
    End Property


    Public ReadOnly Property TuitionApplicant_Label As String
        Get
            Dim lb As String = ""
            If UserGetLabelDsc("TuitionApplicant", lb) = False Then
                lb = EnsembleViewModel.GetTextString("TuitionApplicant", "Tuition Applicant")
            End If
            Return lb
        End Get
    End Property


    ''' <summary>
    ''' Under Show there is no emptiness test for the applicant, unlike the nullable references. It
    ''' stays visible whatever GUID the model holds.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Optional plan reference. Null in the model means no plan is linked, and that drives
    ''' ActivityPlan_Visible below.
    ''' </summary>
    Public ReadOnly Property ActivityPlan As Guid? Implements ILKTuitionBillingViewModel.ActivityPlan
        Get
            ' The design-mode value is a non-null Guid?, so in a designer ActivityPlan.HasValue is
            ' True and the field shows under Show.
            If Bootstrapper.isDesignMode OrElse LKTuitionBillingModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Together, the HasValue branch and the Nothing return pass the model's value through
            ' as it is, with null staying null.
            If (LKTuitionBillingModel.ActivityPlan.HasValue) Then
                Return LKTuitionBillingModel.ActivityPlan
            End If
            Return Nothing
        End Get
    End Property


    Public ReadOnly Property ActivityPlan_Label As String
        Get
            Dim lb As String = ""
            If UserGetLabelDsc("ActivityPlan", lb) = False Then
                lb = EnsembleViewModel.GetTextString("ActivityPlan", "Activity Plan")
            End If
            Return lb
        End Get
    End Property


    ''' <summary>
    ''' Under Show, the element is hidden when no plan is linked. Example: Show with a null model
    ''' ActivityPlan gives HasValue False and returns False, while ForceShow returns True for the
    ''' same record.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    If ActivityPlan.HasValue = False Then
                        Return False
                    End If
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Rate reference taken straight from the model. Its _Visible has no emptiness test under Show.
    ''' </summary>
    Public ReadOnly Property ActivityRate As Guid Implements ILKTuitionBillingViewModel.ActivityRate
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionBillingModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return LKTuitionBillingModel.ActivityRate
        End Get
    End Property


    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim lb As String = ""
            If UserGetLabelDsc("ActivityRate", lb) = False Then
                lb = EnsembleViewModel.GetTextString("ActivityRate", "Activity Rate")
            End If
            Return lb
        End Get
    End Property


    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Required start date. The design-mode value is parsed from a fixed string by CDate, so it
    ''' goes through the current culture's date parsing.
    ''' </summary>
    Public ReadOnly Property StartDate As Date Implements ILKTuitionBillingViewModel.StartDate
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionBillingModel Is Nothing Then
                Return CDate("01-Jan-2000")
            End If

            Return LKTuitionBillingModel.StartDate
        End Get
    End Property
    ''' <summary>
    ''' Display text for StartDate. A per-user formatted value wins when the lookup returns True;
    ''' otherwise a fixed day-month-year pattern is applied.
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim sd As String = ""
            If UserGetFormattedValue("StartDate", sd) = False Then
                ' Format dd-MMM-yy gives a two-digit day, an abbreviated month name and a
                ' two-digit year. The month name comes from CurrentUICulture, not CurrentCulture,
                ' so it follows the UI language.
                sd = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            End If
            Return sd
        End Get
    End Property

    Public ReadOnly Property StartDate_Label As String
        Get
            Dim lb As String = ""
            If UserGetLabelDsc("StartDate", lb) = False Then
                lb = EnsembleViewModel.GetTextString("StartDate", "Start Date")
            End If
            Return lb
        End Get
    End Property


    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' CDate(Nothing) is the default Date value (midnight, 1 January of year 1).
                    ' Under Show, a start date left at that default counts as unset and is hidden.
                    If StartDate = CDate(Nothing) Then
                        Return False
                    End If
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Optional end date. A null value means open-ended, and in that case both EndDate_Formatted
    ''' and EndDate_Visible treat the field as empty.
    ''' </summary>
    Public ReadOnly Property EndDate As Date? Implements ILKTuitionBillingViewModel.EndDate
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionBillingModel Is Nothing Then
                ' The design-mode value is wrapped as a non-null Date?, so designer views render a
                ' formatted end date.
                Return New Date?(CDate("01-Jan-2000"))
            End If
            If (LKTuitionBillingModel.EndDate.HasValue) Then
                Return LKTuitionBillingModel.EndDate
            End If
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Like StartDate_Formatted, a per-user formatted value takes priority over the fixed pattern.
    ''' </summary>
    Public ReadOnly Property EndDate_Formatted As String
        Get
            Dim sd As String = ""
            If UserGetFormattedValue("EndDate", sd) = False Then
                ' Without a value nothing is formatted, and the result stays an empty string
                ' rather than a formatted default date.
                If EndDate.HasValue Then
                    sd = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
                End If
            End If
            Return sd
        End Get
    End Property

    Public ReadOnly Property EndDate_Label As String
        Get
            Dim lb As String = ""
            If UserGetLabelDsc("EndDate", lb) = False Then
                lb = EnsembleViewModel.GetTextString("EndDate", "End Date")
            End If
            Return lb
        End Get
    End Property


    Public ReadOnly Property EndDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Under Show, an open-ended record (EndDate null) hides the end date, while
                    ' ForceShow displays it anyway with empty formatted text.
                    If EndDate.HasValue = False Then
                        Return False
                    End If
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Required year reference passed straight from the model. Its readable text is in
    ''' AcademicYearDsc and its number in AcademicYearNo.
    ''' </summary>
    Public ReadOnly Property AcademicYear As Guid Implements ILKTuitionBillingViewModel.AcademicYear
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionBillingModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return LKTuitionBillingModel.AcademicYear
        End Get
    End Property


    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim lb As String = ""
            If UserGetLabelDsc("AcademicYear", lb) = False Then
                lb = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
            End If
            Return lb
        End Get
    End Property


    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reference to the party billed, passed through from the model. The same fixed GUID is used in
    ''' design mode.
    ''' </summary>
    Public ReadOnly Property Debtor As Guid Implements ILKTuitionBillingViewModel.Debtor
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionBillingModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return LKTuitionBillingModel.Debtor
        End Get
    End Property


    Public ReadOnly Property Debtor_Label As String
        Get
            Dim lb As String = ""
            If UserGetLabelDsc("Debtor", lb) = False Then
                lb = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If
            Return lb
        End Get
    End Property


    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Decimal amount from the model. Design mode returns 1, not 0, so Cost_Visible and the other
    ''' amount checks show the field in a designer.
    ''' </summary>
    Public ReadOnly Property Cost As Decimal Implements ILKTuitionBillingViewModel.Cost
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionBillingModel Is Nothing Then
                Return 1
            End If

            Return LKTuitionBillingModel.Cost
        End Get
    End Property
    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim sd As String = ""
            If UserGetFormattedValue("Cost", sd) = False Then
                ' {0:c} with no provider formats with the thread's CurrentCulture. Example: 1234.5
                ' under a culture using a dollar sign and two decimals becomes $1,234.50. The same
                ' rule applies to every amount below.
                sd = String.Format("{0:c}", Cost)
            End If
            Return sd
        End Get
    End Property


    Public ReadOnly Property Cost_Label As String
        Get
            Dim lb As String = ""
            If UserGetLabelDsc("Cost", lb) = False Then
                lb = EnsembleViewModel.GetTextString("Cost", "Cost")
            End If
            Return lb
        End Get
    End Property


    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Under Show, a zero amount is hidden. Example: Cost 0 with Show gives False;
                    ' Cost 0.01 gives True; ForceShow displays 0 as a formatted zero currency
                    ' value.
                    If Cost = 0 Then
                        Return False
                    End If
                    Return True

            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Free-text discount description, passed through from the model without trimming or a null
    ''' check.
    ''' </summary>
    Public ReadOnly Property DiscountDsc As String Implements ILKTuitionBillingViewModel.DiscountDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionBillingModel Is Nothing Then
                Return "(DiscountDsc Value)"
            End If

            Return LKTuitionBillingModel.DiscountDsc
        End Get
    End Property

    ''' <summary>
    ''' The fallback default text matches that of Discount_Label, so both elements read the same
    ''' unless a user label or text resource tells them apart.
    ''' </summary>
    Public ReadOnly Property DiscountDsc_Label As String
        Get
            Dim lb As String = ""
            If UserGetLabelDsc("DiscountDsc", lb) = False Then
                lb = EnsembleViewModel.GetTextString("DiscountDsc", "Discount")
            End If
            Return lb
        End Get
    End Property


    Public ReadOnly Property DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' In Visual Basic, = treats a Nothing string as equal to "", so a null
                    ' description is hidden under Show just like an empty one. A description
                    ' holding only spaces is not "" and stays visible.
                    If DiscountDsc = "" Then
                        Return False
                    End If
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Discount amount from the model. The design-mode value is 1, like the other decimal fields.
    ''' </summary>
    Public ReadOnly Property Discount As Decimal Implements ILKTuitionBillingViewModel.Discount
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionBillingModel Is Nothing Then
                Return 1
            End If

            Return LKTuitionBillingModel.Discount
        End Get
    End Property
    Public ReadOnly Property Discount_Formatted As String
        Get
            Dim sd As String = ""
            If UserGetFormattedValue("Discount", sd) = False Then
                sd = String.Format("{0:c}", Discount)
            End If
            Return sd
        End Get
    End Property


    Public ReadOnly Property Discount_Label As String
        Get
            Dim lb As String = ""
            If UserGetLabelDsc("Discount", lb) = False Then
                lb = EnsembleViewModel.GetTextString("Discount", "Discount")
            End If
            Return lb
        End Get
    End Property


    Public ReadOnly Property Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Exact comparison against zero. Any non-zero amount, including a negative
                    ' one, is shown under Show.
                    If Discount = 0 Then
                        Return False
                    End If
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' First optional bursary reference. Its amount is held separately in Bursary1Amt, and the two
    ''' are shown or hidden independently.
    ''' </summary>
    Public ReadOnly Property Bursary1 As Guid? Implements ILKTuitionBillingViewModel.Bursary1
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionBillingModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If (LKTuitionBillingModel.Bursary1.HasValue) Then
                Return LKTuitionBillingModel.Bursary1
            End If
            Return Nothing
        End Get
    End Property


    Public ReadOnly Property Bursary1_Label As String
        Get
            Dim lb As String = ""
            If UserGetLabelDsc("Bursary1", lb) = False Then
                lb = EnsembleViewModel.GetTextString("Bursary1", "Bursary 1")
            End If
            Return lb
        End Get
    End Property


    Public ReadOnly Property Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Under Show, only the presence of a bursary reference matters. Bursary1Amt is
                    ' not consulted, so a linked bursary with a zero amount still shows this
                    ' element.
                    If Bursary1.HasValue = False Then
                        Return False
                    End If
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Amount of the first bursary, passed through from the model.
    ''' </summary>
    Public ReadOnly Property Bursary1Amt As Decimal Implements ILKTuitionBillingViewModel.Bursary1Amt
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionBillingModel Is Nothing Then
                Return 1
            End If

            Return LKTuitionBillingModel.Bursary1Amt
        End Get
    End Property
    ''' <summary>
    ''' Uses the same currency rule as Cost_Formatted: the per-user override first, then {0:c} under
    ''' CurrentCulture.
    ''' </summary>
    Public ReadOnly Property Bursary1Amt_Formatted As String
        Get
            Dim sd As String = ""
            If UserGetFormattedValue("Bursary1Amt", sd) = False Then
                sd = String.Format("{0:c}", Bursary1Amt)
            End If
            Return sd
        End Get
    End Property


    Public ReadOnly Property Bursary1Amt_Label As String
        Get
            Dim lb As String = ""
            If UserGetLabelDsc("Bursary1Amt", lb) = False Then
                lb = EnsembleViewModel.GetTextString("Bursary1Amt", "Bursary 1Amt")
            End If
            Return lb
        End Get
    End Property


    Public ReadOnly Property Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Under Show, a zero amount hides this element even when Bursary1 is linked,
                    ' because the two visibility checks are separate.
                    If Bursary1Amt = 0 Then
                        Return False
                    End If
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Second optional bursary reference. It behaves the same as Bursary1 and is paired with
    ''' Bursary2Amt.
    ''' </summary>
    Public ReadOnly Property Bursary2 As Guid? Implements ILKTuitionBillingViewModel.Bursary2
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionBillingModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If (LKTuitionBillingModel.Bursary2.HasValue) Then
                Return LKTuitionBillingModel.Bursary2
            End If
            Return Nothing
        End Get
    End Property


    Public ReadOnly Property Bursary2_Label As String
        Get
            Dim lb As String = ""
            If UserGetLabelDsc("Bursary2", lb) = False Then
                lb = EnsembleViewModel.GetTextString("Bursary2", "Bursary 2")
            End If
            Return lb
        End Get
    End Property


    Public ReadOnly Property Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Under Show, the element is hidden when Bursary2 is null.
                    If Bursary2.HasValue = False Then
                        Return False
                    End If
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Amount of the second bursary, passed through from the model.
    ''' </summary>
    Public ReadOnly Property Bursary2Amt As Decimal Implements ILKTuitionBillingViewModel.Bursary2Amt
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionBillingModel Is Nothing Then
                Return 1
            End If

            Return LKTuitionBillingModel.Bursary2Amt
        End Get
    End Property
    Public ReadOnly Property Bursary2Amt_Formatted As String
        Get
            Dim sd As String = ""
            ' Uses the per-user override first, then currency text from {0:c} under
            ' CurrentCulture.
            If UserGetFormattedValue("Bursary2Amt", sd) = False Then
                sd = String.Format("{0:c}", Bursary2Amt)
            End If
            Return sd
        End Get
    End Property


    Public ReadOnly Property Bursary2Amt_Label As String
        Get
            Dim lb As String = ""
            If UserGetLabelDsc("Bursary2Amt", lb) = False Then
                lb = EnsembleViewModel.GetTextString("Bursary2Amt", "Bursary 2Amt")
            End If
            Return lb
        End Get
    End Property


    Public ReadOnly Property Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Under Show, a zero amount is hidden, independently of whether Bursary2 is
                    ' set.
                    If Bursary2Amt = 0 Then
                        Return False
                    End If
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Optional remission reference, paired with RemissionAmt in the same way the bursaries pair
    ''' with their amounts.
    ''' </summary>
    Public ReadOnly Property Remission As Guid? Implements ILKTuitionBillingViewModel.Remission
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionBillingModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If (LKTuitionBillingModel.Remission.HasValue) Then
                Return LKTuitionBillingModel.Remission
            End If
            Return Nothing
        End Get
    End Property


    Public ReadOnly Property Remission_Label As String
        Get
            Dim lb As String = ""
            If UserGetLabelDsc("Remission", lb) = False Then
                lb = EnsembleViewModel.GetTextString("Remission", "Remission")
            End If
            Return lb
        End Get
    End Property


    Public ReadOnly Property Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Under Show, the element is hidden when no remission is linked.
                    If Remission.HasValue = False Then
                        Return False
                    End If
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Remission amount passed straight from the model.
    ''' </summary>
    Public ReadOnly Property RemissionAmt As Decimal Implements ILKTuitionBillingViewModel.RemissionAmt
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionBillingModel Is Nothing Then
                Return 1
            End If

            Return LKTuitionBillingModel.RemissionAmt
        End Get
    End Property
    Public ReadOnly Property RemissionAmt_Formatted As String
        Get
            Dim sd As String = ""
            ' Uses the per-user formatted value if present, otherwise currency text from {0:c}.
            If UserGetFormattedValue("RemissionAmt", sd) = False Then
                sd = String.Format("{0:c}", RemissionAmt)
            End If
            Return sd
        End Get
    End Property


    Public ReadOnly Property RemissionAmt_Label As String
        Get
            Dim lb As String = ""
            If UserGetLabelDsc("RemissionAmt", lb) = False Then
                lb = EnsembleViewModel.GetTextString("RemissionAmt", "Remission Amt")
            End If
            Return lb
        End Get
    End Property


    Public ReadOnly Property RemissionAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Under Show, zero hides the element, whatever Remission holds.
                    If RemissionAmt = 0 Then
                        Return False
                    End If
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Goods value passed straight from the model.
    ''' </summary>
    Public ReadOnly Property GoodsValue As Decimal Implements ILKTuitionBillingViewModel.GoodsValue
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionBillingModel Is Nothing Then
                Return 1
            End If

            Return LKTuitionBillingModel.GoodsValue
        End Get
    End Property
    Public ReadOnly Property GoodsValue_Formatted As String
        Get
            Dim sd As String = ""
            If UserGetFormattedValue("GoodsValue", sd) = False Then
                ' Uses the per-user formatted value if present, otherwise currency text from
                ' {0:c}.
                sd = String.Format("{0:c}", GoodsValue)
            End If
            Return sd
        End Get
    End Property


    Public ReadOnly Property GoodsValue_Label As String
        Get
            Dim lb As String = ""
            If UserGetLabelDsc("GoodsValue", lb) = False Then
                lb = EnsembleViewModel.GetTextString("GoodsValue", "Goods Value")
            End If
            Return lb
        End Get
    End Property


    Public ReadOnly Property GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Under Show, a zero goods value is hidden.
                    If GoodsValue = 0 Then
                        Return False
                    End If
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The rate is a Single, unlike the Decimal amounts, and it has no _Formatted property, so any
    ''' display formatting happens outside this class.
    ''' </summary>
    Public ReadOnly Property VATRate As Single Implements ILKTuitionBillingViewModel.VATRate
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionBillingModel Is Nothing Then
                Return 1
            End If

            Return LKTuitionBillingModel.VATRate
        End Get
    End Property
    Public ReadOnly Property VATRate_Label As String
        Get
            Dim lb As String = ""
            If UserGetLabelDsc("VATRate", lb) = False Then
                lb = EnsembleViewModel.GetTextString("VATRate", "VATRate")
            End If
            Return lb
        End Get
    End Property

    Public ReadOnly Property VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Exact floating-point comparison. Only a rate stored as exactly 0 hides the
                    ' element under Show, and any tiny non-zero value shows it.
                    If VATRate = 0 Then
                        Return False
                    End If
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Stored VAT amount, passed straight from the model. Nothing here computes it from VATRate or
    ''' GoodsValue.
    ''' </summary>
    Public ReadOnly Property VATValue As Decimal Implements ILKTuitionBillingViewModel.VATValue
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionBillingModel Is Nothing Then
                Return 1
            End If

            Return LKTuitionBillingModel.VATValue
        End Get
    End Property
    Public ReadOnly Property VATValue_Formatted As String
        Get
            Dim sd As String = ""
            If UserGetFormattedValue("VATValue", sd) = False Then
                ' Uses the per-user formatted value if present, otherwise currency text from
                ' {0:c}.
                sd = String.Format("{0:c}", VATValue)
            End If
            Return sd
        End Get
    End Property
    Public ReadOnly Property VATValue_Label As String
        Get
            Dim lb As String = ""
            If UserGetLabelDsc("VATValue", lb) = False Then
                lb = EnsembleViewModel.GetTextString("VATValue", "VATValue")
            End If
            Return lb
        End Get
    End Property


    Public ReadOnly Property VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Under Show, a zero VAT amount is hidden.
                    If VATValue = 0 Then
                        Return False
                    End If
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Optional package reference. Its readable text is in PackageDsc, and each of the two has its
    ''' own visibility check.
    ''' </summary>
    Public ReadOnly Property Package As Guid? Implements ILKTuitionBillingViewModel.Package
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionBillingModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If (LKTuitionBillingModel.Package.HasValue) Then
                Return LKTuitionBillingModel.Package
            End If
            Return Nothing
        End Get
    End Property


    Public ReadOnly Property Package_Label As String
        Get
            Dim lb As String = ""
            If UserGetLabelDsc("Package", lb) = False Then
                lb = EnsembleViewModel.GetTextString("Package", "Package")
            End If
            Return lb
        End Get
    End Property

    Public ReadOnly Property Package_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Package")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Under Show, the element is hidden when no package is linked.
                    If Package.HasValue = False Then
                        Return False
                    End If
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Package description passed through from the model. In design mode a fixed non-empty string
    ''' is returned, so PackageDsc_Visible is True there.
    ''' </summary>
    Public ReadOnly Property PackageDsc As String Implements ILKTuitionBillingViewModel.PackageDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionBillingModel Is Nothing Then
                Return "(PackageDsc Value)"
            End If

            Return LKTuitionBillingModel.PackageDsc
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the same default text as Package_Label, so the reference and its description
    ''' share a caption unless overridden.
    ''' </summary>
    Public ReadOnly Property PackageDsc_Label As String
        Get
            Dim lb As String = ""
            If UserGetLabelDsc("PackageDsc", lb) = False Then
                lb = EnsembleViewModel.GetTextString("PackageDsc", "Package")
            End If
            Return lb
        End Get
    End Property


    Public ReadOnly Property PackageDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PackageDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' A Nothing or empty description hides the element under Show, because of the
                    ' Visual Basic string = rule.
                    If PackageDsc = "" Then
                        Return False
                    End If
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Plan description passed through from the model. Its visibility is independent of whether
    ''' ActivityPlan is set.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc As String Implements ILKTuitionBillingViewModel.ActivityPlanDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionBillingModel Is Nothing Then
                Return "(ActivityPlanDsc Value)"
            End If

            Return LKTuitionBillingModel.ActivityPlanDsc
        End Get
    End Property

    ''' <summary>
    ''' Shares its default text with ActivityPlan_Label.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_Label As String
        Get
            Dim lb As String = ""
            If UserGetLabelDsc("ActivityPlanDsc", lb) = False Then
                lb = EnsembleViewModel.GetTextString("ActivityPlanDsc", "Activity Plan")
            End If
            Return lb
        End Get
    End Property


    Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Under Show, the element is hidden when the plan description is Nothing or
                    ' empty.
                    If ActivityPlanDsc = "" Then
                        Return False
                    End If
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Year description passed through from the model. It is the readable form of AcademicYear.
    ''' </summary>
    Public ReadOnly Property AcademicYearDsc As String Implements ILKTuitionBillingViewModel.AcademicYearDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionBillingModel Is Nothing Then
                Return "(AcademicYearDsc Value)"
            End If

            Return LKTuitionBillingModel.AcademicYearDsc
        End Get
    End Property

    ''' <summary>
    ''' Shares its default text with AcademicYear_Label.
    ''' </summary>
    Public ReadOnly Property AcademicYearDsc_Label As String
        Get
            Dim lb As String = ""
            If UserGetLabelDsc("AcademicYearDsc", lb) = False Then
                lb = EnsembleViewModel.GetTextString("AcademicYearDsc", "Academic Year")
            End If
            Return lb
        End Get
    End Property


    Public ReadOnly Property AcademicYearDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Under Show, the element is hidden when the year description is Nothing or
                    ' empty.
                    If AcademicYearDsc = "" Then
                        Return False
                    End If
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Integer year number from the model. The design-mode value is 1.
    ''' </summary>
    Public ReadOnly Property AcademicYearNo As Integer Implements ILKTuitionBillingViewModel.AcademicYearNo
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionBillingModel Is Nothing Then
                Return 1
            End If

            Return LKTuitionBillingModel.AcademicYearNo
        End Get
    End Property


    Public ReadOnly Property AcademicYearNo_Label As String
        Get
            Dim lb As String = ""
            If UserGetLabelDsc("AcademicYearNo", lb) = False Then
                lb = EnsembleViewModel.GetTextString("AcademicYearNo", "Academic Year No")
            End If
            Return lb
        End Get
    End Property


    Public ReadOnly Property AcademicYearNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Under Show, a year number of 0 is treated as unset and hidden.
                    If AcademicYearNo = 0 Then
                        Return False
                    End If
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Integer transaction number from the model. The design-mode value is 1.
    ''' </summary>
    Public ReadOnly Property TransNo As Integer Implements ILKTuitionBillingViewModel.TransNo
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionBillingModel Is Nothing Then
                Return 1
            End If

            Return LKTuitionBillingModel.TransNo
        End Get
    End Property


    Public ReadOnly Property TransNo_Label As String
        Get
            Dim lb As String = ""
            If UserGetLabelDsc("TransNo", lb) = False Then
                lb = EnsembleViewModel.GetTextString("TransNo", "Trans No")
            End If
            Return lb
        End Get
    End Property


    Public ReadOnly Property TransNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Under Show, a transaction number of 0 is hidden, so a record with no number
                    ' assigned does not display one.
                    If TransNo = 0 Then
                        Return False
                    End If
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Transaction reference passed through from the model. Unlike TransNo, it has no emptiness
    ''' test under Show.
    ''' </summary>
    Public ReadOnly Property TransID As Guid Implements ILKTuitionBillingViewModel.TransID
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionBillingModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return LKTuitionBillingModel.TransID
        End Get
    End Property


    Public ReadOnly Property TransID_Label As String
        Get
            Dim lb As String = ""
            If UserGetLabelDsc("TransID", lb) = False Then
                lb = EnsembleViewModel.GetTextString("TransID", "Trans ID")
            End If
            Return lb
        End Get
    End Property


    Public ReadOnly Property TransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Short form of the record. GetAbbrv is tried first, and only an empty result falls back to
    ''' deriving an abbreviation from DisplayName.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim bbp = GetAbbrv()

            ' Because Visual Basic string = treats Nothing as "", a Nothing from GetAbbrv also
            ' takes the fallback.
            If bbp = "" Then
                bbp = Core.CoreFunctions.GetAbbreviation(DisplayName)
            End If

            Return bbp
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base display name by delegating to GetDisplayName. AbbrvDsc depends on it when
    ''' no abbreviation is set.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim bbp = GetDisplayName()

            Return bbp
        End Get
    End Property

    ''' <summary>
    ''' Loads the record with the given ID into LKTuitionBillingModel. Inside this function the
    ''' parameter ID shadows the ID property, so the lookup uses the argument, not the current
    ''' model's ID. On failure the existing model is kept and the proxy's reply is returned
    ''' converted.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        ' A new proxy is created for each call, so no proxy state carries over between lookups.
        Dim obj As New TuitionBillingProxy
        ' The second argument is passed as False. Its meaning is set by TuitionBillingProxy.
        Dim rc = Await obj.TuitionBillingLookupItemAsync(ID, False)
        ' The failure path returns before any assignment, so the getters keep showing the previous
        ' record, or design values if none was loaded.
        If rc.Success = False Then
            Return rc.ToServerReplyContext
        End If
        ' All value getters read this property each time, so after this line every field reflects
        ' the new record.
        LKTuitionBillingModel = rc.Model
        ' Success is signalled by a freshly constructed ServerReplyContext, not the proxy's own
        ' reply.
        Return New ServerReplyContext
    End Function

End Class
