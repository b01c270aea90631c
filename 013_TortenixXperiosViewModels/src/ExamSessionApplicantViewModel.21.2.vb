' Exposes read-only fields of a related pupil record on the exam session applicant view model for
' display. Each field has a display label and a visibility flag, and some also have formatted
' text. Every value getter reads through PupilID_PupilLK on each access. It returns a fixed value
' instead when Bootstrapper.IsDesignMode is set, and returns the type's empty value when no pupil
' object is available. Label getters ask UserGetLabelDsc for an overriding text first and fall
' back to XperiosLanguage. Visibility getters let UserCodeCheckVisibility force a result;
' otherwise, in grid view, they hide a field whose value is empty, so each one depends on its
' value getter and nothing is cached between reads.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Expanded Properties - Pupil"
    ''' <summary>
    ''' Returns a nullable Guid: null when PupilID_PupilLK gives no object, otherwise the pupil's
    ''' stored Disability4, which may itself be null. The VSEditor attribute records the table and
    ''' column names.
    ''' </summary>
    <VSEditor("tblPupil", "Disability4")>
    Public ReadOnly Property PupilID_Disability4() As Guid?
        Get
            ' In design mode the getter returns a fixed parsed Guid and never calls
            ' PupilID_PupilLK, so the field renders with no pupil loaded; HasValue is then True
            ' for the visibility test.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Reading PupilID_PupilLK once into a local means the null check and the field read
            ' both use the same object.
            Dim vm = PupilID_PupilLK
            ' For a Guid? result a bare Nothing becomes a null nullable, so HasValue is False for
            ' every caller.
            If vm Is Nothing Then Return Nothing
            Return vm.Disability4
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability4_Label() As String
        Get
            ' cLabel starts empty and is returned as UserGetLabelDsc leaves it when that call
            ' reports True. Only a False result makes XperiosLanguage supply the text, keyed by
            ' the column name with the English wording as the second argument.
            Dim cLabel As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Disability4", cLabel) Then cLabel = XperiosLanguage.GetLanguageString("Disability4", "Disability 4")
            Return cLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability4_Visible() As Boolean
        Get
            ' The order of checks matters. A ForceHide or ForceShow answer from
            ' UserCodeCheckVisibility wins outright. Under Standard, grid view shows the field
            ' only when this row has a value, and any other view mode always shows it. Example: in
            ' grid view with no pupil object, PupilID_Disability4 is null, HasValue is False, and
            ' the column is hidden for that row.
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability4")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
                        Return (Me.PupilID_Disability4.HasValue)
                    Else
                        Return True
                    End If

            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than the three cases
            ' above, so any such value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as Disability4 but reading Disability5. A missing pupil and an unset
    ''' Disability5 both come back as null and cannot be told apart here.
    ''' </summary>
    <VSEditor("tblPupil", "Disability5")>
    Public ReadOnly Property PupilID_Disability5() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vm = PupilID_PupilLK
            If vm Is Nothing Then Return Nothing
            Return vm.Disability5
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability5_Label() As String
        Get
            Dim cLabel As String = ""
            ' The key passed to UserGetLabelDsc carries the PupilID_ prefix, while the key passed
            ' to XperiosLanguage is the bare column name.
            If Not Me.UserGetLabelDsc("PupilID_Disability5", cLabel) Then cLabel = XperiosLanguage.GetLanguageString("Disability5", "Disability 5")
            Return cLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability5_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability5")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
                        ' The grid test calls PupilID_Disability5 again, so that getter's
                        ' design-mode and null handling also decide the column's visibility.
                        Return (Me.PupilID_Disability5.HasValue)
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads Disability6 afresh on every access. A visibility check in grid view therefore triggers
    ''' a second read of PupilID_PupilLK after the value itself has been shown.
    ''' </summary>
    <VSEditor("tblPupil", "Disability6")>
    Public ReadOnly Property PupilID_Disability6() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vm = PupilID_PupilLK
            If vm Is Nothing Then Return Nothing
            Return vm.Disability6
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability6_Label() As String
        Get
            Dim cLabel As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Disability6", cLabel) Then cLabel = XperiosLanguage.GetLanguageString("Disability6", "Disability 6")
            Return cLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability6_Visible() As Boolean
        Get
            ' An override from UserCodeCheckVisibility applies in every view mode; only the
            ' Standard result looks at ViewMode.
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability6")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
                        Return (Me.PupilID_Disability6.HasValue)
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Follows the Disability4 pattern for Disability7, returning null when there is no pupil
    ''' object.
    ''' </summary>
    <VSEditor("tblPupil", "Disability7")>
    Public ReadOnly Property PupilID_Disability7() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vm = PupilID_PupilLK
            If vm Is Nothing Then Return Nothing
            Return vm.Disability7
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability7_Label() As String
        Get
            Dim cLabel As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Disability7", cLabel) Then cLabel = XperiosLanguage.GetLanguageString("Disability7", "Disability 7")
            Return cLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability7_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability7")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
                        ' A stored Disability7 shows the grid column for that row; a null value
                        ' hides it.
                        Return (Me.PupilID_Disability7.HasValue)
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Follows the same pattern for Disability8, the last of the disability columns in this region.
    ''' </summary>
    <VSEditor("tblPupil", "Disability8")>
    Public ReadOnly Property PupilID_Disability8() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vm = PupilID_PupilLK
            If vm Is Nothing Then Return Nothing
            Return vm.Disability8
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability8_Label() As String
        Get
            Dim cLabel As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Disability8", cLabel) Then cLabel = XperiosLanguage.GetLanguageString("Disability8", "Disability 8")
            Return cLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability8_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability8")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
                        ' In grid view, hidden unless Disability8 has a value; in form views it is
                        ' always shown under Standard.
                        Return (Me.PupilID_Disability8.HasValue)
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Integer, not nullable, so this field has no null state and uses 0 as its empty value.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property PupilID_SchoolYearOffset() As Integer
        Get
            ' The design-mode value 1 is nonzero, so the grid visibility test below shows the
            ' field in the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim vm = PupilID_PupilLK
            ' Return Nothing in an Integer getter yields 0, so a missing pupil and a stored offset
            ' of 0 produce the same result.
            If vm Is Nothing Then Return Nothing
            Return vm.SchoolYearOffset
        End Get
    End Property

    Public ReadOnly Property PupilID_SchoolYearOffset_Label() As String
        Get
            Dim cLabel As String = ""
            If Not Me.UserGetLabelDsc("PupilID_SchoolYearOffset", cLabel) Then cLabel = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            Return cLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_SchoolYearOffset_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
                        ' Grid view hides the field when the offset is 0, which covers both a
                        ' missing pupil and a stored 0. An offset such as -1 or 2 shows it.
                        Return (Me.PupilID_SchoolYearOffset <> 0)
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=1 matches the single-letter codes decoded by PupilID_BeenInCare_Formatted.
    ''' </summary>
    <VSEditor("tblPupil", "BeenInCare",  MaxLength:=1)>
    Public ReadOnly Property PupilID_BeenInCare() As String
        Get
            ' The design-mode code "N" is decoded by the formatted getter to "No", so the designer
            ' shows a real choice.
            If Bootstrapper.IsDesignMode Then Return "N"
            Dim vm = PupilID_PupilLK
            ' For a String result Nothing is a null reference. The formatted getter turns it into
            ' an empty string, and the grid test treats it as empty.
            If vm Is Nothing Then Return Nothing
            Return vm.BeenInCare
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_Formatted() As String
        Get
            Dim cFormatted As String = ""
            ' A True result from UserGetFormattedValue keeps whatever text the call left in
            ' cFormatted and skips the decoding below.
            If Not Me.UserGetFormattedValue("PupilID_BeenInCare", cFormatted) Then
                If Me.PupilID_BeenInCare Is Nothing Then
                    cFormatted = ""
                Else
                    ' Decodes the stored letter: "Y" gives "Yes", "N" gives "No", and "P" gives
                    ' "Prefer not to say". Any other code, including an empty string, gives an
                    ' empty string, as a null value does through the branch above.
                    Select Case Me.PupilID_BeenInCare
                        Case "N" : cFormatted = "No"
                        Case "P" : cFormatted = "Prefer not to say"
                        Case "Y" : cFormatted = "Yes"
                        Case Else : cFormatted = ""
                    End Select
                End If
            End If
            Return cFormatted
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_Label() As String
        Get
            Dim cLabel As String = ""
            If Not Me.UserGetLabelDsc("PupilID_BeenInCare", cLabel) Then cLabel = XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
            Return cLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_BeenInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
                        ' In Visual Basic, the <> operator treats a null string as equal to "". In
                        ' grid view, therefore, both a missing pupil and an empty stored code hide
                        ' the column, while "N", "P" or "Y" show it.
                        Return (Me.PupilID_BeenInCare <> "")
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' The "No" choice has its own visibility key, so it can be forced hidden or shown apart from
    ''' the field. Under Standard it is shown in every view mode, without checking the stored value.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_No_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_BeenInCare_No")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard : Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property PupilID_BeenInCare_PerferNotToSay_Visible() As Boolean
        Get
            ' The key keeps the spelling PerferNotToSay, so any visibility setting for this choice
            ' must use that exact string.
            Select Case Me.UserCodeCheckVisibility("PupilID_BeenInCare_PerferNotToSay")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard : Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property PupilID_BeenInCare_Yes_Visible() As Boolean
        Get
            ' As with the other two choice flags, a result other than the three handled falls
            ' through to False below.
            Select Case Me.UserCodeCheckVisibility("PupilID_BeenInCare_Yes")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard : Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Free text of up to 50 characters by the attribute, returned as stored with no decoding.
    ''' </summary>
    <VSEditor("tblPupil", "TimeInCare",  MaxLength:=50)>
    Public ReadOnly Property PupilID_TimeInCare() As String
        Get
            ' The design-mode text is non-empty, so the grid visibility test shows the field in
            ' the designer.
            If Bootstrapper.IsDesignMode Then Return "(TimeInCare Value)"
            Dim vm = PupilID_PupilLK
            If vm Is Nothing Then Return Nothing
            Return vm.TimeInCare
        End Get
    End Property

    Public ReadOnly Property PupilID_TimeInCare_Label() As String
        Get
            Dim cLabel As String = ""
            If Not Me.UserGetLabelDsc("PupilID_TimeInCare", cLabel) Then cLabel = XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
            Return cLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_TimeInCare_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_TimeInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
                        ' A null or empty TimeInCare hides the grid column, because <> treats null
                        ' as equal to "".
                        Return (Me.PupilID_TimeInCare <> "")
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean, so a missing pupil cannot be told apart from a stored False.
    ''' </summary>
    <VSEditor("tblPupil", "YoungCarer")>
    Public ReadOnly Property PupilID_YoungCarer() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim vm = PupilID_PupilLK
            ' Return Nothing in a Boolean getter yields False.
            If vm Is Nothing Then Return Nothing
            Return vm.YoungCarer
        End Get
    End Property

    Public ReadOnly Property PupilID_YoungCarer_Label() As String
        Get
            Dim cLabel As String = ""
            If Not Me.UserGetLabelDsc("PupilID_YoungCarer", cLabel) Then cLabel = XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
            Return cLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_YoungCarer_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_YoungCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    ' This Select Case on ViewMode has no cases, so under Standard the field is
                    ' shown in every view, including grid view. A Boolean has no empty state for
                    ' the value test that the other fields use.
                    Select Case Me.ViewMode
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns the stored Contact1ID Guid itself; no name or record behind it is looked up here.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ID")>
    Public ReadOnly Property PupilID_Contact1ID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vm = PupilID_PupilLK
            ' A missing pupil gives a null Guid?, which the grid test below treats as no contact.
            If vm Is Nothing Then Return Nothing
            Return vm.Contact1ID
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ID_Label() As String
        Get
            Dim cLabel As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Contact1ID", cLabel) Then cLabel = XperiosLanguage.GetLanguageString("Contact1ID", "Contact 1ID")
            Return cLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact1ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
                        ' In grid view the column appears only for rows whose pupil has a
                        ' Contact1ID.
                        Return (Me.PupilID_Contact1ID.HasValue)
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same shape as Contact1ID, reading Contact2ID from the same pupil object on each access.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ID")>
    Public ReadOnly Property PupilID_Contact2ID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vm = PupilID_PupilLK
            If vm Is Nothing Then Return Nothing
            Return vm.Contact2ID
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ID_Label() As String
        Get
            Dim cLabel As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Contact2ID", cLabel) Then cLabel = XperiosLanguage.GetLanguageString("Contact2ID", "Contact 2ID")
            Return cLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact2ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
                        ' A null Contact2ID hides the grid column for that row; any stored Guid
                        ' shows it.
                        Return (Me.PupilID_Contact2ID.HasValue)
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The relationship type is returned as a nullable Guid, the same as the contact IDs, and is
    ''' not resolved to a name here.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1RelationshipType")>
    Public ReadOnly Property PupilID_Contact1RelationshipType() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vm = PupilID_PupilLK
            If vm Is Nothing Then Return Nothing
            Return vm.Contact1RelationshipType
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1RelationshipType_Label() As String
        Get
            Dim cLabel As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Contact1RelationshipType", cLabel) Then cLabel = XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1Relationship Type")
            Return cLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1RelationshipType_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact1RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
                        ' Visibility depends only on this field's own value, not on whether
                        ' Contact1ID is set.
                        Return (Me.PupilID_Contact1RelationshipType.HasValue)
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads Contact2RelationshipType independently of Contact2ID, so either can be null while the
    ''' other has a value.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2RelationshipType")>
    Public ReadOnly Property PupilID_Contact2RelationshipType() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vm = PupilID_PupilLK
            If vm Is Nothing Then Return Nothing
            Return vm.Contact2RelationshipType
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2RelationshipType_Label() As String
        Get
            Dim cLabel As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Contact2RelationshipType", cLabel) Then cLabel = XperiosLanguage.GetLanguageString("Contact2RelationshipType", "Contact 2Relationship Type")
            Return cLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2RelationshipType_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact2RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
                        ' Grid view shows this column only when Contact2RelationshipType has a
                        ' value.
                        Return (Me.PupilID_Contact2RelationshipType.HasValue)
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Free text of up to 250 characters by the attribute, returned as stored.
    ''' </summary>
    <VSEditor("tblPupil", "EducationEstablishment",  MaxLength:=250)>
    Public ReadOnly Property PupilID_EducationEstablishment() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EducationEstablishment Value)"
            Dim vm = PupilID_PupilLK
            ' With no pupil object the result is a null string, which the grid test below treats
            ' the same as an empty one.
            If vm Is Nothing Then Return Nothing
            Return vm.EducationEstablishment
        End Get
    End Property

    Public ReadOnly Property PupilID_EducationEstablishment_Label() As String
        Get
            Dim cLabel As String = ""
            If Not Me.UserGetLabelDsc("PupilID_EducationEstablishment", cLabel) Then cLabel = XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
            Return cLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_EducationEstablishment_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_EducationEstablishment")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
                        ' An empty or null EducationEstablishment hides the grid column, because
                        ' <> compares null as equal to "".
                        Return (Me.PupilID_EducationEstablishment <> "")
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Date: null when there is no pupil object or no stored date. The design-mode branch
    ''' builds a fixed date with CDate.
    ''' </summary>
    <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim vm = PupilID_PupilLK
            If vm Is Nothing Then Return Nothing
            Return vm.ContactShareInfoQuestionDate
        End Get
    End Property
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted() As String
        Get
            Dim cFormatted As String = ""
            ' The pattern below applies only when UserGetFormattedValue reports False; a null date
            ' then leaves cFormatted as the empty string.
            If Not Me.UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", cFormatted) Then
                If Me.PupilID_ContactShareInfoQuestionDate.HasValue Then
                    ' CurrentUICulture supplies the month abbreviation, so it follows the UI
                    ' language rather than the formatting culture. The pattern gives a two-digit
                    ' day, the abbreviated month and a two-digit year, joined by hyphens. A Date?
                    ' with a value boxes as a plain Date, so the custom pattern applies.
                    cFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ContactShareInfoQuestionDate)
                End If
            End If
            Return cFormatted
        End Get
    End Property


    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label() As String
        Get
            Dim cLabel As String = ""
            If Not Me.UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", cLabel) Then cLabel = XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            Return cLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
                        ' In grid view the column hides for rows with no question date and shows
                        ' for any stored date.
                        Return (Me.PupilID_ContactShareInfoQuestionDate.HasValue)
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean, so a missing pupil reads as False, the same as a stored False.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim vm = PupilID_PupilLK
            ' Return Nothing in a Boolean getter yields False rather than a null.
            If vm Is Nothing Then Return Nothing
            Return vm.Contact1ShareInfoAllowed
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label() As String
        Get
            Dim cLabel As String = ""
            ' Falls back to XperiosLanguage with key Contact1ShareInfoAllowed only when
            ' UserGetLabelDsc reports False.
            If Not Me.UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", cLabel) Then cLabel = XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed", "Contact 1Share Info Allowed")
            Return cLabel
        End Get
    End Property


#End Region

End Class
