' Builds the Entity SQL text that defines every row of the store type
' Models.Store.tblParameterEducation in terms of the conceptual entity set
' Entities.tblParameterEducations, and returns it paired with the name of the store extent it
' describes. Its one method appends many string fragments to a single StringBuilder in a fixed
' order and then wraps the finished text in a KeyValuePair. The text has two layers. An inner
' SELECT renames each entity property T.X to the alias tblParameterEducation_X. An outer SELECT
' VALUE then passes those aliases, in order, to the store type's constructor. The class holds no
' state, so every call rebuilds the same string from scratch.
Namespace Edm_EntityMappingGeneratedViews
    
    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits System.Data.Mapping.EntityViewContainer
        
        ''' <summary>
        ''' Returns an identical pair on every call, because nothing it reads can vary. The Key is
        ''' the container-qualified extent name and the Value is the complete view text. The method
        ''' is Private, so only members of this class can call it. The view maps one entity to one
        ''' store row: the query has no filter, join or computed value, and each store column takes
        ''' its entity property unchanged.
        ''' </summary>
        Private Function GetView590() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Declared without an initializer. KeyValuePair is a structure, so until the single
            ' assignment just before the return this holds the default pair, whose Key and Value
            ' are both Nothing.
            Dim resultPair As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The capacity only preallocates the buffer so that the many appends below don't
            ' repeatedly reallocate it. If the finished text runs longer than this, StringBuilder
            ' grows on its own. Changing the number therefore affects only allocation, never the
            ' resulting string.
            Dim stringBuilder As System.Text.StringBuilder = New System.Text.StringBuilder(11966)
            ' Starts the text with a CR LF and then the outer layer. SELECT VALUE yields each
            ' constructed store object itself rather than a row with one column holding it. The
            ' text after -- is an Entity SQL line comment that runs to the next line break. That
            ' makes the ChrW(13)&ChrW(10) right after it essential: without it, the bracketed type
            ' name and its whole argument list would be swallowed by the comment.
            stringBuilder.Append(vbCrLf & "    SELECT VALUE -- Constructing tblParameterEducation"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        [Models.Store.")
            ' Fragment boundaries fall in the middle of identifiers, so each piece means something
            ' only once joined to its neighbours. For example, "...T1.tblParameterEducation_Use"
            ' here and "Area, ..." on the next line join into T1.tblParameterEducation_UseArea.
            ' When editing, insert or remove text so that each name still reads correctly after
            ' concatenation, not just within one fragment.
            stringBuilder.Append("tblParameterEducation](T1.tblParameterEducation_ID, T1.tblParameterEducation_Use")
            ' Entity SQL type constructors are positional: the n-th argument fills the n-th member
            ' of Models.Store.tblParameterEducation. Swapping two arguments of the same type, such
            ' as two Use flags, would still run but would silently store each value in the other's
            ' column. A mismatch in type or in the number of arguments makes the view text
            ' invalid.
            stringBuilder.Append("Area, T1.tblParameterEducation_UseFaculty, T1.tblParameterEducation_UseFunding, ")
            stringBuilder.Append("T1.tblParameterEducation_UseDepartment, T1.tblParameterEducation_UseAllocHour, T")
            stringBuilder.Append("1.tblParameterEducation_UseBreaks, T1.tblParameterEducation_UseTravel, T1.tblPar")
            stringBuilder.Append("ameterEducation_UseTravelMileage, T1.tblParameterEducation_UseResourceLocation, ")
            stringBuilder.Append("T1.tblParameterEducation_UseScheduleStatus, T1.tblParameterEducation_UseSubscrip")
            stringBuilder.Append("tions, T1.tblParameterEducation_UseEthnicGroups, T1.tblParameterEducation_UseGen")
            stringBuilder.Append("res, T1.tblParameterEducation_UsePayscales, T1.tblParameterEducation_UseTeacherC")
            stringBuilder.Append("ontracts, T1.tblParameterEducation_UseCoachRoutes, T1.tblParameterEducation_UseA")
            ' Every argument in this list is read from T1, the alias given to the inner subquery
            ' at the end of the text. No argument refers to the entity set directly, so each one
            ' needs a matching AS alias in the inner projection.
            stringBuilder.Append("ctivityClassifications, T1.tblParameterEducation_UseActivityGroups, T1.tblParame")
            stringBuilder.Append("terEducation_UseSubjects, T1.tblParameterEducation_UseSponsors, T1.tblParameterE")
            stringBuilder.Append("ducation_UseRemissions, T1.tblParameterEducation_UseFinance, T1.tblParameterEduc")
            stringBuilder.Append("ation_UseSubsidies, T1.tblParameterEducation_UseResources, T1.tblParameterEducat")
            stringBuilder.Append("ion_UseComplexProvisions, T1.tblParameterEducation_UseMultipleCentres, T1.tblPar")
            stringBuilder.Append("ameterEducation_UseSchools, T1.tblParameterEducation_UseProvisionPupilCount, T1.")
            ' After the run of names starting with Use, the argument list moves on to values such
            ' as the academic-year start month and several text and description columns. Like
            ' every other argument, these pass through as-is, with no conversion or default
            ' applied.
            stringBuilder.Append("tblParameterEducation_UseProvisionMaxSessions, T1.tblParameterEducation_StartAca")
            stringBuilder.Append("demicYearMonth, T1.tblParameterEducation_AllocHoursText, T1.tblParameterEducatio")
            stringBuilder.Append("n_ConsentDate1Dsc, T1.tblParameterEducation_ConsentDate2Dsc, T1.tblParameterEduc")
            stringBuilder.Append("ation_ConsentDate3Dsc, T1.tblParameterEducation_ConsentDate4Dsc, T1.tblParameter")
            ' The ExternalPupil arguments are forwarded in the same way as the flags around them.
            ' The view neither reads nor interprets their contents; it only copies each entity
            ' value into the store column at the same position.
            stringBuilder.Append("Education_AllowDuplicatePupilTuition, T1.tblParameterEducation_ExternalPupilData")
            stringBuilder.Append("base, T1.tblParameterEducation_ExternalPupilDSN, T1.tblParameterEducation_Extern")
            stringBuilder.Append("alPupilUID, T1.tblParameterEducation_ExternalPupilPWD, T1.tblParameterEducation_")
            stringBuilder.Append("ExternalPupilView, T1.tblParameterEducation_ExternalPupilRedirectInternal, T1.tb")
            stringBuilder.Append("lParameterEducation_EPWebService, T1.tblParameterEducation_EPWebServiceURL, T1.t")
            stringBuilder.Append("blParameterEducation_EPWebServiceUseClass, T1.tblParameterEducation_EPProxyURL, ")
            stringBuilder.Append("T1.tblParameterEducation_EPProxyPort, T1.tblParameterEducation_EPProxyUserName, ")
            stringBuilder.Append("T1.tblParameterEducation_EPProxyPassword, T1.tblParameterEducation_ExternalPupil")
            ' A long block of names beginning with EP follows. Their order, like the order
            ' everywhere else in this list, has to match the store type's member order, not
            ' alphabetical order or grouping by prefix.
            stringBuilder.Append("DOBRequired, T1.tblParameterEducation_EPLastName, T1.tblParameterEducation_EPMid")
            stringBuilder.Append("dleName, T1.tblParameterEducation_EPFirstName, T1.tblParameterEducation_EPGender")
            stringBuilder.Append(", T1.tblParameterEducation_EPAddressLine1, T1.tblParameterEducation_EPAddressLin")
            stringBuilder.Append("e2, T1.tblParameterEducation_EPTown, T1.tblParameterEducation_EPCounty, T1.tblPa")
            stringBuilder.Append("rameterEducation_EPCountry, T1.tblParameterEducation_EPPostCode, T1.tblParameter")
            stringBuilder.Append("Education_EPParentTitle, T1.tblParameterEducation_EPParentFirstName, T1.tblParam")
            stringBuilder.Append("eterEducation_EPParentMiddleName, T1.tblParameterEducation_EPParentLastName, T1.")
            stringBuilder.Append("tblParameterEducation_EPParentHomeTelNo, T1.tblParameterEducation_EPParentBusine")
            stringBuilder.Append("ssTelNo, T1.tblParameterEducation_EPParentMobileTelNo, T1.tblParameterEducation_")
            stringBuilder.Append("EPParentEmailAddress, T1.tblParameterEducation_EPDOB, T1.tblParameterEducation_E")
            stringBuilder.Append("PEthnicGroup, T1.tblParameterEducation_EPSEN, T1.tblParameterEducation_EPUPN, T1")
            stringBuilder.Append(".tblParameterEducation_EPMale, T1.tblParameterEducation_EPFemale, T1.tblParamete")
            stringBuilder.Append("rEducation_EPLookedAfterChild, T1.tblParameterEducation_EPFreeSchoolMeals, T1.tb")
            stringBuilder.Append("lParameterEducation_EPCurrentSchoolDFENo, T1.tblParameterEducation_EPCurrentScho")
            ' More Use flags appear after the EP block, which shows the argument order is not
            ' grouped by name prefix. A new column must go at the position the store type declares
            ' for it, not next to similarly named columns.
            stringBuilder.Append("olStartDate, T1.tblParameterEducation_UseTeacherAdmissionLetters, T1.tblParamete")
            stringBuilder.Append("rEducation_UseCourses, T1.tblParameterEducation_SchoolPrimaryContactText, T1.tbl")
            stringBuilder.Append("ParameterEducation_SchoolSecondaryContactText, T1.tblParameterEducation_LockSche")
            stringBuilder.Append("duleAfterBilling, T1.tblParameterEducation_UseDebtorSummary, T1.tblParameterEduc")
            stringBuilder.Append("ation_DefaultRegisteryKey, T1.tblParameterEducation_HighlightPupilsWithDebtOnSch")
            stringBuilder.Append("edule, T1.tblParameterEducation_PropagatePupilTimeTableModifications, T1.tblPara")
            stringBuilder.Append("meterEducation_PupilTuitionGroupDurationIsPerPupil, T1.tblParameterEducation_Sch")
            stringBuilder.Append("oolThirdContactText, T1.tblParameterEducation_UseWaitingLists, T1.tblParameterEd")
            stringBuilder.Append("ucation_UseApplications, T1.tblParameterEducation_AssumeAttendanceAndLessonDeliv")
            stringBuilder.Append("ery, T1.tblParameterEducation_FSMText, T1.tblParameterEducation_OrganisationPrim")
            stringBuilder.Append("aryContactText, T1.tblParameterEducation_OrganisationSecondaryContactText, T1.tb")
            stringBuilder.Append("lParameterEducation_OrganisationThirdContactText, T1.tblParameterEducation_Allow")
            ' Closes the constructor call and opens the FROM subquery. The inner SELECT has no
            ' VALUE, so it yields rows with named columns, and those names are what the outer T1.x
            ' references resolve against. The item split across this fragment and the next reads
            ' T.ID AS tblParameterEducation_ID once joined.
            stringBuilder.Append("AnyResourceTypeReplace)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    FROM ("&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        SELECT "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.ID AS tblPar")
            ' Each inner item renames an entity property to its prefixed alias. The outer list
            ' must use exactly the same alias. If an alias here and a reference in the outer list
            ' disagree, even by one character, the view text no longer resolves.
            stringBuilder.Append("ameterEducation_ID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.UseArea AS tblParameterEducation_UseArea, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"")
            stringBuilder.Append("            T.UseFaculty AS tblParameterEducation_UseFaculty, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Us")
            stringBuilder.Append("eFunding AS tblParameterEducation_UseFunding, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.UseDepartment AS t")
            stringBuilder.Append("blParameterEducation_UseDepartment, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.UseAllocHour AS tblParameter")
            stringBuilder.Append("Education_UseAllocHour, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.UseBreaks AS tblParameterEducation_UseBr")
            ' Boundaries also fall inside the indentation. The ten trailing spaces here plus the
            ' two leading spaces of the next fragment give the usual twelve-space indent before
            ' T.UseTravelMileage. Spacing and line breaks are layout only and don't change what
            ' the Entity SQL means.
            stringBuilder.Append("eaks, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.UseTravel AS tblParameterEducation_UseTravel, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"          ")
            stringBuilder.Append("  T.UseTravelMileage AS tblParameterEducation_UseTravelMileage, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.")
            stringBuilder.Append("UseResourceLocation AS tblParameterEducation_UseResourceLocation, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            ")
            stringBuilder.Append("T.UseScheduleStatus AS tblParameterEducation_UseScheduleStatus, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.")
            stringBuilder.Append("UseSubscriptions AS tblParameterEducation_UseSubscriptions, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.UseE")
            stringBuilder.Append("thnicGroups AS tblParameterEducation_UseEthnicGroups, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.UseGenres ")
            stringBuilder.Append("AS tblParameterEducation_UseGenres, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.UsePayscales AS tblParameter")
            stringBuilder.Append("Education_UsePayscales, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.UseTeacherContracts AS tblParameterEduca")
            stringBuilder.Append("tion_UseTeacherContracts, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.UseCoachRoutes AS tblParameterEducatio")
            ' The inner items appear in the same sequence as the outer constructor arguments,
            ' which makes it easier to check by eye that every outer reference has a matching
            ' alias. Entity SQL itself resolves these by name, so only the outer order is required
            ' to follow the store type.
            stringBuilder.Append("n_UseCoachRoutes, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.UseActivityClassifications AS tblParameterEduc")
            stringBuilder.Append("ation_UseActivityClassifications, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.UseActivityGroups AS tblParame")
            stringBuilder.Append("terEducation_UseActivityGroups, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.UseSubjects AS tblParameterEduca")
            stringBuilder.Append("tion_UseSubjects, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.UseSponsors AS tblParameterEducation_UseSponso")
            stringBuilder.Append("rs, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.UseRemissions AS tblParameterEducation_UseRemissions, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ")
            stringBuilder.Append("        T.UseFinance AS tblParameterEducation_UseFinance, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.UseSub")
            stringBuilder.Append("sidies AS tblParameterEducation_UseSubsidies, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.UseResources AS tb")
            stringBuilder.Append("lParameterEducation_UseResources, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.UseComplexProvisions AS tblPar")
            stringBuilder.Append("ameterEducation_UseComplexProvisions, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.UseMultipleCentres AS tblP")
            stringBuilder.Append("arameterEducation_UseMultipleCentres, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.UseSchools AS tblParameter")
            stringBuilder.Append("Education_UseSchools, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.UseProvisionPupilCount AS tblParameterEduc")
            stringBuilder.Append("ation_UseProvisionPupilCount, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.UseProvisionMaxSessions AS tblPara")
            ' From here the inner list mirrors the non-flag arguments of the outer list, starting
            ' with the academic-year month and the allocation-hours text, then the four consent
            ' descriptions.
            stringBuilder.Append("meterEducation_UseProvisionMaxSessions, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.StartAcademicYearMonth A")
            stringBuilder.Append("S tblParameterEducation_StartAcademicYearMonth, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.AllocHoursText A")
            stringBuilder.Append("S tblParameterEducation_AllocHoursText, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.ConsentDate1Dsc AS tblPa")
            stringBuilder.Append("rameterEducation_ConsentDate1Dsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.ConsentDate2Dsc AS tblParamete")
            stringBuilder.Append("rEducation_ConsentDate2Dsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.ConsentDate3Dsc AS tblParameterEduca")
            stringBuilder.Append("tion_ConsentDate3Dsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.ConsentDate4Dsc AS tblParameterEducation_C")
            stringBuilder.Append("onsentDate4Dsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.AllowDuplicatePupilTuition AS tblParameterEducat")
            ' The external pupil settings are renamed here one by one, like the flags above them.
            ' Nothing is concatenated, cast or checked, so whatever value the entity holds,
            ' including a null, reaches the store column unchanged.
            stringBuilder.Append("ion_AllowDuplicatePupilTuition, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.ExternalPupilDatabase AS tblPara")
            stringBuilder.Append("meterEducation_ExternalPupilDatabase, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.ExternalPupilDSN AS tblPar")
            stringBuilder.Append("ameterEducation_ExternalPupilDSN, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.ExternalPupilUID AS tblParamet")
            stringBuilder.Append("erEducation_ExternalPupilUID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.ExternalPupilPWD AS tblParameterEd")
            stringBuilder.Append("ucation_ExternalPupilPWD, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.ExternalPupilView AS tblParameterEduca")
            stringBuilder.Append("tion_ExternalPupilView, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.ExternalPupilRedirectInternal AS tblPara")
            ' The EP web service and proxy properties follow the same renaming pattern. Each alias
            ' is the property name with the tblParameterEducation_ prefix added.
            stringBuilder.Append("meterEducation_ExternalPupilRedirectInternal, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EPWebService AS tb")
            stringBuilder.Append("lParameterEducation_EPWebService, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EPWebServiceURL AS tblParamete")
            stringBuilder.Append("rEducation_EPWebServiceURL, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EPWebServiceUseClass AS tblParameter")
            stringBuilder.Append("Education_EPWebServiceUseClass, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EPProxyURL AS tblParameterEducat")
            stringBuilder.Append("ion_EPProxyURL, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EPProxyPort AS tblParameterEducation_EPProxyPort")
            ' This fragment starts with the comma that ends the previous item, because the
            ' preceding append stopped right after an identifier. When inserting a new item near a
            ' boundary like this, keep exactly one comma between neighbouring items once the
            ' fragments are joined.
            stringBuilder.Append(", "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EPProxyUserName AS tblParameterEducation_EPProxyUserName, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  ")
            stringBuilder.Append("          T.EPProxyPassword AS tblParameterEducation_EPProxyPassword, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        ")
            ' This fragment contains no line break. Its item continues into the next fragment,
            ' which supplies the separating comma and the CR LF before T.EPLastName.
            stringBuilder.Append("    T.ExternalPupilDOBRequired AS tblParameterEducation_ExternalPupilDOBRequired")
            stringBuilder.Append(", "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EPLastName AS tblParameterEducation_EPLastName, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            ")
            stringBuilder.Append("T.EPMiddleName AS tblParameterEducation_EPMiddleName, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EPFirstNam")
            stringBuilder.Append("e AS tblParameterEducation_EPFirstName, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EPGender AS tblParameter")
            stringBuilder.Append("Education_EPGender, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EPAddressLine1 AS tblParameterEducation_EPAd")
            stringBuilder.Append("dressLine1, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EPAddressLine2 AS tblParameterEducation_EPAddressLin")
            stringBuilder.Append("e2, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EPTown AS tblParameterEducation_EPTown, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EPCo")
            stringBuilder.Append("unty AS tblParameterEducation_EPCounty, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EPCountry AS tblParamete")
            stringBuilder.Append("rEducation_EPCountry, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EPPostCode AS tblParameterEducation_EPPost")
            stringBuilder.Append("Code, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EPParentTitle AS tblParameterEducation_EPParentTitle, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  ")
            ' The parent contact items keep the same pattern. Note that the indentation is split
            ' across both sides of fragment boundaries here: four spaces at the end of one
            ' fragment plus eight at the start of the next.
            stringBuilder.Append("          T.EPParentFirstName AS tblParameterEducation_EPParentFirstName, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ")
            stringBuilder.Append("        T.EPParentMiddleName AS tblParameterEducation_EPParentMiddleName, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ")
            stringBuilder.Append("        T.EPParentLastName AS tblParameterEducation_EPParentLastName, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        ")
            stringBuilder.Append("    T.EPParentHomeTelNo AS tblParameterEducation_EPParentHomeTelNo, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"          ")
            stringBuilder.Append("  T.EPParentBusinessTelNo AS tblParameterEducation_EPParentBusinessTelNo, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ")
            stringBuilder.Append("        T.EPParentMobileTelNo AS tblParameterEducation_EPParentMobileTelNo, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  ")
            ' This fragment ends with the comma and space but no line break. The next fragment
            ' begins with the CR LF instead, so the joined text still places T.EPDOB on a line of
            ' its own.
            stringBuilder.Append("          T.EPParentEmailAddress AS tblParameterEducation_EPParentEmailAddress, ")
            stringBuilder.Append(Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EPDOB AS tblParameterEducation_EPDOB, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EPEthnicGr")
            stringBuilder.Append("oup AS tblParameterEducation_EPEthnicGroup, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EPSEN AS tblParamete")
            stringBuilder.Append("rEducation_EPSEN, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EPUPN AS tblParameterEducation_EPUPN, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"      ")
            stringBuilder.Append("      T.EPMale AS tblParameterEducation_EPMale, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EPFemale AS tblP")
            stringBuilder.Append("arameterEducation_EPFemale, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EPLookedAfterChild AS tblParameterEd")
            stringBuilder.Append("ucation_EPLookedAfterChild, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EPFreeSchoolMeals AS tblParameterEdu")
            stringBuilder.Append("cation_EPFreeSchoolMeals, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EPCurrentSchoolDFENo AS tblParameterEd")
            stringBuilder.Append("ucation_EPCurrentSchoolDFENo, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EPCurrentSchoolStartDate AS tblPar")
            stringBuilder.Append("ameterEducation_EPCurrentSchoolStartDate, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.UseTeacherAdmissionLet")
            stringBuilder.Append("ters AS tblParameterEducation_UseTeacherAdmissionLetters, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.UseCou")
            stringBuilder.Append("rses AS tblParameterEducation_UseCourses, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.SchoolPrimaryContactTe")
            stringBuilder.Append("xt AS tblParameterEducation_SchoolPrimaryContactText, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.SchoolSeco")
            stringBuilder.Append("ndaryContactText AS tblParameterEducation_SchoolSecondaryContactText, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        ")
            ' As at other boundaries, the item is complete but its comma comes at the start of the
            ' next fragment, together with the line break and the next item.
            stringBuilder.Append("    T.LockScheduleAfterBilling AS tblParameterEducation_LockScheduleAfterBilling")
            stringBuilder.Append(", "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.UseDebtorSummary AS tblParameterEducation_UseDebtorSummary, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"")
            ' Ends with a comma and space and no line break. The following fragment supplies the
            ' CR LF before the next item, in the same way as the parent email boundary earlier.
            stringBuilder.Append("            T.DefaultRegisteryKey AS tblParameterEducation_DefaultRegisteryKey, ")
            stringBuilder.Append(Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.HighlightPupilsWithDebtOnSchedule AS tblParameterEducation_Highl")
            stringBuilder.Append("ightPupilsWithDebtOnSchedule, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.PropagatePupilTimeTableModificatio")
            stringBuilder.Append("ns AS tblParameterEducation_PropagatePupilTimeTableModifications, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            ")
            ' This item is split across two fragments, with the alias broken between
            ' PupilTuitionGroup and DurationIsPerPupil. Once joined, it must read exactly as the
            ' name used in the outer constructor's argument list.
            stringBuilder.Append("T.PupilTuitionGroupDurationIsPerPupil AS tblParameterEducation_PupilTuitionGroup")
            stringBuilder.Append("DurationIsPerPupil, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.SchoolThirdContactText AS tblParameterEducat")
            stringBuilder.Append("ion_SchoolThirdContactText, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.UseWaitingLists AS tblParameterEduca")
            stringBuilder.Append("tion_UseWaitingLists, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.UseApplications AS tblParameterEducation_U")
            stringBuilder.Append("seApplications, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.AssumeAttendanceAndLessonDelivery AS tblParamete")
            stringBuilder.Append("rEducation_AssumeAttendanceAndLessonDelivery, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.FSMText AS tblPara")
            stringBuilder.Append("meterEducation_FSMText, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.OrganisationPrimaryContactText AS tblPar")
            stringBuilder.Append("ameterEducation_OrganisationPrimaryContactText, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.OrganisationSeco")
            stringBuilder.Append("ndaryContactText AS tblParameterEducation_OrganisationSecondaryContactText, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  ")
            stringBuilder.Append("          T.OrganisationThirdContactText AS tblParameterEducation_OrganisationTh")
            ' The last renamed property: AllowAnyResourceTypeReplace is also the final constructor
            ' argument in the outer layer. This keeps the alias list and the argument list ending
            ' on the same column.
            stringBuilder.Append("irdContactText, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.AllowAnyResourceTypeReplace AS tblParameterEduca")
            ' Adds a constant column, _from0, whose value is True for every row, then names the
            ' source set. The source name is split across fragments as "Ent" + "ities", which join
            ' into Entities.tblParameterEducations. There is no WHERE clause, so every entity in
            ' the set produces exactly one row, and therefore exactly one store object.
            stringBuilder.Append("tion_AllowAnyResourceTypeReplace, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            True AS _from0"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        FROM Ent")
            ' Closes the subquery and names it T1, the alias that every argument of the outer
            ' constructor is prefixed with. Renaming T1 here requires the same change to every T1.
            ' reference in the outer list, or the view no longer resolves.
            stringBuilder.Append("ities.tblParameterEducations AS T"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ) AS T1")
            ' ToString joins all the appended fragments into one immutable string. The Key names
            ' the store extent, qualified by its container, and the view text stays attached to it
            ' as the pair's Value.
            resultPair = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblParameterEducation", stringBuilder.ToString)
            ' KeyValuePair is a structure, so the caller receives its own copy of the pair. Both
            ' strings inside are immutable, so nothing the caller does can alter what a later call
            ' builds.
            Return resultPair
        End Function
    End Class
End Namespace
