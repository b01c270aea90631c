' Maps store-side entity sets onto queries over the conceptual Entities container, with one
' private function per set. Each GetViewN returns a pair: the key names a set in
' ModelsStoreContainer, and the value is an Entity SQL query that rebuilds rows of the matching
' Models.Store type from Entities. Every query has the same two-level shape. An inner SELECT over
' one Entities set renames each column with a type-name prefix and adds a constant True column,
' and an outer SELECT VALUE passes the renamed columns by position into the store type
' constructor. The functions share no state and can be called in any order.
Namespace Edm_EntityMappingGeneratedViews

    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits System.Data.Mapping.EntityViewContainer

#Region "Section: View Definitions"

        ''' <summary>
        ''' Builds the view for tblRegisterKey. Nothing is cached, so each call allocates a new
        ''' KeyValuePair holding the same two strings; being private, it is reachable only from
        ''' within this class.
        ''' </summary>
        Private Function GetView126() As KeyValuePair(Of String, String)
            ' The key must name the store set exactly (ModelsStoreContainer.tblRegisterKey), while
            ' the query reads the plural conceptual set Entities.tblRegisterKeys, so renaming one
            ' side without the other breaks the pairing. The literal spans several lines on
            ' purpose: the "-- Constructing" text is an Entity SQL line comment that ends at the
            ' newline, so joining the literal into one line would comment out the constructor and
            ' the FROM clause.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblRegisterKey", "
    SELECT VALUE -- Constructing tblRegisterKey
        [Models.Store.tblRegisterKey](T1.tblRegisterKey_RegisterKey, T1.tblRegisterKey_RegisterKeyDsc, T1.tblRegisterKey_RegisterKeyChar, T1.tblRegisterKey_Present, T1.tblRegisterKey_Chargeable, T1.tblRegisterKey_Colour, T1.tblRegisterKey_Archive, T1.tblRegisterKey_ColourHex)
    FROM (
        SELECT 
            T.RegisterKey AS tblRegisterKey_RegisterKey, 
            T.RegisterKeyDsc AS tblRegisterKey_RegisterKeyDsc, 
            T.RegisterKeyChar AS tblRegisterKey_RegisterKeyChar, 
            T.Present AS tblRegisterKey_Present, 
            T.Chargeable AS tblRegisterKey_Chargeable, 
            T.Colour AS tblRegisterKey_Colour, 
            T.Archive AS tblRegisterKey_Archive, 
            T.ColourHex AS tblRegisterKey_ColourHex, 
            True AS _from0
        FROM Entities.tblRegisterKeys AS T
    ) AS T1")

        End Function

        ''' <summary>
        ''' View for tblRelationshipType; the constructor gets five arguments, one per inner column
        ''' except the trailing True constant.
        ''' </summary>
        Private Function GetView127() As KeyValuePair(Of String, String)
            ' The archive column is spelled in lowercase in the source column, the alias and the
            ' constructor argument alike, so keep all three in step if it is renamed. Arguments
            ' are matched by position, so RelationshipType, RelationshipTypeDsc, archive,
            ' AvailableOnline, Position must stay in the store type's property order.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblRelationshipType", "
    SELECT VALUE -- Constructing tblRelationshipType
        [Models.Store.tblRelationshipType](T1.tblRelationshipType_RelationshipType, T1.tblRelationshipType_RelationshipTypeDsc, T1.tblRelationshipType_archive, T1.tblRelationshipType_AvailableOnline, T1.tblRelationshipType_Position)
    FROM (
        SELECT 
            T.RelationshipType AS tblRelationshipType_RelationshipType, 
            T.RelationshipTypeDsc AS tblRelationshipType_RelationshipTypeDsc, 
            T.archive AS tblRelationshipType_archive, 
            T.AvailableOnline AS tblRelationshipType_AvailableOnline, 
            T.Position AS tblRelationshipType_Position, 
            True AS _from0
        FROM Entities.tblRelationshipTypes AS T
    ) AS T1")

        End Function

        ''' <summary>
        ''' View for tblRemissionScale, with four constructor arguments.
        ''' </summary>
        Private Function GetView128() As KeyValuePair(Of String, String)
            ' Unlike most views here, the column carrying the set's own name, RemissionScale, is
            ' passed last: the order is Remission, PeriodNo, RemissionValue, RemissionScale.
            ' Because the constructor is positional, moving RemissionScale to the front or sorting
            ' the list would shift values into the wrong properties.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblRemissionScale", "
    SELECT VALUE -- Constructing tblRemissionScale
        [Models.Store.tblRemissionScale](T1.tblRemissionScale_Remission, T1.tblRemissionScale_PeriodNo, T1.tblRemissionScale_RemissionValue, T1.tblRemissionScale_RemissionScale)
    FROM (
        SELECT 
            T.Remission AS tblRemissionScale_Remission, 
            T.PeriodNo AS tblRemissionScale_PeriodNo, 
            T.RemissionValue AS tblRemissionScale_RemissionValue, 
            T.RemissionScale AS tblRemissionScale_RemissionScale, 
            True AS _from0
        FROM Entities.tblRemissionScales AS T
    ) AS T1")

        End Function

