' Supplies Entity SQL mapping views for a class based on Entity Framework's EntityViewContainer,
' with one private method per entity set. Each method returns a key/value pair. The key is the
' fully qualified set being produced, and the value is a SELECT VALUE query that builds that set's
' type from the other side of the mapping. A set under Entities is read from the matching table
' under ModelsStoreContainer, and a set under ModelsStoreContainer is read back from the matching
' set under Entities. GetView532 to GetView539 come in such mirrored pairs. No state is shared, so
' each method builds its pair independently and the methods can be called in any order.
Namespace Edm_EntityMappingGeneratedViews
    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits System.Data.Mapping.EntityViewContainer

        ''' <summary>
        ''' The key is the plural conceptual set Entities.tblUserFields, while the FROM clause reads
        ''' the singular store table ModelsStoreContainer.tblUserField. The key and the source must
        ''' stay on opposite sides, or the view would read the set it is meant to define.
        ''' </summary>
        Private Function GetView529() As KeyValuePair(Of String, String)
            ' The inner SELECT renames each store column with a tblUserField_ prefix, and the
            ' outer constructor reads those aliases. Arguments to a type constructor in Entity SQL
            ' are positional, so the thirteen arguments to [Models.tblUserField] must follow the
            ' declared property order of that type. A new column has to be added both to the inner
            ' projection and to the constructor at the matching position. The constant column
            ' _from0 is projected as True but never passed to the constructor, so it never reaches
            ' the entity.
            Dim result As New KeyValuePair(Of String, String)("Entities.tblUserFields", "
    SELECT VALUE -- Constructing tblUserFields
        [Models.tblUserField](T1.tblUserField_UserField, T1.tblUserField_UserTab, T1.tblUserField_Label, T1.tblUserField_DataType, T1.tblUserField_PositionTop, T1.tblUserField_PositionLeft, T1.tblUserField_Width, T1.tblUserField_Height, T1.tblUserField_MultiLine, T1.tblUserField_MaxCharacters, T1.tblUserField_MaxValue, T1.tblUserField_MinValue, T1.tblUserField_Archive)
    FROM (
        SELECT 
            T.UserField AS tblUserField_UserField, 
            T.UserTab AS tblUserField_UserTab, 
            T.Label AS tblUserField_Label, 
            T.DataType AS tblUserField_DataType, 
            T.PositionTop AS tblUserField_PositionTop, 
            T.PositionLeft AS tblUserField_PositionLeft, 
            T.Width AS tblUserField_Width, 
            T.Height AS tblUserField_Height, 
            T.MultiLine AS tblUserField_MultiLine, 
            T.MaxCharacters AS tblUserField_MaxCharacters, 
            T.MaxValue AS tblUserField_MaxValue, 
            T.MinValue AS tblUserField_MinValue, 
            T.Archive AS tblUserField_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblUserField AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the conceptual set Entities.tblUserFieldValueListItems from the store table. It
        ''' uses the same two-level shape as the other methods: an inner projection that aliases the
        ''' columns, wrapped by an outer constructor call.
        ''' </summary>
        Private Function GetView530() As KeyValuePair(Of String, String)
            ' The outer SELECT refers to T1, which is the alias given to the parenthesised
            ' subquery. Renaming either the subquery alias or the prefix on the three column
            ' aliases without renaming the other would leave every T1 reference unresolved.
            Dim result As New KeyValuePair(Of String, String)("Entities.tblUserFieldValueListItems", "
    SELECT VALUE -- Constructing tblUserFieldValueListItems
        [Models.tblUserFieldValueListItem](T1.tblUserFieldValueListItem_UserFieldValueListItemID, T1.tblUserFieldValueListItem_UserField, T1.tblUserFieldValueListItem_DisplayText)
    FROM (
        SELECT 
            T.UserFieldValueListItemID AS tblUserFieldValueListItem_UserFieldValueListItemID, 
            T.UserField AS tblUserFieldValueListItem_UserField, 
            T.DisplayText AS tblUserFieldValueListItem_DisplayText, 
            True AS _from0
        FROM ModelsStoreContainer.tblUserFieldValueListItem AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the conceptual set Entities.tblUserTabs from the store table tblUserTab. The five
        ''' columns UserTab, FunctionKey, TabKey, Label and Archive pass through unchanged apart
        ''' from renaming.
        ''' </summary>
        Private Function GetView531() As KeyValuePair(Of String, String)
            ' No filter or join is applied, so every row of the store table becomes one entity.
            ' Each value is handed straight to the [Models.tblUserTab] constructor without
            ' conversion, so the column types must line up with the property types.
            Dim result As New KeyValuePair(Of String, String)("Entities.tblUserTabs", "
    SELECT VALUE -- Constructing tblUserTabs
        [Models.tblUserTab](T1.tblUserTab_UserTab, T1.tblUserTab_FunctionKey, T1.tblUserTab_TabKey, T1.tblUserTab_Label, T1.tblUserTab_Archive)
    FROM (
        SELECT 
            T.UserTab AS tblUserTab_UserTab, 
            T.FunctionKey AS tblUserTab_FunctionKey, 
            T.TabKey AS tblUserTab_TabKey, 
            T.Label AS tblUserTab_Label, 
            T.Archive AS tblUserTab_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblUserTab AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Runs in the reverse direction. The key is the store set
        ''' ModelsStoreContainer.tblActivityRateRule, the source is the conceptual set
        ''' Entities.tblActivityRateRules, and the constructor builds the store type from the
        ''' Models.Store namespace rather than the conceptual one.
        ''' </summary>
        Private Function GetView532() As KeyValuePair(Of String, String)
            ' The six columns appear in the same order as in GetView533, which maps the same data
            ' the other way. Adding, removing or reordering a column in one of the two queries
            ' without the other would leave the two directions describing different shapes.
            Dim result As New KeyValuePair(Of String, String)("ModelsStoreContainer.tblActivityRateRule", "
    SELECT VALUE -- Constructing tblActivityRateRule
        [Models.Store.tblActivityRateRule](T1.tblActivityRateRule_ActivityRateRule, T1.tblActivityRateRule_SequenceNo, T1.tblActivityRateRule_ChangeFrom, T1.tblActivityRateRule_ChangeTo, T1.tblActivityRateRule_NumberToChange, T1.tblActivityRateRule_WithMatch)
    FROM (
        SELECT 
            T.ActivityRateRule AS tblActivityRateRule_ActivityRateRule, 
            T.SequenceNo AS tblActivityRateRule_SequenceNo, 
            T.ChangeFrom AS tblActivityRateRule_ChangeFrom, 
            T.ChangeTo AS tblActivityRateRule_ChangeTo, 
            T.NumberToChange AS tblActivityRateRule_NumberToChange, 
            T.WithMatch AS tblActivityRateRule_WithMatch, 
            True AS _from0
        FROM Entities.tblActivityRateRules AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the conceptual set Entities.tblActivityRateRules from the store table. It is the
        ''' mirror of GetView532, with the same aliases and argument order but with the key, the
        ''' FROM source and the constructed type swapped between Entities and ModelsStoreContainer.
        ''' </summary>
        Private Function GetView533() As KeyValuePair(Of String, String)
            Dim result As New KeyValuePair(Of String, String)("Entities.tblActivityRateRules", "
    SELECT VALUE -- Constructing tblActivityRateRules
        [Models.tblActivityRateRule](T1.tblActivityRateRule_ActivityRateRule, T1.tblActivityRateRule_SequenceNo, T1.tblActivityRateRule_ChangeFrom, T1.tblActivityRateRule_ChangeTo, T1.tblActivityRateRule_NumberToChange, T1.tblActivityRateRule_WithMatch)
    FROM (
        SELECT 
            T.ActivityRateRule AS tblActivityRateRule_ActivityRateRule, 
            T.SequenceNo AS tblActivityRateRule_SequenceNo, 
            T.ChangeFrom AS tblActivityRateRule_ChangeFrom, 
            T.ChangeTo AS tblActivityRateRule_ChangeTo, 
            T.NumberToChange AS tblActivityRateRule_NumberToChange, 
            T.WithMatch AS tblActivityRateRule_WithMatch, 
            True AS _from0
        FROM ModelsStoreContainer.tblActivityRateRule AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the store-side row type Models.Store.tblContactActivityAttachmentImage from the
        ''' conceptual set. AttachmentImageID, AttachmentImage, AttachmentName and AttachmentType
        ''' are carried across one to one.
        ''' </summary>
        Private Function GetView534() As KeyValuePair(Of String, String)
            ' The AttachmentImage value is projected as a plain column with no conversion. Its
            ' type on the conceptual side therefore has to match the store type directly for the
            ' constructor call to succeed.
            Dim result As New KeyValuePair(Of String, String)("ModelsStoreContainer.tblContactActivityAttachmentImage", "
    SELECT VALUE -- Constructing tblContactActivityAttachmentImage
        [Models.Store.tblContactActivityAttachmentImage](T1.tblContactActivityAttachmentImage_AttachmentImageID, T1.tblContactActivityAttachmentImage_AttachmentImage, T1.tblContactActivityAttachmentImage_AttachmentName, T1.tblContactActivityAttachmentImage_AttachmentType)
    FROM (
        SELECT 
            T.AttachmentImageID AS tblContactActivityAttachmentImage_AttachmentImageID, 
            T.AttachmentImage AS tblContactActivityAttachmentImage_AttachmentImage, 
            T.AttachmentName AS tblContactActivityAttachmentImage_AttachmentName, 
            T.AttachmentType AS tblContactActivityAttachmentImage_AttachmentType, 
            True AS _from0
        FROM Entities.tblContactActivityAttachmentImages AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the conceptual set Entities.tblContactActivityAttachmentImages from the store
        ''' table. It is the mirror of GetView534, with the same four columns in the same order.
        ''' </summary>
        Private Function GetView535() As KeyValuePair(Of String, String)
            Dim result As New KeyValuePair(Of String, String)("Entities.tblContactActivityAttachmentImages", "
    SELECT VALUE -- Constructing tblContactActivityAttachmentImages
        [Models.tblContactActivityAttachmentImage](T1.tblContactActivityAttachmentImage_AttachmentImageID, T1.tblContactActivityAttachmentImage_AttachmentImage, T1.tblContactActivityAttachmentImage_AttachmentName, T1.tblContactActivityAttachmentImage_AttachmentType)
    FROM (
        SELECT 
            T.AttachmentImageID AS tblContactActivityAttachmentImage_AttachmentImageID, 
            T.AttachmentImage AS tblContactActivityAttachmentImage_AttachmentImage, 
            T.AttachmentName AS tblContactActivityAttachmentImage_AttachmentName, 
            T.AttachmentType AS tblContactActivityAttachmentImage_AttachmentType, 
            True AS _from0
        FROM ModelsStoreContainer.tblContactActivityAttachmentImage AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the store row type Models.Store.tblInvalidLogIn from the conceptual set
        ''' Entities.tblInvalidLogIns, using the same alias scheme as the other methods.
        ''' </summary>
        Private Function GetView536() As KeyValuePair(Of String, String)
            ' InvalidLogInID, DomainLogIn, ComputerName, LogInDateTime and ErrorMessage keep the
            ' same order here as in GetView537. That order is what keeps the two directions of
            ' this pair consistent.
            Dim result As New KeyValuePair(Of String, String)("ModelsStoreContainer.tblInvalidLogIn", "
    SELECT VALUE -- Constructing tblInvalidLogIn
        [Models.Store.tblInvalidLogIn](T1.tblInvalidLogIn_InvalidLogInID, T1.tblInvalidLogIn_DomainLogIn, T1.tblInvalidLogIn_ComputerName, T1.tblInvalidLogIn_LogInDateTime, T1.tblInvalidLogIn_ErrorMessage)
    FROM (
        SELECT 
            T.InvalidLogInID AS tblInvalidLogIn_InvalidLogInID, 
            T.DomainLogIn AS tblInvalidLogIn_DomainLogIn, 
            T.ComputerName AS tblInvalidLogIn_ComputerName, 
            T.LogInDateTime AS tblInvalidLogIn_LogInDateTime, 
            T.ErrorMessage AS tblInvalidLogIn_ErrorMessage, 
            True AS _from0
        FROM Entities.tblInvalidLogIns AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the conceptual set Entities.tblInvalidLogIns from the store table
        ''' tblInvalidLogIn. It is the mirror of GetView536.
        ''' </summary>
        Private Function GetView537() As KeyValuePair(Of String, String)
            Dim result As New KeyValuePair(Of String, String)("Entities.tblInvalidLogIns", "
    SELECT VALUE -- Constructing tblInvalidLogIns
        [Models.tblInvalidLogIn](T1.tblInvalidLogIn_InvalidLogInID, T1.tblInvalidLogIn_DomainLogIn, T1.tblInvalidLogIn_ComputerName, T1.tblInvalidLogIn_LogInDateTime, T1.tblInvalidLogIn_ErrorMessage)
    FROM (
        SELECT 
            T.InvalidLogInID AS tblInvalidLogIn_InvalidLogInID, 
            T.DomainLogIn AS tblInvalidLogIn_DomainLogIn, 
            T.ComputerName AS tblInvalidLogIn_ComputerName, 
            T.LogInDateTime AS tblInvalidLogIn_LogInDateTime, 
            T.ErrorMessage AS tblInvalidLogIn_ErrorMessage, 
            True AS _from0
        FROM ModelsStoreContainer.tblInvalidLogIn AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the store view type Models.Store.vw_DebtorsLedger from the conceptual set. Unlike
        ''' the earlier methods, the query text here is assembled with a StringBuilder.
        ''' </summary>
        Private Function GetView538() As KeyValuePair(Of String, String)
            ' The column aliases contain a dot, as in vw_DebtorsLedger.TransId, so each one is
            ' wrapped in square brackets to make it a single escaped identifier. Without the
            ' brackets the dot would be read as member access on vw_DebtorsLedger. The literal
            ' pieces are joined with & before Append, and the joins fall in the middle of
            ' identifiers: "vw_De" & "btorsLedger" gives "vw_DebtorsLedger". An edit must
            ' therefore keep each identifier whole across its joins.
            Dim result As New KeyValuePair(Of String, String)("ModelsStoreContainer.vw_DebtorsLedger",
            New Text.StringBuilder(2196).
Append("
    SELECT VALUE -- Constructing vw_DebtorsLedger
        [Models.Store.vw_De" &
        "btorsLedger](T1.[vw_DebtorsLedger.TransId], T1.[vw_DebtorsLedger.TransLineID], T" &
        "1.[vw_DebtorsLedger.TransLineNo], T1.[vw_DebtorsLedger.TransType], T1.[vw_Debtor" &
        "sLedger.DocumentNo], T1.[vw_DebtorsLedger.TransDate], T1.[vw_DebtorsLedger.Trans" &
        "Value], T1.[vw_DebtorsLedger.DueDate], T1.[vw_DebtorsLedger.Status], T1.[vw_Debt" &
        "orsLedger.Narrative], T1.[vw_DebtorsLedger.BillingType], T1.[vw_DebtorsLedger.Bi" &
        "llingPeriodYear], T1.[vw_DebtorsLedger.Age], T1.[vw_DebtorsLedger.PaidValue], T1" &
        ".[vw_DebtorsLedger.Bank], T1.[vw_DebtorsLedger.Debtor], T1.[vw_DebtorsLedger.Rec" &
        "eiptType], T1.[vw_DebtorsLedger.BillingPeriod], T1.[vw_DebtorsLedger.IncludeInAl" &
        "location], T1.[vw_DebtorsLedger.LastLetterDate], T1.[vw_DebtorsLedger.LastLetter" &
        "No])
    FROM (
        SELECT 
            T.TransId AS [vw_DebtorsLedger.Tr" &
        "ansId], 
            T.TransLineID AS [vw_DebtorsLedger.TransLineID], 
       " &
        "     T.TransLineNo AS [vw_DebtorsLedger.TransLineNo], 
            T.TransType " &
        "AS [vw_DebtorsLedger.TransType], 
            T.DocumentNo AS [vw_DebtorsLedger" &
        ".DocumentNo], 
            T.TransDate AS [vw_DebtorsLedger.TransDate], 
     " &
        "       T.TransValue AS [vw_DebtorsLedger.TransValue], 
            T.DueDate AS" &
        " [vw_DebtorsLedger.DueDate], 
            T.Status AS [vw_DebtorsLedger.Status]" &
        ", 
            T.Narrative AS [vw_DebtorsLedger.Narrative], 
            T.Bil" &
        "lingType AS [vw_DebtorsLedger.BillingType], 
            T.BillingPeriodYear AS" &
        " [vw_DebtorsLedger.BillingPeriodYear], 
            T.Age AS [vw_DebtorsLedger." &
        "Age], 
            T.PaidValue AS [vw_DebtorsLedger.PaidValue], 
            T" &
        ".Bank AS [vw_DebtorsLedger.Bank], 
            T.Debtor AS [vw_DebtorsLedger.De" &
        "btor], 
            T.ReceiptType AS [vw_DebtorsLedger.ReceiptType], 
        " &
        "    T.BillingPeriod AS [vw_DebtorsLedger.BillingPeriod], 
            T.Include" &
        "InAllocation AS [vw_DebtorsLedger.IncludeInAllocation], 
            T.LastLett" &
        "erDate AS [vw_DebtorsLedger.LastLetterDate], 
            T.LastLetterNo AS [vw" &
        "_DebtorsLedger.LastLetterNo], 
            True AS _from0
        FROM Entitie" &
        "s.vw_DebtorsLedger AS T
    ) AS T1").ToString)
            ' The value 2196 passed to the StringBuilder is only its initial capacity. If the
            ' appended text is longer the builder grows, and if it is shorter the spare capacity
            ' is unused, so the text returned by ToString is the same either way.
            Return result
        End Function

        ''' <summary>
        ''' Builds the conceptual set Entities.vw_DebtorsLedger from the store view
        ''' ModelsStoreContainer.vw_DebtorsLedger. It is the mirror of GetView538, with the same
        ''' twenty-one bracketed aliases in the same order.
        ''' </summary>
        Private Function GetView539() As KeyValuePair(Of String, String)
            ' As in GetView538, the literal is split mid-word. For example, "ModelsStoreCo" &
            ' "ntainer.vw_DebtorsLedger" yields the FROM source
            ' ModelsStoreContainer.vw_DebtorsLedger. The capacity 2202 is again only a sizing hint
            ' for the builder.
            Dim result As New KeyValuePair(Of String, String)("Entities.vw_DebtorsLedger",
            New Text.StringBuilder(2202).
Append("
    SELECT VALUE -- Constructing vw_DebtorsLedger
        [Models.vw_DebtorsL" &
        "edger](T1.[vw_DebtorsLedger.TransId], T1.[vw_DebtorsLedger.TransLineID], T1.[vw_" &
        "DebtorsLedger.TransLineNo], T1.[vw_DebtorsLedger.TransType], T1.[vw_DebtorsLedge" &
        "r.DocumentNo], T1.[vw_DebtorsLedger.TransDate], T1.[vw_DebtorsLedger.TransValue]" &
        ", T1.[vw_DebtorsLedger.DueDate], T1.[vw_DebtorsLedger.Status], T1.[vw_DebtorsLed" &
        "ger.Narrative], T1.[vw_DebtorsLedger.BillingType], T1.[vw_DebtorsLedger.BillingP" &
        "eriodYear], T1.[vw_DebtorsLedger.Age], T1.[vw_DebtorsLedger.PaidValue], T1.[vw_D" &
        "ebtorsLedger.Bank], T1.[vw_DebtorsLedger.Debtor], T1.[vw_DebtorsLedger.ReceiptTy" &
        "pe], T1.[vw_DebtorsLedger.BillingPeriod], T1.[vw_DebtorsLedger.IncludeInAllocati" &
        "on], T1.[vw_DebtorsLedger.LastLetterDate], T1.[vw_DebtorsLedger.LastLetterNo])
" &
        "    FROM (
        SELECT 
            T.TransId AS [vw_DebtorsLedger.TransId]" &
        ", 
            T.TransLineID AS [vw_DebtorsLedger.TransLineID], 
            T" &
        ".TransLineNo AS [vw_DebtorsLedger.TransLineNo], 
            T.TransType AS [vw" &
        "_DebtorsLedger.TransType], 
            T.DocumentNo AS [vw_DebtorsLedger.Docum" &
        "entNo], 
            T.TransDate AS [vw_DebtorsLedger.TransDate], 
           " &
        " T.TransValue AS [vw_DebtorsLedger.TransValue], 
            T.DueDate AS [vw_D" &
        "ebtorsLedger.DueDate], 
            T.Status AS [vw_DebtorsLedger.Status], 
  " &
        "          T.Narrative AS [vw_DebtorsLedger.Narrative], 
            T.BillingTy" &
        "pe AS [vw_DebtorsLedger.BillingType], 
            T.BillingPeriodYear AS [vw_D" &
        "ebtorsLedger.BillingPeriodYear], 
            T.Age AS [vw_DebtorsLedger.Age], " &
        "
            T.PaidValue AS [vw_DebtorsLedger.PaidValue], 
            T.Bank " &
        "AS [vw_DebtorsLedger.Bank], 
            T.Debtor AS [vw_DebtorsLedger.Debtor]," &
        " 
            T.ReceiptType AS [vw_DebtorsLedger.ReceiptType], 
            T." &
        "BillingPeriod AS [vw_DebtorsLedger.BillingPeriod], 
            T.IncludeInAllo" &
        "cation AS [vw_DebtorsLedger.IncludeInAllocation], 
            T.LastLetterDate" &
        " AS [vw_DebtorsLedger.LastLetterDate], 
            T.LastLetterNo AS [vw_Debto" &
        "rsLedger.LastLetterNo], 
            True AS _from0
        FROM ModelsStoreCo" &
        "ntainer.vw_DebtorsLedger AS T
    ) AS T1").ToString)
            ' The pair's value is the single string produced by ToString. The StringBuilder itself
            ' is not kept once the method returns.
            Return result
        End Function

        ''' <summary>
        ''' Builds the store type Models.Store.vwAllBillingPeriods from the conceptual set
        ''' Entities.vwAllBillingPeriods. Of the methods here it has the widest projection, covering
        ''' billing amounts, period fields, pupil fields and school fields.
        ''' </summary>
        Private Function GetView540() As KeyValuePair(Of String, String)
            ' These aliases use an underscore rather than a dot, so they need no brackets. The
            ' closing subquery alias is split across the final ToString: the built text ends in
            ' "AS T", and & "1" appends the rest, giving "AS T1" to match every T1 reference in
            ' the outer constructor. Dropping that trailing "1" would leave the alias as T and
            ' break the query.
            Dim result As New KeyValuePair(Of String, String)("ModelsStoreContainer.vwAllBillingPeriods",
            New Text.StringBuilder(5841).
Append("
    SELECT VALUE -- Constructing vwAllBillingPeriods
        [Models.Store.vw" &
        "AllBillingPeriods](T1.vwAllBillingPeriods_BillingPeriodTypeDsc, T1.vwAllBillingP" &
        "eriods_BillingPeriodTypeID, T1.vwAllBillingPeriods_TypeSourceID, T1.vwAllBilling" &
        "Periods_BillingPeriod, T1.vwAllBillingPeriods_BillingFromDate, T1.vwAllBillingPe" &
        "riods_Charge, T1.vwAllBillingPeriods_PayerRemissionAmt, T1.vwAllBillingPeriods_R" &
        "emissionAmt, T1.vwAllBillingPeriods_SubsidyAmt, T1.vwAllBillingPeriods_SponsorAm" &
        "t, T1.vwAllBillingPeriods_SiblingDiscountAmt, T1.vwAllBillingPeriods_EnrolmentFe" &
        "e, T1.vwAllBillingPeriods_MultiActivityDiscount, T1.vwAllBillingPeriods_CoachFee" &
        ", T1.vwAllBillingPeriods_GoodsValue, T1.vwAllBillingPeriods_VATValue, T1.vwAllBi" &
        "llingPeriods_Status, T1.vwAllBillingPeriods_CalculationDsc, T1.vwAllBillingPerio" &
        "ds_BillingNarrative, T1.vwAllBillingPeriods_Debtor, T1.vwAllBillingPeriods_Activ" &
        "ityRate, T1.vwAllBillingPeriods_PayerRemission, T1.vwAllBillingPeriods_Remission" &
        ", T1.vwAllBillingPeriods_Subsidy, T1.vwAllBillingPeriods_SubsidyInvoiceTransID, " &
        "T1.vwAllBillingPeriods_Sponsor, T1.vwAllBillingPeriods_SponsorInvoiceTransID, T1" &
        ".vwAllBillingPeriods_InvoiceTransID, T1.vwAllBillingPeriods_Funding, T1.vwAllBil" &
        "lingPeriods_AdjustmentNarrative, T1.vwAllBillingPeriods_AdjustmentAmt, T1.vwAllB" &
        "illingPeriods_BilledNoOfSessions, T1.vwAllBillingPeriods_BillingPeriodDsc, T1.vw" &
        "AllBillingPeriods_BillingType, T1.vwAllBillingPeriods_FromDate, T1.vwAllBillingP" &
        "eriods_ToDate, T1.vwAllBillingPeriods_PeriodNo, T1.vwAllBillingPeriods_PeriodYea" &
        "r, T1.vwAllBillingPeriods_BillingTypeDsc, T1.vwAllBillingPeriods_PeriodType, T1." &
        "vwAllBillingPeriods_NoOfSessions, T1.vwAllBillingPeriods_NoOfMonths, T1.vwAllBil" &
        "lingPeriods_NotifySessionNo, T1.vwAllBillingPeriods_InvoiceSessionNo, T1.vwAllBi" &
        "llingPeriods_ProvisionType, T1.vwAllBillingPeriods_Archive, T1.vwAllBillingPerio" &
        "ds_PupilFirstName, T1.vwAllBillingPeriods_PupilLastName, T1.vwAllBillingPeriods_" &
        "PupilID, T1.vwAllBillingPeriods_UPID, T1.vwAllBillingPeriods_LookedAfterChild, T" &
        "1.vwAllBillingPeriods_ActivityRateDsc, T1.vwAllBillingPeriods_SchoolName, T1.vwA" &
        "llBillingPeriods_SchoolFinancialCode)
    FROM (
        SELECT 
            " &
        "T.BillingPeriodTypeDsc AS vwAllBillingPeriods_BillingPeriodTypeDsc, 
          " &
        "  T.BillingPeriodTypeID AS vwAllBillingPeriods_BillingPeriodTypeID, 
          " &
        "  T.TypeSourceID AS vwAllBillingPeriods_TypeSourceID, 
            T.BillingPer" &
        "iod AS vwAllBillingPeriods_BillingPeriod, 
            T.BillingFromDate AS vwA" &
        "llBillingPeriods_BillingFromDate, 
            T.Charge AS vwAllBillingPeriods_" &
        "Charge, 
            T.PayerRemissionAmt AS vwAllBillingPeriods_PayerRemissionA" &
        "mt, 
            T.RemissionAmt AS vwAllBillingPeriods_RemissionAmt, 
        " &
        "    T.SubsidyAmt AS vwAllBillingPeriods_SubsidyAmt, 
            T.SponsorAmt A" &
        "S vwAllBillingPeriods_SponsorAmt, 
            T.SiblingDiscountAmt AS vwAllBil" &
        "lingPeriods_SiblingDiscountAmt, 
            T.EnrolmentFee AS vwAllBillingPeri" &
        "ods_EnrolmentFee, 
            T.MultiActivityDiscount AS vwAllBillingPeriods_M" &
        "ultiActivityDiscount, 
            T.CoachFee AS vwAllBillingPeriods_CoachFee, " &
        "
            T.GoodsValue AS vwAllBillingPeriods_GoodsValue, 
            T.VA" &
        "TValue AS vwAllBillingPeriods_VATValue, 
            T.Status AS vwAllBillingPe" &
        "riods_Status, 
            T.CalculationDsc AS vwAllBillingPeriods_CalculationD" &
        "sc, 
            T.BillingNarrative AS vwAllBillingPeriods_BillingNarrative, 
" &
        "            T.Debtor AS vwAllBillingPeriods_Debtor, 
            T.ActivityRate" &
        " AS vwAllBillingPeriods_ActivityRate, 
            T.PayerRemission AS vwAllBil" &
        "lingPeriods_PayerRemission, 
            T.Remission AS vwAllBillingPeriods_Rem" &
        "ission, 
            T.Subsidy AS vwAllBillingPeriods_Subsidy, 
            T." &
        "SubsidyInvoiceTransID AS vwAllBillingPeriods_SubsidyInvoiceTransID, 
          " &
        "  T.Sponsor AS vwAllBillingPeriods_Sponsor, 
            T.SponsorInvoiceTransI" &
        "D AS vwAllBillingPeriods_SponsorInvoiceTransID, 
            T.InvoiceTransID A" &
        "S vwAllBillingPeriods_InvoiceTransID, 
            T.Funding AS vwAllBillingPer" &
        "iods_Funding, 
            T.AdjustmentNarrative AS vwAllBillingPeriods_Adjustm" &
        "entNarrative, 
            T.AdjustmentAmt AS vwAllBillingPeriods_AdjustmentAmt" &
        ", 
            T.BilledNoOfSessions AS vwAllBillingPeriods_BilledNoOfSessions, " &
        "
            T.BillingPeriodDsc AS vwAllBillingPeriods_BillingPeriodDsc, 
    " &
        "        T.BillingType AS vwAllBillingPeriods_BillingType, 
            T.FromDa" &
        "te AS vwAllBillingPeriods_FromDate, 
            T.ToDate AS vwAllBillingPeriod" &
        "s_ToDate, 
            T.PeriodNo AS vwAllBillingPeriods_PeriodNo, 
          " &
        "  T.PeriodYear AS vwAllBillingPeriods_PeriodYear, 
            T.BillingTypeDsc" &
        " AS vwAllBillingPeriods_BillingTypeDsc, 
            T.PeriodType AS vwAllBilli" &
        "ngPeriods_PeriodType, 
            T.NoOfSessions AS vwAllBillingPeriods_NoOfSe" &
        "ssions, 
            T.NoOfMonths AS vwAllBillingPeriods_NoOfMonths, 
        " &
        "    T.NotifySessionNo AS vwAllBillingPeriods_NotifySessionNo, 
            T.In" &
        "voiceSessionNo AS vwAllBillingPeriods_InvoiceSessionNo, 
            T.Provisio" &
        "nType AS vwAllBillingPeriods_ProvisionType, 
            T.Archive AS vwAllBill" &
        "ingPeriods_Archive, 
            T.PupilFirstName AS vwAllBillingPeriods_PupilF" &
        "irstName, 
            T.PupilLastName AS vwAllBillingPeriods_PupilLastName, 
" &
        "            T.PupilID AS vwAllBillingPeriods_PupilID, 
            T.UPID AS vw" &
        "AllBillingPeriods_UPID, 
            T.LookedAfterChild AS vwAllBillingPeriods_" &
        "LookedAfterChild, 
            T.ActivityRateDsc AS vwAllBillingPeriods_Activit" &
        "yRateDsc, 
            T.SchoolName AS vwAllBillingPeriods_SchoolName, 
      " &
        "      T.SchoolFinancialCode AS vwAllBillingPeriods_SchoolFinancialCode, 
      " &
        "      True AS _from0
        FROM Entities.vwAllBillingPeriods AS T
    ) AS T").ToString & "1")
            ' The key is the store set ModelsStoreContainer.vwAllBillingPeriods. Editing the
            ' column list means updating three things in step: the inner projection, the outer
            ' constructor and the aliases they share.
            Return result
        End Function
    End Class
End Namespace
