' Pre-generated Entity Framework mapping views: each private GetViewNNN function builds one Entity
' SQL query and returns it paired with the name of the extent that query defines. The functions
' come in mirror pairs per table. A key beginning with ModelsStoreContainer defines a storage set
' by reading the matching conceptual set under Entities, and a key beginning with Entities defines
' the conceptual set by reading the storage set, with the same columns mapped one-to-one both
' ways. No function touches shared state; each builds a fresh string on every call, so they can be
' called in any order. Each query names properties and their positions, so a change to a table or
' entity type must be matched here.
Namespace Edm_EntityMappingGeneratedViews
Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
    Inherits System.Data.Mapping.EntityViewContainer
    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    Private Function GetView474() As KeyValuePair(Of String, String) 
        ' Store view for tblContactCategory. The inner SELECT reads each entity from
        ' Entities.tblContactCategories and renames its properties with a tblContactCategory_
        ' prefix. The outer SELECT VALUE feeds those aliases into the type constructor
        ' [Models.Store.tblContactCategory]. Entity SQL matches constructor arguments to the
        ' type's properties by position, so ContactCategory must stay before ContactCategoryDsc.
        ' The "--" starts an Entity SQL comment that runs to the end of the line, which is why
        ' vbCrLf follows it at once; without the line break the constructor would be commented
        ' out.
        Dim value As New KeyValuePair(Of String, String)(
        "ModelsStoreContainer.tblContactCategory", 
        vbCrLf & 
        "    SELECT VALUE -- Constructing tblContactCategory" & vbCrLf & 
        "        [Models.Store.tblContactCategory](T1.tblContactCategory_ContactCategory," & 
        " T1.tblContactCategory_ContactCategoryDsc)" & vbCrLf & 
        "    FROM (" & vbCrLf & 
        "        SELECT " & vbCrLf & 
        "            T.ContactCategory AS tblContactCategory_ContactCategory, " & vbCrLf & 
        "            T.ContactCategoryDsc AS tblContactCategory_ContactCategoryDsc, " & vbCrLf & 
        "            True AS _from0" & vbCrLf & 
        "        FROM Entities.tblContactCategories AS T" & vbCrLf & 
        "    ) AS T1")

        ' A new pair is built on every call. Its key names the store extent this query defines,
        ' which is what separates it from the inverse query in GetView475 even though both use the
        ' same two columns.
        Return value
    End Function

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    Private Function GetView475() As KeyValuePair(Of String, String) 
        ' Query view, the inverse of GetView474: it reads ModelsStoreContainer.tblContactCategory
        ' and builds Models.tblContactCategory entities for Entities.tblContactCategories. The
        ' literal breaks inside the alias tblContactCategory_ContactCategoryDsc. Because & joins
        ' the pieces with nothing between them, the query still reads
        ' T1.tblContactCategory_ContactCategoryDsc, and an edit must keep the two halves adjacent
        ' with no added space or line break.
        Dim value As New KeyValuePair(Of String, String)(
        "Entities.tblContactCategories", 
        vbCrLf & 
        "    SELECT VALUE -- Constructing tblContactCategories" & vbCrLf & 
        "        [Models.tblContactCategory](T1.tblContactCategory_ContactCategory, T1.tblConta" & 
        "ctCategory_ContactCategoryDsc)" & vbCrLf & 
        "    FROM (" & vbCrLf & 
        "        SELECT " & vbCrLf & 
        "            T.ContactCategory AS tblContactCategory_ContactCategory, " & vbCrLf & 
        "            T.ContactCategoryDsc AS tblContactCategory_ContactCategoryDsc, " & vbCrLf & 
        "            True AS _from0" & vbCrLf & 
        "        FROM ModelsStoreContainer.tblContactCategory AS T" & vbCrLf & 
        "    ) AS T1")

        ' The key is the conceptual entity set name, so this text is what the framework uses when
        ' materialising entities from the table.
        Return value
    End Function

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    Private Function GetView476() As KeyValuePair(Of String, String) 
        ' Store view for tblContractRate, with three columns in the order ContractRate,
        ' ContractRateDsc, Archive. For example, an entity (5, "Std", False) gives the inner row
        ' (5, "Std", False, True). The outer constructor takes only the first three values, so the
        ' extra _from0 column set to True never reaches the store row.
        Dim value As New KeyValuePair(Of String, String)(
        "ModelsStoreContainer.tblContractRate", 
        vbCrLf & 
        "    SELECT VALUE -- Constructing tblContractRate" & vbCrLf & 
        "        [Models.Store.tblContractRate](T1.tblContractRate_ContractRate, T1.tblContrac" & 
        "tRate_ContractRateDsc, T1.tblContractRate_Archive)" & vbCrLf & 
        "    FROM (" & vbCrLf & 
        "        SELECT " & vbCrLf & 
        "            T.ContractRate AS tblContractRate_ContractRate, " & vbCrLf & 
        "            T.ContractRateDsc AS tblContractRate_ContractRateDsc, " & vbCrLf & 
        "            T.Archive AS tblContractRate_Archive, " & vbCrLf & 
        "            True AS _from0" & vbCrLf & 
        "        FROM Entities.tblContractRates AS T" & vbCrLf & 
        "    ) AS T1")

        ' The key matches the FROM source named in GetView478, so the two views refer to each
        ' other by these exact extent names.
        Return value
    End Function

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    Private Function GetView477() As KeyValuePair(Of String, String) 
        ' Store view for tblContractRateDetail. The constructor receives ContractRate,
        ' EffectiveDate, Rate and then ContractRateDetail as its fourth argument. Since arguments
        ' bind by position, moving ContractRateDetail to the front of this list would feed its
        ' value into the first property of the store type instead.
        Dim value As New KeyValuePair(Of String, String)(
        "ModelsStoreContainer.tblContractRateDetail", 
        vbCrLf & 
        "    SELECT VALUE -- Constructing tblContractRateDetail" & vbCrLf & 
        "        [Models.Store.tblContractRateDetail](T1.tblContractRateDetail_ContractRate, T" & 
        "1.tblContractRateDetail_EffectiveDate, T1.tblContractRateDetail_Rate, T1.tblContractR" & 
        "ateDetail_ContractRateDetail)" & vbCrLf & 
        "    FROM (" & vbCrLf & 
        "        SELECT " & vbCrLf & 
        "            T.ContractRate AS tblContractRateDetail_ContractRate, " & vbCrLf & 
        "            T.EffectiveDate AS tblContractRateDetail_EffectiveDate, " & vbCrLf & 
        "            T.Rate AS tblContractRateDetail_Rate, " & vbCrLf & 
        "            T.ContractRateDetail AS tblContractRateDetail_ContractRateDetail, " & vbCrLf & 
        "            True AS _from0" & vbCrLf & 
        "        FROM Entities.tblContractRateDetails AS T" & vbCrLf & 
        "    ) AS T1")

        ' Only the key differs in kind from GetView479's; the column list and its order are the
        ' same in both views.
        Return value
    End Function

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    Private Function GetView478() As KeyValuePair(Of String, String) 
        ' Query view inverse to GetView476. It has the same three aliases in the same order; only
        ' the FROM source (the store set) and the constructed type (Models.tblContractRate) are
        ' swapped.
        Dim value As New KeyValuePair(Of String, String)(
        "Entities.tblContractRates", 
        vbCrLf & 
        "    SELECT VALUE -- Constructing tblContractRates" & vbCrLf & 
        "        [Models.tblContractRate](T1.tblContractRate_ContractRate, T1.tblContractRate_" & 
        "ContractRateDsc, T1.tblContractRate_Archive)" & vbCrLf & 
        "    FROM (" & vbCrLf & 
        "        SELECT " & vbCrLf & 
        "            T.ContractRate AS tblContractRate_ContractRate, " & vbCrLf & 
        "            T.ContractRateDsc AS tblContractRate_ContractRateDsc, " & vbCrLf & 
        "            T.Archive AS tblContractRate_Archive, " & vbCrLf & 
        "            True AS _from0" & vbCrLf & 
        "        FROM ModelsStoreContainer.tblContractRate AS T" & vbCrLf & 
        "    ) AS T1")

        ' The key is the entity set name, so this text builds tblContractRate entities from
        ' storage rows.
        Return value
    End Function

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    Private Function GetView479() As KeyValuePair(Of String, String) 
        ' Query view inverse to GetView477. It keeps the four-argument order that ends with
        ' ContractRateDetail, so a row read from storage fills the same properties that GetView477
        ' wrote from.
        Dim value As New KeyValuePair(Of String, String)(
        "Entities.tblContractRateDetails", 
        vbCrLf & 
        "    SELECT VALUE -- Constructing tblContractRateDetails" & vbCrLf & 
        "        [Models.tblContractRateDetail](T1.tblContractRateDetail_ContractRate, T1.tblC" & 
        "ontractRateDetail_EffectiveDate, T1.tblContractRateDetail_Rate, T1.tblContractRateDeta" & 
        "il_ContractRateDetail)" & vbCrLf & 
        "    FROM (" & vbCrLf & 
        "        SELECT " & vbCrLf & 
        "            T.ContractRate AS tblContractRateDetail_ContractRate, " & vbCrLf & 
        "            T.EffectiveDate AS tblContractRateDetail_EffectiveDate, " & vbCrLf & 
        "            T.Rate AS tblContractRateDetail_Rate, " & vbCrLf & 
        "            T.ContractRateDetail AS tblContractRateDetail_ContractRateDetail, " & vbCrLf & 
        "            True AS _from0" & vbCrLf & 
        "        FROM ModelsStoreContainer.tblContractRateDetail AS T" & vbCrLf & 
        "    ) AS T1")

        ' Each pair is returned by value with no caching, so callers see an identical string on
        ' every call.
        Return value
    End Function

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    Private Function GetView480() As KeyValuePair(Of String, String) 
        ' Store view for tblDebtorPaymentInterface with four columns; TransID is passed last,
        ' after ImportDate, TransStatus and ProcessedDate. The constructor refers to the inner
        ' columns by alias, so the order of the inner SELECT list is free. Only the argument order
        ' inside the brackets has to follow the type's property order.
        Dim value As New KeyValuePair(Of String, String)(
        "ModelsStoreContainer.tblDebtorPaymentInterface", 
        vbCrLf & 
        "    SELECT VALUE -- Constructing tblDebtorPaymentInterface" & vbCrLf & 
        "        [Models.Store.tblDebtorPaymentInterface](T1.tblDebtorPaymentInterface_Import" & 
        "Date, T1.tblDebtorPaymentInterface_TransStatus, T1.tblDebtorPaymentInterface_Processe" & 
        "dDate, T1.tblDebtorPaymentInterface_TransID)" & vbCrLf & 
        "    FROM (" & vbCrLf & 
        "        SELECT " & vbCrLf & 
        "            T.ImportDate AS tblDebtorPaymentInterface_ImportDate, " & vbCrLf & 
        "            T.TransStatus AS tblDebtorPaymentInterface_TransStatus, " & vbCrLf & 
        "            T.ProcessedDate AS tblDebtorPaymentInterface_ProcessedDate, " & vbCrLf & 
        "            T.TransID AS tblDebtorPaymentInterface_TransID, " & vbCrLf & 
        "            True AS _from0" & vbCrLf & 
        "        FROM Entities.tblDebtorPaymentInterfaces AS T" & vbCrLf & 
        "    ) AS T1")

        ' The key ModelsStoreContainer.tblDebtorPaymentInterface is the same name GetView482 reads
        ' FROM.
        Return value
    End Function

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    Private Function GetView481() As KeyValuePair(Of String, String) 
        ' Store view for tblDebtorPaymentInterfaceLine, the widest non-StringBuilder view here
        ' with ten columns. The long constructor argument list is split across several literals,
        ' mostly in the middle of alias names. Every break rejoins into a single identifier
        ' because & adds no separator: for example "...Line" & "_TransLineNo" becomes
        ' T1.tblDebtorPaymentInterfaceLine_TransLineNo.
        Dim value As New KeyValuePair(Of String, String)(
        "ModelsStoreContainer.tblDebtorPaymentInterfaceLine", 
        vbCrLf & 
        "    SELECT VALUE -- Constructing tblDebtorPaymentInterfaceLine" & vbCrLf & 
        "        [Models.Store.tblDebtorPaymentInterfaceLine](T1.tblDebtorPaymentInterfaceLine" & 
        "_TransLineNo, T1.tblDebtorPaymentInterfaceLine_PaymentRef, T1.tblDebtorPaymentInterfa" & 
        "ceLine_TransRef, T1.tblDebtorPaymentInterfaceLine_TransValue, T1.tblDebtorPaymentInte" & 
        "rfaceLine_Narrative, T1.tblDebtorPaymentInterfaceLine_TransStatus, T1.tblDebtorPaymen" & 
        "tInterfaceLine_TransLineId, T1.tblDebtorPaymentInterfaceLine_TransId, T1.tblDebtorPaym" & 
        "entInterfaceLine_PaymentDate, T1.tblDebtorPaymentInterfaceLine_AccountNo)" & vbCrLf & 
        "    FROM (" & vbCrLf & 
        "        SELECT " & vbCrLf & 
        "            T.TransLineNo AS tblDebtorPaymentInterfaceLine_TransLineNo, " & vbCrLf & 
        "            T.PaymentRef AS tblDebtorPaymentInterfaceLine_PaymentRef, " & vbCrLf & 
        "            T.TransRef AS tblDebtorPaymentInterfaceLine_TransRef, " & vbCrLf & 
        "            T.TransValue AS tblDebtorPaymentInterfaceLine_TransValue, " & vbCrLf & 
        "            T.Narrative AS tblDebtorPaymentInterfaceLine_Narrative, " & vbCrLf & 
        "            T.TransStatus AS tblDebtorPaymentInterfaceLine_TransStatus, " & vbCrLf & 
        "            T.TransLineId AS tblDebtorPaymentInterfaceLine_TransLineId, " & vbCrLf & 
        "            T.TransId AS tblDebtorPaymentInterfaceLine_TransId, " & vbCrLf & 
        "            T.PaymentDate AS tblDebtorPaymentInterfaceLine_PaymentDate, " & vbCrLf & 
        "            T.AccountNo AS tblDebtorPaymentInterfaceLine_AccountNo, " & vbCrLf & 
        "            True AS _from0" & vbCrLf & 
        "        FROM Entities.tblDebtorPaymentInterfaceLines AS T" & vbCrLf & 
        "    ) AS T1")

        ' The key pairs this text with the storage set for payment interface lines.
        Return value
    End Function

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    Private Function GetView482() As KeyValuePair(Of String, String) 
        ' Query view inverse to GetView480. It has the same four aliases in the same order and
        ' reads the store set to build Models.tblDebtorPaymentInterface entities.
        Dim value As New KeyValuePair(Of String, String)(
        "Entities.tblDebtorPaymentInterfaces", 
        vbCrLf & 
        "    SELECT VALUE -- Constructing tblDebtorPaymentInterfaces" & vbCrLf & 
        "        [Models.tblDebtorPaymentInterface](T1.tblDebtorPaymentInterface_ImportDate, " & 
        "T1.tblDebtorPaymentInterface_TransStatus, T1.tblDebtorPaymentInterface_ProcessedDate," & 
        " T1.tblDebtorPaymentInterface_TransID)" & vbCrLf & 
        "    FROM (" & vbCrLf & 
        "        SELECT " & vbCrLf & 
        "            T.ImportDate AS tblDebtorPaymentInterface_ImportDate, " & vbCrLf & 
        "            T.TransStatus AS tblDebtorPaymentInterface_TransStatus, " & vbCrLf & 
        "            T.ProcessedDate AS tblDebtorPaymentInterface_ProcessedDate, " & vbCrLf & 
        "            T.TransID AS tblDebtorPaymentInterface_TransID, " & vbCrLf & 
        "            True AS _from0" & vbCrLf & 
        "        FROM ModelsStoreContainer.tblDebtorPaymentInterface AS T" & vbCrLf & 
        "    ) AS T1")

        ' The key is Entities.tblDebtorPaymentInterfaces, the conceptual set this query fills.
        Return value
    End Function

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    Private Function GetView483() As KeyValuePair(Of String, String) 
        ' Query view inverse to GetView481. Its literals split the argument list at different
        ' points than GetView481's do, but the joined text lists the same ten aliases in the same
        ' order.
        Dim value As New KeyValuePair(Of String, String)(
        "Entities.tblDebtorPaymentInterfaceLines", 
        vbCrLf & 
        "    SELECT VALUE -- Constructing tblDebtorPaymentInterfaceLines" & vbCrLf & 
        "        [Models.tblDebtorPaymentInterfaceLine](T1.tblDebtorPaymentInterfaceLine_Trans" & 
        "LineNo, T1.tblDebtorPaymentInterfaceLine_PaymentRef, T1.tblDebtorPaymentInterfaceLine_" & 
        "TransRef, T1.tblDebtorPaymentInterfaceLine_TransValue, T1.tblDebtorPaymentInterfaceLin" & 
        "e_Narrative, T1.tblDebtorPaymentInterfaceLine_TransStatus, T1.tblDebtorPaymentInterfac" & 
        "eLine_TransLineId, T1.tblDebtorPaymentInterfaceLine_TransId, T1.tblDebtorPaymentInterf" & 
        "aceLine_PaymentDate, T1.tblDebtorPaymentInterfaceLine_AccountNo)" & vbCrLf & 
        "    FROM (" & vbCrLf & 
        "        SELECT " & vbCrLf & 
        "            T.TransLineNo AS tblDebtorPaymentInterfaceLine_TransLineNo, " & vbCrLf & 
        "            T.PaymentRef AS tblDebtorPaymentInterfaceLine_PaymentRef, " & vbCrLf & 
        "            T.TransRef AS tblDebtorPaymentInterfaceLine_TransRef, " & vbCrLf & 
        "            T.TransValue AS tblDebtorPaymentInterfaceLine_TransValue, " & vbCrLf & 
        "            T.Narrative AS tblDebtorPaymentInterfaceLine_Narrative, " & vbCrLf & 
        "            T.TransStatus AS tblDebtorPaymentInterfaceLine_TransStatus, " & vbCrLf & 
        "            T.TransLineId AS tblDebtorPaymentInterfaceLine_TransLineId, " & vbCrLf & 
        "            T.TransId AS tblDebtorPaymentInterfaceLine_TransId, " & vbCrLf & 
        "            T.PaymentDate AS tblDebtorPaymentInterfaceLine_PaymentDate, " & vbCrLf & 
        "            T.AccountNo AS tblDebtorPaymentInterfaceLine_AccountNo, " & vbCrLf & 
        "            True AS _from0" & vbCrLf & 
        "        FROM ModelsStoreContainer.tblDebtorPaymentInterfaceLine AS T" & vbCrLf & 
        "    ) AS T1")

        ' The key is Entities.tblDebtorPaymentInterfaceLines, so this query builds line entities
        ' from the store rows.
        Return value
    End Function

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    Private Function GetView484() As KeyValuePair(Of String, String) 
        ' Store view for tblErrorLog, with eight columns passed in the order ErrorLogID,
        ' UpdateLogBatchID, StackTrace, Message, InnerMessage, InnerStackTrace, LogDate, UserID.
        ' The inner SELECT lists them in that same order, though only the constructor's order
        ' binds them to properties.
        Dim value As New KeyValuePair(Of String, String)(
        "ModelsStoreContainer.tblErrorLog", 
        vbCrLf & 
        "    SELECT VALUE -- Constructing tblErrorLog" & vbCrLf & 
        "        [Models.Store.tblErrorLog](T1.tblErrorLog_ErrorLogID, T1.tblErrorLog_UpdateLo" & 
        "gBatchID, T1.tblErrorLog_StackTrace, T1.tblErrorLog_Message, T1.tblErrorLog_InnerMessa" & 
        "ge, T1.tblErrorLog_InnerStackTrace, T1.tblErrorLog_LogDate, T1.tblErrorLog_UserID)" & vbCrLf & 
        "    FROM (" & vbCrLf & 
        "        SELECT " & vbCrLf & 
        "            T.ErrorLogID AS tblErrorLog_ErrorLogID, " & vbCrLf & 
        "            T.UpdateLogBatchID AS tblErrorLog_UpdateLogBatchID, " & vbCrLf & 
        "            T.StackTrace AS tblErrorLog_StackTrace, " & vbCrLf & 
        "            T.Message AS tblErrorLog_Message, " & vbCrLf & 
        "            T.InnerMessage AS tblErrorLog_InnerMessage, " & vbCrLf & 
        "            T.InnerStackTrace AS tblErrorLog_InnerStackTrace, " & vbCrLf & 
        "            T.LogDate AS tblErrorLog_LogDate, " & vbCrLf & 
        "            T.UserID AS tblErrorLog_UserID, " & vbCrLf & 
        "            True AS _from0" & vbCrLf & 
        "        FROM Entities.tblErrorLogs AS T" & vbCrLf & 
        "    ) AS T1")

        ' The key is the store extent name that GetView485 uses as its FROM source.
        Return value
    End Function

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    Private Function GetView485() As KeyValuePair(Of String, String) 
        ' Query view inverse to GetView484. It reads the store set and constructs
        ' Models.tblErrorLog with the same eight aliases in the same positional order.
        Dim value As New KeyValuePair(Of String, String)(
        "Entities.tblErrorLogs", 
        vbCrLf & 
        "    SELECT VALUE -- Constructing tblErrorLogs" & vbCrLf & 
        "        [Models.tblErrorLog](T1.tblErrorLog_ErrorLogID, T1.tblErrorLog_UpdateLogBatch" & 
        "ID, T1.tblErrorLog_StackTrace, T1.tblErrorLog_Message, T1.tblErrorLog_InnerMessage, T" & 
        "1.tblErrorLog_InnerStackTrace, T1.tblErrorLog_LogDate, T1.tblErrorLog_UserID)" & vbCrLf & 
        "    FROM (" & vbCrLf & 
        "        SELECT " & vbCrLf & 
        "            T.ErrorLogID AS tblErrorLog_ErrorLogID, " & vbCrLf & 
        "            T.UpdateLogBatchID AS tblErrorLog_UpdateLogBatchID, " & vbCrLf & 
        "            T.StackTrace AS tblErrorLog_StackTrace, " & vbCrLf & 
        "            T.Message AS tblErrorLog_Message, " & vbCrLf & 
        "            T.InnerMessage AS tblErrorLog_InnerMessage, " & vbCrLf & 
        "            T.InnerStackTrace AS tblErrorLog_InnerStackTrace, " & vbCrLf & 
        "            T.LogDate AS tblErrorLog_LogDate, " & vbCrLf & 
        "            T.UserID AS tblErrorLog_UserID, " & vbCrLf & 
        "            True AS _from0" & vbCrLf & 
        "        FROM ModelsStoreContainer.tblErrorLog AS T" & vbCrLf & 
        "    ) AS T1")

        ' The key is Entities.tblErrorLogs, the conceptual set this query defines.
        Return value
    End Function

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    Private Function GetView486() As KeyValuePair(Of String, String) 
        ' Store view for tblExternalOverdueLetter, with four columns. The alias
        ' tblExternalOverdueLetter_ExternalOverdueLetter in the inner SELECT is split across two
        ' literals ("...Lett" & "er, "). After joining it is one identifier followed by a comma
        ' and vbCrLf, so the line break after the comma must stay outside the identifier.
        Dim value As New KeyValuePair(Of String, String)(
        "ModelsStoreContainer.tblExternalOverdueLetter", 
        vbCrLf & 
        "    SELECT VALUE -- Constructing tblExternalOverdueLetter" & vbCrLf & 
        "        [Models.Store.tblExternalOverdueLetter](T1.tblExternalOverdueLetter_ExternalO" & 
        "verdueLetter, T1.tblExternalOverdueLetter_LetterNo, T1.tblExternalOverdueLetter_Extern" & 
        "alBadDebt, T1.tblExternalOverdueLetter_LetterDate)" & vbCrLf & 
        "    FROM (" & vbCrLf & 
        "        SELECT " & vbCrLf & 
        "            T.ExternalOverdueLetter AS tblExternalOverdueLetter_ExternalOverdueLett" & 
        "er, " & vbCrLf & 
        "            T.LetterNo AS tblExternalOverdueLetter_LetterNo, " & vbCrLf & 
        "            T.ExternalBadDebt AS tblExternalOverdueLetter_ExternalBadDebt, " & vbCrLf & 
        "            T.LetterDate AS tblExternalOverdueLetter_LetterDate, " & vbCrLf & 
        "            True AS _from0" & vbCrLf & 
        "        FROM Entities.tblExternalOverdueLetters AS T" & vbCrLf & 
        "    ) AS T1")

        ' The key ModelsStoreContainer.tblExternalOverdueLetter is the source named in GetView487.
        Return value
    End Function

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    Private Function GetView487() As KeyValuePair(Of String, String) 
        ' Query view inverse to GetView486. The same long alias is split at a different point
        ' ("...Le" & "tter, "), which gives identical joined text, so split positions can be moved
        ' freely as long as no character is added or lost.
        Dim value As New KeyValuePair(Of String, String)(
        "Entities.tblExternalOverdueLetters", 
        vbCrLf & 
        "    SELECT VALUE -- Constructing tblExternalOverdueLetters" & vbCrLf & 
        "        [Models.tblExternalOverdueLetter](T1.tblExternalOverdueLetter_ExternalOverdue" & 
        "Letter, T1.tblExternalOverdueLetter_LetterNo, T1.tblExternalOverdueLetter_ExternalBadD" & 
        "ebt, T1.tblExternalOverdueLetter_LetterDate)" & vbCrLf & 
        "    FROM (" & vbCrLf & 
        "        SELECT " & vbCrLf & 
        "            T.ExternalOverdueLetter AS tblExternalOverdueLetter_ExternalOverdueLe" & 
        "tter, " & vbCrLf & 
        "            T.LetterNo AS tblExternalOverdueLetter_LetterNo, " & vbCrLf & 
        "            T.ExternalBadDebt AS tblExternalOverdueLetter_ExternalBadDebt, " & vbCrLf & 
        "            T.LetterDate AS tblExternalOverdueLetter_LetterDate, " & vbCrLf & 
        "            True AS _from0" & vbCrLf & 
        "        FROM ModelsStoreContainer.tblExternalOverdueLetter AS T" & vbCrLf & 
        "    ) AS T1")

        ' The key is Entities.tblExternalOverdueLetters, the conceptual set filled from storage
        ' rows.
        Return value
    End Function

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    Private Function GetView488() As KeyValuePair(Of String, String) 
        ' The tblExternalPupil view has 29 columns, so its text is built with a StringBuilder
        ' instead of one concatenation expression. The capacity argument is only the starting
        ' buffer size. If the appended text is longer, the builder grows, so the number does not
        ' affect the resulting query.
        Dim stringBuilder = New Global.System.Text.StringBuilder(3000)
        ' The text starts with vbCrLf like every other view here. The "--" comment ends at that
        ' vbCrLf, so the type constructor on the next line stays live code.
        stringBuilder.Append(vbCrLf & "    SELECT VALUE -- Constructing tblExternalPupil" & vbCrLf & "        [Models.Store.tblEx")
        ' The constructor argument list runs through fixed-width chunks that split aliases
        ' anywhere. Only the joined text matters, and it must list the 29 aliases in the store
        ' type's property order.
        stringBuilder.Append("ternalPupil](T1.tblExternalPupil_LastName, T1.tblExternalPupil_MiddleName, T1.tb")
        stringBuilder.Append("lExternalPupil_FirstName, T1.tblExternalPupil_Gender, T1.tblExternalPupil_Addres")
        stringBuilder.Append("sLine1, T1.tblExternalPupil_AddressLine2, T1.tblExternalPupil_Town, T1.tblExtern")
        stringBuilder.Append("alPupil_County, T1.tblExternalPupil_Country, T1.tblExternalPupil_Postcode, T1.tb")
        stringBuilder.Append("lExternalPupil_ParentTitle, T1.tblExternalPupil_ParentFirstName, T1.tblExternalP")
        stringBuilder.Append("upil_ParentMiddleName, T1.tblExternalPupil_ParentLastName, T1.tblExternalPupil_P")
        stringBuilder.Append("arentHomeTelNo, T1.tblExternalPupil_ParentBusinessTelNo, T1.tblExternalPupil_Par")
        stringBuilder.Append("entMobileTelNo, T1.tblExternalPupil_ParentEmailAddress, T1.tblExternalPupil_DOB,")
        ' The leading space here continues the ", " after tblExternalPupil_DOB from the previous
        ' chunk, so the separator spans two Append calls.
        stringBuilder.Append(" T1.tblExternalPupil_UPID, T1.tblExternalPupil_SEN, T1.tblExternalPupil_FreeScho")
        stringBuilder.Append("olMeals, T1.tblExternalPupil_LookedAfterChild, T1.tblExternalPupil_CurrentSchool")
        stringBuilder.Append("StartDate, T1.tblExternalPupil_CurrentSchoolStartDFENo, T1.tblExternalPupil_Date")
        stringBuilder.Append("Created, T1.tblExternalPupil_DateUpdated, T1.tblExternalPupil_ExternalPupilId, T")
        ' The constructor's closing bracket and the start of the inner SELECT share this chunk.
        ' "T.Last" continues as "Name" in the next Append, giving T.LastName.
        stringBuilder.Append("1.tblExternalPupil_EthnicGroup)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.Last")
        stringBuilder.Append("Name AS tblExternalPupil_LastName, " & vbCrLf & "            T.MiddleName AS tblExternalPupi")
        stringBuilder.Append("l_MiddleName, " & vbCrLf & "            T.FirstName AS tblExternalPupil_FirstName, " & vbCrLf & "       ")
        stringBuilder.Append("     T.Gender AS tblExternalPupil_Gender, " & vbCrLf & "            T.AddressLine1 AS tblExt")
        stringBuilder.Append("ernalPupil_AddressLine1, " & vbCrLf & "            T.AddressLine2 AS tblExternalPupil_Addres")
        stringBuilder.Append("sLine2, " & vbCrLf & "            T.Town AS tblExternalPupil_Town, " & vbCrLf & "            T.County AS")
        ' This chunk ends with vbCr alone, and the next one starts with vbLf. Appended back to
        ' back they give the same CR LF pair as vbCrLf, so the Country line ends exactly like the
        ' others.
        stringBuilder.Append(" tblExternalPupil_County, " & vbCrLf & "            T.Country AS tblExternalPupil_Country, " & vbCr)
        ' The vbLf completing the line break from the previous Append must stay first in this
        ' chunk. Moving it would leave a bare carriage return in the query text.
        stringBuilder.Append(vbLf & "            T.Postcode AS tblExternalPupil_Postcode, " & vbCrLf & "            T.ParentTitl")
        stringBuilder.Append("e AS tblExternalPupil_ParentTitle, " & vbCrLf & "            T.ParentFirstName AS tblExterna")
        stringBuilder.Append("lPupil_ParentFirstName, " & vbCrLf & "            T.ParentMiddleName AS tblExternalPupil_Par")
        stringBuilder.Append("entMiddleName, " & vbCrLf & "            T.ParentLastName AS tblExternalPupil_ParentLastName")
        stringBuilder.Append(", " & vbCrLf & "            T.ParentHomeTelNo AS tblExternalPupil_ParentHomeTelNo, " & vbCrLf & "       ")
        stringBuilder.Append("     T.ParentBusinessTelNo AS tblExternalPupil_ParentBusinessTelNo, " & vbCrLf & "          ")
        stringBuilder.Append("  T.ParentMobileTelNo AS tblExternalPupil_ParentMobileTelNo, " & vbCrLf & "            T.Par")
        stringBuilder.Append("entEmailAddress AS tblExternalPupil_ParentEmailAddress, " & vbCrLf & "            T.DOB AS t")
        stringBuilder.Append("blExternalPupil_DOB, " & vbCrLf & "            T.UPID AS tblExternalPupil_UPID, " & vbCrLf & "          ")
        stringBuilder.Append("  T.SEN AS tblExternalPupil_SEN, " & vbCrLf & "            T.FreeSchoolMeals AS tblExternalP")
        stringBuilder.Append("upil_FreeSchoolMeals, " & vbCrLf & "            T.LookedAfterChild AS tblExternalPupil_Looke")
        stringBuilder.Append("dAfterChild, " & vbCrLf & "            T.CurrentSchoolStartDate AS tblExternalPupil_CurrentS")
        stringBuilder.Append("choolStartDate, " & vbCrLf & "            T.CurrentSchoolStartDFENo AS tblExternalPupil_Curr")
        stringBuilder.Append("entSchoolStartDFENo, " & vbCrLf & "            T.DateCreated AS tblExternalPupil_DateCreated")
        stringBuilder.Append(", " & vbCrLf & "            T.DateUpdated AS tblExternalPupil_DateUpdated, " & vbCrLf & "            T.E")
        stringBuilder.Append("xternalPupilId AS tblExternalPupil_ExternalPupilId, " & vbCrLf & "            T.EthnicGroup ")
        ' Like every view here, the inner SELECT adds "True AS _from0" after the real columns. The
        ' outer constructor never reads that column, so it does not shift the 29 positional
        ' arguments.
        stringBuilder.Append("AS tblExternalPupil_EthnicGroup, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM Enti")
        ' FROM Entities.tblExternalPupils makes this a store view: storage rows are described in
        ' terms of the conceptual entity set.
        stringBuilder.Append("ties.tblExternalPupils AS T" & vbCrLf & "    ) AS T1")

        ' The key is supplied only after all chunks are appended, and ToString produces the
        ' finished query once per call.
        Dim value = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblExternalPupil", _
                                                        stringBuilder.ToString())

        ' A fresh builder and string are made on each call; nothing is kept between calls.
        Return value
    End Function

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    Private Function GetView489() As KeyValuePair(Of String, String) 
        ' Query view inverse to GetView488, with a slightly larger starting capacity. As before,
        ' the capacity only sizes the initial buffer and does not change the text produced.
        Dim stringBuilder = New Global.System.Text.StringBuilder(3006)
        ' The same vbCrLf framing as GetView488, here constructing Models.tblExternalPupil for the
        ' conceptual set.
        stringBuilder.Append(vbCrLf & "    SELECT VALUE -- Constructing tblExternalPupils" & vbCrLf & "        [Models.tblExterna")
        ' The chunks split the 29 aliases at different points than GetView488 does, but the joined
        ' argument list is identical in content and order.
        stringBuilder.Append("lPupil](T1.tblExternalPupil_LastName, T1.tblExternalPupil_MiddleName, T1.tblExte")
        stringBuilder.Append("rnalPupil_FirstName, T1.tblExternalPupil_Gender, T1.tblExternalPupil_AddressLine")
        stringBuilder.Append("1, T1.tblExternalPupil_AddressLine2, T1.tblExternalPupil_Town, T1.tblExternalPup")
        stringBuilder.Append("il_County, T1.tblExternalPupil_Country, T1.tblExternalPupil_Postcode, T1.tblExte")
        stringBuilder.Append("rnalPupil_ParentTitle, T1.tblExternalPupil_ParentFirstName, T1.tblExternalPupil_")
        stringBuilder.Append("ParentMiddleName, T1.tblExternalPupil_ParentLastName, T1.tblExternalPupil_Parent")
        stringBuilder.Append("HomeTelNo, T1.tblExternalPupil_ParentBusinessTelNo, T1.tblExternalPupil_ParentMo")
        stringBuilder.Append("bileTelNo, T1.tblExternalPupil_ParentEmailAddress, T1.tblExternalPupil_DOB, T1.t")
        stringBuilder.Append("blExternalPupil_UPID, T1.tblExternalPupil_SEN, T1.tblExternalPupil_FreeSchoolMea")
        stringBuilder.Append("ls, T1.tblExternalPupil_LookedAfterChild, T1.tblExternalPupil_CurrentSchoolStart")
        stringBuilder.Append("Date, T1.tblExternalPupil_CurrentSchoolStartDFENo, T1.tblExternalPupil_DateCreat")
        stringBuilder.Append("ed, T1.tblExternalPupil_DateUpdated, T1.tblExternalPupil_ExternalPupilId, T1.tbl")
        ' The constructor closes and the inner SELECT begins in this chunk; "T.LastName " carries
        ' its own trailing space before "AS" in the next Append.
        stringBuilder.Append("ExternalPupil_EthnicGroup)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.LastName ")
        stringBuilder.Append("AS tblExternalPupil_LastName, " & vbCrLf & "            T.MiddleName AS tblExternalPupil_Mid")
        stringBuilder.Append("dleName, " & vbCrLf & "            T.FirstName AS tblExternalPupil_FirstName, " & vbCrLf & "            ")
        stringBuilder.Append("T.Gender AS tblExternalPupil_Gender, " & vbCrLf & "            T.AddressLine1 AS tblExternal")
        stringBuilder.Append("Pupil_AddressLine1, " & vbCrLf & "            T.AddressLine2 AS tblExternalPupil_AddressLine")
        stringBuilder.Append("2, " & vbCrLf & "            T.Town AS tblExternalPupil_Town, " & vbCrLf & "            T.County AS tblE")
        ' Unlike GetView488, the Country line here ends with a whole vbCrLf in one chunk, which
        ' gives the same text as the split vbCr and vbLf used there.
        stringBuilder.Append("xternalPupil_County, " & vbCrLf & "            T.Country AS tblExternalPupil_Country, " & vbCrLf & "    ")
        stringBuilder.Append("        T.Postcode AS tblExternalPupil_Postcode, " & vbCrLf & "            T.ParentTitle AS ")
        stringBuilder.Append("tblExternalPupil_ParentTitle, " & vbCrLf & "            T.ParentFirstName AS tblExternalPupi")
        stringBuilder.Append("l_ParentFirstName, " & vbCrLf & "            T.ParentMiddleName AS tblExternalPupil_ParentMi")
        stringBuilder.Append("ddleName, " & vbCrLf & "            T.ParentLastName AS tblExternalPupil_ParentLastName, " & vbCrLf & " ")
        stringBuilder.Append("           T.ParentHomeTelNo AS tblExternalPupil_ParentHomeTelNo, " & vbCrLf & "            ")
        stringBuilder.Append("T.ParentBusinessTelNo AS tblExternalPupil_ParentBusinessTelNo, " & vbCrLf & "            T.P")
        stringBuilder.Append("arentMobileTelNo AS tblExternalPupil_ParentMobileTelNo, " & vbCrLf & "            T.ParentEm")
        stringBuilder.Append("ailAddress AS tblExternalPupil_ParentEmailAddress, " & vbCrLf & "            T.DOB AS tblExt")
        stringBuilder.Append("ernalPupil_DOB, " & vbCrLf & "            T.UPID AS tblExternalPupil_UPID, " & vbCrLf & "            T.S")
        stringBuilder.Append("EN AS tblExternalPupil_SEN, " & vbCrLf & "            T.FreeSchoolMeals AS tblExternalPupil_")
        stringBuilder.Append("FreeSchoolMeals, " & vbCrLf & "            T.LookedAfterChild AS tblExternalPupil_LookedAfte")
        stringBuilder.Append("rChild, " & vbCrLf & "            T.CurrentSchoolStartDate AS tblExternalPupil_CurrentSchool")
        stringBuilder.Append("StartDate, " & vbCrLf & "            T.CurrentSchoolStartDFENo AS tblExternalPupil_CurrentSc")
        stringBuilder.Append("hoolStartDFENo, " & vbCrLf & "            T.DateCreated AS tblExternalPupil_DateCreated, " & vbCrLf & " ")
        stringBuilder.Append("           T.DateUpdated AS tblExternalPupil_DateUpdated, " & vbCrLf & "            T.Extern")
        stringBuilder.Append("alPupilId AS tblExternalPupil_ExternalPupilId, " & vbCrLf & "            T.EthnicGroup AS tb")
        ' The _from0 flag column is appended last again, and "FROM ModelsSto" is completed by the
        ' next chunk.
        stringBuilder.Append("lExternalPupil_EthnicGroup, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM ModelsSto")
        ' The source is the store set ModelsStoreContainer.tblExternalPupil, the reverse direction
        ' of GetView488.
        stringBuilder.Append("reContainer.tblExternalPupil AS T" & vbCrLf & "    ) AS T1")

        ' The key Entities.tblExternalPupils ties this text to the conceptual entity set.
        Dim value = New KeyValuePair(Of String, String)("Entities.tblExternalPupils", _
                                                        stringBuilder.ToString())

        Return value
    End Function

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    Private Function GetView490() As KeyValuePair(Of String, String) 
        ' Store view for tblExternalSyncBatch, with six columns passed as BatchID, BatchDate,
        ' BatchType, BatchStatus, BatchSubmitDate, BatchNo. The source entity set is plural
        ' (tblExternalSyncBatches), while the store set and type names are singular; both names
        ' must be spelled exactly as they appear here.
        Dim value As New KeyValuePair(Of String, String)(
        "ModelsStoreContainer.tblExternalSyncBatch", 
        vbCrLf & 
        "    SELECT VALUE -- Constructing tblExternalSyncBatch" & vbCrLf & 
        "        [Models.Store.tblExternalSyncBatch](T1.tblExternalSyncBatch_BatchID, T1.tblEx" & 
        "ternalSyncBatch_BatchDate, T1.tblExternalSyncBatch_BatchType, T1.tblExternalSyncBatch_" & 
        "BatchStatus, T1.tblExternalSyncBatch_BatchSubmitDate, T1.tblExternalSyncBatch_BatchNo)" & vbCrLf & 
        "    FROM (" & vbCrLf & 
        "        SELECT " & vbCrLf & 
        "            T.BatchID AS tblExternalSyncBatch_BatchID, " & vbCrLf & 
        "            T.BatchDate AS tblExternalSyncBatch_BatchDate, " & vbCrLf & 
        "            T.BatchType AS tblExternalSyncBatch_BatchType, " & vbCrLf & 
        "            T.BatchStatus AS tblExternalSyncBatch_BatchStatus, " & vbCrLf & 
        "            T.BatchSubmitDate AS tblExternalSyncBatch_BatchSubmitDate, " & vbCrLf & 
        "            T.BatchNo AS tblExternalSyncBatch_BatchNo, " & vbCrLf & 
        "            True AS _from0" & vbCrLf & 
        "        FROM Entities.tblExternalSyncBatches AS T" & vbCrLf & 
        "    ) AS T1")

        ' The key ModelsStoreContainer.tblExternalSyncBatch is the same name GetView492 reads
        ' FROM.
        Return value
    End Function

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    Private Function GetView491() As KeyValuePair(Of String, String) 
        ' Store view for tblExternalSyncBatchItem, with nine columns from BatchItemID through
        ' ExportRetryCount. The alias tblExternalSyncBatchItem_ItemTypeSubID and several others
        ' are split across literals. Each split rejoins into one identifier because & inserts
        ' nothing.
        Dim value As New KeyValuePair(Of String, String)(
        "ModelsStoreContainer.tblExternalSyncBatchItem", 
        vbCrLf & 
        "    SELECT VALUE -- Constructing tblExternalSyncBatchItem" & vbCrLf & 
        "        [Models.Store.tblExternalSyncBatchItem](T1.tblExternalSyncBatchItem_BatchItem" & 
        "ID, T1.tblExternalSyncBatchItem_BatchID, T1.tblExternalSyncBatchItem_ItemType, T1.tblE" & 
        "xternalSyncBatchItem_ItemTypeSubID, T1.tblExternalSyncBatchItem_ItemStatus, T1.tblExte" & 
        "rnalSyncBatchItem_ItemTypeNo, T1.tblExternalSyncBatchItem_ItemTypeID, T1.tblExternalSy" & 
        "ncBatchItem_ExportError, T1.tblExternalSyncBatchItem_ExportRetryCount)" & vbCrLf & 
        "    FROM (" & vbCrLf & 
        "        SELECT " & vbCrLf & 
        "            T.BatchItemID AS tblExternalSyncBatchItem_BatchItemID, " & vbCrLf & 
        "            T.BatchID AS tblExternalSyncBatchItem_BatchID, " & vbCrLf & 
        "            T.ItemType AS tblExternalSyncBatchItem_ItemType, " & vbCrLf & 
        "            T.ItemTypeSubID AS tblExternalSyncBatchItem_ItemTypeSubID, " & vbCrLf & 
        "            T.ItemStatus AS tblExternalSyncBatchItem_ItemStatus, " & vbCrLf & 
        "            T.ItemTypeNo AS tblExternalSyncBatchItem_ItemTypeNo, " & vbCrLf & 
        "            T.ItemTypeID AS tblExternalSyncBatchItem_ItemTypeID, " & vbCrLf & 
        "            T.ExportError AS tblExternalSyncBatchItem_ExportError, " & vbCrLf & 
        "            T.ExportRetryCount AS tblExternalSyncBatchItem_ExportRetryCount, " & vbCrLf & 
        "            True AS _from0" & vbCrLf & 
        "        FROM Entities.tblExternalSyncBatchItems AS T" & vbCrLf & 
        "    ) AS T1")

        ' The key is the store extent this query defines for sync batch items.
        Return value
    End Function

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    Private Function GetView492() As KeyValuePair(Of String, String) 
        ' Query view inverse to GetView490. It reads the store set and constructs
        ' Models.tblExternalSyncBatch from the same six aliases in the same order, so a batch
        ' written through GetView490 reads back into the same properties.
        Dim value As New KeyValuePair(Of String, String)(
        "Entities.tblExternalSyncBatches", 
        vbCrLf & 
        "    SELECT VALUE -- Constructing tblExternalSyncBatches" & vbCrLf & 
        "        [Models.tblExternalSyncBatch](T1.tblExternalSyncBatch_BatchID, T1.tblExternal" & 
        "SyncBatch_BatchDate, T1.tblExternalSyncBatch_BatchType, T1.tblExternalSyncBatch_BatchS" & 
        "tatus, T1.tblExternalSyncBatch_BatchSubmitDate, T1.tblExternalSyncBatch_BatchNo)" & vbCrLf & 
        "    FROM (" & vbCrLf & 
        "        SELECT " & vbCrLf & 
        "            T.BatchID AS tblExternalSyncBatch_BatchID, " & vbCrLf & 
        "            T.BatchDate AS tblExternalSyncBatch_BatchDate, " & vbCrLf & 
        "            T.BatchType AS tblExternalSyncBatch_BatchType, " & vbCrLf & 
        "            T.BatchStatus AS tblExternalSyncBatch_BatchStatus, " & vbCrLf & 
        "            T.BatchSubmitDate AS tblExternalSyncBatch_BatchSubmitDate, " & vbCrLf & 
        "            T.BatchNo AS tblExternalSyncBatch_BatchNo, " & vbCrLf & 
        "            True AS _from0" & vbCrLf & 
        "        FROM ModelsStoreContainer.tblExternalSyncBatch AS T" & vbCrLf & 
        "    ) AS T1")

        ' The key Entities.tblExternalSyncBatches pairs this query with the conceptual set it
        ' fills.
        Return value
    End Function

End Class
End Namespace