#End Region

#Region "Section: View Definitions"

        ''' <summary>
        ''' View for tblReportCommentCategory; three arguments from three inner columns, plus the
        ''' True constant that the constructor does not receive.
        ''' </summary>
        Private Function GetView129() As KeyValuePair(Of String, String)
            ' The conceptual set is spelled tblReportCommentCategories, not Category plus s, so
            ' the FROM clause cannot be derived by appending s to the store name.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblReportCommentCategory", "
    SELECT VALUE -- Constructing tblReportCommentCategory
        [Models.Store.tblReportCommentCategory](T1.tblReportCommentCategory_ReportCommentCategory, T1.tblReportCommentCategory_CategoryDsc, T1.tblReportCommentCategory_Archive)
    FROM (
        SELECT 
            T.ReportCommentCategory AS tblReportCommentCategory_ReportCommentCategory, 
            T.CategoryDsc AS tblReportCommentCategory_CategoryDsc, 
            T.Archive AS tblReportCommentCategory_Archive, 
            True AS _from0
        FROM Entities.tblReportCommentCategories AS T
    ) AS T1")

        End Function

        ''' <summary>
        ''' View for tblReportDiscipline, with four arguments ending in IsReportable.
        ''' </summary>
        Private Function GetView130() As KeyValuePair(Of String, String)
            ' Each inner alias is prefixed with the type name: T.DisciplineDsc becomes
            ' tblReportDiscipline_DisciplineDsc. The outer constructor refers only to these
            ' prefixed names through T1, so a column added to the inner SELECT reaches the store
            ' row only once it is also added to the constructor list at the right position.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblReportDiscipline", "
    SELECT VALUE -- Constructing tblReportDiscipline
        [Models.Store.tblReportDiscipline](T1.tblReportDiscipline_ReportDiscipline, T1.tblReportDiscipline_DisciplineDsc, T1.tblReportDiscipline_Archive, T1.tblReportDiscipline_IsReportable)
    FROM (
        SELECT 
            T.ReportDiscipline AS tblReportDiscipline_ReportDiscipline, 
            T.DisciplineDsc AS tblReportDiscipline_DisciplineDsc, 
            T.Archive AS tblReportDiscipline_Archive, 
            T.IsReportable AS tblReportDiscipline_IsReportable, 
            True AS _from0
        FROM Entities.tblReportDisciplines AS T
    ) AS T1")

        End Function

        ''' <summary>
        ''' View for tblReportDisciplineComment, with three arguments.
        ''' </summary>
        Private Function GetView131() As KeyValuePair(Of String, String)
            ' Besides its own key column, each row carries ReportDiscipline and ReportComment
            ' values copied across unchanged. The query performs no join, so it neither checks nor
            ' resolves what those values refer to.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblReportDisciplineComment", "
    SELECT VALUE -- Constructing tblReportDisciplineComment
        [Models.Store.tblReportDisciplineComment](T1.tblReportDisciplineComment_ReportDisciplineComment, T1.tblReportDisciplineComment_ReportDiscipline, T1.tblReportDisciplineComment_ReportComment)
    FROM (
        SELECT 
            T.ReportDisciplineComment AS tblReportDisciplineComment_ReportDisciplineComment, 
            T.ReportDiscipline AS tblReportDisciplineComment_ReportDiscipline, 
            T.ReportComment AS tblReportDisciplineComment_ReportComment, 
            True AS _from0
        FROM Entities.tblReportDisciplineComments AS T
    ) AS T1")

        End Function

        ''' <summary>
        ''' View for tblReportDisciplineTechnique, with five arguments.
        ''' </summary>
        Private Function GetView132() As KeyValuePair(Of String, String)
            ' The two columns named after other sets, ReportDiscipline and ReportTechnique, come
            ' directly after the key and before Position and Archive. The inner SELECT lists them
            ' in the same order, but only the constructor order decides which property each value
            ' fills.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblReportDisciplineTechnique", "
    SELECT VALUE -- Constructing tblReportDisciplineTechnique
        [Models.Store.tblReportDisciplineTechnique](T1.tblReportDisciplineTechnique_ReportDisciplineTechnique, T1.tblReportDisciplineTechnique_ReportDiscipline, T1.tblReportDisciplineTechnique_ReportTechnique, T1.tblReportDisciplineTechnique_Position, T1.tblReportDisciplineTechnique_Archive)
    FROM (
        SELECT 
            T.ReportDisciplineTechnique AS tblReportDisciplineTechnique_ReportDisciplineTechnique, 
            T.ReportDiscipline AS tblReportDisciplineTechnique_ReportDiscipline, 
            T.ReportTechnique AS tblReportDisciplineTechnique_ReportTechnique, 
            T.Position AS tblReportDisciplineTechnique_Position, 
            T.Archive AS tblReportDisciplineTechnique_Archive, 
            True AS _from0
        FROM Entities.tblReportDisciplineTechniques AS T
    ) AS T1")

        End Function

        ''' <summary>
        ''' View for tblReportLevel, with seven arguments, the widest of the report views.
        ''' </summary>
        Private Function GetView133() As KeyValuePair(Of String, String)
            ' Colour and ColourHex are passed as two separate values, both taken straight from the
            ' source set. The query does no conversion between them, so any agreement between the
            ' two depends entirely on what is stored in Entities.tblReportLevels.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblReportLevel", "
    SELECT VALUE -- Constructing tblReportLevel
        [Models.Store.tblReportLevel](T1.tblReportLevel_ReportLevel, T1.tblReportLevel_LevelDsc, T1.tblReportLevel_Position, T1.tblReportLevel_Archive, T1.tblReportLevel_NumericValue, T1.tblReportLevel_Colour, T1.tblReportLevel_ColourHex)
    FROM (
        SELECT 
            T.ReportLevel AS tblReportLevel_ReportLevel, 
            T.LevelDsc AS tblReportLevel_LevelDsc, 
            T.Position AS tblReportLevel_Position, 
            T.Archive AS tblReportLevel_Archive, 
            T.NumericValue AS tblReportLevel_NumericValue, 
            T.Colour AS tblReportLevel_Colour, 
            T.ColourHex AS tblReportLevel_ColourHex, 
            True AS _from0
        FROM Entities.tblReportLevels AS T
    ) AS T1")

        End Function

        ''' <summary>
        ''' View for tblReportPupilProvisionLevel, with four arguments.
        ''' </summary>
        Private Function GetView134() As KeyValuePair(Of String, String)
            ' ReportDisciplineTechnique and ReportLevel share their names with the sets mapped by
            ' GetView132 and GetView133, yet the query copies them as plain values. With no
            ' filter, each source row yields exactly one store row: n rows in
            ' Entities.tblReportPupilProvisionLevels give n tblReportPupilProvisionLevel rows.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblReportPupilProvisionLevel", "
    SELECT VALUE -- Constructing tblReportPupilProvisionLevel
        [Models.Store.tblReportPupilProvisionLevel](T1.tblReportPupilProvisionLevel_ReportPupilProvisionLevel, T1.tblReportPupilProvisionLevel_ReportDisciplineTechnique, T1.tblReportPupilProvisionLevel_ReportLevel, T1.tblReportPupilProvisionLevel_PupilProvision)
    FROM (
        SELECT 
            T.ReportPupilProvisionLevel AS tblReportPupilProvisionLevel_ReportPupilProvisionLevel, 
            T.ReportDisciplineTechnique AS tblReportPupilProvisionLevel_ReportDisciplineTechnique, 
            T.ReportLevel AS tblReportPupilProvisionLevel_ReportLevel, 
            T.PupilProvision AS tblReportPupilProvisionLevel_PupilProvision, 
            True AS _from0
        FROM Entities.tblReportPupilProvisionLevels AS T
    ) AS T1")

        End Function

        ''' <summary>
        ''' View for tblReportTechnique, with four arguments.
        ''' </summary>
        Private Function GetView135() As KeyValuePair(Of String, String)
            ' ReportTechniqueCategory is the second argument, ahead of TechniqueDsc. Swapping
            ' these two in the constructor list would shift each value into the other's property,
            ' because matching is by position, not by alias name.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblReportTechnique", "
    SELECT VALUE -- Constructing tblReportTechnique
        [Models.Store.tblReportTechnique](T1.tblReportTechnique_ReportTechnique, T1.tblReportTechnique_ReportTechniqueCategory, T1.tblReportTechnique_TechniqueDsc, T1.tblReportTechnique_Archive)
    FROM (
        SELECT 
            T.ReportTechnique AS tblReportTechnique_ReportTechnique, 
            T.ReportTechniqueCategory AS tblReportTechnique_ReportTechniqueCategory, 
            T.TechniqueDsc AS tblReportTechnique_TechniqueDsc, 
            T.Archive AS tblReportTechnique_Archive, 
            True AS _from0
        FROM Entities.tblReportTechniques AS T
    ) AS T1")

        End Function

        ''' <summary>
        ''' View for tblReportTechniqueCategory; three arguments, the same shape as the
        ''' tblReportCommentCategory view.
        ''' </summary>
        Private Function GetView136() As KeyValuePair(Of String, String)
            ' As with comment categories, the conceptual set is spelled
            ' tblReportTechniqueCategories rather than the store name plus s.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblReportTechniqueCategory", "
    SELECT VALUE -- Constructing tblReportTechniqueCategory
        [Models.Store.tblReportTechniqueCategory](T1.tblReportTechniqueCategory_ReportTechniqueCategory, T1.tblReportTechniqueCategory_CategoryDsc, T1.tblReportTechniqueCategory_Archive)
    FROM (
        SELECT 
            T.ReportTechniqueCategory AS tblReportTechniqueCategory_ReportTechniqueCategory, 
            T.CategoryDsc AS tblReportTechniqueCategory_CategoryDsc, 
            T.Archive AS tblReportTechniqueCategory_Archive, 
            True AS _from0
        FROM Entities.tblReportTechniqueCategories AS T
    ) AS T1")

        End Function

        ''' <summary>
        ''' View for tblReportTechniqueLevel, with three arguments.
        ''' </summary>
        Private Function GetView137() As KeyValuePair(Of String, String)
            ' Rows hold a key plus ReportTechnique and ReportLevel values. Like every view in this
            ' class, the query has no WHERE clause, so every source row appears, including any
            ' whose referenced values match nothing elsewhere.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblReportTechniqueLevel", "
    SELECT VALUE -- Constructing tblReportTechniqueLevel
        [Models.Store.tblReportTechniqueLevel](T1.tblReportTechniqueLevel_ReportTechniqueLevel, T1.tblReportTechniqueLevel_ReportTechnique, T1.tblReportTechniqueLevel_ReportLevel)
    FROM (
        SELECT 
            T.ReportTechniqueLevel AS tblReportTechniqueLevel_ReportTechniqueLevel, 
            T.ReportTechnique AS tblReportTechniqueLevel_ReportTechnique, 
            T.ReportLevel AS tblReportTechniqueLevel_ReportLevel, 
            True AS _from0
        FROM Entities.tblReportTechniqueLevels AS T
    ) AS T1")

        End Function

#End Region

#Region "Section: View Definitions"

        ''' <summary>
        ''' View for tblResourceApplication, by far the widest: 33 constructor arguments from 33
        ''' renamed columns, plus the True constant.
        ''' </summary>
        Private Function GetView138() As KeyValuePair(Of String, String)
            ' With 33 positional arguments, counting is the practical check after an edit: the
            ' inner SELECT and the constructor list should each name the same 33 columns, from
            ' ResourceApplication through PaidValue. Amount columns such as HireCost,
            ' RemissionAmt, SiblingDiscountAmt and SubsidyAmt are copied as stored; the query
            ' computes nothing from them.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblResourceApplication", "
    SELECT VALUE -- Constructing tblResourceApplication
        [Models.Store.tblResourceApplication](T1.tblResourceApplication_ResourceApplication, T1.tblResourceApplication_PupilID, T1.tblResourceApplication_CustomerContactID, T1.tblResourceApplication_Debtor, T1.tblResourceApplication_ResourceGroup, T1.tblResourceApplication_ActivityRate, T1.tblResourceApplication_HireID, T1.tblResourceApplication_PayerRemission, T1.tblResourceApplication_Remission, T1.tblResourceApplication_Subsidy, T1.tblResourceApplication_InvoiceID, T1.tblResourceApplication_ReceiptID, T1.tblResourceApplication_CustomerType, T1.tblResourceApplication_ChequeNo, T1.tblResourceApplication_PaymentNotes, T1.tblResourceApplication_ApplicationDate, T1.tblResourceApplication_StartDate, T1.tblResourceApplication_PaymentType, T1.tblResourceApplication_PrintReceipt, T1.tblResourceApplication_HireCost, T1.tblResourceApplication_PayerRemissionAmt, T1.tblResourceApplication_RemissionAmt, T1.tblResourceApplication_SiblingAmt, T1.tblResourceApplication_SiblingDiscountAmt, T1.tblResourceApplication_SubsidyAmt, T1.tblResourceApplication_ReceiptNo, T1.tblResourceApplication_ReceiptLineNo, T1.tblResourceApplication_Notes, T1.tblResourceApplication_BillingType, T1.tblResourceApplication_InvoiceSet, T1.tblResourceApplication_Funding, T1.tblResourceApplication_Department, T1.tblResourceApplication_PaidValue)
    FROM (
        SELECT 
            T.ResourceApplication AS tblResourceApplication_ResourceApplication, 
            T.PupilID AS tblResourceApplication_PupilID, 
            T.CustomerContactID AS tblResourceApplication_CustomerContactID, 
            T.Debtor AS tblResourceApplication_Debtor, 
            T.ResourceGroup AS tblResourceApplication_ResourceGroup, 
            T.ActivityRate AS tblResourceApplication_ActivityRate, 
            T.HireID AS tblResourceApplication_HireID, 
            T.PayerRemission AS tblResourceApplication_PayerRemission, 
            T.Remission AS tblResourceApplication_Remission, 
            T.Subsidy AS tblResourceApplication_Subsidy, 
            T.InvoiceID AS tblResourceApplication_InvoiceID, 
            T.ReceiptID AS tblResourceApplication_ReceiptID, 
            T.CustomerType AS tblResourceApplication_CustomerType, 
            T.ChequeNo AS tblResourceApplication_ChequeNo, 
            T.PaymentNotes AS tblResourceApplication_PaymentNotes, 
            T.ApplicationDate AS tblResourceApplication_ApplicationDate, 
            T.StartDate AS tblResourceApplication_StartDate, 
            T.PaymentType AS tblResourceApplication_PaymentType, 
            T.PrintReceipt AS tblResourceApplication_PrintReceipt, 
            T.HireCost AS tblResourceApplication_HireCost, 
            T.PayerRemissionAmt AS tblResourceApplication_PayerRemissionAmt, 
            T.RemissionAmt AS tblResourceApplication_RemissionAmt, 
            T.SiblingAmt AS tblResourceApplication_SiblingAmt, 
            T.SiblingDiscountAmt AS tblResourceApplication_SiblingDiscountAmt, 
            T.SubsidyAmt AS tblResourceApplication_SubsidyAmt, 
            T.ReceiptNo AS tblResourceApplication_ReceiptNo, 
            T.ReceiptLineNo AS tblResourceApplication_ReceiptLineNo, 
            T.Notes AS tblResourceApplication_Notes, 
            T.BillingType AS tblResourceApplication_BillingType, 
            T.InvoiceSet AS tblResourceApplication_InvoiceSet, 
            T.Funding AS tblResourceApplication_Funding, 
            T.Department AS tblResourceApplication_Department, 
            T.PaidValue AS tblResourceApplication_PaidValue, 
            True AS _from0
        FROM Entities.tblResourceApplications AS T
    ) AS T1")

        End Function

        ''' <summary>
        ''' View for tblResourceCategory, with four arguments.
        ''' </summary>
        Private Function GetView139() As KeyValuePair(Of String, String)
            ' ResourceCategoryType is the third argument, between ResourceCategoryDsc and Archive,
            ' so its place in the list must match its place in the store type.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblResourceCategory", "
    SELECT VALUE -- Constructing tblResourceCategory
        [Models.Store.tblResourceCategory](T1.tblResourceCategory_ResourceCategory, T1.tblResourceCategory_ResourceCategoryDsc, T1.tblResourceCategory_ResourceCategoryType, T1.tblResourceCategory_Archive)
    FROM (
        SELECT 
            T.ResourceCategory AS tblResourceCategory_ResourceCategory, 
            T.ResourceCategoryDsc AS tblResourceCategory_ResourceCategoryDsc, 
            T.ResourceCategoryType AS tblResourceCategory_ResourceCategoryType, 
            T.Archive AS tblResourceCategory_Archive, 
            True AS _from0
        FROM Entities.tblResourceCategories AS T
    ) AS T1")

        End Function

        ''' <summary>
        ''' View for tblResourceGroup, with nine arguments.
        ''' </summary>
        Private Function GetView140() As KeyValuePair(Of String, String)
            ' ResourceCategory and ActivityRate sit mid-list after Accessories, and VATCode,
            ' LedgerCodeID and Department follow Archive. A new column belongs after Department in
            ' the constructor only if that is where the store type expects it.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblResourceGroup", "
    SELECT VALUE -- Constructing tblResourceGroup
        [Models.Store.tblResourceGroup](T1.tblResourceGroup_ResourceGroup, T1.tblResourceGroup_ResourceGroupDsc, T1.tblResourceGroup_Accessories, T1.tblResourceGroup_ResourceCategory, T1.tblResourceGroup_ActivityRate, T1.tblResourceGroup_Archive, T1.tblResourceGroup_VATCode, T1.tblResourceGroup_LedgerCodeID, T1.tblResourceGroup_Department)
    FROM (
        SELECT 
            T.ResourceGroup AS tblResourceGroup_ResourceGroup, 
            T.ResourceGroupDsc AS tblResourceGroup_ResourceGroupDsc, 
            T.Accessories AS tblResourceGroup_Accessories, 
            T.ResourceCategory AS tblResourceGroup_ResourceCategory, 
            T.ActivityRate AS tblResourceGroup_ActivityRate, 
            T.Archive AS tblResourceGroup_Archive, 
            T.VATCode AS tblResourceGroup_VATCode, 
            T.LedgerCodeID AS tblResourceGroup_LedgerCodeID, 
            T.Department AS tblResourceGroup_Department, 
            True AS _from0
        FROM Entities.tblResourceGroups AS T
    ) AS T1")

        End Function

        ''' <summary>
        ''' View for tblResourceHireLoan, with 13 arguments and HireID as the leading column.
        ''' </summary>
        Private Function GetView141() As KeyValuePair(Of String, String)
            ' Four date columns come in sequence: DateOfAgreement, DatePrintHireAgreement,
            ' DateSignedHireAgreement, DateHireAgreementEnds. Because they are passed by position,
            ' swapping two of them in the constructor list would go unnoticed by name and would
            ' exchange their values wherever the types agree.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblResourceHireLoan", "
    SELECT VALUE -- Constructing tblResourceHireLoan
        [Models.Store.tblResourceHireLoan](T1.tblResourceHireLoan_HireID, T1.tblResourceHireLoan_DateOfAgreement, T1.tblResourceHireLoan_DatePrintHireAgreement, T1.tblResourceHireLoan_DateSignedHireAgreement, T1.tblResourceHireLoan_DateHireAgreementEnds, T1.tblResourceHireLoan_HireType, T1.tblResourceHireLoan_HireNotes, T1.tblResourceHireLoan_IsHire, T1.tblResourceHireLoan_BillingType, T1.tblResourceHireLoan_ContactID, T1.tblResourceHireLoan_PupilID, T1.tblResourceHireLoan_TeacherID, T1.tblResourceHireLoan_Debtor)
    FROM (
        SELECT 
            T.HireID AS tblResourceHireLoan_HireID, 
            T.DateOfAgreement AS tblResourceHireLoan_DateOfAgreement, 
            T.DatePrintHireAgreement AS tblResourceHireLoan_DatePrintHireAgreement, 
            T.DateSignedHireAgreement AS tblResourceHireLoan_DateSignedHireAgreement, 
            T.DateHireAgreementEnds AS tblResourceHireLoan_DateHireAgreementEnds, 
            T.HireType AS tblResourceHireLoan_HireType, 
            T.HireNotes AS tblResourceHireLoan_HireNotes, 
            T.IsHire AS tblResourceHireLoan_IsHire, 
            T.BillingType AS tblResourceHireLoan_BillingType, 
            T.ContactID AS tblResourceHireLoan_ContactID, 
            T.PupilID AS tblResourceHireLoan_PupilID, 
            T.TeacherID AS tblResourceHireLoan_TeacherID, 
            T.Debtor AS tblResourceHireLoan_Debtor, 
            True AS _from0
        FROM Entities.tblResourceHireLoans AS T
    ) AS T1")

        End Function

        ''' <summary>
        ''' View for tblResourceHireLoanAssignment, with eight arguments.
        ''' </summary>
        Private Function GetView142() As KeyValuePair(Of String, String)
            ' ReplacementFor and the three dates DateProvided, DateReturned and DateReturnDue are
            ' copied without any condition. Rows therefore appear here whatever those columns
            ' hold, nulls included.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblResourceHireLoanAssignment", "
    SELECT VALUE -- Constructing tblResourceHireLoanAssignment
        [Models.Store.tblResourceHireLoanAssignment](T1.tblResourceHireLoanAssignment_ResourceHireLoanAssignment, T1.tblResourceHireLoanAssignment_ResourceID, T1.tblResourceHireLoanAssignment_ResourceHireLoanRequirement, T1.tblResourceHireLoanAssignment_ReplacementFor, T1.tblResourceHireLoanAssignment_DateProvided, T1.tblResourceHireLoanAssignment_DateReturned, T1.tblResourceHireLoanAssignment_DateReturnDue, T1.tblResourceHireLoanAssignment_Notes)
    FROM (
        SELECT 
            T.ResourceHireLoanAssignment AS tblResourceHireLoanAssignment_ResourceHireLoanAssignment, 
            T.ResourceID AS tblResourceHireLoanAssignment_ResourceID, 
            T.ResourceHireLoanRequirement AS tblResourceHireLoanAssignment_ResourceHireLoanRequirement, 
            T.ReplacementFor AS tblResourceHireLoanAssignment_ReplacementFor, 
            T.DateProvided AS tblResourceHireLoanAssignment_DateProvided, 
            T.DateReturned AS tblResourceHireLoanAssignment_DateReturned, 
            T.DateReturnDue AS tblResourceHireLoanAssignment_DateReturnDue, 
            T.Notes AS tblResourceHireLoanAssignment_Notes, 
            True AS _from0
        FROM Entities.tblResourceHireLoanAssignments AS T
    ) AS T1")

        End Function

        ''' <summary>
        ''' View for tblResourceHireLoanBillingPeriod, with 16 arguments.
        ''' </summary>
        Private Function GetView143() As KeyValuePair(Of String, String)
            ' Unlike the others, this literal is joined with & from fragments that split
            ' identifiers mid-word: "...ResourceHire" & "LoanRequirement" rejoins to
            ' ResourceHireLoanRequirement, and "tblResour" & "ceHireLoanBillingPeriod_Remission"
            ' to tblResourceHireLoanBillingPeriod_Remission. The fragments add no separators, so a
            ' stray space at any seam would corrupt an identifier. The last fragment continues as
            ' a multi-line literal holding the FROM clause.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblResourceHireLoanBillingPeriod", "
    SELECT VALUE -- Constructing tblResourceHireLoanBillingPeriod
        [Models.Store.tblResourceHireLoanBillingPeriod](T1.tblResourceHireLoanBillingPeriod_ResourceHireLoanBillingPeriod, T1.tblResourceHireLoanBillingPeriod_ResourceHire" &
"LoanRequirement, T1.tblResourceHireLoanBillingPeriod_BillingPeriod, T1.tblResour" &
"ceHireLoanBillingPeriod_Remission, T1.tblResourceHireLoanBillingPeriod_PayerRemi" &
"ssion, T1.tblResourceHireLoanBillingPeriod_HireCost, T1.tblResourceHireLoanBilli" &
"ngPeriod_RemissionAmt, T1.tblResourceHireLoanBillingPeriod_PayerRemissionAmt, T1" &
".tblResourceHireLoanBillingPeriod_SiblingDiscountAmt, T1.tblResourceHireLoanBill" &
"ingPeriod_GoodsValue, T1.tblResourceHireLoanBillingPeriod_VATValue, T1.tblResour" &
"ceHireLoanBillingPeriod_Status, T1.tblResourceHireLoanBillingPeriod_CalculationD" &
"sc, T1.tblResourceHireLoanBillingPeriod_BillingNarrative, T1.tblResourceHireLoan" &
"BillingPeriod_InvoiceTransID, T1.tblResourceHireLoanBillingPeriod_Funding)
    FROM (
        SELECT 
            T.ResourceHireLoanBillingPeriod AS tblResourceHireLoanBillingPeriod_ResourceHireLoanBillingPeriod, 
            T.ResourceHireLoanRequirement AS tblResourceHireLoanBillingPeriod_ResourceHireLoanRequirement, 
            T.BillingPeriod AS tblResourceHireLoanBillingPeriod_BillingPeriod, 
            T.Remission AS tblResourceHireLoanBillingPeriod_Remission, 
            T.PayerRemission AS tblResourceHireLoanBillingPeriod_PayerRemission, 
            T.HireCost AS tblResourceHireLoanBillingPeriod_HireCost, 
            T.RemissionAmt AS tblResourceHireLoanBillingPeriod_RemissionAmt, 
            T.PayerRemissionAmt AS tblResourceHireLoanBillingPeriod_PayerRemissionAmt, 
            T.SiblingDiscountAmt AS tblResourceHireLoanBillingPeriod_SiblingDiscountAmt, 
            T.GoodsValue AS tblResourceHireLoanBillingPeriod_GoodsValue, 
            T.VATValue AS tblResourceHireLoanBillingPeriod_VATValue, 
            T.Status AS tblResourceHireLoanBillingPeriod_Status, 
            T.CalculationDsc AS tblResourceHireLoanBillingPeriod_CalculationDsc, 
            T.BillingNarrative AS tblResourceHireLoanBillingPeriod_BillingNarrative, 
            T.InvoiceTransID AS tblResourceHireLoanBillingPeriod_InvoiceTransID, 
            T.Funding AS tblResourceHireLoanBillingPeriod_Funding, 
            True AS _from0
        FROM Entities.tblResourceHireLoanBillingPeriods AS T
    ) AS T1")

        End Function

        ''' <summary>
        ''' View for tblResourceHireLoanRequirement, with five arguments.
        ''' </summary>
        Private Function GetView144() As KeyValuePair(Of String, String)
            ' HireID here has the same name as the leading column of the tblResourceHireLoan view,
            ' and ResourceType, ActivityRate and Quantity follow it. Quantity is copied as stored,
            ' so a zero or negative value passes through unchanged.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblResourceHireLoanRequirement", "
    SELECT VALUE -- Constructing tblResourceHireLoanRequirement
        [Models.Store.tblResourceHireLoanRequirement](T1.tblResourceHireLoanRequirement_ResourceHireLoanRequirement, T1.tblResourceHireLoanRequirement_HireID, T1.tblResourceHireLoanRequirement_ResourceType, T1.tblResourceHireLoanRequirement_ActivityRate, T1.tblResourceHireLoanRequirement_Quantity)
    FROM (
        SELECT 
            T.ResourceHireLoanRequirement AS tblResourceHireLoanRequirement_ResourceHireLoanRequirement, 
            T.HireID AS tblResourceHireLoanRequirement_HireID, 
            T.ResourceType AS tblResourceHireLoanRequirement_ResourceType, 
            T.ActivityRate AS tblResourceHireLoanRequirement_ActivityRate, 
            T.Quantity AS tblResourceHireLoanRequirement_Quantity, 
            True AS _from0
        FROM Entities.tblResourceHireLoanRequirements AS T
    ) AS T1")

        End Function

#End Region

    End Class

End Namespace
