' Supplies Entity Framework mapping views as pairs of an entity set name and the Entity SQL text
' that produces that set's rows, so the runtime can take the mapping from ready-made queries
' instead of working it out from metadata. The views come in mirrored pairs, one for pupils and
' one for pupil notes. In each pair, one function defines the store set ModelsStoreContainer.X by
' reading the conceptual set Entities.X, and the next defines the conceptual set by reading the
' store set. The functions share no state and can be called in any order, but the two halves of a
' pair must stay column-for-column consistent because each one undoes the other. Longer view texts
' are assembled in a presized StringBuilder, while short ones are passed straight to the
' KeyValuePair constructor.
Option Strict Off
Option Explicit On

Namespace Edm_EntityMappingGeneratedViews
    
    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits System.Data.Mapping.EntityViewContainer
        
        ''' <summary>
        ''' Builds the view for the store set ModelsStoreContainer.vwPupil. Each row of the
        ''' conceptual set Entities.vwPupils is copied field by field into a Models.Store.vwPupil
        ''' instance, which describes how conceptual pupil entities map onto rows of the store
        ''' shape.
        ''' </summary>
        Private Function GetView562() As System.Collections.Generic.KeyValuePair(Of String, String)
            
            ' The capacity presizes the buffer for the view text so the single Append below has
            ' room for it. GetView563 asks for 6464, six more, because its text differs in three
            ' places: the constructed type name is 6 characters shorter, the FROM source is 11
            ' longer, and the comment label is 1 longer (-6 + 11 + 1 = 6).
            Dim viewBuilder As System.Text.StringBuilder = New System.Text.StringBuilder(6458)
            ' The inner SELECT renames every source column with a vwPupil_ prefix and adds the
            ' constant _from0. The outer SELECT VALUE then passes the prefixed columns to the
            ' [Models.Store.vwPupil] type constructor. Entity SQL matches constructor arguments by
            ' position, so the argument list must keep the type's member order. A member added to
            ' the type needs both an alias in the inner list and an argument at the matching
            ' position. _from0 is projected but never passed to the constructor, so it has no
            ' effect on the built row.
            viewBuilder.Append("
    SELECT VALUE -- Constructing vwPupil
        [Models.Store.vwPupil](T1.vwPupil_PupilNo, T1.vwPupil_LastName, T1.vwPupil_MiddleName, T1.vwPupil_FirstName, T1.vwPupil_Gender, T1.vwPupil_DOB, T1.vwPupil_Age, T1.vwPupil_YearGroup, T1.vwPupil_KeyStage, T1.vwPupil_AddressLine1, T1.vwPupil_AddressLine2, T1.vwPupil_Town, T1.vwPupil_County, T1.vwPupil_PostCode, T1.vwPupil_PostCodeArea, T1.vwPupil_Country, T1.vwPupil_LandLine1, T1.vwPupil_Parent1RelationshipTypeDsc, T1.vwPupil_Parent1Title, T1.vwPupil_Parent1FirstName, T1.vwPupil_Parent1LastName, T1.vwPupil_Parent1LandLine1, T1.vwPupil_Parent1LandLine2, T1.vwPupil_Parent1Mobile1, T1.vwPupil_Parent1AddressLine1, T1.vwPupil_Parent1AddressLine2, T1.vwPupil_Parent1Town, T1.vwPupil_Parent1County, T1.vwPupil_Parent1PostCode, T1.vwPupil_Parent1Country, T1.vwPupil_Parent1Email, T1.vwPupil_Parent2RelationshipTypeDsc, T1.vwPupil_Parent2Title, T1.vwPupil_Parent2FirstName, T1.vwPupil_Parent2LastName, T1.vwPupil_Parent2LandLine1, T1.vwPupil_Parent2Mobile1, T1.vwPupil_Parent2AddressLine1, T1.vwPupil_Parent2AddressLine2, T1.vwPupil_Parent2Town, T1.vwPupil_Parent2County, T1.vwPupil_Parent2PostCode, T1.vwPupil_Parent2Country, T1.vwPupil_Parent2Email, T1.vwPupil_UPID, T1.vwPupil_SEN, T1.vwPupil_LookedAfterChild, T1.vwPupil_EmergencyContactNo, T1.vwPupil_FreeSchoolMeals, T1.vwPupil_ConsentDate1, T1.vwPupil_ConsentDate2, T1.vwPupil_ConsentDate3, T1.vwPupil_ConsentDate4, T1.vwPupil_ChargeCategory, T1.vwPupil_Adult, T1.vwPupil_Title, T1.vwPupil_EthnicGroup, T1.vwPupil_Email, T1.vwPupil_Mobile1, T1.vwPupil_RequiresFinanceSync, T1.vwPupil_PupilID, T1.vwPupil_Parent1ContactID, T1.vwPupil_Parent2ContactID, T1.vwPupil_hasSEN, T1.vwPupil_Disability, T1.vwPupil_PupilSchool, T1.vwPupil_SchoolID, T1.vwPupil_School, T1.vwPupil_DFENumber, T1.vwPupil_SchoolDepartment, T1.vwPupil_SchoolStartDate, T1.vwPupil_SchoolEndDate, T1.vwPupil_NextSchoolID, T1.vwPupil_NextSchool, T1.vwPupil_NextSchoolDFENumber, T1.vwPupil_NextSchoolDepartment, T1.vwPupil_NextSchoolStartDate, T1.vwPupil_NextSchoolEndDate, T1.vwPupil_Archive)
    FROM (
        SELECT 
            T.PupilNo AS vwPupil_PupilNo, 
            T.LastName AS vwPupil_LastName, 
            T.MiddleName AS vwPupil_MiddleName, 
            T.FirstName AS vwPupil_FirstName, 
            T.Gender AS vwPupil_Gender, 
            T.DOB AS vwPupil_DOB, 
            T.Age AS vwPupil_Age, 
            T.YearGroup AS vwPupil_YearGroup, 
            T.KeyStage AS vwPupil_KeyStage, 
            T.AddressLine1 AS vwPupil_AddressLine1, 
            T.AddressLine2 AS vwPupil_AddressLine2, 
            T.Town AS vwPupil_Town, 
            T.County AS vwPupil_County, 
            T.PostCode AS vwPupil_PostCode, 
            T.PostCodeArea AS vwPupil_PostCodeArea, 
            T.Country AS vwPupil_Country, 
            T.LandLine1 AS vwPupil_LandLine1, 
            T.Parent1RelationshipTypeDsc AS vwPupil_Parent1RelationshipTypeDsc, 
            T.Parent1Title AS vwPupil_Parent1Title, 
            T.Parent1FirstName AS vwPupil_Parent1FirstName, 
            T.Parent1LastName AS vwPupil_Parent1LastName, 
            T.Parent1LandLine1 AS vwPupil_Parent1LandLine1, 
            T.Parent1LandLine2 AS vwPupil_Parent1LandLine2, 
            T.Parent1Mobile1 AS vwPupil_Parent1Mobile1, 
            T.Parent1AddressLine1 AS vwPupil_Parent1AddressLine1, 
            T.Parent1AddressLine2 AS vwPupil_Parent1AddressLine2, 
            T.Parent1Town AS vwPupil_Parent1Town, 
            T.Parent1County AS vwPupil_Parent1County, 
            T.Parent1PostCode AS vwPupil_Parent1PostCode, 
            T.Parent1Country AS vwPupil_Parent1Country, 
            T.Parent1Email AS vwPupil_Parent1Email, 
            T.Parent2RelationshipTypeDsc AS vwPupil_Parent2RelationshipTypeDsc, 
            T.Parent2Title AS vwPupil_Parent2Title, 
            T.Parent2FirstName AS vwPupil_Parent2FirstName, 
            T.Parent2LastName AS vwPupil_Parent2LastName, 
            T.Parent2LandLine1 AS vwPupil_Parent2LandLine1, 
            T.Parent2Mobile1 AS vwPupil_Parent2Mobile1, 
            T.Parent2AddressLine1 AS vwPupil_Parent2AddressLine1, 
            T.Parent2AddressLine2 AS vwPupil_Parent2AddressLine2, 
            T.Parent2Town AS vwPupil_Parent2Town, 
            T.Parent2County AS vwPupil_Parent2County, 
            T.Parent2PostCode AS vwPupil_Parent2PostCode, 
            T.Parent2Country AS vwPupil_Parent2Country, 
            T.Parent2Email AS vwPupil_Parent2Email, 
            T.UPID AS vwPupil_UPID, 
            T.SEN AS vwPupil_SEN, 
            T.LookedAfterChild AS vwPupil_LookedAfterChild, 
            T.EmergencyContactNo AS vwPupil_EmergencyContactNo, 
            T.FreeSchoolMeals AS vwPupil_FreeSchoolMeals, 
            T.ConsentDate1 AS vwPupil_ConsentDate1, 
            T.ConsentDate2 AS vwPupil_ConsentDate2, 
            T.ConsentDate3 AS vwPupil_ConsentDate3, 
            T.ConsentDate4 AS vwPupil_ConsentDate4, 
            T.ChargeCategory AS vwPupil_ChargeCategory, 
            T.Adult AS vwPupil_Adult, 
            T.Title AS vwPupil_Title, 
            T.EthnicGroup AS vwPupil_EthnicGroup, 
            T.Email AS vwPupil_Email, 
            T.Mobile1 AS vwPupil_Mobile1, 
            T.RequiresFinanceSync AS vwPupil_RequiresFinanceSync, 
            T.PupilID AS vwPupil_PupilID, 
            T.Parent1ContactID AS vwPupil_Parent1ContactID, 
            T.Parent2ContactID AS vwPupil_Parent2ContactID, 
            T.hasSEN AS vwPupil_hasSEN, 
            T.Disability AS vwPupil_Disability, 
            T.PupilSchool AS vwPupil_PupilSchool, 
            T.SchoolID AS vwPupil_SchoolID, 
            T.School AS vwPupil_School, 
            T.DFENumber AS vwPupil_DFENumber, 
            T.SchoolDepartment AS vwPupil_SchoolDepartment, 
            T.SchoolStartDate AS vwPupil_SchoolStartDate, 
            T.SchoolEndDate AS vwPupil_SchoolEndDate, 
            T.NextSchoolID AS vwPupil_NextSchoolID, 
            T.NextSchool AS vwPupil_NextSchool, 
            T.NextSchoolDFENumber AS vwPupil_NextSchoolDFENumber, 
            T.NextSchoolDepartment AS vwPupil_NextSchoolDepartment, 
            T.NextSchoolStartDate AS vwPupil_NextSchoolStartDate, 
            T.NextSchoolEndDate AS vwPupil_NextSchoolEndDate, 
            T.Archive AS vwPupil_Archive, 
            True AS _from0
        FROM Entities.vwPupils AS T
    ) AS T1")
            ' The key is the container name and the set name joined by a dot. It must name the
            ' store extent exactly, since the view text is looked up by that key. ToString is
            ' taken once, after the whole text has been appended.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.vwPupil", viewBuilder.ToString)
            Return result
            
        End Function
        
        ''' <summary>
        ''' Mirror of GetView562 in the other direction. It defines the conceptual set
        ''' Entities.vwPupils by reading each row of the store set ModelsStoreContainer.vwPupil and
        ''' constructing a Models.vwPupil, so it is the view that answers queries for pupils. A
        ''' column changed in either function needs the matching change in the other, or the round
        ''' trip between store and conceptual shapes no longer lines up.
        ''' </summary>
        Private Function GetView563() As System.Collections.Generic.KeyValuePair(Of String, String)
            
            ' As traced at GetView562, 6464 = 6458 - 6 + 11 + 1. If the text grows further, the
            ' buffer simply expands, so the figure only affects how much allocation happens up
            ' front.
            Dim viewBuilder As System.Text.StringBuilder = New System.Text.StringBuilder(6464)
            ' The aliases and column order are identical to GetView562. Only the constructed type,
            ' the FROM source and the comment label differ, so the vwPupil_ prefix here is just an
            ' alias and does not refer to the store type.
            viewBuilder.Append("
    SELECT VALUE -- Constructing vwPupils
        [Models.vwPupil](T1.vwPupil_PupilNo, T1.vwPupil_LastName, T1.vwPupil_MiddleName, T1.vwPupil_FirstName, T1.vwPupil_Gender, T1.vwPupil_DOB, T1.vwPupil_Age, T1.vwPupil_YearGroup, T1.vwPupil_KeyStage, T1.vwPupil_AddressLine1, T1.vwPupil_AddressLine2, T1.vwPupil_Town, T1.vwPupil_County, T1.vwPupil_PostCode, T1.vwPupil_PostCodeArea, T1.vwPupil_Country, T1.vwPupil_LandLine1, T1.vwPupil_Parent1RelationshipTypeDsc, T1.vwPupil_Parent1Title, T1.vwPupil_Parent1FirstName, T1.vwPupil_Parent1LastName, T1.vwPupil_Parent1LandLine1, T1.vwPupil_Parent1LandLine2, T1.vwPupil_Parent1Mobile1, T1.vwPupil_Parent1AddressLine1, T1.vwPupil_Parent1AddressLine2, T1.vwPupil_Parent1Town, T1.vwPupil_Parent1County, T1.vwPupil_Parent1PostCode, T1.vwPupil_Parent1Country, T1.vwPupil_Parent1Email, T1.vwPupil_Parent2RelationshipTypeDsc, T1.vwPupil_Parent2Title, T1.vwPupil_Parent2FirstName, T1.vwPupil_Parent2LastName, T1.vwPupil_Parent2LandLine1, T1.vwPupil_Parent2Mobile1, T1.vwPupil_Parent2AddressLine1, T1.vwPupil_Parent2AddressLine2, T1.vwPupil_Parent2Town, T1.vwPupil_Parent2County, T1.vwPupil_Parent2PostCode, T1.vwPupil_Parent2Country, T1.vwPupil_Parent2Email, T1.vwPupil_UPID, T1.vwPupil_SEN, T1.vwPupil_LookedAfterChild, T1.vwPupil_EmergencyContactNo, T1.vwPupil_FreeSchoolMeals, T1.vwPupil_ConsentDate1, T1.vwPupil_ConsentDate2, T1.vwPupil_ConsentDate3, T1.vwPupil_ConsentDate4, T1.vwPupil_ChargeCategory, T1.vwPupil_Adult, T1.vwPupil_Title, T1.vwPupil_EthnicGroup, T1.vwPupil_Email, T1.vwPupil_Mobile1, T1.vwPupil_RequiresFinanceSync, T1.vwPupil_PupilID, T1.vwPupil_Parent1ContactID, T1.vwPupil_Parent2ContactID, T1.vwPupil_hasSEN, T1.vwPupil_Disability, T1.vwPupil_PupilSchool, T1.vwPupil_SchoolID, T1.vwPupil_School, T1.vwPupil_DFENumber, T1.vwPupil_SchoolDepartment, T1.vwPupil_SchoolStartDate, T1.vwPupil_SchoolEndDate, T1.vwPupil_NextSchoolID, T1.vwPupil_NextSchool, T1.vwPupil_NextSchoolDFENumber, T1.vwPupil_NextSchoolDepartment, T1.vwPupil_NextSchoolStartDate, T1.vwPupil_NextSchoolEndDate, T1.vwPupil_Archive)
    FROM (
        SELECT 
            T.PupilNo AS vwPupil_PupilNo, 
            T.LastName AS vwPupil_LastName, 
            T.MiddleName AS vwPupil_MiddleName, 
            T.FirstName AS vwPupil_FirstName, 
            T.Gender AS vwPupil_Gender, 
            T.DOB AS vwPupil_DOB, 
            T.Age AS vwPupil_Age, 
            T.YearGroup AS vwPupil_YearGroup, 
            T.KeyStage AS vwPupil_KeyStage, 
            T.AddressLine1 AS vwPupil_AddressLine1, 
            T.AddressLine2 AS vwPupil_AddressLine2, 
            T.Town AS vwPupil_Town, 
            T.County AS vwPupil_County, 
            T.PostCode AS vwPupil_PostCode, 
            T.PostCodeArea AS vwPupil_PostCodeArea, 
            T.Country AS vwPupil_Country, 
            T.LandLine1 AS vwPupil_LandLine1, 
            T.Parent1RelationshipTypeDsc AS vwPupil_Parent1RelationshipTypeDsc, 
            T.Parent1Title AS vwPupil_Parent1Title, 
            T.Parent1FirstName AS vwPupil_Parent1FirstName, 
            T.Parent1LastName AS vwPupil_Parent1LastName, 
            T.Parent1LandLine1 AS vwPupil_Parent1LandLine1, 
            T.Parent1LandLine2 AS vwPupil_Parent1LandLine2, 
            T.Parent1Mobile1 AS vwPupil_Parent1Mobile1, 
            T.Parent1AddressLine1 AS vwPupil_Parent1AddressLine1, 
            T.Parent1AddressLine2 AS vwPupil_Parent1AddressLine2, 
            T.Parent1Town AS vwPupil_Parent1Town, 
            T.Parent1County AS vwPupil_Parent1County, 
            T.Parent1PostCode AS vwPupil_Parent1PostCode, 
            T.Parent1Country AS vwPupil_Parent1Country, 
            T.Parent1Email AS vwPupil_Parent1Email, 
            T.Parent2RelationshipTypeDsc AS vwPupil_Parent2RelationshipTypeDsc, 
            T.Parent2Title AS vwPupil_Parent2Title, 
            T.Parent2FirstName AS vwPupil_Parent2FirstName, 
            T.Parent2LastName AS vwPupil_Parent2LastName, 
            T.Parent2LandLine1 AS vwPupil_Parent2LandLine1, 
            T.Parent2Mobile1 AS vwPupil_Parent2Mobile1, 
            T.Parent2AddressLine1 AS vwPupil_Parent2AddressLine1, 
            T.Parent2AddressLine2 AS vwPupil_Parent2AddressLine2, 
            T.Parent2Town AS vwPupil_Parent2Town, 
            T.Parent2County AS vwPupil_Parent2County, 
            T.Parent2PostCode AS vwPupil_Parent2PostCode, 
            T.Parent2Country AS vwPupil_Parent2Country, 
            T.Parent2Email AS vwPupil_Parent2Email, 
            T.UPID AS vwPupil_UPID, 
            T.SEN AS vwPupil_SEN, 
            T.LookedAfterChild AS vwPupil_LookedAfterChild, 
            T.EmergencyContactNo AS vwPupil_EmergencyContactNo, 
            T.FreeSchoolMeals AS vwPupil_FreeSchoolMeals, 
            T.ConsentDate1 AS vwPupil_ConsentDate1, 
            T.ConsentDate2 AS vwPupil_ConsentDate2, 
            T.ConsentDate3 AS vwPupil_ConsentDate3, 
            T.ConsentDate4 AS vwPupil_ConsentDate4, 
            T.ChargeCategory AS vwPupil_ChargeCategory, 
            T.Adult AS vwPupil_Adult, 
            T.Title AS vwPupil_Title, 
            T.EthnicGroup AS vwPupil_EthnicGroup, 
            T.Email AS vwPupil_Email, 
            T.Mobile1 AS vwPupil_Mobile1, 
            T.RequiresFinanceSync AS vwPupil_RequiresFinanceSync, 
            T.PupilID AS vwPupil_PupilID, 
            T.Parent1ContactID AS vwPupil_Parent1ContactID, 
            T.Parent2ContactID AS vwPupil_Parent2ContactID, 
            T.hasSEN AS vwPupil_hasSEN, 
            T.Disability AS vwPupil_Disability, 
            T.PupilSchool AS vwPupil_PupilSchool, 
            T.SchoolID AS vwPupil_SchoolID, 
            T.School AS vwPupil_School, 
            T.DFENumber AS vwPupil_DFENumber, 
            T.SchoolDepartment AS vwPupil_SchoolDepartment, 
            T.SchoolStartDate AS vwPupil_SchoolStartDate, 
            T.SchoolEndDate AS vwPupil_SchoolEndDate, 
            T.NextSchoolID AS vwPupil_NextSchoolID, 
            T.NextSchool AS vwPupil_NextSchool, 
            T.NextSchoolDFENumber AS vwPupil_NextSchoolDFENumber, 
            T.NextSchoolDepartment AS vwPupil_NextSchoolDepartment, 
            T.NextSchoolStartDate AS vwPupil_NextSchoolStartDate, 
            T.NextSchoolEndDate AS vwPupil_NextSchoolEndDate, 
            T.Archive AS vwPupil_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.vwPupil AS T
    ) AS T1")
            ' Keyed by the conceptual extent Entities.vwPupils, the set read by GetView562, which
            ' closes the loop between the two views.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.vwPupils", viewBuilder.ToString)
            Return result
            
        End Function
        
        ''' <summary>
        ''' Store-side view for pupil notes. Each row of Entities.vwPupilNotes becomes a
        ''' Models.Store.vwPupilNotes, with its four fields passed in constructor order. The text is
        ''' short, so it goes straight into the KeyValuePair constructor without a StringBuilder.
        ''' </summary>
        Private Function GetView564() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The constructed store type and its aliases use the plural vwPupilNotes. The
            ' conceptual type built in GetView565 is the singular Models.vwPupilNote, so the two
            ' type names are not interchangeable when either view is edited, even though both sets
            ' are called vwPupilNotes.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.vwPupilNotes", "
    SELECT VALUE -- Constructing vwPupilNotes
        [Models.Store.vwPupilNotes](T1.vwPupilNotes_PupilID, T1.vwPupilNotes_Notes, T1.vwPupilNotes_MedicalNotes, T1.vwPupilNotes_DietaryNeeds)
    FROM (
        SELECT 
            T.PupilID AS vwPupilNotes_PupilID, 
            T.Notes AS vwPupilNotes_Notes, 
            T.MedicalNotes AS vwPupilNotes_MedicalNotes, 
            T.DietaryNeeds AS vwPupilNotes_DietaryNeeds, 
            True AS _from0
        FROM Entities.vwPupilNotes AS T
    ) AS T1")
            ' The returned pair carries the store extent name, mirroring the key pattern of
            ' GetView562.
            Return result
            
        End Function
        
        ''' <summary>
        ''' Query-side counterpart of GetView564. It builds Models.vwPupilNote entities for
        ''' Entities.vwPupilNotes from the store set ModelsStoreContainer.vwPupilNotes, carrying
        ''' PupilID, Notes, MedicalNotes and DietaryNeeds across unchanged and in the same order.
        ''' </summary>
        Private Function GetView565() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' As in the other views, _from0 is always True and is not passed to the constructor.
            ' The vwPupilNote_ aliases only need to agree between the inner SELECT and the
            ' constructor call within this query, not with the aliases in GetView564.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.vwPupilNotes", "
    SELECT VALUE -- Constructing vwPupilNotes
        [Models.vwPupilNote](T1.vwPupilNote_PupilID, T1.vwPupilNote_Notes, T1.vwPupilNote_MedicalNotes, T1.vwPupilNote_DietaryNeeds)
    FROM (
        SELECT 
            T.PupilID AS vwPupilNote_PupilID, 
            T.Notes AS vwPupilNote_Notes, 
            T.MedicalNotes AS vwPupilNote_MedicalNotes, 
            T.DietaryNeeds AS vwPupilNote_DietaryNeeds, 
            True AS _from0
        FROM ModelsStoreContainer.vwPupilNotes AS T
    ) AS T1")
            Return result
            
        End Function
    End Class
End Namespace
