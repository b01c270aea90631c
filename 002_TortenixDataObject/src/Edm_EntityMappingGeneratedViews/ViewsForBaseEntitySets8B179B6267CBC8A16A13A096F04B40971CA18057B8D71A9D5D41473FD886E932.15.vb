' Supplies ready-made Entity SQL views that tell Entity Framework how to build each conceptual
' entity set from its store table; the class inherits EntityViewContainer from the
' System.Data.Mapping namespace imported here. Each function returns one pair: the key names an
' entity set in the conceptual container "Entities", and the value is an Entity SQL query over the
' store container "ModelsStoreContainer". Every query reads one table in full, renames its columns
' with type-prefixed aliases in an inner SELECT, and passes those aliases in order to the entity
' type's constructor in an outer SELECT VALUE. The functions keep no state and read only
' constants, so they can run in any order and give the same pair on every call.
Imports System.Data.Mapping

Namespace Edm_EntityMappingGeneratedViews
    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits EntityViewContainer

        ''' <summary>
        ''' Builds the view for the set named by the key below: one store row becomes one
        ''' Models.tblTeacherContractYear. The constructor takes 60 arguments: the 7 contract fields
        ''' from TeacherContractYear through OtherDirectedHours, then Week1Hours through
        ''' Week53Hours. That makes 7 + 53 = 60. Constructor arguments are matched to the entity
        ''' type's properties by position, so adding or removing a week column means changing the
        ''' inner SELECT, the argument list and the entity type together.
        ''' </summary>
        Private Function GetView397() As KeyValuePair(Of String, String)
            ' This can be a Const because vbCrLf and the string literals are compile-time
            ' constants, so the concatenation is done at compile time. The line breaks are not
            ' only for layout: "-- Constructing ..." is an Entity SQL line comment that runs to
            ' the end of its line. If the vbCrLf after it were removed, the constructor call and
            ' the rest of the query would become part of the comment.
            Const view As String = _
                vbCrLf &
                "    SELECT VALUE -- Constructing tblTeacherContractYears" & vbCrLf &
                "        [Models.tblTeacherContractYear](T1.tblTeacherContractYear_TeacherContractYear, T1.tblTeacherContractYear_TeacherContract, T1.tblTeacherContractYear_AcademicYear, T1.tblTeacherContractYear_ContractedWeeks, T1.tblTeacherContractYear_UnprogrammedHours, T1.tblTeacherContractYear_ContactHours, T1.tblTeacherContractYear_OtherDirectedHours, T1.tblTeacherContractYear_Week1Hours, T1.tblTeacherContractYear_Week2Hours, T1.tblTeacherContractYear_Week3Hours, T1.tblTeacherContractYear_Week4Hours, T1.tblTeacherContractYear_Week5Hours, T1.tblTeacherContractYear_Week6Hours, T1.tblTeacherContractYear_Week7Hours, T1.tblTeacherContractYear_Week8Hours, T1.tblTeacherContractYear_Week9Hours, T1.tblTeacherContractYear_Week10Hours, T1.tblTeacherContractYear_Week11Hours, T1.tblTeacherContractYear_Week12Hours, T1.tblTeacherContractYear_Week13Hours, T1.tblTeacherContractYear_Week14Hours, T1.tblTeacherContractYear_Week15Hours, T1.tblTeacherContractYear_Week16Hours, T1.tblTeacherContractYear_Week17Hours, T1.tblTeacherContractYear_Week18Hours, T1.tblTeacherContractYear_Week19Hours, T1.tblTeacherContractYear_Week20Hours, T1.tblTeacherContractYear_Week21Hours, T1.tblTeacherContractYear_Week22Hours, T1.tblTeacherContractYear_Week23Hours, T1.tblTeacherContractYear_Week24Hours, T1.tblTeacherContractYear_Week25Hours, T1.tblTeacherContractYear_Week26Hours, T1.tblTeacherContractYear_Week27Hours, T1.tblTeacherContractYear_Week28Hours, T1.tblTeacherContractYear_Week29Hours, T1.tblTeacherContractYear_Week30Hours, T1.tblTeacherContractYear_Week31Hours, T1.tblTeacherContractYear_Week32Hours, T1.tblTeacherContractYear_Week33Hours, T1.tblTeacherContractYear_Week34Hours, T1.tblTeacherContractYear_Week35Hours, T1.tblTeacherContractYear_Week36Hours, T1.tblTeacherContractYear_Week37Hours, T1.tblTeacherContractYear_Week38Hours, T1.tblTeacherContractYear_Week39Hours, T1.tblTeacherContractYear_Week40Hours, T1.tblTeacherContractYear_Week41Hours, T1.tblTeacherContractYear_Week42Hours, T1.tblTeacherContractYear_Week43Hours, T1.tblTeacherContractYear_Week44Hours, T1.tblTeacherContractYear_Week45Hours, T1.tblTeacherContractYear_Week46Hours, T1.tblTeacherContractYear_Week47Hours, T1.tblTeacherContractYear_Week48Hours, T1.tblTeacherContractYear_Week49Hours, T1.tblTeacherContractYear_Week50Hours, T1.tblTeacherContractYear_Week51Hours, T1.tblTeacherContractYear_Week52Hours, T1.tblTeacherContractYear_Week53Hours)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.TeacherContractYear AS tblTeacherContractYear_TeacherContractYear, " & vbCrLf &
                "            T.TeacherContract AS tblTeacherContractYear_TeacherContract, " & vbCrLf &
                "            T.AcademicYear AS tblTeacherContractYear_AcademicYear, " & vbCrLf &
                "            T.ContractedWeeks AS tblTeacherContractYear_ContractedWeeks, " & vbCrLf &
                "            T.UnprogrammedHours AS tblTeacherContractYear_UnprogrammedHours, " & vbCrLf &
                "            T.ContactHours AS tblTeacherContractYear_ContactHours, " & vbCrLf &
                "            T.OtherDirectedHours AS tblTeacherContractYear_OtherDirectedHours, " & vbCrLf &
                "            T.Week1Hours AS tblTeacherContractYear_Week1Hours, " & vbCrLf &
                "            T.Week2Hours AS tblTeacherContractYear_Week2Hours, " & vbCrLf &
                "            T.Week3Hours AS tblTeacherContractYear_Week3Hours, " & vbCrLf &
                "            T.Week4Hours AS tblTeacherContractYear_Week4Hours, " & vbCrLf &
                "            T.Week5Hours AS tblTeacherContractYear_Week5Hours, " & vbCrLf &
                "            T.Week6Hours AS tblTeacherContractYear_Week6Hours, " & vbCrLf &
                "            T.Week7Hours AS tblTeacherContractYear_Week7Hours, " & vbCrLf &
                "            T.Week8Hours AS tblTeacherContractYear_Week8Hours, " & vbCrLf &
                "            T.Week9Hours AS tblTeacherContractYear_Week9Hours, " & vbCrLf &
                "            T.Week10Hours AS tblTeacherContractYear_Week10Hours, " & vbCrLf &
                "            T.Week11Hours AS tblTeacherContractYear_Week11Hours, " & vbCrLf &
                "            T.Week12Hours AS tblTeacherContractYear_Week12Hours, " & vbCrLf &
                "            T.Week13Hours AS tblTeacherContractYear_Week13Hours, " & vbCrLf &
                "            T.Week14Hours AS tblTeacherContractYear_Week14Hours, " & vbCrLf &
                "            T.Week15Hours AS tblTeacherContractYear_Week15Hours, " & vbCrLf &
                "            T.Week16Hours AS tblTeacherContractYear_Week16Hours, " & vbCrLf &
                "            T.Week17Hours AS tblTeacherContractYear_Week17Hours, " & vbCrLf &
                "            T.Week18Hours AS tblTeacherContractYear_Week18Hours, " & vbCrLf &
                "            T.Week19Hours AS tblTeacherContractYear_Week19Hours, " & vbCrLf &
                "            T.Week20Hours AS tblTeacherContractYear_Week20Hours, " & vbCrLf &
                "            T.Week21Hours AS tblTeacherContractYear_Week21Hours, " & vbCrLf &
                "            T.Week22Hours AS tblTeacherContractYear_Week22Hours, " & vbCrLf &
                "            T.Week23Hours AS tblTeacherContractYear_Week23Hours, " & vbCrLf &
                "            T.Week24Hours AS tblTeacherContractYear_Week24Hours, " & vbCrLf &
                "            T.Week25Hours AS tblTeacherContractYear_Week25Hours, " & vbCrLf &
                "            T.Week26Hours AS tblTeacherContractYear_Week26Hours, " & vbCrLf &
                "            T.Week27Hours AS tblTeacherContractYear_Week27Hours, " & vbCrLf &
                "            T.Week28Hours AS tblTeacherContractYear_Week28Hours, " & vbCrLf &
                "            T.Week29Hours AS tblTeacherContractYear_Week29Hours, " & vbCrLf &
                "            T.Week30Hours AS tblTeacherContractYear_Week30Hours, " & vbCrLf &
                "            T.Week31Hours AS tblTeacherContractYear_Week31Hours, " & vbCrLf &
                "            T.Week32Hours AS tblTeacherContractYear_Week32Hours, " & vbCrLf &
                "            T.Week33Hours AS tblTeacherContractYear_Week33Hours, " & vbCrLf &
                "            T.Week34Hours AS tblTeacherContractYear_Week34Hours, " & vbCrLf &
                "            T.Week35Hours AS tblTeacherContractYear_Week35Hours, " & vbCrLf &
                "            T.Week36Hours AS tblTeacherContractYear_Week36Hours, " & vbCrLf &
                "            T.Week37Hours AS tblTeacherContractYear_Week37Hours, " & vbCrLf &
                "            T.Week38Hours AS tblTeacherContractYear_Week38Hours, " & vbCrLf &
                "            T.Week39Hours AS tblTeacherContractYear_Week39Hours, " & vbCrLf &
                "            T.Week40Hours AS tblTeacherContractYear_Week40Hours, " & vbCrLf &
                "            T.Week41Hours AS tblTeacherContractYear_Week41Hours, " & vbCrLf &
                "            T.Week42Hours AS tblTeacherContractYear_Week42Hours, " & vbCrLf &
                "            T.Week43Hours AS tblTeacherContractYear_Week43Hours, " & vbCrLf &
                "            T.Week44Hours AS tblTeacherContractYear_Week44Hours, " & vbCrLf &
                "            T.Week45Hours AS tblTeacherContractYear_Week45Hours, " & vbCrLf &
                "            T.Week46Hours AS tblTeacherContractYear_Week46Hours, " & vbCrLf &
                "            T.Week47Hours AS tblTeacherContractYear_Week47Hours, " & vbCrLf &
                "            T.Week48Hours AS tblTeacherContractYear_Week48Hours, " & vbCrLf &
                "            T.Week49Hours AS tblTeacherContractYear_Week49Hours, " & vbCrLf &
                "            T.Week50Hours AS tblTeacherContractYear_Week50Hours, " & vbCrLf &
                "            T.Week51Hours AS tblTeacherContractYear_Week51Hours, " & vbCrLf &
                "            T.Week52Hours AS tblTeacherContractYear_Week52Hours, " & vbCrLf &
                "            T.Week53Hours AS tblTeacherContractYear_Week53Hours, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblTeacherContractYear AS T" & vbCrLf &
                "    ) AS T1"
            ' The key has to match an entity set name in the "Entities" container exactly, and
            ' here it is the plural of the entity type name. A key that names no set, or repeats
            ' another function's key, would give a view that no set receives, or two views for one
            ' set.
            Dim key As String = "Entities.tblTeacherContractYears"
            ' Only this pair leaves the function. The query text is not parsed or checked here, so
            ' any syntax or mapping error in it only appears when Entity Framework compiles the
            ' view.
            Return New KeyValuePair(Of String, String)(key, view)
        End Function

        ''' <summary>
        ''' Builds the view for tblTeacherFTEs from four columns. TeacherFTE is the fourth
        ''' constructor argument even though it is named like the table, because argument order
        ''' follows the entity type's property order, not column importance. If TeacherID and
        ''' TeacherFTE were swapped, each value would be placed in the other's property, or
        ''' compilation would fail where the types differ.
        ''' </summary>
        Private Function GetView398() As KeyValuePair(Of String, String)
            ' The inner SELECT has no WHERE clause and no join. Every row of the store table
            ' therefore yields exactly one entity, and an empty table yields an empty set rather
            ' than an error.
            Const view As String = _
                vbCrLf &
                "    SELECT VALUE -- Constructing tblTeacherFTEs" & vbCrLf &
                "        [Models.tblTeacherFTE](T1.tblTeacherFTE_TeacherID, T1.tblTeacherFTE_FTEDate, T1.tblTeacherFTE_FTE, T1.tblTeacherFTE_TeacherFTE)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.TeacherID AS tblTeacherFTE_TeacherID, " & vbCrLf &
                "            T.FTEDate AS tblTeacherFTE_FTEDate, " & vbCrLf &
                "            T.FTE AS tblTeacherFTE_FTE, " & vbCrLf &
                "            T.TeacherFTE AS tblTeacherFTE_TeacherFTE, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblTeacherFTE AS T" & vbCrLf &
                "    ) AS T1"
            ' The key's set name ends in "s" and the constructed type does not, so the key names
            ' the set and the bracketed name in the query names the element type.
            Dim key As String = "Entities.tblTeacherFTEs"
            Return New KeyValuePair(Of String, String)(key, view)
        End Function

        ''' <summary>
        ''' Builds the view for tblTeacherPayments from ten columns in a fixed order. As a worked
        ''' case, PayAmount is the ninth column selected, is aliased tblTeacherPayment_PayAmount,
        ''' and is the ninth constructor argument, so it fills the type's ninth property. Notes and
        ''' LedgerCode sit on either side of it and would trade places with it if the lists fell out
        ''' of step.
        ''' </summary>
        Private Function GetView399() As KeyValuePair(Of String, String)
            ' Each alias is the column name prefixed with "tblTeacherPayment_". The outer query
            ' reads the columns only through T1, so an alias renamed in the inner SELECT must also
            ' be renamed in the constructor list, or the reference will not resolve.
            Const view As String = _
                vbCrLf &
                "    SELECT VALUE -- Constructing tblTeacherPayments" & vbCrLf &
                "        [Models.tblTeacherPayment](T1.tblTeacherPayment_PaymentID, T1.tblTeacherPayment_TeacherID, T1.tblTeacherPayment_PayDueDate, T1.tblTeacherPayment_PayAuthorizedBy, T1.tblTeacherPayment_PayAuthorizedDate, T1.tblTeacherPayment_PayProcessed, T1.tblTeacherPayment_PayType, T1.tblTeacherPayment_Notes, T1.tblTeacherPayment_PayAmount, T1.tblTeacherPayment_LedgerCode)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.PaymentID AS tblTeacherPayment_PaymentID, " & vbCrLf &
                "            T.TeacherID AS tblTeacherPayment_TeacherID, " & vbCrLf &
                "            T.PayDueDate AS tblTeacherPayment_PayDueDate, " & vbCrLf &
                "            T.PayAuthorizedBy AS tblTeacherPayment_PayAuthorizedBy, " & vbCrLf &
                "            T.PayAuthorizedDate AS tblTeacherPayment_PayAuthorizedDate, " & vbCrLf &
                "            T.PayProcessed AS tblTeacherPayment_PayProcessed, " & vbCrLf &
                "            T.PayType AS tblTeacherPayment_PayType, " & vbCrLf &
                "            T.Notes AS tblTeacherPayment_Notes, " & vbCrLf &
                "            T.PayAmount AS tblTeacherPayment_PayAmount, " & vbCrLf &
                "            T.LedgerCode AS tblTeacherPayment_LedgerCode, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblTeacherPayment AS T" & vbCrLf &
                "    ) AS T1"
            ' The view maps payment columns one to one. Authorization and processing fields pass
            ' through unchanged, and no payment state is derived or filtered here.
            Dim key As String = "Entities.tblTeacherPayments"
            Return New KeyValuePair(Of String, String)(key, view)
        End Function

        ''' <summary>
        ''' Builds the view for tblTeacherPayScales from five columns. The last column is spelled
        ''' "TeacherPayscale", with a lower-case s, while the type and table use "PayScale". The
        ''' column reference keeps the spelling the store column has, and the alias keeps it too, so
        ''' the two must stay consistent with each other.
        ''' </summary>
        Private Function GetView400() As KeyValuePair(Of String, String)
            ' EffectiveDate is passed through as stored. The view returns every pay-scale row for
            ' a teacher, not just the one in effect on a given date, so any selection by date
            ' happens outside this query.
            Const view As String = _
                vbCrLf &
                "    SELECT VALUE -- Constructing tblTeacherPayScales" & vbCrLf &
                "        [Models.tblTeacherPayScale](T1.tblTeacherPayScale_TeacherID, T1.tblTeacherPayScale_PayScale, T1.tblTeacherPayScale_EffectiveDate, T1.tblTeacherPayScale_PayScalePoint, T1.tblTeacherPayScale_TeacherPayscale)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.TeacherID AS tblTeacherPayScale_TeacherID, " & vbCrLf &
                "            T.PayScale AS tblTeacherPayScale_PayScale, " & vbCrLf &
                "            T.EffectiveDate AS tblTeacherPayScale_EffectiveDate, " & vbCrLf &
                "            T.PayScalePoint AS tblTeacherPayScale_PayScalePoint, " & vbCrLf &
                "            T.TeacherPayscale AS tblTeacherPayScale_TeacherPayscale, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblTeacherPayScale AS T" & vbCrLf &
                "    ) AS T1"
            ' Each function builds a new KeyValuePair on each call, but the key and value are
            ' constant strings, so repeated calls give equal pairs.
            Dim key As String = "Entities.tblTeacherPayScales"
            Return New KeyValuePair(Of String, String)(key, view)
        End Function

        ''' <summary>
        ''' Builds the view for tblTeacherQualifications: three columns, one entity per store row,
        ''' and TeacherID passed as a plain value. The view does not join to any teacher table, so
        ''' the link to a teacher is only the stored identifier.
        ''' </summary>
        Private Function GetView401() As KeyValuePair(Of String, String)
            ' Within the inner query, T is the alias for the store table and T1 is the alias for
            ' the whole inner SELECT. The outer constructor therefore names columns as T1.alias
            ' and never touches the store column names directly.
            Const view As String = _
                vbCrLf &
                "    SELECT VALUE -- Constructing tblTeacherQualifications" & vbCrLf &
                "        [Models.tblTeacherQualification](T1.tblTeacherQualification_TeacherQualification, T1.tblTeacherQualification_TeacherID, T1.tblTeacherQualification_QualificationDsc)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.TeacherQualification AS tblTeacherQualification_TeacherQualification, " & vbCrLf &
                "            T.TeacherID AS tblTeacherQualification_TeacherID, " & vbCrLf &
                "            T.QualificationDsc AS tblTeacherQualification_QualificationDsc, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblTeacherQualification AS T" & vbCrLf &
                "    ) AS T1"
            Dim key As String = "Entities.tblTeacherQualifications"
            Return New KeyValuePair(Of String, String)(key, view)
        End Function

        ''' <summary>
        ''' Builds the view for tblTransTypes from three columns in the order TransType,
        ''' TransTypeAbbr, TransTypeDsc. These match the first three properties of
        ''' Models.tblTransType by position.
        ''' </summary>
        Private Function GetView402() As KeyValuePair(Of String, String)
            ' The "True AS _from0" entry is the last item in the inner SELECT and follows the same
            ' trailing pattern as every other view here. The columns in front of it each end in a
            ' comma, so a column added at the end of the list needs a trailing comma before
            ' _from0.
            Const view As String = _
                vbCrLf &
                "    SELECT VALUE -- Constructing tblTransTypes" & vbCrLf &
                "        [Models.tblTransType](T1.tblTransType_TransType, T1.tblTransType_TransTypeAbbr, T1.tblTransType_TransTypeDsc)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.TransType AS tblTransType_TransType, " & vbCrLf &
                "            T.TransTypeAbbr AS tblTransType_TransTypeAbbr, " & vbCrLf &
                "            T.TransTypeDsc AS tblTransType_TransTypeDsc, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblTransType AS T" & vbCrLf &
                "    ) AS T1"
            Dim key As String = "Entities.tblTransTypes"
            Return New KeyValuePair(Of String, String)(key, view)
        End Function

        ''' <summary>
        ''' Builds the view for tblUserGroups. Archive is passed through as an ordinary third
        ''' argument and nothing filters on it, so archived groups appear in the set next to active
        ''' ones.
        ''' </summary>
        Private Function GetView403() As KeyValuePair(Of String, String)
            ' The outer SELECT VALUE returns the constructed entities themselves rather than rows
            ' wrapping them, which is the shape an entity set view has to produce.
            Const view As String = _
                vbCrLf &
                "    SELECT VALUE -- Constructing tblUserGroups" & vbCrLf &
                "        [Models.tblUserGroup](T1.tblUserGroup_UserGroup, T1.tblUserGroup_UserGroupDsc, T1.tblUserGroup_Archive)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.UserGroup AS tblUserGroup_UserGroup, " & vbCrLf &
                "            T.UserGroupDsc AS tblUserGroup_UserGroupDsc, " & vbCrLf &
                "            T.Archive AS tblUserGroup_Archive, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblUserGroup AS T" & vbCrLf &
                "    ) AS T1"
            Dim key As String = "Entities.tblUserGroups"
            Return New KeyValuePair(Of String, String)(key, view)
        End Function

        ''' <summary>
        ''' Builds the view for tblUserGroupRights from six columns. ReadAccess, WriteAccess and
        ''' ExecuteAccess are copied as stored, one per row. The view applies no rights logic, no
        ''' defaults and no merging across rows of the same group.
        ''' </summary>
        Private Function GetView404() As KeyValuePair(Of String, String)
            ' UserGroupRight comes last in both lists, after the three access flags. If a new
            ' column were placed among the flags in the inner SELECT but not at the same place in
            ' the constructor list, every later flag would shift into the wrong property.
            Const view As String = _
                vbCrLf &
                "    SELECT VALUE -- Constructing tblUserGroupRights" & vbCrLf &
                "        [Models.tblUserGroupRight](T1.tblUserGroupRight_UserGroup, T1.tblUserGroupRight_FunctionKey, T1.tblUserGroupRight_ReadAccess, T1.tblUserGroupRight_WriteAccess, T1.tblUserGroupRight_ExecuteAccess, T1.tblUserGroupRight_UserGroupRight)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.UserGroup AS tblUserGroupRight_UserGroup, " & vbCrLf &
                "            T.FunctionKey AS tblUserGroupRight_FunctionKey, " & vbCrLf &
                "            T.ReadAccess AS tblUserGroupRight_ReadAccess, " & vbCrLf &
                "            T.WriteAccess AS tblUserGroupRight_WriteAccess, " & vbCrLf &
                "            T.ExecuteAccess AS tblUserGroupRight_ExecuteAccess, " & vbCrLf &
                "            T.UserGroupRight AS tblUserGroupRight_UserGroupRight, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblUserGroupRight AS T" & vbCrLf &
                "    ) AS T1"
            ' The rights view and the group view are separate functions with separate keys. The
            ' UserGroup value links them only as data, and neither query reads the other's table.
            Dim key As String = "Entities.tblUserGroupRights"
            Return New KeyValuePair(Of String, String)(key, view)
        End Function

        ''' <summary>
        ''' Builds the view for tblUserRights: three columns, UserID, UserGroup and UserRight. Each
        ''' store row becomes one entity, so a user listed under several groups appears once per
        ''' row.
        ''' </summary>
        Private Function GetView405() As KeyValuePair(Of String, String)
            Const view As String = _
                vbCrLf &
                "    SELECT VALUE -- Constructing tblUserRights" & vbCrLf &
                "        [Models.tblUserRight](T1.tblUserRight_UserID, T1.tblUserRight_UserGroup, T1.tblUserRight_UserRight)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.UserID AS tblUserRight_UserID, " & vbCrLf &
                "            T.UserGroup AS tblUserRight_UserGroup, " & vbCrLf &
                "            T.UserRight AS tblUserRight_UserRight, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblUserRight AS T" & vbCrLf &
                "    ) AS T1"
            Dim key As String = "Entities.tblUserRights"
            Return New KeyValuePair(Of String, String)(key, view)
        End Function

        ''' <summary>
        ''' Builds the view for tblVATCodes from four columns. VATRate is passed as stored, with no
        ''' scaling or rounding. Whatever unit the column holds is the unit the entity property
        ''' receives.
        ''' </summary>
        Private Function GetView406() As KeyValuePair(Of String, String)
            ' Archive is the fourth argument here but the third in tblUserGroups, because position
            ' is set separately by each entity type's own property order, not by a shared
            ' convention.
            Const view As String = _
                vbCrLf &
                "    SELECT VALUE -- Constructing tblVATCodes" & vbCrLf &
                "        [Models.tblVATCode](T1.tblVATCode_VATCode, T1.tblVATCode_VATCodeDsc, T1.tblVATCode_VATRate, T1.tblVATCode_Archive)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.VATCode AS tblVATCode_VATCode, " & vbCrLf &
                "            T.VATCodeDsc AS tblVATCode_VATCodeDsc, " & vbCrLf &
                "            T.VATRate AS tblVATCode_VATRate, " & vbCrLf &
                "            T.Archive AS tblVATCode_Archive, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblVATCode AS T" & vbCrLf &
                "    ) AS T1"
            Dim key As String = "Entities.tblVATCodes"
            Return New KeyValuePair(Of String, String)(key, view)
        End Function

        ''' <summary>
        ''' Builds the view for tblVenueRooms. The column is spelled "VenueId" with a lower-case d,
        ''' unlike the "ID" suffix used elsewhere, and both the column reference and the alias keep
        ''' that spelling.
        ''' </summary>
        Private Function GetView407() As KeyValuePair(Of String, String)
            ' VenueId is carried as a value only. The view does not join to a venue table, so a
            ' room whose VenueId matches no venue still yields an entity.
            Const view As String = _
                vbCrLf &
                "    SELECT VALUE -- Constructing tblVenueRooms" & vbCrLf &
                "        [Models.tblVenueRoom](T1.tblVenueRoom_VenueRoom, T1.tblVenueRoom_VenueId, T1.tblVenueRoom_RoomDsc)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.VenueRoom AS tblVenueRoom_VenueRoom, " & vbCrLf &
                "            T.VenueId AS tblVenueRoom_VenueId, " & vbCrLf &
                "            T.RoomDsc AS tblVenueRoom_RoomDsc, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblVenueRoom AS T" & vbCrLf &
                "    ) AS T1"
            Dim key As String = "Entities.tblVenueRooms"
            Return New KeyValuePair(Of String, String)(key, view)
        End Function

        ''' <summary>
        ''' Builds the view for tblEventCancelReasons from three columns: identifier, description
        ''' and the Archive flag. As with the other views that carry Archive, archived reasons are
        ''' included.
        ''' </summary>
        Private Function GetView408() As KeyValuePair(Of String, String)
            Const view As String = _
                vbCrLf &
                "    SELECT VALUE -- Constructing tblEventCancelReasons" & vbCrLf &
                "        [Models.tblEventCancelReason](T1.tblEventCancelReason_EventCancelReasonID, T1.tblEventCancelReason_ReasonDsc, T1.tblEventCancelReason_Archive)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.EventCancelReasonID AS tblEventCancelReason_EventCancelReasonID, " & vbCrLf &
                "            T.ReasonDsc AS tblEventCancelReason_ReasonDsc, " & vbCrLf &
                "            T.Archive AS tblEventCancelReason_Archive, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblEventCancelReason AS T" & vbCrLf &
                "    ) AS T1"
            Dim key As String = "Entities.tblEventCancelReasons"
            Return New KeyValuePair(Of String, String)(key, view)
        End Function

        ''' <summary>
        ''' Builds the view for tblCommitteeMembers from six columns. StartDate and FinishDate are
        ''' passed through without any date test, so former, current and future memberships all
        ''' appear. A missing FinishDate reaches the entity in whatever form the store gives it.
        ''' </summary>
        Private Function GetView409() As KeyValuePair(Of String, String)
            ' CommitteeID, ContactID and CommitteeMemberTypeID are the second to fourth arguments.
            ' They are stored identifiers only and are not checked against any other table within
            ' this view.
            Const view As String = _
                vbCrLf &
                "    SELECT VALUE -- Constructing tblCommitteeMembers" & vbCrLf &
                "        [Models.tblCommitteeMember](T1.tblCommitteeMember_CommitteeMemberID, T1.tblCommitteeMember_CommitteeID, T1.tblCommitteeMember_ContactID, T1.tblCommitteeMember_CommitteeMemberTypeID, T1.tblCommitteeMember_StartDate, T1.tblCommitteeMember_FinishDate)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.CommitteeMemberID AS tblCommitteeMember_CommitteeMemberID, " & vbCrLf &
                "            T.CommitteeID AS tblCommitteeMember_CommitteeID, " & vbCrLf &
                "            T.ContactID AS tblCommitteeMember_ContactID, " & vbCrLf &
                "            T.CommitteeMemberTypeID AS tblCommitteeMember_CommitteeMemberTypeID, " & vbCrLf &
                "            T.StartDate AS tblCommitteeMember_StartDate, " & vbCrLf &
                "            T.FinishDate AS tblCommitteeMember_FinishDate, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblCommitteeMember AS T" & vbCrLf &
                "    ) AS T1"
            Dim key As String = "Entities.tblCommitteeMembers"
            Return New KeyValuePair(Of String, String)(key, view)
        End Function

        ''' <summary>
        ''' Builds the view for tblCommitteeMemberTypes: an identifier, a description and Archive,
        ''' in that order, matching the type's properties by position.
        ''' </summary>
        Private Function GetView410() As KeyValuePair(Of String, String)
            Const view As String = _
                vbCrLf &
                "    SELECT VALUE -- Constructing tblCommitteeMemberTypes" & vbCrLf &
                "        [Models.tblCommitteeMemberType](T1.tblCommitteeMemberType_CommitteeMemberTypeID, T1.tblCommitteeMemberType_CommitteeMemberTypeDsc, T1.tblCommitteeMemberType_Archive)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.CommitteeMemberTypeID AS tblCommitteeMemberType_CommitteeMemberTypeID, " & vbCrLf &
                "            T.CommitteeMemberTypeDsc AS tblCommitteeMemberType_CommitteeMemberTypeDsc, " & vbCrLf &
                "            T.Archive AS tblCommitteeMemberType_Archive, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblCommitteeMemberType AS T" & vbCrLf &
                "    ) AS T1"
            Dim key As String = "Entities.tblCommitteeMemberTypes"
            Return New KeyValuePair(Of String, String)(key, view)
        End Function

        ''' <summary>
        ''' Builds the view for tblCommitteeMeetings from six columns. StartDateTime and Duration
        ''' are stored separately, and the view passes both through unchanged rather than working
        ''' out an end time.
        ''' </summary>
        Private Function GetView411() As KeyValuePair(Of String, String)
            ' Location is the last constructor argument. A column added after it has to be added
            ' after it in the inner SELECT as well, so that positions 1 to 6 keep their current
            ' meaning.
            Const view As String = _
                vbCrLf &
                "    SELECT VALUE -- Constructing tblCommitteeMeetings" & vbCrLf &
                "        [Models.tblCommitteeMeeting](T1.tblCommitteeMeeting_CommitteeMeetingID, T1.tblCommitteeMeeting_CommitteeID, T1.tblCommitteeMeeting_Title, T1.tblCommitteeMeeting_StartDateTime, T1.tblCommitteeMeeting_Duration, T1.tblCommitteeMeeting_Location)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.CommitteeMeetingID AS tblCommitteeMeeting_CommitteeMeetingID, " & vbCrLf &
                "            T.CommitteeID AS tblCommitteeMeeting_CommitteeID, " & vbCrLf &
                "            T.Title AS tblCommitteeMeeting_Title, " & vbCrLf &
                "            T.StartDateTime AS tblCommitteeMeeting_StartDateTime, " & vbCrLf &
                "            T.Duration AS tblCommitteeMeeting_Duration, " & vbCrLf &
                "            T.Location AS tblCommitteeMeeting_Location, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblCommitteeMeeting AS T" & vbCrLf &
                "    ) AS T1"
            Dim key As String = "Entities.tblCommitteeMeetings"
            Return New KeyValuePair(Of String, String)(key, view)
        End Function

        ''' <summary>
        ''' Builds the view for tblCommitteeMeetingAttendees from four columns. Attended is passed
        ''' as stored, so invitees who did not attend are still returned as entities with that flag
        ''' set accordingly.
        ''' </summary>
        Private Function GetView412() As KeyValuePair(Of String, String)
            Const view As String = _
                vbCrLf &
                "    SELECT VALUE -- Constructing tblCommitteeMeetingAttendees" & vbCrLf &
                "        [Models.tblCommitteeMeetingAttendee](T1.tblCommitteeMeetingAttendee_CommitteeMeetingAttendeeID, T1.tblCommitteeMeetingAttendee_CommitteeMeetingID, T1.tblCommitteeMeetingAttendee_ContactID, T1.tblCommitteeMeetingAttendee_Attended)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.CommitteeMeetingAttendeeID AS tblCommitteeMeetingAttendee_CommitteeMeetingAttendeeID, " & vbCrLf &
                "            T.CommitteeMeetingID AS tblCommitteeMeetingAttendee_CommitteeMeetingID, " & vbCrLf &
                "            T.ContactID AS tblCommitteeMeetingAttendee_ContactID, " & vbCrLf &
                "            T.Attended AS tblCommitteeMeetingAttendee_Attended, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblCommitteeMeetingAttendee AS T" & vbCrLf &
                "    ) AS T1"
            Dim key As String = "Entities.tblCommitteeMeetingAttendees"
            Return New KeyValuePair(Of String, String)(key, view)
        End Function

        ''' <summary>
        ''' Builds the view for tblActivityRates from 25 columns, the second-longest constructor
        ''' list in these views after the 60 of tblTeacherContractYears. As a worked count, the
        ''' identifier and the two descriptions, eight charge and discount settings, four exclusion
        ''' flags, Archive, LedgerCodeID, CreditBased, SuppressAllDiscount, ActivityRateNotes, the
        ''' three No*Discount/Remission flags and the two GroupFreeIf* flags give 3 + 8 + 4 + 1 + 1
        ''' + 1 + 1 + 1 + 3 + 2 = 25.
        ''' </summary>
        Private Function GetView413() As KeyValuePair(Of String, String)
            ' With 25 positional arguments, a misplaced column is easy to miss. Many of them are
            ' flags of the same type, so swapping two flags compiles without error and silently
            ' exchanges their values. The inner SELECT order and the constructor order must be
            ' kept identical, line for line.
            Const view As String = _
                vbCrLf &
                "    SELECT VALUE -- Constructing tblActivityRates" & vbCrLf &
                "        [Models.tblActivityRate](T1.tblActivityRate_ActivityRate, T1.tblActivityRate_ActivityRateDsc, T1.tblActivityRate_ActivityRateType, T1.tblActivityRate_LessonType, T1.tblActivityRate_ChargeType, T1.tblActivityRate_BandType, T1.tblActivityRate_UseProgressiveBanding, T1.tblActivityRate_MultiActivityDiscountType, T1.tblActivityRate_MultiActivityDiscount, T1.tblActivityRate_PupilDuration, T1.tblActivityRate_ChargeScheduleOrActual, T1.tblActivityRate_PreviousChargeAdjustment, T1.tblActivityRate_NoPayerRemission, T1.tblActivityRate_NoEnrolmentFee, T1.tblActivityRate_Archive, T1.tblActivityRate_LedgerCodeID, T1.tblActivityRate_CreditBased, T1.tblActivityRate_ActivityRateShortDsc, T1.tblActivityRate_SuppressAllDiscount, T1.tblActivityRate_ActivityRateNotes, T1.tblActivityRate_NoSiblingDiscount, T1.tblActivityRate_NoMultiDiscount, T1.tblActivityRate_NoActivityRemission, T1.tblActivityRate_GroupFreeIfInCentreLesson, T1.tblActivityRate_GroupFreeIfInSchoolLesson)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ActivityRate AS tblActivityRate_ActivityRate, " & vbCrLf &
                "            T.ActivityRateDsc AS tblActivityRate_ActivityRateDsc, " & vbCrLf &
                "            T.ActivityRateType AS tblActivityRate_ActivityRateType, " & vbCrLf &
                "            T.LessonType AS tblActivityRate_LessonType, " & vbCrLf &
                "            T.ChargeType AS tblActivityRate_ChargeType, " & vbCrLf &
                "            T.BandType AS tblActivityRate_BandType, " & vbCrLf &
                "            T.UseProgressiveBanding AS tblActivityRate_UseProgressiveBanding, " & vbCrLf &
                "            T.MultiActivityDiscountType AS tblActivityRate_MultiActivityDiscountType, " & vbCrLf &
                "            T.MultiActivityDiscount AS tblActivityRate_MultiActivityDiscount, " & vbCrLf &
                "            T.PupilDuration AS tblActivityRate_PupilDuration, " & vbCrLf &
                "            T.ChargeScheduleOrActual AS tblActivityRate_ChargeScheduleOrActual, " & vbCrLf &
                "            T.PreviousChargeAdjustment AS tblActivityRate_PreviousChargeAdjustment, " & vbCrLf &
                "            T.NoPayerRemission AS tblActivityRate_NoPayerRemission, " & vbCrLf &
                "            T.NoEnrolmentFee AS tblActivityRate_NoEnrolmentFee, " & vbCrLf &
                "            T.Archive AS tblActivityRate_Archive, " & vbCrLf &
                "            T.LedgerCodeID AS tblActivityRate_LedgerCodeID, " & vbCrLf &
                "            T.CreditBased AS tblActivityRate_CreditBased, " & vbCrLf &
                "            T.ActivityRateShortDsc AS tblActivityRate_ActivityRateShortDsc, " & vbCrLf &
                "            T.SuppressAllDiscount AS tblActivityRate_SuppressAllDiscount, " & vbCrLf &
                "            T.ActivityRateNotes AS tblActivityRate_ActivityRateNotes, " & vbCrLf &
                "            T.NoSiblingDiscount AS tblActivityRate_NoSiblingDiscount, " & vbCrLf &
                "            T.NoMultiDiscount AS tblActivityRate_NoMultiDiscount, " & vbCrLf &
                "            T.NoActivityRemission AS tblActivityRate_NoActivityRemission, " & vbCrLf &
                "            T.GroupFreeIfInCentreLesson AS tblActivityRate_GroupFreeIfInCentreLesson, " & vbCrLf &
                "            T.GroupFreeIfInSchoolLesson AS tblActivityRate_GroupFreeIfInSchoolLesson, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblActivityRate AS T" & vbCrLf &
                "    ) AS T1"
            ' No discount, banding or remission rule is applied in this view. Every flag and
            ' amount in the activity-rate row reaches the entity exactly as stored, and any
            ' charging logic works on those raw values.
            Dim key As String = "Entities.tblActivityRates"
            Return New KeyValuePair(Of String, String)(key, view)
        End Function
    End Class
End Namespace
