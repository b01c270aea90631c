' Supplies Entity Framework, through its EntityViewContainer base class, with precomputed mapping
' views. Each GetView function returns a pair: the key names a set in the store container
' ModelsStoreContainer, and the value is an Entity SQL query that rebuilds that store set's rows
' from a set in the Entities container. Every query has the same two levels. An inner SELECT reads
' each property of the conceptual entity and aliases it as the store type name, an underscore,
' then the property. An outer SELECT VALUE passes those aliases, in order, to the Models.Store
' type's constructor. The functions share no state, so call order does not matter.
Option Strict Off
Option Explicit On

Namespace Edm_EntityMappingGeneratedViews
Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
    Inherits System.Data.Mapping.EntityViewContainer

    ''' <summary>
    ''' Maps the store set tblTaskResult to the conceptual set tblTaskResults. The store name is
    ''' singular and the conceptual one ends in s, so the key and the FROM clause must each keep
    ''' their own spelling. Nine properties pass through unchanged, with no WHERE clause or computed
    ''' column, so each conceptual row yields exactly one store row.
    ''' </summary>
    Private Function GetView160() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
        ' Constructor arguments are positional: the nth T1 column fills the nth property of
        ' Models.Store.tblTaskResult. For example, T.Colour is aliased tblTaskResult_Colour and
        ' lands in the third slot. Reordering the inner column list alone changes nothing, because
        ' the outer list reads the aliases by name. Reordering the outer list changes which value
        ' each store property receives.
        resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblTaskResult", "
    SELECT VALUE -- Constructing tblTaskResult
        [Models.Store.tblTaskResult](T1.tblTaskResult_TaskResult, T1.tblTaskResult_TaskResultDsc, T1.tblTaskResult_Colour, T1.tblTaskResult_PayTeacher, T1.tblTaskResult_ChargeCustomer, T1.tblTaskResult_MakeupRequired, T1.tblTaskResult_Archive, T1.tblTaskResult_ColourHex, T1.tblTaskResult_AvailableOnline)
    FROM (
        SELECT 
            T.TaskResult AS tblTaskResult_TaskResult, 
            T.TaskResultDsc AS tblTaskResult_TaskResultDsc, 
            T.Colour AS tblTaskResult_Colour, 
            T.PayTeacher AS tblTaskResult_PayTeacher, 
            T.ChargeCustomer AS tblTaskResult_ChargeCustomer, 
            T.MakeupRequired AS tblTaskResult_MakeupRequired, 
            T.Archive AS tblTaskResult_Archive, 
            T.ColourHex AS tblTaskResult_ColourHex, 
            T.AvailableOnline AS tblTaskResult_AvailableOnline, 
            True AS _from0
        FROM Entities.tblTaskResults AS T
    ) AS T1")
        Return resultView
    End Function

    ''' <summary>
    ''' Here the store set and the conceptual set share the name tblTeacherActivities, unlike the
    ''' singular-to-plural pattern of the other views. TeacherActivity is the last constructor
    ''' argument, after TeacherID, Activity, SequenceNo and the two assessment columns, because the
    ''' arguments follow the store type's property order.
    ''' </summary>
    Private Function GetView161() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
        resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblTeacherActivities", "
    SELECT VALUE -- Constructing tblTeacherActivities
        [Models.Store.tblTeacherActivities](T1.tblTeacherActivities_TeacherID, T1.tblTeacherActivities_Activity, T1.tblTeacherActivities_SequenceNo, T1.tblTeacherActivities_FromAssessment, T1.tblTeacherActivities_ToAssessment, T1.tblTeacherActivities_TeacherActivity)
    FROM (
        SELECT 
            T.TeacherID AS tblTeacherActivities_TeacherID, 
            T.Activity AS tblTeacherActivities_Activity, 
            T.SequenceNo AS tblTeacherActivities_SequenceNo, 
            T.FromAssessment AS tblTeacherActivities_FromAssessment, 
            T.ToAssessment AS tblTeacherActivities_ToAssessment, 
            T.TeacherActivity AS tblTeacherActivities_TeacherActivity, 
            True AS _from0
        FROM Entities.tblTeacherActivities AS T
    ) AS T1")
        Return resultView
    End Function

    ''' <summary>
    ''' Three columns, TeacherContract, TeacherContractDsc and Archive, read from
    ''' tblTeacherContracts. Archive is copied as stored, so archived rows are not filtered out at
    ''' this level.
    ''' </summary>
    Private Function GetView162() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
        resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblTeacherContract", "
    SELECT VALUE -- Constructing tblTeacherContract
        [Models.Store.tblTeacherContract](T1.tblTeacherContract_TeacherContract, T1.tblTeacherContract_TeacherContractDsc, T1.tblTeacherContract_Archive)
    FROM (
        SELECT 
            T.TeacherContract AS tblTeacherContract_TeacherContract, 
            T.TeacherContractDsc AS tblTeacherContract_TeacherContractDsc, 
            T.Archive AS tblTeacherContract_Archive, 
            True AS _from0
        FROM Entities.tblTeacherContracts AS T
    ) AS T1")
        Return resultView
    End Function

    ''' <summary>
    ''' Twelve columns for tblTeacherContractLineDetail. PayScale comes last, after PayScalePoint
    ''' and AdhocPayment. To add a column, put the new alias in the inner SELECT and the matching T1
    ''' reference at that property's position among the constructor arguments. Keeping only one of
    ''' the two lists in step leaves an unresolved name or a shifted argument.
    ''' </summary>
    Private Function GetView163() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
        resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblTeacherContractLineDetail", "
    SELECT VALUE -- Constructing tblTeacherContractLineDetail
        [Models.Store.tblTeacherContractLineDetail](T1.tblTeacherContractLineDetail_TeacherContractLineDetail, T1.tblTeacherContractLineDetail_Schedule, T1.tblTeacherContractLineDetail_TeacherId, T1.tblTeacherContractLineDetail_TeacherDuration, T1.tblTeacherContractLineDetail_Offset, T1.tblTeacherContractLineDetail_BreakTime, T1.tblTeacherContractLineDetail_TravelTime, T1.tblTeacherContractLineDetail_TravelMileage, T1.tblTeacherContractLineDetail_TeacherPaymentType, T1.tblTeacherContractLineDetail_PayScalePoint, T1.tblTeacherContractLineDetail_AdhocPayment, T1.tblTeacherContractLineDetail_PayScale)
    FROM (
        SELECT 
            T.TeacherContractLineDetail AS tblTeacherContractLineDetail_TeacherContractLineDetail, 
            T.Schedule AS tblTeacherContractLineDetail_Schedule, 
            T.TeacherId AS tblTeacherContractLineDetail_TeacherId, 
            T.TeacherDuration AS tblTeacherContractLineDetail_TeacherDuration, 
            T.Offset AS tblTeacherContractLineDetail_Offset, 
            T.BreakTime AS tblTeacherContractLineDetail_BreakTime, 
            T.TravelTime AS tblTeacherContractLineDetail_TravelTime, 
            T.TravelMileage AS tblTeacherContractLineDetail_TravelMileage, 
            T.TeacherPaymentType AS tblTeacherContractLineDetail_TeacherPaymentType, 
            T.PayScalePoint AS tblTeacherContractLineDetail_PayScalePoint, 
            T.AdhocPayment AS tblTeacherContractLineDetail_AdhocPayment, 
            T.PayScale AS tblTeacherContractLineDetail_PayScale, 
            True AS _from0
        FROM Entities.tblTeacherContractLineDetails AS T
    ) AS T1")
        Return resultView
    End Function

    ''' <summary>
    ''' Builds the view for tblTeacherContractYear. Its 60 columns, seven contract fields plus
    ''' Week1Hours to Week53Hours, make the query long enough that it is assembled piece by piece in
    ''' a StringBuilder instead of one literal. The pieces are cut at fixed widths, often in the
    ''' middle of an identifier, so only the joined result is a valid query.
    ''' </summary>
    Private Function GetView164() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim builder As System.Text.StringBuilder
        ' A capacity of 6652 presizes the buffer for the whole query. If the appended text runs
        ' longer, the builder simply grows, so the figure affects allocation only and never the
        ' result.
        builder = New System.Text.StringBuilder(6652)
        ' Opens the outer SELECT VALUE and stops inside the type name, which the next append
        ' completes as Models.Store.tblTeacherContractYear.
        builder.Append("
    SELECT VALUE -- Constructing tblTeacherContractYear
        [Models.Store")
        ' The appends up to FROM ( list the 60 constructor arguments, each of the form
        ' T1.tblTeacherContractYear_ plus the property name. A split such as tblTe followed by
        ' acherContractYear_TeacherContract rejoins correctly because Append adds no separator
        ' between pieces.
        builder.Append(".tblTeacherContractYear](T1.tblTeacherContractYear_TeacherContractYear, T1.tblTe")
        builder.Append("acherContractYear_TeacherContract, T1.tblTeacherContractYear_AcademicYear, T1.tb")
        builder.Append("lTeacherContractYear_ContractedWeeks, T1.tblTeacherContractYear_UnprogrammedHour")
        builder.Append("s, T1.tblTeacherContractYear_ContactHours, T1.tblTeacherContractYear_OtherDirect")
        builder.Append("edHours, T1.tblTeacherContractYear_Week1Hours, T1.tblTeacherContractYear_Week2Ho")
        ' Week columns run in ascending order, Week1Hours to Week53Hours, in both the argument
        ' list and the inner SELECT. Dropping or swapping one week here shifts every later week
        ' into the wrong store property.
        builder.Append("urs, T1.tblTeacherContractYear_Week3Hours, T1.tblTeacherContractYear_Week4Hours,")
        builder.Append(" T1.tblTeacherContractYear_Week5Hours, T1.tblTeacherContractYear_Week6Hours, T1.")
        builder.Append("tblTeacherContractYear_Week7Hours, T1.tblTeacherContractYear_Week8Hours, T1.tblT")
        builder.Append("eacherContractYear_Week9Hours, T1.tblTeacherContractYear_Week10Hours, T1.tblTeac")
        builder.Append("herContractYear_Week11Hours, T1.tblTeacherContractYear_Week12Hours, T1.tblTeache")
        builder.Append("rContractYear_Week13Hours, T1.tblTeacherContractYear_Week14Hours, T1.tblTeacherC")
        builder.Append("ontractYear_Week15Hours, T1.tblTeacherContractYear_Week16Hours, T1.tblTeacherCon")
        builder.Append("tractYear_Week17Hours, T1.tblTeacherContractYear_Week18Hours, T1.tblTeacherContr")
        builder.Append("actYear_Week19Hours, T1.tblTeacherContractYear_Week20Hours, T1.tblTeacherContrac")
        builder.Append("tYear_Week21Hours, T1.tblTeacherContractYear_Week22Hours, T1.tblTeacherContractY")
        builder.Append("ear_Week23Hours, T1.tblTeacherContractYear_Week24Hours, T1.tblTeacherContractYea")
        builder.Append("r_Week25Hours, T1.tblTeacherContractYear_Week26Hours, T1.tblTeacherContractYear_")
        builder.Append("Week27Hours, T1.tblTeacherContractYear_Week28Hours, T1.tblTeacherContractYear_We")
        builder.Append("ek29Hours, T1.tblTeacherContractYear_Week30Hours, T1.tblTeacherContractYear_Week")
        builder.Append("31Hours, T1.tblTeacherContractYear_Week32Hours, T1.tblTeacherContractYear_Week33")
        builder.Append("Hours, T1.tblTeacherContractYear_Week34Hours, T1.tblTeacherContractYear_Week35Ho")
        builder.Append("urs, T1.tblTeacherContractYear_Week36Hours, T1.tblTeacherContractYear_Week37Hour")
        builder.Append("s, T1.tblTeacherContractYear_Week38Hours, T1.tblTeacherContractYear_Week39Hours,")
        builder.Append(" T1.tblTeacherContractYear_Week40Hours, T1.tblTeacherContractYear_Week41Hours, T")
        builder.Append("1.tblTeacherContractYear_Week42Hours, T1.tblTeacherContractYear_Week43Hours, T1.")
        builder.Append("tblTeacherContractYear_Week44Hours, T1.tblTeacherContractYear_Week45Hours, T1.tb")
        builder.Append("lTeacherContractYear_Week46Hours, T1.tblTeacherContractYear_Week47Hours, T1.tblT")
        builder.Append("eacherContractYear_Week48Hours, T1.tblTeacherContractYear_Week49Hours, T1.tblTea")
        builder.Append("cherContractYear_Week50Hours, T1.tblTeacherContractYear_Week51Hours, T1.tblTeach")
        ' Week53Hours closes the constructor argument list, and the same append starts the inner
        ' FROM ( clause. Any change to the last column therefore also means editing this boundary
        ' piece.
        builder.Append("erContractYear_Week52Hours, T1.tblTeacherContractYear_Week53Hours)
    FROM (
")
        ' The inner SELECT gives each T property the tblTeacherContractYear_ prefix that the outer
        ' arguments expect. For example, T.ContractedWeeks AS
        ' tblTeacherContractYear_ContractedWeeks feeds the fourth argument, after
        ' TeacherContractYear, TeacherContract and AcademicYear.
        builder.Append("        SELECT 
            T.TeacherContractYear AS tblTeacherContractYear_Tea")
        builder.Append("cherContractYear, 
            T.TeacherContract AS tblTeacherContractYear_Teac")
        builder.Append("herContract, 
            T.AcademicYear AS tblTeacherContractYear_AcademicYear")
        builder.Append(", 
            T.ContractedWeeks AS tblTeacherContractYear_ContractedWeeks, 
 ")
        builder.Append("           T.UnprogrammedHours AS tblTeacherContractYear_UnprogrammedHours, 
  ")
        builder.Append("          T.ContactHours AS tblTeacherContractYear_ContactHours, 
            T")
        builder.Append(".OtherDirectedHours AS tblTeacherContractYear_OtherDirectedHours, 
            ")
        ' Week aliases begin here. Week1Hours is the eighth constructor argument because seven
        ' contract fields come before it. In general WeekNHours sits at position N plus 7, so
        ' Week53Hours is argument 60.
        builder.Append("T.Week1Hours AS tblTeacherContractYear_Week1Hours, 
            T.Week2Hours AS")
        builder.Append(" tblTeacherContractYear_Week2Hours, 
            T.Week3Hours AS tblTeacherCont")
        builder.Append("ractYear_Week3Hours, 
            T.Week4Hours AS tblTeacherContractYear_Week4H")
        builder.Append("ours, 
            T.Week5Hours AS tblTeacherContractYear_Week5Hours, 
       ")
        builder.Append("     T.Week6Hours AS tblTeacherContractYear_Week6Hours, 
            T.Week7Hou")
        builder.Append("rs AS tblTeacherContractYear_Week7Hours, 
            T.Week8Hours AS tblTeache")
        builder.Append("rContractYear_Week8Hours, 
            T.Week9Hours AS tblTeacherContractYear_W")
        builder.Append("eek9Hours, 
            T.Week10Hours AS tblTeacherContractYear_Week10Hours, 
")
        builder.Append("            T.Week11Hours AS tblTeacherContractYear_Week11Hours, 
            T")
        builder.Append(".Week12Hours AS tblTeacherContractYear_Week12Hours, 
            T.Week13Hours ")
        builder.Append("AS tblTeacherContractYear_Week13Hours, 
            T.Week14Hours AS tblTeacher")
        builder.Append("ContractYear_Week14Hours, 
            T.Week15Hours AS tblTeacherContractYear_")
        builder.Append("Week15Hours, 
            T.Week16Hours AS tblTeacherContractYear_Week16Hours, ")
        builder.Append("
            T.Week17Hours AS tblTeacherContractYear_Week17Hours, 
           ")
        builder.Append(" T.Week18Hours AS tblTeacherContractYear_Week18Hours, 
            T.Week19Hour")
        builder.Append("s AS tblTeacherContractYear_Week19Hours, 
            T.Week20Hours AS tblTeach")
        builder.Append("erContractYear_Week20Hours, 
            T.Week21Hours AS tblTeacherContractYea")
        builder.Append("r_Week21Hours, 
            T.Week22Hours AS tblTeacherContractYear_Week22Hours")
        builder.Append(", 
            T.Week23Hours AS tblTeacherContractYear_Week23Hours, 
         ")
        builder.Append("   T.Week24Hours AS tblTeacherContractYear_Week24Hours, 
            T.Week25Ho")
        builder.Append("urs AS tblTeacherContractYear_Week25Hours, 
            T.Week26Hours AS tblTea")
        builder.Append("cherContractYear_Week26Hours, 
            T.Week27Hours AS tblTeacherContractY")
        builder.Append("ear_Week27Hours, 
            T.Week28Hours AS tblTeacherContractYear_Week28Hou")
        builder.Append("rs, 
            T.Week29Hours AS tblTeacherContractYear_Week29Hours, 
       ")
        builder.Append("     T.Week30Hours AS tblTeacherContractYear_Week30Hours, 
            T.Week31")
        builder.Append("Hours AS tblTeacherContractYear_Week31Hours, 
            T.Week32Hours AS tblT")
        builder.Append("eacherContractYear_Week32Hours, 
            T.Week33Hours AS tblTeacherContrac")
        builder.Append("tYear_Week33Hours, 
            T.Week34Hours AS tblTeacherContractYear_Week34H")
        builder.Append("ours, 
            T.Week35Hours AS tblTeacherContractYear_Week35Hours, 
     ")
        builder.Append("       T.Week36Hours AS tblTeacherContractYear_Week36Hours, 
            T.Week")
        builder.Append("37Hours AS tblTeacherContractYear_Week37Hours, 
            T.Week38Hours AS tb")
        builder.Append("lTeacherContractYear_Week38Hours, 
            T.Week39Hours AS tblTeacherContr")
        builder.Append("actYear_Week39Hours, 
            T.Week40Hours AS tblTeacherContractYear_Week4")
        builder.Append("0Hours, 
            T.Week41Hours AS tblTeacherContractYear_Week41Hours, 
   ")
        builder.Append("         T.Week42Hours AS tblTeacherContractYear_Week42Hours, 
            T.We")
        builder.Append("ek43Hours AS tblTeacherContractYear_Week43Hours, 
            T.Week44Hours AS ")
        builder.Append("tblTeacherContractYear_Week44Hours, 
            T.Week45Hours AS tblTeacherCon")
        builder.Append("tractYear_Week45Hours, 
            T.Week46Hours AS tblTeacherContractYear_Wee")
        builder.Append("k46Hours, 
            T.Week47Hours AS tblTeacherContractYear_Week47Hours, 
 ")
        builder.Append("           T.Week48Hours AS tblTeacherContractYear_Week48Hours, 
            T.")
        builder.Append("Week49Hours AS tblTeacherContractYear_Week49Hours, 
            T.Week50Hours A")
        builder.Append("S tblTeacherContractYear_Week50Hours, 
            T.Week51Hours AS tblTeacherC")
        builder.Append("ontractYear_Week51Hours, 
            T.Week52Hours AS tblTeacherContractYear_W")
        builder.Append("eek52Hours, 
            T.Week53Hours AS tblTeacherContractYear_Week53Hours, " & vbCr)
        ' Names the conceptual source set tblTeacherContractYears in the plural, while the key
        ' below uses the singular store name.
        builder.Append(vbLf & "            True AS _from0
        FROM Entities.tblTeacherContractYears AS T" & vbCr)
        ' Closes the derived table under the alias T1, which every outer argument refers to.
        builder.Append(vbLf & "    ) AS T1")
        ' ToString turns the assembled text into a single string. The key
        ' ModelsStoreContainer.tblTeacherContractYear pairs it with its store set, the same way
        ' the literal-based views pair theirs.
        resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblTeacherContractYear", builder.ToString)
        Return resultView
    End Function

    ''' <summary>
    ''' Four columns for tblTeacherFTE, read from tblTeacherFTEs. FTEDate and FTE are copied
    ''' unchanged, with no conversion or rounding inside the query.
    ''' </summary>
    Private Function GetView165() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
        resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblTeacherFTE", "
    SELECT VALUE -- Constructing tblTeacherFTE
        [Models.Store.tblTeacherFTE](T1.tblTeacherFTE_TeacherID, T1.tblTeacherFTE_FTEDate, T1.tblTeacherFTE_FTE, T1.tblTeacherFTE_TeacherFTE)
    FROM (
        SELECT 
            T.TeacherID AS tblTeacherFTE_TeacherID, 
            T.FTEDate AS tblTeacherFTE_FTEDate, 
            T.FTE AS tblTeacherFTE_FTE, 
            T.TeacherFTE AS tblTeacherFTE_TeacherFTE, 
            True AS _from0
        FROM Entities.tblTeacherFTEs AS T
    ) AS T1")
        Return resultView
    End Function

    ''' <summary>
    ''' Ten columns for tblTeacherPayment, with PaymentID first and LedgerCode last. PayAmount
    ''' passes through as is, so the store property receives exactly the conceptual value with no
    ''' arithmetic applied.
    ''' </summary>
    Private Function GetView166() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
        resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblTeacherPayment", "
    SELECT VALUE -- Constructing tblTeacherPayment
        [Models.Store.tblTeacherPayment](T1.tblTeacherPayment_PaymentID, T1.tblTeacherPayment_TeacherID, T1.tblTeacherPayment_PayDueDate, T1.tblTeacherPayment_PayAuthorizedBy, T1.tblTeacherPayment_PayAuthorizedDate, T1.tblTeacherPayment_PayProcessed, T1.tblTeacherPayment_PayType, T1.tblTeacherPayment_Notes, T1.tblTeacherPayment_PayAmount, T1.tblTeacherPayment_LedgerCode)
    FROM (
        SELECT 
            T.PaymentID AS tblTeacherPayment_PaymentID, 
            T.TeacherID AS tblTeacherPayment_TeacherID, 
            T.PayDueDate AS tblTeacherPayment_PayDueDate, 
            T.PayAuthorizedBy AS tblTeacherPayment_PayAuthorizedBy, 
            T.PayAuthorizedDate AS tblTeacherPayment_PayAuthorizedDate, 
            T.PayProcessed AS tblTeacherPayment_PayProcessed, 
            T.PayType AS tblTeacherPayment_PayType, 
            T.Notes AS tblTeacherPayment_Notes, 
            T.PayAmount AS tblTeacherPayment_PayAmount, 
            T.LedgerCode AS tblTeacherPayment_LedgerCode, 
            True AS _from0
        FROM Entities.tblTeacherPayments AS T
    ) AS T1")
        Return resultView
    End Function

    ''' <summary>
    ''' Five columns for tblTeacherPayScale. The last column, TeacherPayscale, has a lower-case s in
    ''' both the source column and its alias suffix, while the set and type names spell PayScale.
    ''' Copy each name exactly as it appears when editing.
    ''' </summary>
    Private Function GetView167() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
        resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblTeacherPayScale", "
    SELECT VALUE -- Constructing tblTeacherPayScale
        [Models.Store.tblTeacherPayScale](T1.tblTeacherPayScale_TeacherID, T1.tblTeacherPayScale_PayScale, T1.tblTeacherPayScale_EffectiveDate, T1.tblTeacherPayScale_PayScalePoint, T1.tblTeacherPayScale_TeacherPayscale)
    FROM (
        SELECT 
            T.TeacherID AS tblTeacherPayScale_TeacherID, 
            T.PayScale AS tblTeacherPayScale_PayScale, 
            T.EffectiveDate AS tblTeacherPayScale_EffectiveDate, 
            T.PayScalePoint AS tblTeacherPayScale_PayScalePoint, 
            T.TeacherPayscale AS tblTeacherPayScale_TeacherPayscale, 
            True AS _from0
        FROM Entities.tblTeacherPayScales AS T
    ) AS T1")
        Return resultView
    End Function

    ''' <summary>
    ''' Three columns for tblTeacherQualification, read from tblTeacherQualifications. There is no
    ''' WHERE clause, so an empty conceptual set yields an empty store view rather than an error.
    ''' </summary>
    Private Function GetView168() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
        resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblTeacherQualification", "
    SELECT VALUE -- Constructing tblTeacherQualification
        [Models.Store.tblTeacherQualification](T1.tblTeacherQualification_TeacherQualification, T1.tblTeacherQualification_TeacherID, T1.tblTeacherQualification_QualificationDsc)
    FROM (
        SELECT 
            T.TeacherQualification AS tblTeacherQualification_TeacherQualification, 
            T.TeacherID AS tblTeacherQualification_TeacherID, 
            T.QualificationDsc AS tblTeacherQualification_QualificationDsc, 
            True AS _from0
        FROM Entities.tblTeacherQualifications AS T
    ) AS T1")
        Return resultView
    End Function

    ''' <summary>
    ''' tblTransType carries the abbreviation in the second slot and the description in the third.
    ''' Both are passed by position, so swapping the two T1 references would put each value into the
    ''' other property.
    ''' </summary>
    Private Function GetView169() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
        resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblTransType", "
    SELECT VALUE -- Constructing tblTransType
        [Models.Store.tblTransType](T1.tblTransType_TransType, T1.tblTransType_TransTypeAbbr, T1.tblTransType_TransTypeDsc)
    FROM (
        SELECT 
            T.TransType AS tblTransType_TransType, 
            T.TransTypeAbbr AS tblTransType_TransTypeAbbr, 
            T.TransTypeDsc AS tblTransType_TransTypeDsc, 
            True AS _from0
        FROM Entities.tblTransTypes AS T
    ) AS T1")
        Return resultView
    End Function

    ''' <summary>
    ''' tblUserGroup has the same three-column shape as tblTeacherContract: a code, a description
    ''' and an Archive flag, all copied unchanged from tblUserGroups.
    ''' </summary>
    Private Function GetView170() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
        resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblUserGroup", "
    SELECT VALUE -- Constructing tblUserGroup
        [Models.Store.tblUserGroup](T1.tblUserGroup_UserGroup, T1.tblUserGroup_UserGroupDsc, T1.tblUserGroup_Archive)
    FROM (
        SELECT 
            T.UserGroup AS tblUserGroup_UserGroup, 
            T.UserGroupDsc AS tblUserGroup_UserGroupDsc, 
            T.Archive AS tblUserGroup_Archive, 
            True AS _from0
        FROM Entities.tblUserGroups AS T
    ) AS T1")
        Return resultView
    End Function

    ''' <summary>
    ''' ReadAccess, WriteAccess and ExecuteAccess are copied one to one and never combined or
    ''' derived. A row's rights in the store view therefore equal those on the conceptual entity.
    ''' </summary>
    Private Function GetView171() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
        resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblUserGroupRight", "
    SELECT VALUE -- Constructing tblUserGroupRight
        [Models.Store.tblUserGroupRight](T1.tblUserGroupRight_UserGroup, T1.tblUserGroupRight_FunctionKey, T1.tblUserGroupRight_ReadAccess, T1.tblUserGroupRight_WriteAccess, T1.tblUserGroupRight_ExecuteAccess, T1.tblUserGroupRight_UserGroupRight)
    FROM (
        SELECT 
            T.UserGroup AS tblUserGroupRight_UserGroup, 
            T.FunctionKey AS tblUserGroupRight_FunctionKey, 
            T.ReadAccess AS tblUserGroupRight_ReadAccess, 
            T.WriteAccess AS tblUserGroupRight_WriteAccess, 
            T.ExecuteAccess AS tblUserGroupRight_ExecuteAccess, 
            T.UserGroupRight AS tblUserGroupRight_UserGroupRight, 
            True AS _from0
        FROM Entities.tblUserGroupRights AS T
    ) AS T1")
        Return resultView
    End Function

    ''' <summary>
    ''' tblUserRight carries UserID and UserGroup, with UserRight as the last argument. No join to
    ''' tblUserGroup happens here, because each view reads only its own conceptual set.
    ''' </summary>
    Private Function GetView172() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
        resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblUserRight", "
    SELECT VALUE -- Constructing tblUserRight
        [Models.Store.tblUserRight](T1.tblUserRight_UserID, T1.tblUserRight_UserGroup, T1.tblUserRight_UserRight)
    FROM (
        SELECT 
            T.UserID AS tblUserRight_UserID, 
            T.UserGroup AS tblUserRight_UserGroup, 
            T.UserRight AS tblUserRight_UserRight, 
            True AS _from0
        FROM Entities.tblUserRights AS T
    ) AS T1")
        Return resultView
    End Function

    ''' <summary>
    ''' VATRate passes through without scaling, since the query does no arithmetic. A rate held as
    ''' 20 stays 20, and one held as 0.2 stays 0.2.
    ''' </summary>
    Private Function GetView173() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
        resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblVATCode", "
    SELECT VALUE -- Constructing tblVATCode
        [Models.Store.tblVATCode](T1.tblVATCode_VATCode, T1.tblVATCode_VATCodeDsc, T1.tblVATCode_VATRate, T1.tblVATCode_Archive)
    FROM (
        SELECT 
            T.VATCode AS tblVATCode_VATCode, 
            T.VATCodeDsc AS tblVATCode_VATCodeDsc, 
            T.VATRate AS tblVATCode_VATRate, 
            T.Archive AS tblVATCode_Archive, 
            True AS _from0
        FROM Entities.tblVATCodes AS T
    ) AS T1")
        Return resultView
    End Function

    ''' <summary>
    ''' tblVenueRoom carries VenueId as a plain value next to VenueRoom and RoomDsc. No related set
    ''' is joined or checked in this view.
    ''' </summary>
    Private Function GetView174() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
        resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblVenueRoom", "
    SELECT VALUE -- Constructing tblVenueRoom
        [Models.Store.tblVenueRoom](T1.tblVenueRoom_VenueRoom, T1.tblVenueRoom_VenueId, T1.tblVenueRoom_RoomDsc)
    FROM (
        SELECT 
            T.VenueRoom AS tblVenueRoom_VenueRoom, 
            T.VenueId AS tblVenueRoom_VenueId, 
            T.RoomDsc AS tblVenueRoom_RoomDsc, 
            True AS _from0
        FROM Entities.tblVenueRooms AS T
    ) AS T1")
        Return resultView
    End Function

    ''' <summary>
    ''' tblEventCancelReason takes its ID column, description and Archive flag from
    ''' tblEventCancelReasons. It has the same three-argument shape as the other
    ''' code-description-Archive views.
    ''' </summary>
    Private Function GetView175() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
        resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblEventCancelReason", "
    SELECT VALUE -- Constructing tblEventCancelReason
        [Models.Store.tblEventCancelReason](T1.tblEventCancelReason_EventCancelReasonID, T1.tblEventCancelReason_ReasonDsc, T1.tblEventCancelReason_Archive)
    FROM (
        SELECT 
            T.EventCancelReasonID AS tblEventCancelReason_EventCancelReasonID, 
            T.ReasonDsc AS tblEventCancelReason_ReasonDsc, 
            T.Archive AS tblEventCancelReason_Archive, 
            True AS _from0
        FROM Entities.tblEventCancelReasons AS T
    ) AS T1")
        Return resultView
    End Function

    ''' <summary>
    ''' StartDate and FinishDate are copied as two separate columns. The query neither checks that
    ''' FinishDate follows StartDate nor filters by date, so every row in tblCommitteeMembers
    ''' appears whatever its dates.
    ''' </summary>
    Private Function GetView176() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
        resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblCommitteeMember", "
    SELECT VALUE -- Constructing tblCommitteeMember
        [Models.Store.tblCommitteeMember](T1.tblCommitteeMember_CommitteeMemberID, T1.tblCommitteeMember_CommitteeID, T1.tblCommitteeMember_ContactID, T1.tblCommitteeMember_CommitteeMemberTypeID, T1.tblCommitteeMember_StartDate, T1.tblCommitteeMember_FinishDate)
    FROM (
        SELECT 
            T.CommitteeMemberID AS tblCommitteeMember_CommitteeMemberID, 
            T.CommitteeID AS tblCommitteeMember_CommitteeID, 
            T.ContactID AS tblCommitteeMember_ContactID, 
            T.CommitteeMemberTypeID AS tblCommitteeMember_CommitteeMemberTypeID, 
            T.StartDate AS tblCommitteeMember_StartDate, 
            T.FinishDate AS tblCommitteeMember_FinishDate, 
            True AS _from0
        FROM Entities.tblCommitteeMembers AS T
    ) AS T1")
        Return resultView
    End Function

    ''' <summary>
    ''' Three columns, CommitteeMemberTypeID, CommitteeMemberTypeDsc and Archive, read from
    ''' tblCommitteeMemberTypes in that constructor order.
    ''' </summary>
    Private Function GetView177() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
        resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblCommitteeMemberType", "
    SELECT VALUE -- Constructing tblCommitteeMemberType
        [Models.Store.tblCommitteeMemberType](T1.tblCommitteeMemberType_CommitteeMemberTypeID, T1.tblCommitteeMemberType_CommitteeMemberTypeDsc, T1.tblCommitteeMemberType_Archive)
    FROM (
        SELECT 
            T.CommitteeMemberTypeID AS tblCommitteeMemberType_CommitteeMemberTypeID, 
            T.CommitteeMemberTypeDsc AS tblCommitteeMemberType_CommitteeMemberTypeDsc, 
            T.Archive AS tblCommitteeMemberType_Archive, 
            True AS _from0
        FROM Entities.tblCommitteeMemberTypes AS T
    ) AS T1")
        Return resultView
    End Function

    ''' <summary>
    ''' StartDateTime and Duration are kept as two stored values, and no end time is computed in the
    ''' query. Any value that needs an end time must derive it from these two columns.
    ''' </summary>
    Private Function GetView178() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
        resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblCommitteeMeeting", "
    SELECT VALUE -- Constructing tblCommitteeMeeting
        [Models.Store.tblCommitteeMeeting](T1.tblCommitteeMeeting_CommitteeMeetingID, T1.tblCommitteeMeeting_CommitteeID, T1.tblCommitteeMeeting_Title, T1.tblCommitteeMeeting_StartDateTime, T1.tblCommitteeMeeting_Duration, T1.tblCommitteeMeeting_Location)
    FROM (
        SELECT 
            T.CommitteeMeetingID AS tblCommitteeMeeting_CommitteeMeetingID, 
            T.CommitteeID AS tblCommitteeMeeting_CommitteeID, 
            T.Title AS tblCommitteeMeeting_Title, 
            T.StartDateTime AS tblCommitteeMeeting_StartDateTime, 
            T.Duration AS tblCommitteeMeeting_Duration, 
            T.Location AS tblCommitteeMeeting_Location, 
            True AS _from0
        FROM Entities.tblCommitteeMeetings AS T
    ) AS T1")
        Return resultView
    End Function

End Class
End Namespace
