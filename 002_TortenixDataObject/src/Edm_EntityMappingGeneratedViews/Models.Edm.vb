' Supplies the mapping layer, through a class derived from EntityViewContainer, with one Entity
' SQL view per store table, each returned as a pair of store set name and query text. Each private
' function fills one store table from one conceptual entity set. An inner SELECT reads
' Entities.<set> AS T and renames every property to <table>_<property>, adding a True AS _from0
' column. An outer SELECT VALUE then passes those aliases, in the store type's declared order, to
' the store type's constructor. No function reads or writes shared state, and each rebuilds its
' string from literals on every call, so the order in which they are called has no effect.
Namespace Edm_EntityMappingGeneratedViews
    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits System.Data.Mapping.EntityViewContainer
        
        ''' <summary>
        ''' Builds the view that produces the tblDLCreditSubmission store table from the
        ''' tblDLCreditSubmissions entity set. Each of the 19 store columns copies one scalar
        ''' property of the same name from the entity. Renaming a property or a column in the model
        ''' means this text must be regenerated to match.
        ''' </summary>
        Private Function GetView55() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The 2238 passed here is only a starting capacity for the builder, not a limit on the
            ' query length. If the appended text runs past it, the builder grows and the resulting
            ' string is unchanged.
            Dim queryBuilder As System.Text.StringBuilder = New System.Text.StringBuilder(2238)
            ' Entity SQL treats everything after "--" up to the end of the line as a comment. The
            ' carriage return and line feed after "Constructing tblDLCreditSubmission" are what
            ' end that comment. Drop them and the type constructor and the rest of the query
            ' become comment text.
            queryBuilder.Append(vbCrLf & "    SELECT VALUE -- Constructing tblDLCreditSubmission"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        [Models.Store.")
            ' The literal pieces are joined with no separator and often split mid-identifier, as
            ' in "tblDLCreditSubmissio" plus "n_TransDate". Any space or line break added at a
            ' split point would corrupt a column name.
            queryBuilder.Append("tblDLCreditSubmission](T1.tblDLCreditSubmission_TransID, T1.tblDLCreditSubmissio")
            ' The piece "T1.tblDLCreditSubmissio" ends the previous Append and is completed here
            ' by "n_TransDate". This Append then opens "T1.tblDLCreditSubmission_Tr", which the
            ' next one completes as "ansValue". Every argument is qualified with T1, the name
            ' given to the derived table at the very end of the query, so the constructor can only
            ' read columns that the inner SELECT exposes under exactly these alias names.
            queryBuilder.Append("n_TransDate, T1.tblDLCreditSubmission_BillingPeriod, T1.tblDLCreditSubmission_Tr")
            ' TransValue is the fourth argument, OrderNo the fifth and PrintRequired the sixth.
            ' The tblDLInvoice view below uses a different order for the same-named columns:
            ' TransValue is third there, and OrderNo comes after PrintRequired. So an argument
            ' list cannot be copied from one of these two tables to the other.
            queryBuilder.Append("ansValue, T1.tblDLCreditSubmission_OrderNo, T1.tblDLCreditSubmission_PrintRequir")
            ' This literal ends with ", " after CreditHeading, and the next literal begins
            ' directly with "T1.". The separator between the eighth and ninth arguments therefore
            ' exists only at the end of this piece. Trimming it would run the two names together
            ' as "…CreditHeadingT1.tbl…", and the query would no longer parse.
            queryBuilder.Append("ed, T1.tblDLCreditSubmission_FootNotes, T1.tblDLCreditSubmission_CreditHeading, ")
            ' Debtor is the ninth argument and InvoiceTransID the tenth. This piece ends with
            ' "T1.tbl", and the next supplies "DLCreditSubmission_CreditTransID", so the eleventh
            ' name spans two Append calls.
            queryBuilder.Append("T1.tblDLCreditSubmission_Debtor, T1.tblDLCreditSubmission_InvoiceTransID, T1.tbl")
            ' CreditTransID is the eleventh argument and AuthorisedDate the twelfth. The trailing
            ' "T1.tb" joins with "lDLCreditSubmission_AuthorisedBy" in the next call to form the
            ' thirteenth argument.
            queryBuilder.Append("DLCreditSubmission_CreditTransID, T1.tblDLCreditSubmission_AuthorisedDate, T1.tb")
            ' AuthorisedBy is the thirteenth argument and RequestReason the fourteenth.
            ' RequestReason and CreditReason, the nineteenth, are two separate columns five places
            ' apart, and each alias must keep its own name.
            queryBuilder.Append("lDLCreditSubmission_AuthorisedBy, T1.tblDLCreditSubmission_RequestReason, T1.tbl")
            ' RequestedBy fills the fifteenth position and SubmissionStatus the sixteenth.
            ' RequestedBy sits next to RequestReason, so the two names differ by only a few
            ' letters at a spot where a mistyped alias would point at the wrong inner column.
            queryBuilder.Append("DLCreditSubmission_RequestedBy, T1.tblDLCreditSubmission_SubmissionStatus, T1.tb")
            ' CreditSubmissionNo is the seventeenth argument and InvoiceSetID the eighteenth. This
            ' piece ends with a lone "T", and the next starts with "1.tbl…", together forming
            ' "T1.". Any character placed between them would leave "T" and "1" as separate tokens
            ' that no longer name the derived table.
            queryBuilder.Append("lDLCreditSubmission_CreditSubmissionNo, T1.tblDLCreditSubmission_InvoiceSetID, T")
            ' The arguments to the [Models.Store.tblDLCreditSubmission] constructor are
            ' positional. They must follow the order in which the store type declares its
            ' properties. Here that is 19 arguments, from TransID through CreditReason. Swapping
            ' two arguments of compatible type would store each value in the other's column
            ' without any error.
            queryBuilder.Append("1.tblDLCreditSubmission_CreditReason)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    FROM ("&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        SELECT "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            ")
            ' The inner SELECT is read by the outer query through its aliases, not by position. So
            ' the order of these alias lines can change freely, as long as every alias still
            ' matches a name used in the constructor above.
            queryBuilder.Append("T.TransID AS tblDLCreditSubmission_TransID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.TransDate AS tblDLCr")
            ' Each inner column follows one layout: "T.<Property> AS
            ' tblDLCreditSubmission_<Property>, ", then a CR LF and twelve spaces of indentation.
            ' T is the name the FROM clause gives to Entities.tblDLCreditSubmissions, so every
            ' T.<Property> must exist on that entity type. Here the alias is split as "tblDLCr"
            ' plus "editSubmission_TransDate".
            queryBuilder.Append("editSubmission_TransDate, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.BillingPeriod AS tblDLCreditSubmission")
            ' The BillingPeriod alias is completed from "tblDLCreditSubmission" plus
            ' "_BillingPeriod". The TransValue line that follows is written whole in this piece,
            ' and its trailing line break is left to the start of the next Append.
            queryBuilder.Append("_BillingPeriod, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.TransValue AS tblDLCreditSubmission_TransValue, ")
            ' This Append opens with the CR LF that ends the TransValue line, instead of the
            ' previous piece ending with it. The joined text is the same either way, because
            ' StringBuilder appends each piece directly after the last. "T.PrintR" starts the
            ' property that the next piece completes as "equired".
            queryBuilder.Append(Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.OrderNo AS tblDLCreditSubmission_OrderNo, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.PrintR")
            ' The PrintRequired alias is finished here. The FootNotes alias is then split as "tbl"
            ' plus "DLCreditSubmission_FootNotes". The right-hand side of AS must match the name
            ' the constructor reads, tblDLCreditSubmission_FootNotes, character for character.
            queryBuilder.Append("equired AS tblDLCreditSubmission_PrintRequired, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.FootNotes AS tbl")
            ' The CreditHeading alias is split mid-word as "tblDLCreditSubmis" plus
            ' "sion_CreditHeading". Splits fall at arbitrary character counts and not at token
            ' boundaries, so an edit to any one piece can move where the next name appears to
            ' begin.
            queryBuilder.Append("DLCreditSubmission_FootNotes, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.CreditHeading AS tblDLCreditSubmis")
            ' This piece ends with CR LF and two spaces, and the next piece adds ten more, giving
            ' the same twelve-space indent as the other lines. The split only affects layout,
            ' because the spaces sit between tokens and not inside any name.
            queryBuilder.Append("sion_CreditHeading, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Debtor AS tblDLCreditSubmission_Debtor, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  ")
            ' InvoiceTransID is aliased whole in this piece. The piece closes with CR LF and ten
            ' spaces, leaving two more spaces to the following Append, again splitting only
            ' indentation.
            queryBuilder.Append("          T.InvoiceTransID AS tblDLCreditSubmission_InvoiceTransID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"          ")
            ' The CreditTransID alias is complete here. "T.Author" begins the AuthorisedDate
            ' property, which the next piece finishes as "isedDate AS …".
            queryBuilder.Append("  T.CreditTransID AS tblDLCreditSubmission_CreditTransID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Author")
            ' The AuthorisedBy line is cut inside the AS keyword itself: this piece ends with "A",
            ' and the next begins with "S tblDL…". A space or line break at that split would leave
            ' "A S", which the parser would not read as AS, so the whole view would fail to parse.
            queryBuilder.Append("isedDate AS tblDLCreditSubmission_AuthorisedDate, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.AuthorisedBy A")
            ' The AuthorisedBy alias is completed after the split keyword. The RequestReason alias
            ' is then cut as "tblDLCred" plus "itSubmission_RequestReason".
            queryBuilder.Append("S tblDLCreditSubmission_AuthorisedBy, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.RequestReason AS tblDLCred")
            ' RequestReason is finished, and RequestedBy is split as "tblDLCreditSubmission" plus
            ' "_RequestedBy". The two properties share the prefix "Request", so their aliases
            ' differ only in the final word.
            queryBuilder.Append("itSubmission_RequestReason, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.RequestedBy AS tblDLCreditSubmission")
            ' The SubmissionStatus alias spans two pieces, "_Submissi" and "onStatus". RequestedBy
            ' ends at the start of this Append.
            queryBuilder.Append("_RequestedBy, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.SubmissionStatus AS tblDLCreditSubmission_Submissi")
            ' CreditSubmissionNo is split as "_CreditSubm" plus "issionNo". This is the
            ' seventeenth aliased column, matching the seventeenth constructor argument only by
            ' name, since the outer query reads it by alias.
            queryBuilder.Append("onStatus, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.CreditSubmissionNo AS tblDLCreditSubmission_CreditSubm")
            ' InvoiceSetID here keeps a capital D on the entity property and on the alias, which
            ' is how the constructor above spells it. This piece ends with a line break, so the
            ' next Append carries only the indentation and the CreditReason line.
            queryBuilder.Append("issionNo, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.InvoiceSetID AS tblDLCreditSubmission_InvoiceSetID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10))
            ' CreditReason is the last real property, and its line keeps a trailing comma because
            ' _from0 follows it. Removing the _from0 column without also removing this comma would
            ' leave "…CreditReason, FROM", which does not parse.
            queryBuilder.Append("            T.CreditReason AS tblDLCreditSubmission_CreditReason, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            ")
            ' "True AS _from0" is a 20th column that the outer constructor never reads, so it has
            ' no effect on the rows built. There is no WHERE clause, so every entity in
            ' Entities.tblDLCreditSubmissions yields exactly one store row, and an empty set
            ' yields no rows.
            queryBuilder.Append("True AS _from0"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        FROM Entities.tblDLCreditSubmissions AS T"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ) AS T1")
            ' The key names the store entity set this view fills. It must match the store
            ' container's set name exactly, or the view is attached to nothing. The value is the
            ' complete Entity SQL text built above.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblDLCreditSubmission", queryBuilder.ToString)
            ' Nothing here is stored in a field, so every call builds a fresh StringBuilder and
            ' returns a new pair. Repeated calls yield equal text and do not affect one another.
            ' The key prefix ModelsStoreContainer and the source prefix Entities are literal text
            ' in every function of this class, so renaming either container would leave every view
            ' pointing at a name that no longer exists.
            Return result
        End Function
        
        ''' <summary>
        ''' Builds the view for the tblDLInvoice store table from Entities.tblDLInvoices. Each
        ''' entity gives one row, and no column is computed; every value is copied straight from the
        ''' same-named property.
        ''' </summary>
        Private Function GetView56() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The constructor takes 16 arguments, from TransID through ChasePaymentDate, in the
            ' store type's declared order. Note this table spells its column InvoiceSetId, while
            ' tblDLCreditSubmission spells it InvoiceSetID. Each alias must keep the spelling its
            ' own model uses.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblDLInvoice", String.Concat(vbCrLf,"    SELECT VALUE -- Constructing tblDLInvoice",Global.Microsoft.VisualBasic.ChrW(13),Global.Microsoft.VisualBasic.ChrW(10),"        [Models.Store.tblDLInvoice](T1.tblDLInvoice_TransID, T1.tblDL"& _ 
                        "Invoice_TransDate, T1.tblDLInvoice_TransValue, T1.tblDLInvoice_DueDate, T1.tb"& _ 
                        "lDLInvoice_PrintRequired, T1.tblDLInvoice_OrderNo, T1.tblDLInvoice_Status, T1."& _ 
                        "tblDLInvoice_InvoiceHeading, T1.tblDLInvoice_FootNotes, T1.tblDLInvoice_Requir"& _ 
                        "esFinanceSync, T1.tblDLInvoice_BillingPeriod, T1.tblDLInvoice_Debtor, T1.tblDL"& _ 
                        "Invoice_InvoiceSetId, T1.tblDLInvoice_TransNo, T1.tblDLInvoice_SummonsID, T1.t"& _ 
                        "blDLInvoice_ChasePaymentDate)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    FROM ("&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        SELECT "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.TransID AS tbl"& _ 
                        "DLInvoice_TransID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.TransDate AS tblDLInvoice_TransDate, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.TransValue AS tblDLInv"& _ 
                        "oice_TransValue, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.DueDate AS tblDLInvoice_DueDate, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.PrintRequired AS tblDLIn"& _ 
                        "voice_PrintRequired, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.OrderNo AS tblDLInvoice_OrderNo, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Status AS tblDLInvoice_Sta"& _ 
                        "tus, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.InvoiceHeading AS tblDLInvoice_InvoiceHeading, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.FootNotes AS tblDLInvoi"& _ 
                        "ce_FootNotes, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.RequiresFinanceSync AS tblDLInvoice_RequiresFinanceSync, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Billi"& _ 
                        "ngPeriod AS tblDLInvoice_BillingPeriod, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Debtor AS tblDLInvoice_Debtor, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.InvoiceSetId AS tblDLInv"& _ 
                        "oice_InvoiceSetId, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.TransNo AS tblDLInvoice_TransNo, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.SummonsID AS tblDLInvoice_"& _ 
                        "SummonsID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.ChasePaymentDate AS tblDLInvoice_ChasePaymentDate, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            True AS _from0"& _ 
                        ""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        FROM Entities.tblDLInvoices AS T"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ) AS T1"))
            ' The pair's key uses the singular store name tblDLInvoice, while the query reads the
            ' plural entity set Entities.tblDLInvoices. The two names come from different
            ' containers and are matched only by this text. String.Concat joins its arguments in
            ' the order given: the leading line break, the header with its "--" remark, the CR and
            ' LF characters, then the rest of the query. SummonsID and ChasePaymentDate are the
            ' last two of the sixteen arguments, and RequiresFinanceSync is copied as the entity
            ' holds it, with no condition applied.
            Return result
        End Function
        
        ''' <summary>
        ''' Builds the view for the tblDocument store table from Entities.tblDocuments. The row
        ''' count always equals the entity count, since no filter or join is applied.
        ''' </summary>
        Private Function GetView57() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Six positional constructor arguments map one-to-one onto the six aliased columns.
            ' DocumentID is first, because it leads the store type's property list.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblDocument", String.Concat(vbCrLf,"    SELECT VALUE -- Constructing tblDocument",Global.Microsoft.VisualBasic.ChrW(13),Global.Microsoft.VisualBasic.ChrW(10),"        [Models.Store.tblDocument](T1.tblDocument_DocumentID, T1.tblDo"& _ 
                        "cument_DocumentName, T1.tblDocument_DocumentVariation, T1.tblDocument_DateCrea"& _ 
                        "ted, T1.tblDocument_DocumentType, T1.tblDocument_Path)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    FROM ("&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        SELECT "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.DocumentID AS tblDocument_DocumentI"& _ 
                        "D, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.DocumentName AS tblDocument_DocumentName, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.DocumentVariation AS "& _ 
                        "tblDocument_DocumentVariation, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.DateCreated AS tblDocument_DateCreated, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Document"& _ 
                        "Type AS tblDocument_DocumentType, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Path AS tblDocument_Path, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            True AS _from0"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        FROM Entities.tblD"& _ 
                        "ocuments AS T"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ) AS T1"))
            ' DocumentID is also copied as a plain value by the tblDocumentVersion and
            ' tblEventRelatedDocument views, and none of the three views joins another. Each store
            ' table is therefore filled only from its own entity set. For example, with three
            ' tblDocuments entities and no tblDocumentVersions, this view yields three rows and
            ' the version view yields none. The six aliases plus _from0 give T1 seven columns, of
            ' which the constructor reads six.
            Return result
        End Function
        
        ''' <summary>
        ''' Builds the view for the tblDocumentVersion store table from
        ''' Entities.tblDocumentVersions.
        ''' </summary>
        Private Function GetView58() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Five positional arguments, starting with DocumentVersionID. DocumentID is copied as
            ' a plain scalar from the entity, so this view keeps no link to tblDocument beyond
            ' that value.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblDocumentVersion", String.Concat(vbCrLf,"    SELECT VALUE -- Constructing tblDocumentVersion",Global.Microsoft.VisualBasic.ChrW(13),Global.Microsoft.VisualBasic.ChrW(10),"        [Models.Store.tblDocumentVersion](T1.tblDocumentVersion_Docu"& _ 
                        "mentVersionID, T1.tblDocumentVersion_DocumentID, T1.tblDocumentVersion_Documen"& _ 
                        "tVersion, T1.tblDocumentVersion_VersionCreated, T1.tblDocumentVersion_Document"& _ 
                        "Image)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    FROM ("&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        SELECT "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.DocumentVersionID AS tblDocumentV"& _ 
                        "ersion_DocumentVersionID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.DocumentID AS tblDocumentVersion_DocumentID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Docu"& _ 
                        "mentVersion AS tblDocumentVersion_DocumentVersion, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.VersionCreated AS tblDocumentVersion_VersionCre"& _ 
                        "ated, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.DocumentImage AS tblDocumentVersion_DocumentImage, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            True AS _from0"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        FROM Entities.tblDocumentVers"& _ 
                        "ions AS T"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ) AS T1"))
            ' DocumentVersionID, the first argument, and DocumentVersion, the third, differ only
            ' by the trailing "ID". Putting one alias in the other's place would still name a real
            ' column of T1, so the query would parse and the values would land in the wrong
            ' columns. No CAST or function is applied to any column, including DocumentImage, so
            ' each value reaches the store type exactly as the entity property holds it.
            Return result
        End Function
        
        ''' <summary>
        ''' Builds the view for the tblEthnicGroup store table from Entities.tblEthnicGroups.
        ''' </summary>
        Private Function GetView59() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Five positional arguments: EthnicGroup, EthnicGroupDsc, EMSCodes, Archive and
            ' Position, in that order. Any change to that order must be mirrored in the store
            ' type.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblEthnicGroup", String.Concat(vbCrLf,"    SELECT VALUE -- Constructing tblEthnicGroup",Global.Microsoft.VisualBasic.ChrW(13),Global.Microsoft.VisualBasic.ChrW(10),"        [Models.Store.tblEthnicGroup](T1.tblEthnicGroup_EthnicGroup, "& _ 
                        "T1.tblEthnicGroup_EthnicGroupDsc, T1.tblEthnicGroup_EMSCodes, "& _ 
                        "T1.tblEthnicGroup_Archive, T1.tblEthnicGroup_Position)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    FROM ("&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        SELECT "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EthnicGroup AS tblEthnicGroup_Eth"& _ 
                        "nicGroup, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EthnicGroupDsc AS tblEthnicGroup_EthnicGroupDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EMSCodes AS tblEthnicGro"& _ 
                        "up_EMSCodes, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Archive AS tblEthnicGroup_Archive, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Position AS tblEthnicGr"& _ 
                        "oup_Position, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            True AS _from0"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        FROM Entities.tblEthnicGroups AS T"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ) AS T1"))
            ' The list ends with Archive followed by Position, the same tail as the tblGenre view
            ' further down, which gives one reference point when checking either order. Five
            ' aliased properties and _from0 make six columns in T1. With an empty tblEthnicGroups
            ' set the inner SELECT returns nothing, so the constructor never runs and the store
            ' table view is empty.
            Return result
        End Function
        
        ''' <summary>
        ''' Builds the view for the tblEventCategory store table from Entities.tblEventCategories.
        ''' The entity set name is the pluralised form, so it must be updated together with the
        ''' store set name in the key.
        ''' </summary>
        Private Function GetView60() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Three positional arguments. Here Archive comes last, after the description.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblEventCategory", String.Concat(vbCrLf,"    SELECT VALUE -- Constructing tblEventCategory",Global.Microsoft.VisualBasic.ChrW(13),Global.Microsoft.VisualBasic.ChrW(10),"        [Models.Store.tblEventCategory](T1.tblEventCategory_EventCateg"& _ 
                        "ory, T1.tblEventCategory_EventCategoryDsc, T1.tblEventCategory_Archive)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    FROM ("&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        SELECT "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventCategory"& _ 
                        " AS tblEventCategory_EventCategory, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventCategoryDsc AS tblEventCategory_EventCategoryDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Archiv"& _ 
                        "e AS tblEventCategory_Archive, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            True AS _from0"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        FROM Entities.tblEventCategories AS T"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ) AS T1"))
            ' The first alias, tblEventCategory_EventCategory, repeats the word "EventCategory"
            ' because the prefix comes from the store type and the suffix from the property, and
            ' here they share a name. Tracing one entity with EventCategory a, EventCategoryDsc b
            ' and Archive c: the inner row is (a, b, c, True), and the outer query builds
            ' tblEventCategory(a, b, c).
            Return result
        End Function
        
        ''' <summary>
        ''' Builds the view for the tblEventCategoryRelationship store table from
        ''' Entities.tblEventCategoryRelationships.
        ''' </summary>
        Private Function GetView61() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Three positional arguments. EventID and EventCategory are copied as plain scalar
            ' values from the entity.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblEventCategoryRelationship", String.Concat(vbCrLf,"    SELECT VALUE -- Constructing tblEventCategoryRelationship",Global.Microsoft.VisualBasic.ChrW(13),Global.Microsoft.VisualBasic.ChrW(10),"        [Models.Store.tblEventCategoryRelationship](T1.tblEventCatego"& _ 
                        "ryRelationship_EventCategoryRelationship, T1.tblEventCategoryRelationship_Even"& _ 
                        "tID, T1.tblEventCategoryRelationship_EventCategory)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    FROM ("&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        SELECT "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventCategoryRel"& _ 
                        "ationship AS tblEventCategoryRelationship_EventCategoryRelationship, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventID AS tblEventCategoryRelationship_EventID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Ev"& _ 
                        "entCategory AS tblEventCategoryRelationship_EventCategory, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            True AS _from0"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        FROM Entities.tblEventCategoryRelationships AS T"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ) AS T1"))
            ' Every alias here begins with tblEventCategoryRelationship_, which starts with the
            ' same letters as the tblEventCategory_ prefix in the previous view. The two queries
            ' are separate, so the similar names never clash. But an alias copied across with the
            ' shorter prefix would name a column that T1 does not have, and the view would fail.
            ' The first argument is the table's own EventCategoryRelationship property, followed
            ' by EventID and EventCategory.
            Return result
        End Function
        
        ''' <summary>
        ''' Builds the view for the tblEventInterestSource store table from
        ''' Entities.tblEventInterestSources.
        ''' </summary>
        Private Function GetView62() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' In this type Archive is second and the description third, unlike the sibling lookup
            ' tables, which put the description before Archive. The constructor follows this store
            ' type's own order, so the pattern of the others must not be copied here.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblEventInterestSource", String.Concat(vbCrLf,"    SELECT VALUE -- Constructing tblEventInterestSource",Global.Microsoft.VisualBasic.ChrW(13),Global.Microsoft.VisualBasic.ChrW(10),"        [Models.Store.tblEventInterestSource](T1.tblEventInterestSourc"& _ 
                        "e_EventInterestSource, T1.tblEventInterestSource_Archive, T1.tblEventInterestS"& _ 
                        "ource_EventInterestSourceDsc)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    FROM ("&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        SELECT "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventInterestSource AS"& _ 
                        " tblEventInterestSource_EventInterestSource, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Archive AS tblEventInterestSource_Archive, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Eve"& _ 
                        "ntInterestSourceDsc AS tblEventInterestSource_EventInterestSourceDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            True AS _from0"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        FROM Entities.tblEventInterestSources AS T"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ) AS T1"))
            ' The inner SELECT also lists Archive before EventInterestSourceDsc. That keeps both
            ' lists in the store type's order, though the outer query reads the inner columns by
            ' name and not by position. T1 exposes four columns, and the constructor takes the
            ' first three by alias, leaving _from0 unread.
            Return result
        End Function
        
        ''' <summary>
        ''' Builds the view for the tblEventLevel store table from Entities.tblEventLevels.
        ''' </summary>
        Private Function GetView63() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Three positional arguments: EventLevel, EventLevelDsc and Archive.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblEventLevel", String.Concat(vbCrLf,"    SELECT VALUE -- Constructing tblEventLevel",Global.Microsoft.VisualBasic.ChrW(13),Global.Microsoft.VisualBasic.ChrW(10),"        [Models.Store.tblEventLevel](T1.tblEventLevel_EventLevel, T1.tb"& _ 
                        "lEventLevel_EventLevelDsc, T1.tblEventLevel_Archive)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    FROM ("&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        SELECT "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventLevel AS tblEventLevel_EventLevel, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventLevelDsc AS tblEventLeve"& _ 
                        "l_EventLevelDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Archive AS tblEventLevel_Archive, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            True AS _from0"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        FROM Entities.tblEventLevels AS T"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ) AS T1"))
            ' This three-argument view has the same shape as the ones for tblEventCategory,
            ' tblEventPeriod, tblEventType and tblFaculty: key, description, Archive. For one
            ' entity with EventLevel 5, EventLevelDsc "x" and Archive True, the inner row is (5,
            ' "x", True, True), and the constructor receives (5, "x", True). The last True belongs
            ' to _from0 and is dropped.
            Return result
        End Function
        
        ''' <summary>
        ''' Builds the view for the tblEventPeriod store table from Entities.tblEventPeriods.
        ''' </summary>
        Private Function GetView64() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Three positional arguments: EventPeriod, EventPeriodDsc and Archive.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblEventPeriod", String.Concat(vbCrLf,"    SELECT VALUE -- Constructing tblEventPeriod",Global.Microsoft.VisualBasic.ChrW(13),Global.Microsoft.VisualBasic.ChrW(10),"        [Models.Store.tblEventPeriod](T1.tblEventPeriod_EventPeriod, "& _ 
                        "T1.tblEventPeriod_EventPeriodDsc, T1.tblEventPeriod_Archive)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    FROM ("&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        SELECT "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventPeriod AS tbl"& _ 
                        "EventPeriod_EventPeriod, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventPeriodDsc AS tblEventPeriod_EventPeriodDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Archive AS "& _ 
                        "tblEventPeriod_Archive, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            True AS _from0"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        FROM Entities.tblEventPeriods AS T"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ) AS T1"))
            ' The text after "--" on the header line, "Constructing tblEventPeriod", is ignored by
            ' the parser. Changing its wording alters nothing, as long as the CR and LF that
            ' follow it remain. The set name tblEventPeriods is written into the FROM clause of
            ' the last literal, so renaming the entity set means editing that literal as well as
            ' the model.
            Return result
        End Function
        
        ''' <summary>
        ''' Builds the view for the tblEventRelatedDocument store table from
        ''' Entities.tblEventRelatedDocuments.
        ''' </summary>
        Private Function GetView65() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Three positional arguments. EventID and DocumentID are copied as plain scalar
            ' values.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblEventRelatedDocument", String.Concat(vbCrLf,"    SELECT VALUE -- Constructing tblEventRelatedDocument",Global.Microsoft.VisualBasic.ChrW(13),Global.Microsoft.VisualBasic.ChrW(10),"        [Models.Store.tblEventRelatedDocument](T1.tblEventRelatedDocum"& _ 
                        "ent_EventRelatedDocument, T1.tblEventRelatedDocument_EventID, T1.tblEventRelate"& _ 
                        "dDocument_DocumentID)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    FROM ("&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        SELECT "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventRelatedDocument AS"& _ 
                        " tblEventRelatedDocument_EventRelatedDocument, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventID AS tblEventRelatedDocument_EventID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.D"& _ 
                        "ocumentID AS tblEventRelatedDocument_DocumentID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            True AS _from0"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        FROM Entities.tblEventRelatedDocuments AS T"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ) AS T1"))
            ' EventID and DocumentID are adjacent, the second and third arguments. If their types
            ' are compatible, swapping the two aliases would store each value in the other's
            ' column without any error at build time or at run time. Both are copied as they
            ' stand, and the view does not check that the referenced event or document exists.
            Return result
        End Function
        
        ''' <summary>
        ''' Builds the view for the tblEventSection store table from Entities.tblEventSections.
        ''' </summary>
        Private Function GetView66() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Eleven positional arguments. Archive sits seventh, between the fourth narrative and
            ' the first image, so the numbered columns are not one contiguous run. A new numbered
            ' column must be placed where the store type declares it.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblEventSection", String.Concat(vbCrLf,"    SELECT VALUE -- Constructing tblEventSection",Global.Microsoft.VisualBasic.ChrW(13),Global.Microsoft.VisualBasic.ChrW(10),"        [Models.Store.tblEventSection](T1.tblEventSection_EventSection, "& _ 
                        "T1.tblEventSection_EventSectionDsc, T1.tblEventSection_EventSectionNarrative1, "& _ 
                        "T1.tblEventSection_EventSectionNarrative2, T1.tblEventSection_EventSectionNarrative3, "& _ 
                        "T1.tblEventSection_EventSectionNarrative4, T1.tblEventSection_Archive, "& _ 
                        "T1.tblEventSection_EventSectionImage1, T1.tblEventSection_EventSectionImage2, "& _ 
                        "T1.tblEventSection_EventSectionImage3, T1.tblEventSection_EventSectionImage4)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    FROM ("&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        SELECT "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.EventSection AS tblEventSection_EventSection, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.EventSectionDsc AS tblEventSection_EventSectionDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.EventSectionNarrative1 AS tblEventSection_EventSectionNarrative1, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.EventSectionNarrative2 AS tblEventSection_EventSectionNarrative2, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.EventSectionNarrative3 AS tblEventSection_EventSectionNarrative3, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.EventSectionNarrative4 AS tblEventSection_EventSectionNarrative4, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.Archive AS tblEventSection_Archive, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.EventSectionImage1 AS tblEventSection_EventSectionImage1, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.EventSectionImage2 AS tblEventSection_EventSectionImage2, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.EventSectionImage3 AS tblEventSection_EventSectionImage3, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.EventSectionImage4 AS tblEventSection_EventSectionImage4, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            True AS _from0"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        FROM Entities.tblEventSections AS T"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ) AS T1"))
            ' With eleven aliases plus _from0, T1 has twelve columns. EventSectionNarrative1
            ' through EventSectionNarrative4 fill argument positions three to six, and
            ' EventSectionImage1 through EventSectionImage4 fill eight to eleven. So Image1 is the
            ' eighth argument, not the seventh, because Archive takes the seventh. Each narrative
            ' and image column is copied unchanged, and none of them is combined or tested in the
            ' query.
            Return result
        End Function
        
        ''' <summary>
        ''' Builds the view for the tblEventType store table from Entities.tblEventTypes.
        ''' </summary>
        Private Function GetView67() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Three positional arguments: EventType, EventTypeDsc and Archive.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblEventType", String.Concat(vbCrLf,"    SELECT VALUE -- Constructing tblEventType",Global.Microsoft.VisualBasic.ChrW(13),Global.Microsoft.VisualBasic.ChrW(10),"        [Models.Store.tblEventType](T1.tblEventType_EventType, "& _ 
                        "T1.tblEventType_EventTypeDsc, T1.tblEventType_Archive)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    FROM ("&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        SELECT "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventType AS tblEventType"& _ 
                        "_EventType, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventTypeDsc AS tblEventType_EventTypeDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Archive AS tblEventTy"& _ 
                        "pe_Archive, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            True AS _from0"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        FROM Entities.tblEventTypes AS T"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ) AS T1"))
            ' The three arguments follow the key, description, Archive pattern of the other simple
            ' lookup views. The only names that change from one of those views to another are the
            ' type name, the three property names, and the entity set name tblEventTypes in the
            ' FROM clause.
            Return result
        End Function
        
        ''' <summary>
        ''' Builds the view for the tblExam store table from Entities.tblExams. PupilID, ExamBoard
        ''' and TeacherID are copied as plain scalar values.
        ''' </summary>
        Private Function GetView68() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Seventeen positional arguments, from ExamID through TeacherID. The three fee columns
            ' sit together in the order ExamFee, AccompanistFee, VenueFee. Because they likely
            ' share a type, a swap would go unnoticed.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblExam", String.Concat(vbCrLf,"    SELECT VALUE -- Constructing tblExam",Global.Microsoft.VisualBasic.ChrW(13),Global.Microsoft.VisualBasic.ChrW(10),"        [Models.Store.tblExam](T1.tblExam_ExamID, T1.tblExam_ExamCode, T1.tblExam_Grade, "& _ 
                        "T1.tblExam_RetakeNo, T1.tblExam_ExamFee, T1.tblExam_AccompanistFee, T1.tblExam_VenueFee, "& _ 
                        "T1.tblExam_DateOfExam, T1.tblExam_TimeOfExam, T1.tblExam_Length, T1.tblExam_Notes, "& _ 
                        "T1.tblExam_Accepted, T1.tblExam_LevelAchieved, T1.tblExam_LastLetter, T1.tblExam_PupilID, "& _ 
                        "T1.tblExam_ExamBoard, T1.tblExam_TeacherID)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    FROM ("&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        SELECT "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.ExamID AS tblExam_ExamID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.ExamCode AS tblExam_ExamCode, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.Grade AS tblExam_Grade, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.RetakeNo AS tblExam_RetakeNo, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.ExamFee AS tblExam_ExamFee, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.AccompanistFee AS tblExam_AccompanistFee, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.VenueFee AS tblExam_VenueFee, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.DateOfExam AS tblExam_DateOfExam, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.TimeOfExam AS tblExam_TimeOfExam, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.Length AS tblExam_Length, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.Notes AS tblExam_Notes, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.Accepted AS tblExam_Accepted, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.LevelAchieved AS tblExam_LevelAchieved, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.LastLetter AS tblExam_LastLetter, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.PupilID AS tblExam_PupilID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.ExamBoard AS tblExam_ExamBoard, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.TeacherID AS tblExam_TeacherID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            True AS _from0"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        FROM Entities.tblExams AS T"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ) AS T1"))
            ' DateOfExam and TimeOfExam are separate arguments, the eighth and ninth, each copied
            ' on its own with nothing merging them. The final three, PupilID, ExamBoard and
            ' TeacherID, are plain values. ExamBoard here has the same property name as the key of
            ' tblExamBoard in the next view, but no join connects them, so an exam row can hold an
            ' ExamBoard value that has no matching board row.
            Return result
        End Function
        
        ''' <summary>
        ''' Builds the view for the tblExamBoard store table from Entities.tblExamBoards.
        ''' </summary>
        Private Function GetView69() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Three positional arguments: ExamBoard, ExamBoardName and Archive.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblExamBoard", String.Concat(vbCrLf,"    SELECT VALUE -- Constructing tblExamBoard",Global.Microsoft.VisualBasic.ChrW(13),Global.Microsoft.VisualBasic.ChrW(10),"        [Models.Store.tblExamBoard](T1.tblExamBoard_ExamBoard, T1.tblE"& _ 
                        "xamBoard_ExamBoardName, T1.tblExamBoard_Archive)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    FROM ("&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        SELECT "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.ExamBoard AS tblExamBoard_ExamBoard, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.ExamBoardName AS tblExamBoard_ExamBoardName, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Archive AS tb"& _ 
                        "lExamBoard_Archive, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            True AS _from0"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        FROM Entities.tblExamBoards AS T"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ) AS T1"))
            ' This lookup names its text column ExamBoardName, not the "Dsc" suffix used by most
            ' lookup views here. An alias written by that usual pattern,
            ' tblExamBoard_ExamBoardDsc, would name a column that T1 does not have. The
            ' constructor reads three columns and ignores the fourth, _from0.
            Return result
        End Function
        
        ''' <summary>
        ''' Builds the view for the tblExpense store table from Entities.tblExpenses.
        ''' </summary>
        Private Function GetView70() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Four positional arguments, with VATCode placed before Archive.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblExpense", String.Concat(vbCrLf,"    SELECT VALUE -- Constructing tblExpense",Global.Microsoft.VisualBasic.ChrW(13),Global.Microsoft.VisualBasic.ChrW(10),"        [Models.Store.tblExpense](T1.tblExpense_Expense, T1.tblExpense_"& _ 
                        "ExpenseDsc, T1.tblExpense_VATCode, T1.tblExpense_Archive)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    FROM ("&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        SELECT "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Expense AS tblExpense_Expense, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.ExpenseDsc AS tblExpense_ExpenseDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.VATCode AS tblExpe"& _ 
                        "nse_VATCode, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Archive AS tblExpense_Archive, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            True AS _from0"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        FROM Entities.tblExpenses AS T"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ) AS T1"))
            ' The inner row for one entity is (Expense, ExpenseDsc, VATCode, Archive, True), and
            ' the constructor takes the first four by their aliases. VATCode is copied as the
            ' entity holds it, so this view performs no tax calculation or lookup.
            Return result
        End Function
        
        ''' <summary>
        ''' Builds the view for the tblExternalBadDebt store table from
        ''' Entities.tblExternalBadDebts. Every column, including both amounts, is copied unchanged,
        ''' and nothing is derived in the query.
        ''' </summary>
        Private Function GetView71() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Thirteen positional arguments, from ExternalBadDebt through ModifiedDate.
            ' AmountDueOriginal and AmountDueRemaining are adjacent, and so are CreatedDate and
            ' ModifiedDate. Both pairs depend on order alone to land in the right column.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblExternalBadDebt", String.Concat(vbCrLf,"    SELECT VALUE -- Constructing tblExternalBadDebt",Global.Microsoft.VisualBasic.ChrW(13),Global.Microsoft.VisualBasic.ChrW(10),"        [Models.Store.tblExternalBadDebt](T1.tblExternalBadDebt_ExternalBadDebt, "& _ 
                        "T1.tblExternalBadDebt_Debtor, T1.tblExternalBadDebt_CustomerName, "& _ 
                        "T1.tblExternalBadDebt_CustomerNumber, T1.tblExternalBadDebt_ProfileClass, "& _ 
                        "T1.tblExternalBadDebt_TrxNumber, T1.tblExternalBadDebt_TrxDate, "& _ 
                        "T1.tblExternalBadDebt_LCCAgingBucket, T1.tblExternalBadDebt_AmountDueOriginal, "& _ 
                        "T1.tblExternalBadDebt_AmountDueRemaining, T1.tblExternalBadDebt_BatchNo, "& _ 
                        "T1.tblExternalBadDebt_CreatedDate, T1.tblExternalBadDebt_ModifiedDate)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    FROM ("&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        SELECT "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.ExternalBadDebt AS tblExternalBadDebt_ExternalBadDebt, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.Debtor AS tblExternalBadDebt_Debtor, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.CustomerName AS tblExternalBadDebt_CustomerName, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.CustomerNumber AS tblExternalBadDebt_CustomerNumber, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.ProfileClass AS tblExternalBadDebt_ProfileClass, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.TrxNumber AS tblExternalBadDebt_TrxNumber, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.TrxDate AS tblExternalBadDebt_TrxDate, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.LCCAgingBucket AS tblExternalBadDebt_LCCAgingBucket, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.AmountDueOriginal AS tblExternalBadDebt_AmountDueOriginal, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.AmountDueRemaining AS tblExternalBadDebt_AmountDueRemaining, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.BatchNo AS tblExternalBadDebt_BatchNo, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.CreatedDate AS tblExternalBadDebt_CreatedDate, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.ModifiedDate AS tblExternalBadDebt_ModifiedDate, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            True AS _from0"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        FROM Entities.tblExternalBadDebts AS T"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ) AS T1"))
            ' Debtor, the second argument, has the same name as a column in the
            ' tblDLCreditSubmission and tblDLInvoice views. Each view copies its own entity's
            ' value, and none of them joins to another. CustomerName and CustomerNumber, and
            ' TrxNumber and TrxDate, are two more adjacent pairs with near-identical names where a
            ' swapped alias would go unnoticed. LCCAgingBucket is passed through as stored.
            Return result
        End Function
        
        ''' <summary>
        ''' Builds the view for the tblFaculty store table from Entities.tblFaculties.
        ''' </summary>
        Private Function GetView72() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Three positional arguments: Faculty, FacultyDsc and Archive.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblFaculty", String.Concat(vbCrLf,"    SELECT VALUE -- Constructing tblFaculty",Global.Microsoft.VisualBasic.ChrW(13),Global.Microsoft.VisualBasic.ChrW(10),"        [Models.Store.tblFaculty](T1.tblFaculty_Faculty, T1.tblFaculty_"& _ 
                        "FacultyDsc, T1.tblFaculty_Archive)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    FROM ("&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        SELECT "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Faculty AS tblFaculty_Faculty, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.FacultyDsc AS tblFaculty_FacultyDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Archive AS tblFaculty_Archi"& _ 
                        "ve, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            True AS _from0"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        FROM Entities.tblFaculties AS T"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ) AS T1"))
            ' The entity set is tblFaculties, so it cannot be formed by adding "s" to the table
            ' name, as tblFunding becomes tblFundings. When editing these views in bulk, each FROM
            ' clause has to be checked on its own. The three arguments follow the usual key,
            ' description, Archive pattern.
            Return result
        End Function
        
        ''' <summary>
        ''' Builds the view for the tblFunctionLog store table from Entities.tblFunctionLogs.
        ''' </summary>
        Private Function GetView73() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Four positional arguments. FunctionCount is copied as stored, and this view does no
            ' counting.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblFunctionLog", String.Concat(vbCrLf,"    SELECT VALUE -- Constructing tblFunctionLog",Global.Microsoft.VisualBasic.ChrW(13),Global.Microsoft.VisualBasic.ChrW(10),"        [Models.Store.tblFunctionLog](T1.tblFunctionLog_FunctionLogID, "& _ 
                        "T1.tblFunctionLog_FunctionKey, T1.tblFunctionLog_UserID, T1.tblFunctionLog_FunctionCount)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    FROM ("&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        SELECT "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.FunctionLogID AS tblFunctionLog_FunctionLogID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.FunctionKey AS tblFunctionLog_FunctionKey, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.UserID AS tblFunctionLog_UserID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.FunctionCount AS tblFunctionLog_FunctionCount, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            True AS _from0"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        FROM Entities.tblFunctionLogs AS T"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ) AS T1"))
            ' FunctionLogID comes first, then FunctionKey, UserID and FunctionCount. Because there
            ' is no GROUP BY, two entities with the same FunctionKey and UserID produce two store
            ' rows, and their counts are neither merged nor summed.
            Return result
        End Function
        
        ''' <summary>
        ''' Builds the view for the tblFunding store table from Entities.tblFundings.
        ''' </summary>
        Private Function GetView74() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Four positional arguments. FundingShortDsc comes after Archive, not beside
            ' FundingDsc.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblFunding", String.Concat(vbCrLf,"    SELECT VALUE -- Constructing tblFunding",Global.Microsoft.VisualBasic.ChrW(13),Global.Microsoft.VisualBasic.ChrW(10),"        [Models.Store.tblFunding](T1.tblFunding_Funding, T1.tblFunding_F"& _ 
                        "undingDsc, T1.tblFunding_Archive, T1.tblFunding_FundingShortDsc)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    FROM ("&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        SELECT "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Funding AS tblFunding_Funding, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.FundingDsc AS tblFunding_FundingDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Archive AS tblFunding_Arch"& _ 
                        "ive, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.FundingShortDsc AS tblFunding_FundingShortDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            True AS _from0"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        FROM Entities.tblFundings AS T"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ) AS T1"))
            ' The inner SELECT also puts FundingShortDsc after Archive, matching the constructor,
            ' so both lists can be read side by side. Tracing one entity, the inner row is
            ' (Funding, FundingDsc, Archive, FundingShortDsc, True), and the constructor uses the
            ' first four values.
            Return result
        End Function
        
        ''' <summary>
        ''' Builds the view for the tblGenre store table from Entities.tblGenres.
        ''' </summary>
        Private Function GetView75() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Four positional arguments: Genre, GenreDsc, Archive and Position.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblGenre", String.Concat(vbCrLf,"    SELECT VALUE -- Constructing tblGenre",Global.Microsoft.VisualBasic.ChrW(13),Global.Microsoft.VisualBasic.ChrW(10),"        [Models.Store.tblGenre](T1.tblGenre_Genre, T1.tblGenre_GenreDsc"& _ 
                        ", T1.tblGenre_Archive, T1.tblGenre_Position)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    FROM ("&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        SELECT "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Genre AS tblGenre_Genre, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.GenreDsc AS tblGenre_GenreDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Archive AS tblGenre_"& _ 
                        "Archive, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Position AS tblGenre_Position, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            True AS _from0"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        FROM Entities.tblGenres AS T"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ) AS T1"))
            ' Position is the fourth argument and is copied unchanged. The view has no ORDER BY,
            ' so store rows carry their Position values but are not returned in that order by this
            ' query.
            Return result
        End Function
        
        ''' <summary>
        ''' Builds the view for the tblGovComposition store table from Entities.tblGovCompositions.
        ''' </summary>
        Private Function GetView76() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Five positional arguments. NumberOfGovernors is copied as stored, and no sum or
            ' check is made here.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblGovComposition", String.Concat(vbCrLf,"    SELECT VALUE -- Constructing tblGovComposition",Global.Microsoft.VisualBasic.ChrW(13),Global.Microsoft.VisualBasic.ChrW(10),"        [Models.Store.tblGovComposition](T1.tblGovComposition_GovComposition, "& _ 
                        "T1.tblGovComposition_SchoolID, T1.tblGovComposition_GovType, "& _ 
                        "T1.tblGovComposition_Voting, T1.tblGovComposition_NumberOfGovernors)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    FROM ("&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        SELECT "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.GovComposition AS tblGovComposition_GovComposition, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.SchoolID AS tblGovComposition_SchoolID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.GovType AS tblGovComposition_GovType, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.Voting AS tblGovComposition_Voting, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.NumberOfGovernors AS tblGovComposition_NumberOfGovernors, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            True AS _from0"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        FROM Entities.tblGovCompositions AS T"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ) AS T1"))
            ' SchoolID, GovType and Voting fill positions two to four, and NumberOfGovernors fills
            ' the fifth. The view copies each entity into exactly one row, so several rows with
            ' the same SchoolID and GovType pass through unchanged.
            Return result
        End Function
        
        ''' <summary>
        ''' Builds the view for the tblGovDisclosureDoc store table from
        ''' Entities.tblGovDisclosureDocs.
        ''' </summary>
        Private Function GetView77() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Eight positional arguments. Five of them are dates in a fixed order: requested,
            ' cleared, expires, received, chase. They depend on position alone, so any reordering
            ' in the store type must be repeated here.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblGovDisclosureDoc", String.Concat(vbCrLf,"    SELECT VALUE -- Constructing tblGovDisclosureDoc",Global.Microsoft.VisualBasic.ChrW(13),Global.Microsoft.VisualBasic.ChrW(10),"        [Models.Store.tblGovDisclosureDoc](T1.tblGovDisclosureDoc_GovDisclosureDoc, "& _ 
                        "T1.tblGovDisclosureDoc_GovDisclosureDocType, T1.tblGovDisclosureDoc_Governor, "& _ 
                        "T1.tblGovDisclosureDoc_DateRequested, T1.tblGovDisclosureDoc_DateCleared, "& _ 
                        "T1.tblGovDisclosureDoc_DateExpires, T1.tblGovDisclosureDoc_DateReceived, "& _ 
                        "T1.tblGovDisclosureDoc_DateChase)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    FROM ("&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        SELECT "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.GovDisclosureDoc AS tblGovDisclosureDoc_GovDisclosureDoc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.GovDisclosureDocType AS tblGovDisclosureDoc_GovDisclosureDocType, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.Governor AS tblGovDisclosureDoc_Governor, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.DateRequested AS tblGovDisclosureDoc_DateRequested, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.DateCleared AS tblGovDisclosureDoc_DateCleared, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.DateExpires AS tblGovDisclosureDoc_DateExpires, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.DateReceived AS tblGovDisclosureDoc_DateReceived, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            T.DateChase AS tblGovDisclosureDoc_DateChase, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                        "            True AS _from0"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        FROM Entities.tblGovDisclosureDocs AS T"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ) AS T1"))
            ' GovDisclosureDocType and Governor follow the key and come before the five dates.
            ' Governor is copied as a plain value and is not looked up anywhere. This is the last
            ' view in this part of the class. Like every other view here, it depends on the CR LF
            ' after its header remark, the ModelsStoreContainer key prefix and the Entities set
            ' prefix matching the model exactly.
            Return result
        End Function
        
    End Class
    
End Namespace
