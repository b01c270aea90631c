' Defines, as Entity SQL text, how each listed extent of the store model and the conceptual model
' is built from its counterpart, for the Entity Framework view container the class derives from.
' Each function returns one pair: the key is the full name of the extent being defined, and the
' value is the query that produces its rows. Teacher and user views come in matching pairs, where
' each side's FROM clause names the other side's key. Every column is copied straight across with
' no filter or calculation, so the paired views must keep the same column list, the same order and
' the same names.
Namespace Edm_EntityMappingGeneratedViews

    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits System.Data.Mapping.EntityViewContainer

        ''' <summary>
        ''' Builds the view for the store extent ModelsStoreContainer.vwTeacher by reading the
        ''' conceptual set Entities.vwTeachers and wrapping each row in a Models.Store.vwTeacher
        ''' constructor. The text is appended in fixed-width pieces and turned into a string once,
        ''' at the end.
        ''' </summary>
        Private Function GetView576() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The number is only the starting capacity. If the text grows past it, the builder
            ' enlarges itself, so a wrong value costs a reallocation and never truncates the
            ' query.
            Dim builder As System.Text.StringBuilder = New System.Text.StringBuilder(4689)
            ' "-- Constructing vwTeacher" is an Entity SQL line comment that runs to the end of
            ' the line. The vbCrLf after it is what stops the type constructor on the next line
            ' from being swallowed into the comment, so the break has to stay if this text is
            ' edited.
            builder.Append(vbCrLf & "    SELECT VALUE -- Constructing vwTeacher" & vbCrLf & "        [Models.Store.vwTeacher](T")
            ' The pieces split identifiers at arbitrary points; here "T1.vwTeacher" and
            ' "_LastName" are joined by the next Append. Only the joined string matters, so
            ' renaming a column means finding and editing both halves.
            builder.Append("1.vwTeacher_Title, T1.vwTeacher_FirstName, T1.vwTeacher_MiddleName, T1.vwTeacher")
            builder.Append("_LastName, T1.vwTeacher_KnownAs, T1.vwTeacher_Email, T1.vwTeacher_LandLine1, T1.")
            builder.Append("vwTeacher_LandLine2, T1.vwTeacher_Mobile1, T1.vwTeacher_Mobile2, T1.vwTeacher_Ad")
            builder.Append("dressLine1, T1.vwTeacher_AddressLine2, T1.vwTeacher_Town, T1.vwTeacher_County, T")
            ' The constructor arguments are positional. They must follow the property order of
            ' Models.Store.vwTeacher, so moving or dropping one shifts every later value into the
            ' wrong property or makes the view fail to validate.
            builder.Append("1.vwTeacher_PostCode, T1.vwTeacher_Country, T1.vwTeacher_Position, T1.vwTeacher_")
            builder.Append("DOB, T1.vwTeacher_Gender, T1.vwTeacher_AreaDsc, T1.vwTeacher_DepartmentDsc, T1.v")
            builder.Append("wTeacher_FacultyDsc, T1.vwTeacher_DateStarted, T1.vwTeacher_DateFinished, T1.vwT")
            builder.Append("eacher_NINumber, T1.vwTeacher_PayReference, T1.vwTeacher_ContractBasis, T1.vwTea")
            builder.Append("cher_QualifiedTeacher, T1.vwTeacher_DfEENo, T1.vwTeacher_TravelBase, T1.vwTeache")
            builder.Append("r_StdPayCode, T1.vwTeacher_BackPayCode, T1.vwTeacher_SickPayCode, T1.vwTeacher_E")
            builder.Append("xpensesCode, T1.vwTeacher_BankAccountNo, T1.vwTeacher_BankAccountSortCode, T1.vw")
            builder.Append("Teacher_BankAccountName, T1.vwTeacher_FTE, T1.vwTeacher_FTEDate, T1.vwTeacher_Pa")
            ' IsHourlyRate, PayScaleAmt and the ID columns go through exactly like the text
            ' columns. The query applies no conversion, so each entity property's type must match
            ' its store column.
            builder.Append("yScaleDsc, T1.vwTeacher_PayScalePoint, T1.vwTeacher_IsHourlyRate, T1.vwTeacher_P")
            builder.Append("ayScaleAmt, T1.vwTeacher_TeacherID, T1.vwTeacher_Area, T1.vwTeacher_Faculty, T1.")
            builder.Append("vwTeacher_Department, T1.vwTeacher_TeacherContract, T1.vwTeacher_LineManagerCont")
            builder.Append("actID, T1.vwTeacher_LineManager, T1.vwTeacher_TeacherContractDsc, T1.vwTeacher_A")
            builder.Append("llowLiveAccess, T1.vwTeacher_LastLoginDateWeb, T1.vwTeacher_LastLoginDateMobile,")
            builder.Append(" T1.vwTeacher_Archive, T1.vwTeacher_DBSCheck, T1.vwTeacher_DBSCheckSubmit, T1.vw")
            ' The outer query reads from an inner subquery aliased T1. The inner SELECT renames
            ' each source column T.X to vwTeacher_X, and the outer constructor refers to those
            ' aliases only.
            builder.Append("Teacher_DBSCheckRef)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.Title AS vwTeac")
            ' Each alias written here must be spelled exactly as its T1.vwTeacher_ reference in
            ' the constructor above. For example, T.Title becomes vwTeacher_Title and is read back
            ' as T1.vwTeacher_Title.
            builder.Append("her_Title, " & vbCrLf & "            T.FirstName AS vwTeacher_FirstName, " & vbCrLf & "            T.Mid")
            builder.Append("dleName AS vwTeacher_MiddleName, " & vbCrLf & "            T.LastName AS vwTeacher_LastName,")
            builder.Append(" " & vbCrLf & "            T.KnownAs AS vwTeacher_KnownAs, " & vbCrLf & "            T.Email AS vwTeache")
            builder.Append("r_Email, " & vbCrLf & "            T.LandLine1 AS vwTeacher_LandLine1, " & vbCrLf & "            T.LandL")
            builder.Append("ine2 AS vwTeacher_LandLine2, " & vbCrLf & "            T.Mobile1 AS vwTeacher_Mobile1, " & vbCrLf & "   ")
            builder.Append("         T.Mobile2 AS vwTeacher_Mobile2, " & vbCrLf & "            T.AddressLine1 AS vwTeach")
            builder.Append("er_AddressLine1, " & vbCrLf & "            T.AddressLine2 AS vwTeacher_AddressLine2, " & vbCrLf & "     ")
            builder.Append("       T.Town AS vwTeacher_Town, " & vbCrLf & "            T.County AS vwTeacher_County, " & vbCrLf & " ")
            builder.Append("           T.PostCode AS vwTeacher_PostCode, " & vbCrLf & "            T.Country AS vwTeache")
            builder.Append("r_Country, " & vbCrLf & "            T.Position AS vwTeacher_Position, " & vbCrLf & "            T.DOB A")
            builder.Append("S vwTeacher_DOB, " & vbCrLf & "            T.Gender AS vwTeacher_Gender, " & vbCrLf & "            T.Are")
            builder.Append("aDsc AS vwTeacher_AreaDsc, " & vbCrLf & "            T.DepartmentDsc AS vwTeacher_Department")
            builder.Append("Dsc, " & vbCrLf & "            T.FacultyDsc AS vwTeacher_FacultyDsc, " & vbCrLf & "            T.DateSta")
            builder.Append("rted AS vwTeacher_DateStarted, " & vbCrLf & "            T.DateFinished AS vwTeacher_DateFin")
            builder.Append("ished, " & vbCrLf & "            T.NINumber AS vwTeacher_NINumber, " & vbCrLf & "            T.PayRefere")
            builder.Append("nce AS vwTeacher_PayReference, " & vbCrLf & "            T.ContractBasis AS vwTeacher_Contra")
            ' QualifiedTeacher and DfEENo are copied unchanged. No column in this list is
            ' computed, so the store row always holds the entity's values as they are.
            builder.Append("ctBasis, " & vbCrLf & "            T.QualifiedTeacher AS vwTeacher_QualifiedTeacher, " & vbCrLf & "     ")
            builder.Append("       T.DfEENo AS vwTeacher_DfEENo, " & vbCrLf & "            T.TravelBase AS vwTeacher_Tra")
            builder.Append("velBase, " & vbCrLf & "            T.StdPayCode AS vwTeacher_StdPayCode, " & vbCrLf & "            T.Bac")
            builder.Append("kPayCode AS vwTeacher_BackPayCode, " & vbCrLf & "            T.SickPayCode AS vwTeacher_Sick")
            builder.Append("PayCode, " & vbCrLf & "            T.ExpensesCode AS vwTeacher_ExpensesCode, " & vbCrLf & "            T")
            builder.Append(".BankAccountNo AS vwTeacher_BankAccountNo, " & vbCrLf & "            T.BankAccountSortCode A")
            builder.Append("S vwTeacher_BankAccountSortCode, " & vbCrLf & "            T.BankAccountName AS vwTeacher_Ba")
            builder.Append("nkAccountName, " & vbCrLf & "            T.FTE AS vwTeacher_FTE, " & vbCrLf & "            T.FTEDate AS ")
            builder.Append("vwTeacher_FTEDate, " & vbCrLf & "            T.PayScaleDsc AS vwTeacher_PayScaleDsc, " & vbCrLf & "     ")
            builder.Append("       T.PayScalePoint AS vwTeacher_PayScalePoint, " & vbCrLf & "            T.IsHourlyRate ")
            builder.Append("AS vwTeacher_IsHourlyRate, " & vbCrLf & "            T.PayScaleAmt AS vwTeacher_PayScaleAmt,")
            builder.Append(" " & vbCrLf & "            T.TeacherID AS vwTeacher_TeacherID, " & vbCrLf & "            T.Area AS vwTea")
            builder.Append("cher_Area, " & vbCrLf & "            T.Faculty AS vwTeacher_Faculty, " & vbCrLf & "            T.Departm")
            builder.Append("ent AS vwTeacher_Department, " & vbCrLf & "            T.TeacherContract AS vwTeacher_Teache")
            builder.Append("rContract, " & vbCrLf & "            T.LineManagerContactID AS vwTeacher_LineManagerContactI")
            builder.Append("D, " & vbCrLf & "            T.LineManager AS vwTeacher_LineManager, " & vbCrLf & "            T.Teacher")
            builder.Append("ContractDsc AS vwTeacher_TeacherContractDsc, " & vbCrLf & "            T.AllowLiveAccess AS ")
            builder.Append("vwTeacher_AllowLiveAccess, " & vbCrLf & "            T.LastLoginDateWeb AS vwTeacher_LastLog")
            builder.Append("inDateWeb, " & vbCrLf & "            T.LastLoginDateMobile AS vwTeacher_LastLoginDateMobile,")
            builder.Append(" " & vbCrLf & "            T.Archive AS vwTeacher_Archive, " & vbCrLf & "            T.DBSCheck AS vwTea")
            builder.Append("cher_DBSCheck, " & vbCrLf & "            T.DBSCheckSubmit AS vwTeacher_DBSCheckSubmit, " & vbCrLf & "   ")
            ' The inner select ends with a constant True column named _from0, placed after the
            ' last real column, DBSCheckRef. The trailing comma on the DBSCheckRef line is needed
            ' because of it.
            builder.Append("         T.DBSCheckRef AS vwTeacher_DBSCheckRef, " & vbCrLf & "            True AS _from0" & vbCrLf & " ")
            ' The source is the conceptual set Entities.vwTeachers. That is the same name
            ' GetView577 uses as its key, which ties the two views together.
            builder.Append("       FROM Entities.vwTeachers AS T" & vbCrLf & "    ) AS T1")
            ' The key names the extent this query defines. "ModelsStoreContainer.vwTeacher" is
            ' also the FROM source in GetView577, so changing it here without changing that FROM
            ' clause breaks the pairing.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.vwTeacher", builder.ToString)
            ' The pair is returned as built, with the key first and the view text second.
            Return result
        End Function


        ''' <summary>
        ''' Builds the reverse view, defining the conceptual set Entities.vwTeachers by reading the
        ''' store extent ModelsStoreContainer.vwTeacher and constructing Models.vwTeacher entities.
        ''' It projects the same column list in the same order as GetView576.
        ''' </summary>
        Private Function GetView577() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' This capacity is 6 larger than GetView576's 4689, which matches the text
            ' differences. The header "vwTeachers" adds 1, "[Models.vwTeacher]" is 6 shorter than
            ' "[Models.Store.vwTeacher]", and the FROM name "ModelsStoreContainer.vwTeacher" (30
            ' characters) is 11 longer than "Entities.vwTeachers" (19). That gives 1 - 6 + 11 = 6.
            Dim builder As System.Text.StringBuilder = New System.Text.StringBuilder(4695)
            ' Here the constructed type is the conceptual Models.vwTeacher rather than the store
            ' type. The argument order must match that type's property order, which this list
            ' keeps identical to the store side.
            builder.Append(vbCrLf & "    SELECT VALUE -- Constructing vwTeachers" & vbCrLf & "        [Models.vwTeacher](T1.vwT")
            builder.Append("eacher_Title, T1.vwTeacher_FirstName, T1.vwTeacher_MiddleName, T1.vwTeacher_Last")
            builder.Append("Name, T1.vwTeacher_KnownAs, T1.vwTeacher_Email, T1.vwTeacher_LandLine1, T1.vwTea")
            builder.Append("cher_LandLine2, T1.vwTeacher_Mobile1, T1.vwTeacher_Mobile2, T1.vwTeacher_Address")
            builder.Append("Line1, T1.vwTeacher_AddressLine2, T1.vwTeacher_Town, T1.vwTeacher_County, T1.vwT")
            ' DOB sits between Position and Gender, just as in GetView576. Any column added to the
            ' teacher view has to go in the same slot in both functions.
            builder.Append("eacher_PostCode, T1.vwTeacher_Country, T1.vwTeacher_Position, T1.vwTeacher_DOB, ")
            builder.Append("T1.vwTeacher_Gender, T1.vwTeacher_AreaDsc, T1.vwTeacher_DepartmentDsc, T1.vwTeac")
            builder.Append("her_FacultyDsc, T1.vwTeacher_DateStarted, T1.vwTeacher_DateFinished, T1.vwTeache")
            builder.Append("r_NINumber, T1.vwTeacher_PayReference, T1.vwTeacher_ContractBasis, T1.vwTeacher_")
            builder.Append("QualifiedTeacher, T1.vwTeacher_DfEENo, T1.vwTeacher_TravelBase, T1.vwTeacher_Std")
            builder.Append("PayCode, T1.vwTeacher_BackPayCode, T1.vwTeacher_SickPayCode, T1.vwTeacher_Expens")
            builder.Append("esCode, T1.vwTeacher_BankAccountNo, T1.vwTeacher_BankAccountSortCode, T1.vwTeach")
            builder.Append("er_BankAccountName, T1.vwTeacher_FTE, T1.vwTeacher_FTEDate, T1.vwTeacher_PayScal")
            builder.Append("eDsc, T1.vwTeacher_PayScalePoint, T1.vwTeacher_IsHourlyRate, T1.vwTeacher_PaySca")
            builder.Append("leAmt, T1.vwTeacher_TeacherID, T1.vwTeacher_Area, T1.vwTeacher_Faculty, T1.vwTea")
            ' LineManagerContactID is copied directly. The query does no join or lookup, so any
            ' link it stands for is left to other code.
            builder.Append("cher_Department, T1.vwTeacher_TeacherContract, T1.vwTeacher_LineManagerContactID")
            builder.Append(", T1.vwTeacher_LineManager, T1.vwTeacher_TeacherContractDsc, T1.vwTeacher_AllowL")
            builder.Append("iveAccess, T1.vwTeacher_LastLoginDateWeb, T1.vwTeacher_LastLoginDateMobile, T1.v")
            builder.Append("wTeacher_Archive, T1.vwTeacher_DBSCheck, T1.vwTeacher_DBSCheckSubmit, T1.vwTeach")
            ' The same renaming subquery as in GetView576, with each T.X aliased to vwTeacher_X.
            ' It reads from the store extent instead of the conceptual set.
            builder.Append("er_DBSCheckRef)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.Title AS vwTeacher_T")
            builder.Append("itle, " & vbCrLf & "            T.FirstName AS vwTeacher_FirstName, " & vbCrLf & "            T.MiddleNa")
            builder.Append("me AS vwTeacher_MiddleName, " & vbCrLf & "            T.LastName AS vwTeacher_LastName, " & vbCrLf & "  ")
            builder.Append("          T.KnownAs AS vwTeacher_KnownAs, " & vbCrLf & "            T.Email AS vwTeacher_Ema")
            builder.Append("il, " & vbCrLf & "            T.LandLine1 AS vwTeacher_LandLine1, " & vbCrLf & "            T.LandLine2 ")
            builder.Append("AS vwTeacher_LandLine2, " & vbCrLf & "            T.Mobile1 AS vwTeacher_Mobile1, " & vbCrLf & "        ")
            builder.Append("    T.Mobile2 AS vwTeacher_Mobile2, " & vbCrLf & "            T.AddressLine1 AS vwTeacher_Ad")
            builder.Append("dressLine1, " & vbCrLf & "            T.AddressLine2 AS vwTeacher_AddressLine2, " & vbCrLf & "          ")
            builder.Append("  T.Town AS vwTeacher_Town, " & vbCrLf & "            T.County AS vwTeacher_County, " & vbCrLf & "      ")
            builder.Append("      T.PostCode AS vwTeacher_PostCode, " & vbCrLf & "            T.Country AS vwTeacher_Cou")
            builder.Append("ntry, " & vbCrLf & "            T.Position AS vwTeacher_Position, " & vbCrLf & "            T.DOB AS vwT")
            builder.Append("eacher_DOB, " & vbCrLf & "            T.Gender AS vwTeacher_Gender, " & vbCrLf & "            T.AreaDsc ")
            builder.Append("AS vwTeacher_AreaDsc, " & vbCrLf & "            T.DepartmentDsc AS vwTeacher_DepartmentDsc, ")
            ' A piece may begin with vbCrLf instead of ending with it. The joined text is the same
            ' either way, one column per line.
            builder.Append(vbCrLf & "            T.FacultyDsc AS vwTeacher_FacultyDsc, " & vbCrLf & "            T.DateStarted ")
            builder.Append("AS vwTeacher_DateStarted, " & vbCrLf & "            T.DateFinished AS vwTeacher_DateFinished")
            builder.Append(", " & vbCrLf & "            T.NINumber AS vwTeacher_NINumber, " & vbCrLf & "            T.PayReference A")
            builder.Append("S vwTeacher_PayReference, " & vbCrLf & "            T.ContractBasis AS vwTeacher_ContractBas")
            builder.Append("is, " & vbCrLf & "            T.QualifiedTeacher AS vwTeacher_QualifiedTeacher, " & vbCrLf & "          ")
            builder.Append("  T.DfEENo AS vwTeacher_DfEENo, " & vbCrLf & "            T.TravelBase AS vwTeacher_TravelBa")
            builder.Append("se, " & vbCrLf & "            T.StdPayCode AS vwTeacher_StdPayCode, " & vbCrLf & "            T.BackPayC")
            builder.Append("ode AS vwTeacher_BackPayCode, " & vbCrLf & "            T.SickPayCode AS vwTeacher_SickPayCo")
            builder.Append("de, " & vbCrLf & "            T.ExpensesCode AS vwTeacher_ExpensesCode, " & vbCrLf & "            T.Bank")
            builder.Append("AccountNo AS vwTeacher_BankAccountNo, " & vbCrLf & "            T.BankAccountSortCode AS vwT")
            builder.Append("eacher_BankAccountSortCode, " & vbCrLf & "            T.BankAccountName AS vwTeacher_BankAcc")
            builder.Append("ountName, " & vbCrLf & "            T.FTE AS vwTeacher_FTE, " & vbCrLf & "            T.FTEDate AS vwTea")
            builder.Append("cher_FTEDate, " & vbCrLf & "            T.PayScaleDsc AS vwTeacher_PayScaleDsc, " & vbCrLf & "          ")
            builder.Append("  T.PayScalePoint AS vwTeacher_PayScalePoint, " & vbCrLf & "            T.IsHourlyRate AS vw")
            builder.Append("Teacher_IsHourlyRate, " & vbCrLf & "            T.PayScaleAmt AS vwTeacher_PayScaleAmt, " & vbCrLf & "  ")
            builder.Append("          T.TeacherID AS vwTeacher_TeacherID, " & vbCrLf & "            T.Area AS vwTeacher_")
            builder.Append("Area, " & vbCrLf & "            T.Faculty AS vwTeacher_Faculty, " & vbCrLf & "            T.Department A")
            builder.Append("S vwTeacher_Department, " & vbCrLf & "            T.TeacherContract AS vwTeacher_TeacherCont")
            ' This piece ends with vbCrLf, so the next piece starts directly with the indentation
            ' of the LineManager line.
            builder.Append("ract, " & vbCrLf & "            T.LineManagerContactID AS vwTeacher_LineManagerContactID, " & vbCrLf)
            builder.Append("            T.LineManager AS vwTeacher_LineManager, " & vbCrLf & "            T.TeacherContr")
            builder.Append("actDsc AS vwTeacher_TeacherContractDsc, " & vbCrLf & "            T.AllowLiveAccess AS vwTea")
            builder.Append("cher_AllowLiveAccess, " & vbCrLf & "            T.LastLoginDateWeb AS vwTeacher_LastLoginDat")
            builder.Append("eWeb, " & vbCrLf & "            T.LastLoginDateMobile AS vwTeacher_LastLoginDateMobile, " & vbCrLf & "  ")
            builder.Append("          T.Archive AS vwTeacher_Archive, " & vbCrLf & "            T.DBSCheck AS vwTeacher_")
            builder.Append("DBSCheck, " & vbCrLf & "            T.DBSCheckSubmit AS vwTeacher_DBSCheckSubmit, " & vbCrLf & "        ")
            ' The constant _from0 column closes the inner select here as well, so both directions
            ' of the teacher mapping produce the same inner shape.
            builder.Append("    T.DBSCheckRef AS vwTeacher_DBSCheckRef, " & vbCrLf & "            True AS _from0" & vbCrLf & "      ")
            ' The source is the store extent ModelsStoreContainer.vwTeacher, which is GetView576's
            ' key. There is no WHERE clause, so every store row yields exactly one entity.
            builder.Append("  FROM ModelsStoreContainer.vwTeacher AS T" & vbCrLf & "    ) AS T1")
            ' The key "Entities.vwTeachers" is the FROM source in GetView576. Both names have to
            ' change together.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.vwTeachers", builder.ToString)
            ' The result is returned as a single pair.
            Return result
        End Function


        ''' <summary>
        ''' Defines the store extent ModelsStoreContainer.vwUser from the conceptual set
        ''' Entities.vwUsers with ten columns. The view is written as one concatenated expression
        ''' instead of a StringBuilder, and it yields the same kind of key and text pair.
        ''' </summary>
        Private Function GetView578() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The literal pieces and vbCrLf are joined with &. The line breaks in the source code
            ' only continue the expression and add nothing to the query text. Each vbCrLf ends a
            ' query line, including the one after the "-- Constructing vwUser" comment, which
            ' keeps the constructor out of that comment.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.vwUser", vbCrLf &
                "    SELECT VALUE -- Constructing vwUser" & vbCrLf &
                "        [Models.Store.vwUser](T1.vwUser_UserID, T1.vwUser_DomainLoginID, T1.vwUser_AllowLiveAccess, T1.vwUser_AllowBackOfficeAccess, T1.vwUser_Title, T1.vwUser_FirstName, T1.vwUser_LastName, T1.vwUser_KnownAs, T1.vwUser_Email, T1.vwUser_UserName)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.UserID AS vwUser_UserID, " & vbCrLf &
                "            T.DomainLoginID AS vwUser_DomainLoginID, " & vbCrLf &
                "            T.AllowLiveAccess AS vwUser_AllowLiveAccess, " & vbCrLf &
                "            T.AllowBackOfficeAccess AS vwUser_AllowBackOfficeAccess, " & vbCrLf &
                "            T.Title AS vwUser_Title, " & vbCrLf &
                "            T.FirstName AS vwUser_FirstName, " & vbCrLf &
                "            T.LastName AS vwUser_LastName, " & vbCrLf &
                "            T.KnownAs AS vwUser_KnownAs, " & vbCrLf &
                "            T.Email AS vwUser_Email, " & vbCrLf &
                "            T.UserName AS vwUser_UserName, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM Entities.vwUsers AS T" & vbCrLf &
                "    ) AS T1")
            ' The returned pair has the key "ModelsStoreContainer.vwUser", which GetView579 reads
            ' as its source.
            Return result
        End Function


        ''' <summary>
        ''' Builds the reverse of GetView578, defining Entities.vwUsers from the store extent
        ''' ModelsStoreContainer.vwUser and constructing Models.vwUser. Its ten positional arguments
        ''' follow the same order, from UserID through UserName.
        ''' </summary>
        Private Function GetView579() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The key "Entities.vwUsers" is GetView578's FROM source. Its columns and aliases
            ' match that view one for one, so renaming or adding a user column means editing both
            ' functions.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.vwUsers", vbCrLf &
                "    SELECT VALUE -- Constructing vwUsers" & vbCrLf &
                "        [Models.vwUser](T1.vwUser_UserID, T1.vwUser_DomainLoginID, T1.vwUser_AllowLiveAccess, T1.vwUser_AllowBackOfficeAccess, T1.vwUser_Title, T1.vwUser_FirstName, T1.vwUser_LastName, T1.vwUser_KnownAs, T1.vwUser_Email, T1.vwUser_UserName)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.UserID AS vwUser_UserID, " & vbCrLf &
                "            T.DomainLoginID AS vwUser_DomainLoginID, " & vbCrLf &
                "            T.AllowLiveAccess AS vwUser_AllowLiveAccess, " & vbCrLf &
                "            T.AllowBackOfficeAccess AS vwUser_AllowBackOfficeAccess, " & vbCrLf &
                "            T.Title AS vwUser_Title, " & vbCrLf &
                "            T.FirstName AS vwUser_FirstName, " & vbCrLf &
                "            T.LastName AS vwUser_LastName, " & vbCrLf &
                "            T.KnownAs AS vwUser_KnownAs, " & vbCrLf &
                "            T.Email AS vwUser_Email, " & vbCrLf &
                "            T.UserName AS vwUser_UserName, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.vwUser AS T" & vbCrLf &
                "    ) AS T1")
            ' The result is returned as built, with no further processing.
            Return result
        End Function


        ''' <summary>
        ''' Builds the view for the store extent ModelsStoreContainer.vwDebtor by reading
        ''' Entities.vwDebtors and constructing Models.Store.vwDebtor. It follows the same
        ''' outer-constructor-over-renaming-subquery pattern as the teacher views.
        ''' </summary>
        Private Function GetView580() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The builder starts at 5215 characters. The debtor column list is longer than the
            ' teacher one, and the builder grows on its own if the text exceeds this.
            Dim builder As System.Text.StringBuilder = New System.Text.StringBuilder(5215)
            ' As in the other views, the vbCrLf after "-- Constructing vwDebtor" ends the Entity
            ' SQL line comment before the constructor begins.
            builder.Append(vbCrLf & "    SELECT VALUE -- Constructing vwDebtor" & vbCrLf & "        [Models.Store.vwDebtor](T1.")
            builder.Append("vwDebtor_AccountNo, T1.vwDebtor_DebtorStatus, T1.vwDebtor_DebtAllowance, T1.vwDe")
            builder.Append("btor_DebtAllowanceDate, T1.vwDebtor_DebtAllowanceNotes, T1.vwDebtor_Classificati")
            builder.Append("on, T1.vwDebtor_SchoolRemissionDate, T1.vwDebtor_CentreRemissionDate, T1.vwDebto")
            builder.Append("r_SubscriptionRemissionDate, T1.vwDebtor_ResourceRemissionDate, T1.vwDebtor_Grou")
            ' The five remission flags follow the five remission dates in the same School, Centre,
            ' Subscription, Resource, Group order. The subquery below repeats that order, and the
            ' constructor depends on it positionally.
            builder.Append("pRemissionDate, T1.vwDebtor_SchoolRemission, T1.vwDebtor_CentreRemission, T1.vwD")
            builder.Append("ebtor_SubscriptionRemission, T1.vwDebtor_ResourceRemission, T1.vwDebtor_GroupRem")
            builder.Append("ission, T1.vwDebtor_Title, T1.vwDebtor_FirstName, T1.vwDebtor_MiddleName, T1.vwD")
            builder.Append("ebtor_LastName, T1.vwDebtor_Email, T1.vwDebtor_LandLine1, T1.vwDebtor_LandLine2,")
            builder.Append(" T1.vwDebtor_Mobile1, T1.vwDebtor_AddressLine1, T1.vwDebtor_AddressLine2, T1.vwD")
            builder.Append("ebtor_Town, T1.vwDebtor_County, T1.vwDebtor_PostCode, T1.vwDebtor_Country, T1.vw")
            builder.Append("Debtor_FaxNo, T1.vwDebtor_ContactName, T1.vwDebtor_DDEnabled, T1.vwDebtor_DDSort")
            builder.Append("Code, T1.vwDebtor_DDAccountNo, T1.vwDebtor_DDAccountName, T1.vwDebtor_DDAmount, ")
            builder.Append("T1.vwDebtor_DDRef, T1.vwDebtor_SchoolRemissionDsc, T1.vwDebtor_CentreRemissionDs")
            builder.Append("c, T1.vwDebtor_SubscriptionRemissionDsc, T1.vwDebtor_ResourceRemissionDsc, T1.vw")
            builder.Append("Debtor_GroupRemissionDsc, T1.vwDebtor_Debtor, T1.vwDebtor_UseReminderLetter, T1.")
            builder.Append("vwDebtor_Archive, T1.vwDebtor_Individual, T1.vwDebtor_DebtorType, T1.vwDebtor_Ou")
            ' Expr8 is passed through under the alias vwDebtor_Expr8 like any other column. Its
            ' name must match on both the store type and the source set.
            builder.Append("tstandingBalance, T1.vwDebtor_Expr8, T1.vwDebtor_GAEnabled, T1.vwDebtor_GATitle,")
            builder.Append(" T1.vwDebtor_GAInitials, T1.vwDebtor_GALastName, T1.vwDebtor_GAFirstName, T1.vwD")
            builder.Append("ebtor_GAAddressLine1, T1.vwDebtor_GAAddressLine2, T1.vwDebtor_GATown, T1.vwDebto")
            builder.Append("r_GAPostcode, T1.vwDebtor_GAStatus, T1.vwDebtor_GAStatusDsc, T1.vwDebtor_GAAppli")
            ' The inner SELECT starts here and renames each T.X to vwDebtor_X for the constructor
            ' above.
            builder.Append("cationDate)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.AccountNo AS vwDebtor_Ac")
            builder.Append("countNo, " & vbCrLf & "            T.DebtorStatus AS vwDebtor_DebtorStatus, " & vbCrLf & "            T.")
            builder.Append("DebtAllowance AS vwDebtor_DebtAllowance, " & vbCrLf & "            T.DebtAllowanceDate AS vw")
            builder.Append("Debtor_DebtAllowanceDate, " & vbCrLf & "            T.DebtAllowanceNotes AS vwDebtor_DebtAll")
            builder.Append("owanceNotes, " & vbCrLf & "            T.Classification AS vwDebtor_Classification, " & vbCrLf & "      ")
            builder.Append("      T.SchoolRemissionDate AS vwDebtor_SchoolRemissionDate, " & vbCrLf & "            T.Cen")
            builder.Append("treRemissionDate AS vwDebtor_CentreRemissionDate, " & vbCrLf & "            T.SubscriptionRe")
            builder.Append("missionDate AS vwDebtor_SubscriptionRemissionDate, " & vbCrLf & "            T.ResourceRemis")
            builder.Append("sionDate AS vwDebtor_ResourceRemissionDate, " & vbCrLf & "            T.GroupRemissionDate A")
            builder.Append("S vwDebtor_GroupRemissionDate, " & vbCrLf & "            T.SchoolRemission AS vwDebtor_Schoo")
            builder.Append("lRemission, " & vbCrLf & "            T.CentreRemission AS vwDebtor_CentreRemission, " & vbCrLf & "     ")
            builder.Append("       T.SubscriptionRemission AS vwDebtor_SubscriptionRemission, " & vbCrLf & "            ")
            builder.Append("T.ResourceRemission AS vwDebtor_ResourceRemission, " & vbCrLf & "            T.GroupRemissio")
            builder.Append("n AS vwDebtor_GroupRemission, " & vbCrLf & "            T.Title AS vwDebtor_Title, " & vbCrLf & "       ")
            builder.Append("     T.FirstName AS vwDebtor_FirstName, " & vbCrLf & "            T.MiddleName AS vwDebtor_M")
            builder.Append("iddleName, " & vbCrLf & "            T.LastName AS vwDebtor_LastName, " & vbCrLf & "            T.Email ")
            builder.Append("AS vwDebtor_Email, " & vbCrLf & "            T.LandLine1 AS vwDebtor_LandLine1, " & vbCrLf & "          ")
            builder.Append("  T.LandLine2 AS vwDebtor_LandLine2, " & vbCrLf & "            T.Mobile1 AS vwDebtor_Mobile1")
            builder.Append(", " & vbCrLf & "            T.AddressLine1 AS vwDebtor_AddressLine1, " & vbCrLf & "            T.Address")
            builder.Append("Line2 AS vwDebtor_AddressLine2, " & vbCrLf & "            T.Town AS vwDebtor_Town, " & vbCrLf & "       ")
            builder.Append("     T.County AS vwDebtor_County, " & vbCrLf & "            T.PostCode AS vwDebtor_PostCode,")
            builder.Append(" " & vbCrLf & "            T.Country AS vwDebtor_Country, " & vbCrLf & "            T.FaxNo AS vwDebtor_")
            builder.Append("FaxNo, " & vbCrLf & "            T.ContactName AS vwDebtor_ContactName, " & vbCrLf & "            T.DDEn")
            ' The DD columns are copied straight across. The query neither checks nor changes
            ' these values.
            builder.Append("abled AS vwDebtor_DDEnabled, " & vbCrLf & "            T.DDSortCode AS vwDebtor_DDSortCode, ")
            builder.Append(vbCrLf & "            T.DDAccountNo AS vwDebtor_DDAccountNo, " & vbCrLf & "            T.DDAccountNa")
            builder.Append("me AS vwDebtor_DDAccountName, " & vbCrLf & "            T.DDAmount AS vwDebtor_DDAmount, " & vbCrLf & " ")
            builder.Append("           T.DDRef AS vwDebtor_DDRef, " & vbCrLf & "            T.SchoolRemissionDsc AS vwDe")
            builder.Append("btor_SchoolRemissionDsc, " & vbCrLf & "            T.CentreRemissionDsc AS vwDebtor_CentreRe")
            builder.Append("missionDsc, " & vbCrLf & "            T.SubscriptionRemissionDsc AS vwDebtor_SubscriptionRem")
            builder.Append("issionDsc, " & vbCrLf & "            T.ResourceRemissionDsc AS vwDebtor_ResourceRemissionDsc")
            builder.Append(", " & vbCrLf & "            T.GroupRemissionDsc AS vwDebtor_GroupRemissionDsc, " & vbCrLf & "           ")
            builder.Append(" T.Debtor AS vwDebtor_Debtor, " & vbCrLf & "            T.UseReminderLetter AS vwDebtor_UseR")
            builder.Append("eminderLetter, " & vbCrLf & "            T.Archive AS vwDebtor_Archive, " & vbCrLf & "            T.Indi")
            builder.Append("vidual AS vwDebtor_Individual, " & vbCrLf & "            T.DebtorType AS vwDebtor_DebtorType")
            builder.Append(", " & vbCrLf & "            T.OutstandingBalance AS vwDebtor_OutstandingBalance, " & vbCrLf & "         ")
            ' This piece ends with vbCr alone, and the next piece begins with vbLf, so together
            ' they form one ordinary CRLF. Splitting a line break this way only works if both
            ' halves stay in place and in this order.
            builder.Append("   T.Expr8 AS vwDebtor_Expr8, " & vbCrLf & "            T.GAEnabled AS vwDebtor_GAEnabled, " & vbCr)
            ' The vbLf that opens this piece completes the line break begun by the vbCr at the end
            ' of the previous piece.
            builder.Append(vbLf & "            T.GATitle AS vwDebtor_GATitle, " & vbCrLf & "            T.GAInitials AS vwDebt")
            builder.Append("or_GAInitials, " & vbCrLf & "            T.GALastName AS vwDebtor_GALastName, " & vbCrLf & "            ")
            builder.Append("T.GAFirstName AS vwDebtor_GAFirstName, " & vbCrLf & "            T.GAAddressLine1 AS vwDebto")
            builder.Append("r_GAAddressLine1, " & vbCrLf & "            T.GAAddressLine2 AS vwDebtor_GAAddressLine2, " & vbCrLf & " ")
            builder.Append("           T.GATown AS vwDebtor_GATown, " & vbCrLf & "            T.GAPostcode AS vwDebtor_G")
            builder.Append("APostcode, " & vbCrLf & "            T.GAStatus AS vwDebtor_GAStatus, " & vbCrLf & "            T.GAStat")
            builder.Append("usDsc AS vwDebtor_GAStatusDsc, " & vbCrLf & "            T.GAApplicationDate AS vwDebtor_GAA")
            ' The source is the conceptual set Entities.vwDebtors, read in full with no filter.
            ' The final " T" alias is finished by the next Append.
            builder.Append("pplicationDate, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM Entities.vwDebtors AS")
            ' Closes the inner subquery under the alias T1, which the constructor's T1.vwDebtor_
            ' references rely on.
            builder.Append(" T" & vbCrLf & "    ) AS T1")
            ' The key "ModelsStoreContainer.vwDebtor" names the store extent this query defines.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.vwDebtor", builder.ToString)
            ' The debtor view pair is returned to the caller.
            Return result
        End Function

    End Class

End Namespace
