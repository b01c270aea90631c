' Supplies the Entity SQL mapping views for three pairs of extents: the resource view, the
' resource hire/loan view and the sessions view. Each of these exists once in the store container
' ModelsStoreContainer and once in the conceptual container Entities. Each private function takes
' no input and returns a KeyValuePair whose key names the extent being defined and whose value is
' the Entity SQL text that defines it. The functions come in mirrored pairs: the even-numbered one
' builds the store extent from the conceptual entity set, and the next odd-numbered one builds the
' conceptual set back from the store extent, listing the same columns in the same order. No state
' is shared, since each call builds a fresh string, so the functions can be called in any order
' and any number of times.
Imports System.Data.Mapping
Imports System.Text

Namespace Edm_EntityMappingGeneratedViews

    ''' <summary>
    ''' Implements an Entity View Container that contains all query views for this mapping.
    ''' </summary>
    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits System.Data.Mapping.EntityViewContainer

        ''' <summary>
        ''' Defines the store extent ModelsStoreContainer.vwResource as a projection over the
        ''' conceptual set Entities.vwResources, so the key names the store side while the FROM
        ''' clause names the conceptual side. GetView571 is its mirror, and a column added, removed
        ''' or renamed here needs the matching edit there so the two directions stay consistent.
        ''' </summary>
        Private Function GetView570() As KeyValuePair(Of String, String)

            ' The number is only an initial capacity. StringBuilder grows past it if the text
            ' becomes longer, so editing the query never needs this value changed for correctness,
            ' only to avoid an extra reallocation.
            Dim builder As New System.Text.StringBuilder(2922)
            ' The bracketed name is an Entity SQL type constructor. Its arguments bind to the
            ' members of Models.Store.vwResource by position, not by alias name, so the argument
            ' list that follows must keep that type's member order. The text after -- is an Entity
            ' SQL comment and has no effect on the result.
            builder.Append(vbCrLf & "    SELECT VALUE -- Constructing vwResource" & vbCrLf & "        [Models.Store.vwResource]")
            ' Literals are cut at fixed widths without regard to token boundaries, so a name such
            ' as vwResource_DisposedOfReason straddles two Append calls. Search the joined text
            ' rather than single lines, and when editing, make sure the pieces still concatenate
            ' into valid identifiers and separators.
            builder.Append("(T1.vwResource_SerialNo, T1.vwResource_RefID, T1.vwResource_PurchaseDate, T1.vwR")
            builder.Append("esource_Model, T1.vwResource_Make, T1.vwResource_CurrentValue, T1.vwResource_Dis")
            builder.Append("posedOfReason, T1.vwResource_DisposedOfDate, T1.vwResource_ResourceStatus, T1.vw")
            builder.Append("Resource_OriginalValue, T1.vwResource_Supplier, T1.vwResource_OrderNo, T1.vwReso")
            builder.Append("urce_SuppliersInvoiceNo, T1.vwResource_ResourceFunction, T1.vwResource_Insurance")
            builder.Append("Value, T1.vwResource_InsuranceRef, T1.vwResource_Owner, T1.vwResource_Variation,")
            builder.Append(" T1.vwResource_LocationSection, T1.vwResource_DateLastTested, T1.vwResource_Date")
            builder.Append("LastStockTake, T1.vwResource_Archive, T1.vwResource_Barcode, T1.vwResource_Resou")
            builder.Append("rceTypeDsc, T1.vwResource_ResourceGroupDsc, T1.vwResource_ResourceCategoryDsc, T")
            builder.Append("1.vwResource_ResourceLocationDsc, T1.vwResource_ResourceID, T1.vwResource_Resour")
            builder.Append("ceType, T1.vwResource_ResourceLocation, T1.vwResource_ResourceGroup, T1.vwResour")
            ' The inner subquery starts here. It renames each source column T.X to the alias
            ' vwResource_X, and the outer constructor reads those aliases through T1. For example,
            ' T.SerialNo becomes vwResource_SerialNo, which is the first constructor argument, so
            ' it fills the first member of the store type; T.ResourceCategory ends up as the last
            ' argument.
            builder.Append("ce_ResourceCategory)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.SerialNo AS vwR")
            builder.Append("esource_SerialNo, " & vbCrLf & "            T.RefID AS vwResource_RefID, " & vbCrLf & "            T.Pur")
            builder.Append("chaseDate AS vwResource_PurchaseDate, " & vbCrLf & "            T.Model AS vwResource_Model,")
            builder.Append(" " & vbCrLf & "            T.Make AS vwResource_Make, " & vbCrLf & "            T.CurrentValue AS vwReso")
            builder.Append("urce_CurrentValue, " & vbCrLf & "            T.DisposedOfReason AS vwResource_DisposedOfReas")
            builder.Append("on, " & vbCrLf & "            T.DisposedOfDate AS vwResource_DisposedOfDate, " & vbCrLf & "            T")
            builder.Append(".ResourceStatus AS vwResource_ResourceStatus, " & vbCrLf & "            T.OriginalValue AS v")
            builder.Append("wResource_OriginalValue, " & vbCrLf & "            T.Supplier AS vwResource_Supplier, " & vbCrLf & "    ")
            builder.Append("        T.OrderNo AS vwResource_OrderNo, " & vbCrLf & "            T.SuppliersInvoiceNo AS v")
            builder.Append("wResource_SuppliersInvoiceNo, " & vbCrLf & "            T.ResourceFunction AS vwResource_Res")
            builder.Append("ourceFunction, " & vbCrLf & "            T.InsuranceValue AS vwResource_InsuranceValue, " & vbCrLf & "  ")
            builder.Append("          T.InsuranceRef AS vwResource_InsuranceRef, " & vbCrLf & "            T.Owner AS vw")
            builder.Append("Resource_Owner, " & vbCrLf & "            T.Variation AS vwResource_Variation, " & vbCrLf & "           ")
            builder.Append(" T.LocationSection AS vwResource_LocationSection, " & vbCrLf & "            T.DateLastTested")
            builder.Append(" AS vwResource_DateLastTested, " & vbCrLf & "            T.DateLastStockTake AS vwResource_D")
            builder.Append("ateLastStockTake, " & vbCrLf & "            T.Archive AS vwResource_Archive, " & vbCrLf & "            T")
            builder.Append(".Barcode AS vwResource_Barcode, " & vbCrLf & "            T.ResourceTypeDsc AS vwResource_Re")
            builder.Append("sourceTypeDsc, " & vbCrLf & "            T.ResourceGroupDsc AS vwResource_ResourceGroupDsc, ")
            builder.Append(vbCrLf & "            T.ResourceCategoryDsc AS vwResource_ResourceCategoryDsc, " & vbCrLf & "       ")
            builder.Append("     T.ResourceLocationDsc AS vwResource_ResourceLocationDsc, " & vbCrLf & "            T.Re")
            builder.Append("sourceID AS vwResource_ResourceID, " & vbCrLf & "            T.ResourceType AS vwResource_Re")
            builder.Append("sourceType, " & vbCrLf & "            T.ResourceLocation AS vwResource_ResourceLocation, " & vbCrLf & " ")
            builder.Append("           T.ResourceGroup AS vwResource_ResourceGroup, " & vbCrLf & "            T.Resource")
            builder.Append("Category AS vwResource_ResourceCategory, " & vbCrLf & "            True AS _from0" & vbCrLf & "        F")
            ' The source is the conceptual entity set Entities.vwResources, plural, while the
            ' store extent named in the key is the singular vwResource. Each name must be spelled
            ' exactly as its own container declares it, or the query will not resolve.
            builder.Append("ROM Entities.vwResources AS T" & vbCrLf & "    ) AS T1")

            ' The key is the container-qualified extent name and the value is the complete query.
            ' ToString is called once, after all appends, and the builder is discarded when the
            ' function returns.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.vwResource", builder.ToString())

        End Function

        ''' <summary>
        ''' Mirror of GetView570. It defines the conceptual set Entities.vwResources by reading the
        ''' store extent ModelsStoreContainer.vwResource and constructing Models.vwResource
        ''' instances with the same column list in the same order.
        ''' </summary>
        Private Function GetView571() As KeyValuePair(Of String, String)

            ' The capacity is 6 more than in GetView570, which matches how the text differs.
            ' Dropping "Store." from the type name removes 6 characters, the FROM name
            ' ModelsStoreContainer.vwResource is 11 longer than Entities.vwResources, and the
            ' plural in the -- comment adds 1, giving 11 + 1 - 6 = 6.
            Dim builder As New System.Text.StringBuilder(2928)
            ' Constructs the conceptual type Models.vwResource. As in GetView570, the arguments
            ' bind by position, so their order must follow that type's member order. The list here
            ' runs in the same order as the store-side list.
            builder.Append(vbCrLf & "    SELECT VALUE -- Constructing vwResources" & vbCrLf & "        [Models.vwResource](T1.v")
            builder.Append("wResource_SerialNo, T1.vwResource_RefID, T1.vwResource_PurchaseDate, T1.vwResour")
            builder.Append("ce_Model, T1.vwResource_Make, T1.vwResource_CurrentValue, T1.vwResource_Disposed")
            builder.Append("OfReason, T1.vwResource_DisposedOfDate, T1.vwResource_ResourceStatus, T1.vwResou")
            builder.Append("rce_OriginalValue, T1.vwResource_Supplier, T1.vwResource_OrderNo, T1.vwResource_")
            builder.Append("SuppliersInvoiceNo, T1.vwResource_ResourceFunction, T1.vwResource_InsuranceValue")
            builder.Append(", T1.vwResource_InsuranceRef, T1.vwResource_Owner, T1.vwResource_Variation, T1.v")
            builder.Append("wResource_LocationSection, T1.vwResource_DateLastTested, T1.vwResource_DateLastS")
            builder.Append("tockTake, T1.vwResource_Archive, T1.vwResource_Barcode, T1.vwResource_ResourceTy")
            builder.Append("peDsc, T1.vwResource_ResourceGroupDsc, T1.vwResource_ResourceCategoryDsc, T1.vwR")
            builder.Append("esource_ResourceLocationDsc, T1.vwResource_ResourceID, T1.vwResource_ResourceTyp")
            builder.Append("e, T1.vwResource_ResourceLocation, T1.vwResource_ResourceGroup, T1.vwResource_Re")
            ' The inner SELECT gives each store column the same vwResource_ alias used in
            ' GetView570. This keeps the two queries column-for-column alike, and only the source
            ' and target types differ.
            builder.Append("sourceCategory)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.SerialNo AS vwResour")
            builder.Append("ce_SerialNo, " & vbCrLf & "            T.RefID AS vwResource_RefID, " & vbCrLf & "            T.Purchase")
            builder.Append("Date AS vwResource_PurchaseDate, " & vbCrLf & "            T.Model AS vwResource_Model, " & vbCrLf & "  ")
            builder.Append("          T.Make AS vwResource_Make, " & vbCrLf & "            T.CurrentValue AS vwResource_")
            ' The CR and LF of one line break are split between this Append and the next. Joined,
            ' they still form a single CRLF, so the resulting text is unchanged. If the split
            ' point is moved, keep both halves.
            builder.Append("CurrentValue, " & vbCrLf & "            T.DisposedOfReason AS vwResource_DisposedOfReason, " & vbCr)
            builder.Append(vbLf & "            T.DisposedOfDate AS vwResource_DisposedOfDate, " & vbCrLf & "            T.Reso")
            builder.Append("urceStatus AS vwResource_ResourceStatus, " & vbCrLf & "            T.OriginalValue AS vwReso")
            builder.Append("urce_OriginalValue, " & vbCrLf & "            T.Supplier AS vwResource_Supplier, " & vbCrLf & "         ")
            builder.Append("   T.OrderNo AS vwResource_OrderNo, " & vbCrLf & "            T.SuppliersInvoiceNo AS vwReso")
            builder.Append("urce_SuppliersInvoiceNo, " & vbCrLf & "            T.ResourceFunction AS vwResource_Resource")
            builder.Append("Function, " & vbCrLf & "            T.InsuranceValue AS vwResource_InsuranceValue, " & vbCrLf & "       ")
            builder.Append("     T.InsuranceRef AS vwResource_InsuranceRef, " & vbCrLf & "            T.Owner AS vwResou")
            builder.Append("rce_Owner, " & vbCrLf & "            T.Variation AS vwResource_Variation, " & vbCrLf & "            T.Lo")
            builder.Append("cationSection AS vwResource_LocationSection, " & vbCrLf & "            T.DateLastTested AS v")
            builder.Append("wResource_DateLastTested, " & vbCrLf & "            T.DateLastStockTake AS vwResource_DateLa")
            builder.Append("stStockTake, " & vbCrLf & "            T.Archive AS vwResource_Archive, " & vbCrLf & "            T.Barc")
            builder.Append("ode AS vwResource_Barcode, " & vbCrLf & "            T.ResourceTypeDsc AS vwResource_Resourc")
            builder.Append("eTypeDsc, " & vbCrLf & "            T.ResourceGroupDsc AS vwResource_ResourceGroupDsc, " & vbCrLf & "   ")
            builder.Append("         T.ResourceCategoryDsc AS vwResource_ResourceCategoryDsc, " & vbCrLf & "            ")
            builder.Append("T.ResourceLocationDsc AS vwResource_ResourceLocationDsc, " & vbCrLf & "            T.Resourc")
            builder.Append("eID AS vwResource_ResourceID, " & vbCrLf & "            T.ResourceType AS vwResource_Resourc")
            builder.Append("eType, " & vbCrLf & "            T.ResourceLocation AS vwResource_ResourceLocation, " & vbCrLf & "      ")
            builder.Append("      T.ResourceGroup AS vwResource_ResourceGroup, " & vbCrLf & "            T.ResourceCateg")
            ' Reads the store extent ModelsStoreContainer.vwResource, which is exactly the key
            ' GetView570 returns. This closes the round trip between the two containers.
            builder.Append("ory AS vwResource_ResourceCategory, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM M")
            builder.Append("odelsStoreContainer.vwResource AS T" & vbCrLf & "    ) AS T1")

            ' The key is the conceptual set name, which is the same name GetView570 reads FROM.
            Return New KeyValuePair(Of String, String)("Entities.vwResources", builder.ToString())

        End Function

        ''' <summary>
        ''' Store-side view for the hire/loan extent. It follows the same shape as GetView570: it
        ''' reads Entities.vwResourceHireLoans, aliases each column, and constructs
        ''' Models.Store.vwResourceHireLoan under the key ModelsStoreContainer.vwResourceHireLoan.
        ''' GetView573 is its mirror.
        ''' </summary>
        Private Function GetView572() As KeyValuePair(Of String, String)

            ' Only an initial capacity, as in GetView570. An inaccurate value affects allocation,
            ' not the returned text.
            Dim builder As New System.Text.StringBuilder(3940)
            ' Type constructor for Models.Store.vwResourceHireLoan. The arguments are positional,
            ' so the order, from HireType first to IsHire last, must match the type's member
            ' order.
            builder.Append(vbCrLf & "    SELECT VALUE -- Constructing vwResourceHireLoan" & vbCrLf & "        [Models.Store.vwR")
            builder.Append("esourceHireLoan](T1.vwResourceHireLoan_HireType, T1.vwResourceHireLoan_DateHireA")
            builder.Append("greementEnds, T1.vwResourceHireLoan_DatePrintHireAgreement, T1.vwResourceHireLoa")
            builder.Append("n_DateSignedHireAgreement, T1.vwResourceHireLoan_HirerName, T1.vwResourceHireLoa")
            builder.Append("n_HirerAddress1, T1.vwResourceHireLoan_HirerAddress2, T1.vwResourceHireLoan_Hire")
            builder.Append("rTown, T1.vwResourceHireLoan_HirerCounty, T1.vwResourceHireLoan_HirerPostCode, T")
            builder.Append("1.vwResourceHireLoan_PupilName, T1.vwResourceHireLoan_TeacherName, T1.vwResource")
            builder.Append("HireLoan_DebtorName, T1.vwResourceHireLoan_DebtorAddress1, T1.vwResourceHireLoan")
            builder.Append("_DebtorAddress2, T1.vwResourceHireLoan_DebtorTown, T1.vwResourceHireLoan_DebtorC")
            builder.Append("ounty, T1.vwResourceHireLoan_DebtorPostCode, T1.vwResourceHireLoan_School, T1.vw")
            builder.Append("ResourceHireLoan_ContactID, T1.vwResourceHireLoan_ResourceID, T1.vwResourceHireL")
            builder.Append("oan_DateProvided, T1.vwResourceHireLoan_DateReturned, T1.vwResourceHireLoan_Acti")
            builder.Append("vityRateDsc, T1.vwResourceHireLoan_ActivityRateShortDsc, T1.vwResourceHireLoan_H")
            builder.Append("ireorLoan, T1.vwResourceHireLoan_TeacherID, T1.vwResourceHireLoan_Debtor, T1.vwR")
            builder.Append("esourceHireLoan_DateOfAgreement, T1.vwResourceHireLoan_DateReturnDue, T1.vwResou")
            builder.Append("rceHireLoan_ResourceHireLoanRequirement, T1.vwResourceHireLoan_AssignmentNotes, ")
            builder.Append("T1.vwResourceHireLoan_HireNotes, T1.vwResourceHireLoan_ResourceHireLoanAssignmen")
            ' The constructor's argument list closes after IsHire, and the inner subquery begins.
            ' Here each T.X is renamed to vwResourceHireLoan_X. For example, T.HireType becomes
            ' vwResourceHireLoan_HireType, the first constructor argument, and T.IsHire becomes
            ' vwResourceHireLoan_IsHire, the last.
            builder.Append("t, T1.vwResourceHireLoan_HireID, T1.vwResourceHireLoan_IsHire)" & vbCrLf & "    FROM (" & vbCrLf & "    ")
            builder.Append("    SELECT " & vbCrLf & "            T.HireType AS vwResourceHireLoan_HireType, " & vbCrLf & "          ")
            builder.Append("  T.DateHireAgreementEnds AS vwResourceHireLoan_DateHireAgreementEnds, " & vbCrLf & "       ")
            builder.Append("     T.DatePrintHireAgreement AS vwResourceHireLoan_DatePrintHireAgreement, " & vbCrLf & "  ")
            builder.Append("          T.DateSignedHireAgreement AS vwResourceHireLoan_DateSignedHireAgreemen")
            builder.Append("t, " & vbCrLf & "            T.HirerName AS vwResourceHireLoan_HirerName, " & vbCrLf & "            T.Hi")
            builder.Append("rerAddress1 AS vwResourceHireLoan_HirerAddress1, " & vbCrLf & "            T.HirerAddress2 A")
            builder.Append("S vwResourceHireLoan_HirerAddress2, " & vbCrLf & "            T.HirerTown AS vwResourceHireL")
            builder.Append("oan_HirerTown, " & vbCrLf & "            T.HirerCounty AS vwResourceHireLoan_HirerCounty, " & vbCrLf)
            builder.Append("            T.HirerPostCode AS vwResourceHireLoan_HirerPostCode, " & vbCrLf & "            T")
            builder.Append(".PupilName AS vwResourceHireLoan_PupilName, " & vbCrLf & "            T.TeacherName AS vwRes")
            builder.Append("ourceHireLoan_TeacherName, " & vbCrLf & "            T.DebtorName AS vwResourceHireLoan_Debt")
            builder.Append("orName, " & vbCrLf & "            T.DebtorAddress1 AS vwResourceHireLoan_DebtorAddress1, " & vbCrLf & " ")
            builder.Append("           T.DebtorAddress2 AS vwResourceHireLoan_DebtorAddress2, " & vbCrLf & "            ")
            builder.Append("T.DebtorTown AS vwResourceHireLoan_DebtorTown, " & vbCrLf & "            T.DebtorCounty AS v")
            builder.Append("wResourceHireLoan_DebtorCounty, " & vbCrLf & "            T.DebtorPostCode AS vwResourceHire")
            builder.Append("Loan_DebtorPostCode, " & vbCrLf & "            T.School AS vwResourceHireLoan_School, " & vbCrLf & "    ")
            builder.Append("        T.ContactID AS vwResourceHireLoan_ContactID, " & vbCrLf & "            T.ResourceID ")
            builder.Append("AS vwResourceHireLoan_ResourceID, " & vbCrLf & "            T.DateProvided AS vwResourceHire")
            builder.Append("Loan_DateProvided, " & vbCrLf & "            T.DateReturned AS vwResourceHireLoan_DateReturn")
            builder.Append("ed, " & vbCrLf & "            T.ActivityRateDsc AS vwResourceHireLoan_ActivityRateDsc, " & vbCrLf & "   ")
            builder.Append("         T.ActivityRateShortDsc AS vwResourceHireLoan_ActivityRateShortDsc, " & vbCrLf & "  ")
            builder.Append("          T.HireorLoan AS vwResourceHireLoan_HireorLoan, " & vbCrLf & "            T.Teacher")
            builder.Append("ID AS vwResourceHireLoan_TeacherID, " & vbCrLf & "            T.Debtor AS vwResourceHireLoan")
            builder.Append("_Debtor, " & vbCrLf & "            T.DateOfAgreement AS vwResourceHireLoan_DateOfAgreement, ")
            builder.Append(vbCrLf & "            T.DateReturnDue AS vwResourceHireLoan_DateReturnDue, " & vbCrLf & "           ")
            builder.Append(" T.ResourceHireLoanRequirement AS vwResourceHireLoan_ResourceHireLoanRequirement")
            builder.Append(", " & vbCrLf & "            T.AssignmentNotes AS vwResourceHireLoan_AssignmentNotes, " & vbCrLf & "     ")
            builder.Append("       T.HireNotes AS vwResourceHireLoan_HireNotes, " & vbCrLf & "            T.ResourceHire")
            builder.Append("LoanAssignment AS vwResourceHireLoan_ResourceHireLoanAssignment, " & vbCrLf & "            T")
            builder.Append(".HireID AS vwResourceHireLoan_HireID, " & vbCrLf & "            T.IsHire AS vwResourceHireLo")
            ' The FROM clause reads the conceptual set Entities.vwResourceHireLoans, plural, while
            ' the key below names the singular store extent vwResourceHireLoan. This mirrors the
            ' naming split seen in GetView570.
            builder.Append("an_IsHire, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM Entities.vwResourceHireLoa")
            builder.Append("ns AS T" & vbCrLf & "    ) AS T1")

            ' The key names the store extent this query defines. It is also the extent GetView573
            ' reads FROM.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.vwResourceHireLoan", builder.ToString())

        End Function

        ''' <summary>
        ''' Mirror of GetView572. It defines the conceptual set Entities.vwResourceHireLoans from
        ''' the store extent, constructing Models.vwResourceHireLoan with the same columns in the
        ''' same order.
        ''' </summary>
        Private Function GetView573() As KeyValuePair(Of String, String)

            ' The capacity is 6 more than in GetView572, for the same reason as the resource pair.
            ' Dropping "Store." costs 6, ModelsStoreContainer.vwResourceHireLoan is 11 longer than
            ' Entities.vwResourceHireLoans, and the plural in the -- comment adds 1.
            Dim builder As New System.Text.StringBuilder(3946)
            ' Positional constructor for the conceptual type. A column added to GetView572 must be
            ' inserted here at the same position and also in the inner SELECT below.
            builder.Append(vbCrLf & "    SELECT VALUE -- Constructing vwResourceHireLoans" & vbCrLf & "        [Models.vwResour")
            builder.Append("ceHireLoan](T1.vwResourceHireLoan_HireType, T1.vwResourceHireLoan_DateHireAgreem")
            builder.Append("entEnds, T1.vwResourceHireLoan_DatePrintHireAgreement, T1.vwResourceHireLoan_Dat")
            builder.Append("eSignedHireAgreement, T1.vwResourceHireLoan_HirerName, T1.vwResourceHireLoan_Hir")
            builder.Append("erAddress1, T1.vwResourceHireLoan_HirerAddress2, T1.vwResourceHireLoan_HirerTown")
            builder.Append(", T1.vwResourceHireLoan_HirerCounty, T1.vwResourceHireLoan_HirerPostCode, T1.vwR")
            builder.Append("esourceHireLoan_PupilName, T1.vwResourceHireLoan_TeacherName, T1.vwResourceHireL")
            builder.Append("oan_DebtorName, T1.vwResourceHireLoan_DebtorAddress1, T1.vwResourceHireLoan_Debt")
            builder.Append("orAddress2, T1.vwResourceHireLoan_DebtorTown, T1.vwResourceHireLoan_DebtorCounty")
            builder.Append(", T1.vwResourceHireLoan_DebtorPostCode, T1.vwResourceHireLoan_School, T1.vwResou")
            builder.Append("rceHireLoan_ContactID, T1.vwResourceHireLoan_ResourceID, T1.vwResourceHireLoan_D")
            builder.Append("ateProvided, T1.vwResourceHireLoan_DateReturned, T1.vwResourceHireLoan_ActivityR")
            builder.Append("ateDsc, T1.vwResourceHireLoan_ActivityRateShortDsc, T1.vwResourceHireLoan_Hireor")
            builder.Append("Loan, T1.vwResourceHireLoan_TeacherID, T1.vwResourceHireLoan_Debtor, T1.vwResour")
            builder.Append("ceHireLoan_DateOfAgreement, T1.vwResourceHireLoan_DateReturnDue, T1.vwResourceHi")
            builder.Append("reLoan_ResourceHireLoanRequirement, T1.vwResourceHireLoan_AssignmentNotes, T1.vw")
            builder.Append("ResourceHireLoan_HireNotes, T1.vwResourceHireLoan_ResourceHireLoanAssignment, T1")
            ' The inner subquery uses the same vwResourceHireLoan_ aliases as GetView572. Each
            ' alias only has to match between this SELECT and the constructor above within the
            ' same string.
            builder.Append(".vwResourceHireLoan_HireID, T1.vwResourceHireLoan_IsHire)" & vbCrLf & "    FROM (" & vbCrLf & "        S")
            builder.Append("ELECT " & vbCrLf & "            T.HireType AS vwResourceHireLoan_HireType, " & vbCrLf & "            T.D")
            builder.Append("ateHireAgreementEnds AS vwResourceHireLoan_DateHireAgreementEnds, " & vbCrLf & "            ")
            builder.Append("T.DatePrintHireAgreement AS vwResourceHireLoan_DatePrintHireAgreement, " & vbCrLf & "       ")
            builder.Append("     T.DateSignedHireAgreement AS vwResourceHireLoan_DateSignedHireAgreement, " & vbCrLf)
            builder.Append("            T.HirerName AS vwResourceHireLoan_HirerName, " & vbCrLf & "            T.HirerAd")
            builder.Append("dress1 AS vwResourceHireLoan_HirerAddress1, " & vbCrLf & "            T.HirerAddress2 AS vwR")
            builder.Append("esourceHireLoan_HirerAddress2, " & vbCrLf & "            T.HirerTown AS vwResourceHireLoan_H")
            builder.Append("irerTown, " & vbCrLf & "            T.HirerCounty AS vwResourceHireLoan_HirerCounty, " & vbCrLf & "     ")
            builder.Append("       T.HirerPostCode AS vwResourceHireLoan_HirerPostCode, " & vbCrLf & "            T.Pupi")
            builder.Append("lName AS vwResourceHireLoan_PupilName, " & vbCrLf & "            T.TeacherName AS vwResource")
            builder.Append("HireLoan_TeacherName, " & vbCrLf & "            T.DebtorName AS vwResourceHireLoan_DebtorNam")
            builder.Append("e, " & vbCrLf & "            T.DebtorAddress1 AS vwResourceHireLoan_DebtorAddress1, " & vbCrLf & "      ")
            builder.Append("      T.DebtorAddress2 AS vwResourceHireLoan_DebtorAddress2, " & vbCrLf & "            T.Deb")
            builder.Append("torTown AS vwResourceHireLoan_DebtorTown, " & vbCrLf & "            T.DebtorCounty AS vwReso")
            builder.Append("urceHireLoan_DebtorCounty, " & vbCrLf & "            T.DebtorPostCode AS vwResourceHireLoan_")
            builder.Append("DebtorPostCode, " & vbCrLf & "            T.School AS vwResourceHireLoan_School, " & vbCrLf & "         ")
            builder.Append("   T.ContactID AS vwResourceHireLoan_ContactID, " & vbCrLf & "            T.ResourceID AS vw")
            builder.Append("ResourceHireLoan_ResourceID, " & vbCrLf & "            T.DateProvided AS vwResourceHireLoan_")
            ' Another CRLF split across two Append calls. The vbCr at the end of this line and the
            ' vbLf at the start of the next join into one line break.
            builder.Append("DateProvided, " & vbCrLf & "            T.DateReturned AS vwResourceHireLoan_DateReturned, " & vbCr)
            builder.Append(vbLf & "            T.ActivityRateDsc AS vwResourceHireLoan_ActivityRateDsc, " & vbCrLf & "        ")
            builder.Append("    T.ActivityRateShortDsc AS vwResourceHireLoan_ActivityRateShortDsc, " & vbCrLf & "       ")
            builder.Append("     T.HireorLoan AS vwResourceHireLoan_HireorLoan, " & vbCrLf & "            T.TeacherID AS")
            builder.Append(" vwResourceHireLoan_TeacherID, " & vbCrLf & "            T.Debtor AS vwResourceHireLoan_Debt")
            builder.Append("or, " & vbCrLf & "            T.DateOfAgreement AS vwResourceHireLoan_DateOfAgreement, " & vbCrLf & "   ")
            builder.Append("         T.DateReturnDue AS vwResourceHireLoan_DateReturnDue, " & vbCrLf & "            T.Re")
            builder.Append("sourceHireLoanRequirement AS vwResourceHireLoan_ResourceHireLoanRequirement, " & vbCrLf & " ")
            builder.Append("           T.AssignmentNotes AS vwResourceHireLoan_AssignmentNotes, " & vbCrLf & "          ")
            builder.Append("  T.HireNotes AS vwResourceHireLoan_HireNotes, " & vbCrLf & "            T.ResourceHireLoanA")
            builder.Append("ssignment AS vwResourceHireLoan_ResourceHireLoanAssignment, " & vbCrLf & "            T.Hire")
            builder.Append("ID AS vwResourceHireLoan_HireID, " & vbCrLf & "            T.IsHire AS vwResourceHireLoan_Is")
            ' Reads the store extent ModelsStoreContainer.vwResourceHireLoan, which is the key
            ' that GetView572 defines.
            builder.Append("Hire, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM ModelsStoreContainer.vwResource")
            builder.Append("HireLoan AS T" & vbCrLf & "    ) AS T1")

            ' The key is the conceptual set name, which is the extent GetView572 reads FROM.
            Return New KeyValuePair(Of String, String)("Entities.vwResourceHireLoans", builder.ToString())

        End Function

        ''' <summary>
        ''' Store-side view for sessions. Unlike the resource and hire/loan pairs, both sets here
        ''' are named vwSessions, in Entities and in ModelsStoreContainer. The store type is
        ''' Models.Store.vwSessions. GetView575 is its mirror.
        ''' </summary>
        Private Function GetView574() As KeyValuePair(Of String, String)

            ' Initial capacity only. There is no mirror builder to compare against, because
            ' GetView575 builds its text without a StringBuilder.
            Dim builder As New System.Text.StringBuilder(2077)
            ' Positional constructor for Models.Store.vwSessions. The aliases read from T1 use the
            ' vwSessions_ prefix, and the argument order, from DiaryVenueId to OrgDayOfWeek, must
            ' follow the type's member order.
            builder.Append(vbCrLf & "    SELECT VALUE -- Constructing vwSessions" & vbCrLf & "        [Models.Store.vwSessions]")
            builder.Append("(T1.vwSessions_DiaryVenueId, T1.vwSessions_SessionNo, T1.vwSessions_SessionMakeU")
            builder.Append("pNo, T1.vwSessions_ExtraSession, T1.vwSessions_StartDateTime, T1.vwSessions_Dura")
            builder.Append("tion, T1.vwSessions_VenueRoom, T1.vwSessions_VenueRoomDsc, T1.vwSessions_Modifie")
            builder.Append("d, T1.vwSessions_OrgStartDateTime, T1.vwSessions_OrgDuration, T1.vwSessions_OrgV")
            builder.Append("enueRoom, T1.vwSessions_OrgVenueRoomDsc, T1.vwSessions_DiaryVenueTaskResult, T1.")
            builder.Append("vwSessions_DiaryVenueTaskResultDsc, T1.vwSessions_Schedule, T1.vwSessions_Provis")
            builder.Append("ion, T1.vwSessions_ActivityPlan, T1.vwSessions_DayOfWeekNo, T1.vwSessions_DayOfW")
            ' Inner subquery. Each T.X becomes vwSessions_X; for example, T.DiaryVenueId becomes
            ' vwSessions_DiaryVenueId and fills the first constructor argument.
            builder.Append("eek, T1.vwSessions_OrgDayOfWeekNo, T1.vwSessions_OrgDayOfWeek)" & vbCrLf & "    FROM (" & vbCrLf & "    ")
            builder.Append("    SELECT " & vbCrLf & "            T.DiaryVenueId AS vwSessions_DiaryVenueId, " & vbCrLf & "          ")
            builder.Append("  T.SessionNo AS vwSessions_SessionNo, " & vbCrLf & "            T.SessionMakeUpNo AS vwSess")
            ' The CRLF is split across this Append and the next. Joined, it is still a single line
            ' break.
            builder.Append("ions_SessionMakeUpNo, " & vbCrLf & "            T.ExtraSession AS vwSessions_ExtraSession, " & vbCr)
            builder.Append(vbLf & "            T.StartDateTime AS vwSessions_StartDateTime, " & vbCrLf & "            T.Durati")
            builder.Append("on AS vwSessions_Duration, " & vbCrLf & "            T.VenueRoom AS vwSessions_VenueRoom, " & vbCrLf)
            builder.Append("            T.VenueRoomDsc AS vwSessions_VenueRoomDsc, " & vbCrLf & "            T.Modified ")
            builder.Append("AS vwSessions_Modified, " & vbCrLf & "            T.OrgStartDateTime AS vwSessions_OrgStartD")
            builder.Append("ateTime, " & vbCrLf & "            T.OrgDuration AS vwSessions_OrgDuration, " & vbCrLf & "            T.")
            builder.Append("OrgVenueRoom AS vwSessions_OrgVenueRoom, " & vbCrLf & "            T.OrgVenueRoomDsc AS vwSe")
            builder.Append("ssions_OrgVenueRoomDsc, " & vbCrLf & "            T.DiaryVenueTaskResult AS vwSessions_Diary")
            builder.Append("VenueTaskResult, " & vbCrLf & "            T.DiaryVenueTaskResultDsc AS vwSessions_DiaryVenu")
            builder.Append("eTaskResultDsc, " & vbCrLf & "            T.Schedule AS vwSessions_Schedule, " & vbCrLf & "            T")
            builder.Append(".Provision AS vwSessions_Provision, " & vbCrLf & "            T.ActivityPlan AS vwSessions_A")
            builder.Append("ctivityPlan, " & vbCrLf & "            T.DayOfWeekNo AS vwSessions_DayOfWeekNo, " & vbCrLf & "          ")
            builder.Append("  T.DayOfWeek AS vwSessions_DayOfWeek, " & vbCrLf & "            T.OrgDayOfWeekNo AS vwSessi")
            builder.Append("ons_OrgDayOfWeekNo, " & vbCrLf & "            T.OrgDayOfWeek AS vwSessions_OrgDayOfWeek, " & vbCrLf & " ")
            ' Reads the conceptual set Entities.vwSessions, and the key below names the store
            ' extent that this projection defines.
            builder.Append("           True AS _from0" & vbCrLf & "        FROM Entities.vwSessions AS T" & vbCrLf & "    ) AS T1")

            ' The key is the store extent, which is also the source GetView575 reads FROM.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.vwSessions", builder.ToString())

        End Function

        ''' <summary>
        ''' Mirror of GetView574. It defines Entities.vwSessions from
        ''' ModelsStoreContainer.vwSessions but constructs the singular conceptual type
        ''' Models.vwSession and uses the alias prefix vwSession_ instead of vwSessions_. The
        ''' aliases are local to this query, so the prefix only has to agree between the inner
        ''' SELECT and the constructor below. Column order still has to follow GetView574.
        ''' </summary>
        Private Function GetView575() As KeyValuePair(Of String, String)

            ' Built with a single & expression instead of a StringBuilder, so there is no capacity
            ' to keep in step. Each piece begins with vbCrLf, which gives the same layout as the
            ' builder versions: a leading line break, then one clause or column per line.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.vwSessions",
                vbCrLf & "    SELECT VALUE -- Constructing vwSessions" &
                vbCrLf & "        [Models.vwSession](T1.vwSession_DiaryVenueId, T1.vwSession_SessionNo, T1.vwSession_SessionMakeUpNo, T1.vwSession_ExtraSession, T1.vwSession_StartDateTime, T1.vwSession_Duration, T1.vwSession_VenueRoom, T1.vwSession_VenueRoomDsc, T1.vwSession_Modified, T1.vwSession_OrgStartDateTime, T1.vwSession_OrgDuration, T1.vwSession_OrgVenueRoom, T1.vwSession_OrgVenueRoomDsc, T1.vwSession_DiaryVenueTaskResult, T1.vwSession_DiaryVenueTaskResultDsc, T1.vwSession_Schedule, T1.vwSession_Provision, T1.vwSession_ActivityPlan, T1.vwSession_DayOfWeekNo, T1.vwSession_DayOfWeek, T1.vwSession_OrgDayOfWeekNo, T1.vwSession_OrgDayOfWeek)" &
                vbCrLf & "    FROM (" &
                vbCrLf & "        SELECT " &
                vbCrLf & "            T.DiaryVenueId AS vwSession_DiaryVenueId, " &
                vbCrLf & "            T.SessionNo AS vwSession_SessionNo, " &
                vbCrLf & "            T.SessionMakeUpNo AS vwSession_SessionMakeUpNo, " &
                vbCrLf & "            T.ExtraSession AS vwSession_ExtraSession, " &
                vbCrLf & "            T.StartDateTime AS vwSession_StartDateTime, " &
                vbCrLf & "            T.Duration AS vwSession_Duration, " &
                vbCrLf & "            T.VenueRoom AS vwSession_VenueRoom, " &
                vbCrLf & "            T.VenueRoomDsc AS vwSession_VenueRoomDsc, " &
                vbCrLf & "            T.Modified AS vwSession_Modified, " &
                vbCrLf & "            T.OrgStartDateTime AS vwSession_OrgStartDateTime, " &
                vbCrLf & "            T.OrgDuration AS vwSession_OrgDuration, " &
                vbCrLf & "            T.OrgVenueRoom AS vwSession_OrgVenueRoom, " &
                vbCrLf & "            T.OrgVenueRoomDsc AS vwSession_OrgVenueRoomDsc, " &
                vbCrLf & "            T.DiaryVenueTaskResult AS vwSession_DiaryVenueTaskResult, " &
                vbCrLf & "            T.DiaryVenueTaskResultDsc AS vwSession_DiaryVenueTaskResultDsc, " &
                vbCrLf & "            T.Schedule AS vwSession_Schedule, " &
                vbCrLf & "            T.Provision AS vwSession_Provision, " &
                vbCrLf & "            T.ActivityPlan AS vwSession_ActivityPlan, " &
                vbCrLf & "            T.DayOfWeekNo AS vwSession_DayOfWeekNo, " &
                vbCrLf & "            T.DayOfWeek AS vwSession_DayOfWeek, " &
                vbCrLf & "            T.OrgDayOfWeekNo AS vwSession_OrgDayOfWeekNo, " &
                vbCrLf & "            T.OrgDayOfWeek AS vwSession_OrgDayOfWeek, " &
                vbCrLf & "            True AS _from0" &
                vbCrLf & "        FROM ModelsStoreContainer.vwSessions AS T" &
                vbCrLf & "    ) AS T1")

        End Function

    End Class

End Namespace
