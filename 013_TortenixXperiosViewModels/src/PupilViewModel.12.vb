' Supplies read-only display properties for a pupil details view. They cover lookup-backed values
' for disability, ethnic group, gender and the relationship types of two contacts, and give access
' to activity collections owned by the root view model. Each lookup field has up to three
' properties: a value read through its lookup object, a label, and a visibility flag. Labels try
' UserGetLabelDsc first and fall back to XperiosLanguage. Visibility asks UserCodeCheckVisibility
' first and applies a ViewMode rule only when no user rule is specified. No state is stored here,
' so every getter recomputes on each read and the properties can be read in any order.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PupilViewModel
    Implements IContactTypeViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityClientViewModel

#Region " Individual Case / Disability L1 / Disability L2 / Disability Designation - Disability L3 "


#Region " Individual Case - Disability L1 "

    ''' <summary>
    ''' Decides whether the Disability7 description shows. A Hide or Show from the user code settles
    ''' it outright. With no user rule, Edit mode hides an empty description and every other mode
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property Disability7_DisabilityDsc_Visible As Boolean
        Get
            ' The key is the property name without its _Visible suffix. The label and visibility
            ' keys for every field in this file are built the same way, so renaming a property
            ' means renaming its key strings too.
            Select Case UserCodeCheckVisibility("Disability7_DisabilityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Trace of the unspecified case: Edit mode with an empty description returns
                ' False. Edit mode with any non-empty text falls through to True. Any non-Edit
                ' mode returns True whatever the description holds.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailsViewModes.Edit Then
                        ' Visual Basic's string = treats Nothing as equal to "". A description of
                        ' Nothing, such as when no lookup row is set, therefore hides the field
                        ' exactly as an empty string would.
                        If Disability7_DisabilityDsc = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            ' Reached only when UserCodeCheckVisibility returns a value none of the three cases
            ' match. The field is then hidden rather than shown.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' The user label key is field-specific ("Disability7_Archive"), so an override changes only
    ''' this field. The fallback language key "Archive" is shared by every Archive label in this
    ''' class, so one translation serves them all.
    ''' </summary>
    Public ReadOnly Property Disability7_Archive_Label As String
        Get
            Dim strLabelName As String = ""

            ' When UserGetLabelDsc returns True, strLabelName is returned as that call left it.
            ' Only on False is the language string fetched, with "Archive" as the default text
            ' passed alongside the key.
            If UserGetLabelDsc("Disability7_Archive", strLabelName) = False Then
                strLabelName = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return strLabelName
        End Get
    End Property


    ''' <summary>
    ''' Unlike the description's visibility, this rule has no value test. With no user rule the
    ''' Archive field shows in every view mode, Edit included.
    ''' </summary>
    Public ReadOnly Property Disability7_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Disability7_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailsViewModes.Edit Then
                    End If

                    Return True
            End Select

            ' Fall-through for a visibility result outside Hide, Show and Notspecified. The field
            ' stays hidden.
            Return False
        End Get
    End Property

#End Region


#Region " Disability L1 / Disability L2 "

    ''' <summary>
    ''' Reads the description through Disability8_DisabilityLK. The ?. yields Nothing instead of
    ''' throwing when that lookup object is not set.
    ''' </summary>
    <VSEditor("tblDisability", "DisabilityDsc", MaxLength:=500)>
    Public ReadOnly Property Disability8_DisabilityDsc As String
        Get
            ' In design mode the getter returns fixed sample text and never touches the lookup.
            If Bootstrapper.IsDesignMode Then
                Return "(DisabilityDsc Value)"
            End If

            Return Disability8_DisabilityLK?.DisabilityDsc
        End Get
    End Property


    ''' <summary>
    ''' The user label key carries the Disability8_ prefix, but the language key is the bare column
    ''' name "DisabilityDsc", whose default text is "Disability".
    ''' </summary>
    Public ReadOnly Property Disability8_DisabilityDsc_Label As String
        Get
            Dim strLabelName As String = ""

            If UserGetLabelDsc("Disability8_DisabilityDsc", strLabelName) = False Then
                strLabelName = XperiosLanguage.GetLanguageString("DisabilityDsc", "Disability")
            End If

            Return strLabelName
        End Get
    End Property


    ''' <summary>
    ''' Same rule as the Disability7 description, but driven by Disability8_DisabilityDsc.
    ''' </summary>
    Public ReadOnly Property Disability8_DisabilityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Disability8_DisabilityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailsViewModes.Edit Then
                        ' Calls the value getter again, so its design-mode branch applies here.
                        ' "(DisabilityDsc Value)" is not "", so under a Notspecified result the
                        ' field shows even in Edit mode.
                        If Disability8_DisabilityDsc = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property


    ''' <summary>
    ''' Separate from Disability7_Archive_Label only by its user label key. Both fall back to the
    ''' same "Archive" language key.
    ''' </summary>
    Public ReadOnly Property Disability8_Archive_Label As String
        Get
            Dim strLabelName As String = ""

            If UserGetLabelDsc("Disability8_Archive", strLabelName) = False Then
                strLabelName = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return strLabelName
        End Get
    End Property


    ''' <summary>
    ''' With no user rule this Archive field shows regardless of ViewMode or of any Disability8
    ''' value.
    ''' </summary>
    Public ReadOnly Property Disability8_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Disability8_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailsViewModes.Edit Then
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#End Region


#Region " Ethnic Group "

    ''' <summary>
    ''' Ethnic group description, read through EthnicGroup_EthnicGroupLK. A lookup of Nothing gives
    ''' Nothing, which the visibility test below counts as empty.
    ''' </summary>
    <VSEditor("tblEthnicGroup", "EthnicGroupDsc", MaxLength:=50)>
    Public ReadOnly Property EthnicGroup_EthnicGroupDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EthnicGroupDsc Value)"
            End If

            Return EthnicGroup_EthnicGroupLK?.EthnicGroupDsc
        End Get
    End Property


    ''' <summary>
    ''' Falls back to language key "EthnicGroupDsc" with default text "Ethnic Group" when no user
    ''' label is found.
    ''' </summary>
    Public ReadOnly Property EthnicGroup_EthnicGroupDsc_Label As String
        Get
            Dim strLabelName As String = ""

            If UserGetLabelDsc("EthnicGroup_EthnicGroupDsc", strLabelName) = False Then
                strLabelName = XperiosLanguage.GetLanguageString("EthnicGroupDsc", "Ethnic Group")
            End If

            Return strLabelName
        End Get
    End Property


    ''' <summary>
    ''' Hides the description only in Edit mode and only when it is empty or Nothing, unless the
    ''' user code says Hide or Show.
    ''' </summary>
    Public ReadOnly Property EthnicGroup_EthnicGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EthnicGroup_EthnicGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailsViewModes.Edit Then
                        ' An ethnic group lookup with an empty EthnicGroupDsc and one not set at
                        ' all both compare equal to "" here.
                        If EthnicGroup_EthnicGroupDsc = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property


    ''' <summary>
    ''' Language key "Archive" is shared with the Gender, Disability and relationship-type Archive
    ''' labels.
    ''' </summary>
    Public ReadOnly Property EthnicGroup_Archive_Label As String
        Get
            Dim strLabelName As String = ""

            If UserGetLabelDsc("EthnicGroup_Archive", strLabelName) = False Then
                strLabelName = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return strLabelName
        End Get
    End Property


    ''' <summary>
    ''' No value test, so an unspecified rule always shows this field.
    ''' </summary>
    Public ReadOnly Property EthnicGroup_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EthnicGroup_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailsViewModes.Edit Then
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns 1, which is non-zero, so the Position visibility rule below shows the
    ''' field in a designer even in Edit mode.
    ''' </summary>
    <VSEditor("tblEthnicGroup", "Position")>
    Public ReadOnly Property EthnicGroup_Position As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Return EthnicGroup_EthnicGroupLK?.Position
        End Get
    End Property


    ''' <summary>
    ''' User key "EthnicGroup_Position" is distinct, but language key "Position" is shared with both
    ''' contacts' Position labels.
    ''' </summary>
    Public ReadOnly Property EthnicGroup_Position_Label As String
        Get
            Dim strLabelName As String = ""

            If UserGetLabelDsc("EthnicGroup_Position", strLabelName) = False Then
                strLabelName = XperiosLanguage.GetLanguageString("Position", "Position")
            End If

            Return strLabelName
        End Get
    End Property


    ''' <summary>
    ''' Numeric counterpart of the empty-string rule: zero counts as no value.
    ''' </summary>
    Public ReadOnly Property EthnicGroup_Position_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EthnicGroup_Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailsViewModes.Edit Then
                        ' For example, in Edit mode a Position of 3 shows and 0 hides. In any
                        ' other mode 0 still shows.
                        If EthnicGroup_Position = 0 Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property


    ''' <summary>
    ''' Central codes come from the same EthnicGroup_EthnicGroupLK object as the description and
    ''' position, so all three change together when that lookup changes.
    ''' </summary>
    <VSEditor("tblEthnicGroup", "CentralCodes", MaxLength:=50)>
    Public ReadOnly Property EthnicGroup_CentralCodes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CentralCodes Value)"
            End If

            Return EthnicGroup_EthnicGroupLK?.CentralCodes
        End Get
    End Property


    Public ReadOnly Property EthnicGroup_CentralCodes_Label As String
        Get
            Dim strLabelName As String = ""

            If UserGetLabelDsc("EthnicGroup_CentralCodes", strLabelName) = False Then
                ' Default text "Central Codes" is used only if XperiosLanguage has nothing for
                ' "CentralCodes".
                strLabelName = XperiosLanguage.GetLanguageString("CentralCodes", "Central Codes")
            End If

            Return strLabelName
        End Get
    End Property


    ''' <summary>
    ''' Empty or Nothing central codes hide the field in Edit mode when the user code leaves
    ''' visibility unspecified.
    ''' </summary>
    Public ReadOnly Property EthnicGroup_CentralCodes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EthnicGroup_CentralCodes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailsViewModes.Edit Then
                        If EthnicGroup_CentralCodes = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag read from the ethnic group lookup. Design mode returns False.
    ''' </summary>
    <VSEditor("tblEthnicGroup", "SelfIdentify")>
    Public ReadOnly Property EthnicGroup_SelfIdentify As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Return EthnicGroup_EthnicGroupLK?.SelfIdentify
        End Get
    End Property


    ''' <summary>
    ''' Language key "SelfIdentify" is also used by Gender_SelfIdentify_Label, so one translation
    ''' labels both fields while user overrides stay separate.
    ''' </summary>
    Public ReadOnly Property EthnicGroup_SelfIdentify_Label As String
        Get
            Dim strLabelName As String = ""

            If UserGetLabelDsc("EthnicGroup_SelfIdentify", strLabelName) = False Then
                strLabelName = XperiosLanguage.GetLanguageString("SelfIdentify", "Self Identify")
            End If

            Return strLabelName
        End Get
    End Property


    ''' <summary>
    ''' A Boolean has no empty state here, so with no user rule the flag shows in every mode whether
    ''' it is True or False.
    ''' </summary>
    Public ReadOnly Property EthnicGroup_SelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EthnicGroup_SelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailsViewModes.Edit Then
                    End If

                    Return True
            End Select

            Return False
        End Get

    End Property

#End Region


#Region " Gender "

    ''' <summary>
    ''' Gender description through Gender_GenderLK. Its editor attribute caps length at 30, shorter
    ''' than the 50 used by the other descriptions in this class.
    ''' </summary>
    <VSEditor("tblGender", "GenderDsc", MaxLength:=30)>
    Public ReadOnly Property Gender_GenderDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(GenderDsc Value)"
            End If

            Return Gender_GenderLK?.GenderDsc
        End Get
    End Property


    ''' <summary>
    ''' Falls back to language key "GenderDsc" with default text "Gender".
    ''' </summary>
    Public ReadOnly Property Gender_GenderDsc_Label As String
        Get
            Dim strLabelName As String = ""

            If UserGetLabelDsc("Gender_GenderDsc", strLabelName) = False Then
                strLabelName = XperiosLanguage.GetLanguageString("GenderDsc", "Gender")
            End If

            Return strLabelName
        End Get
    End Property


    ''' <summary>
    ''' Edit mode hides an empty or Nothing gender description when no user rule applies. Any other
    ''' mode shows it.
    ''' </summary>
    Public ReadOnly Property Gender_GenderDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Gender_GenderDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailsViewModes.Edit Then
                        If Gender_GenderDsc = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property


    ''' <summary>
    ''' Reads SelfIdentify from the gender lookup, not the ethnic group lookup, although both
    ''' lookups expose a member of that name.
    ''' </summary>
    <VSEditor("tblGender", "SelfIdentify")>
    Public ReadOnly Property Gender_SelfIdentify As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Return Gender_GenderLK?.SelfIdentify
        End Get
    End Property


    ''' <summary>
    ''' Shares language key "SelfIdentify" with the ethnic group flag, but user label key
    ''' "Gender_SelfIdentify" keeps overrides apart.
    ''' </summary>
    Public ReadOnly Property Gender_SelfIdentify_Label As String
        Get
            Dim strLabelName As String = ""

            If UserGetLabelDsc("Gender_SelfIdentify", strLabelName) = False Then
                strLabelName = XperiosLanguage.GetLanguageString("SelfIdentify", "Self Identify")
            End If

            Return strLabelName
        End Get
    End Property


    ''' <summary>
    ''' With no user rule the gender self-identify flag is always shown.
    ''' </summary>
    Public ReadOnly Property Gender_SelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Gender_SelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailsViewModes.Edit Then
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property


    ''' <summary>
    ''' Pronoun is read through the same Gender_GenderLK as the description, so a missing gender
    ''' lookup leaves both Nothing.
    ''' </summary>
    <VSEditor("tblGender", "Pronoun", MaxLength:=50)>
    Public ReadOnly Property Gender_Pronoun As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Pronoun Value)"
            End If

            Return Gender_GenderLK?.Pronoun
        End Get
    End Property


    Public ReadOnly Property Gender_Pronoun_Label As String
        Get
            Dim strLabelName As String = ""

            If UserGetLabelDsc("Gender_Pronoun", strLabelName) = False Then
                ' Language key and default text are both "Pronoun".
                strLabelName = XperiosLanguage.GetLanguageString("Pronoun", "Pronoun")
            End If

            Return strLabelName
        End Get
    End Property


    ''' <summary>
    ''' Same empty-in-Edit rule as the description, so a gender row with a description but no
    ''' pronoun shows the first field and hides the second in Edit mode.
    ''' </summary>
    Public ReadOnly Property Gender_Pronoun_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Gender_Pronoun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailsViewModes.Edit Then
                        If Gender_Pronoun = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property


    ''' <summary>
    ''' User key "Gender_Archive" falls back to the shared "Archive" language string.
    ''' </summary>
    Public ReadOnly Property Gender_Archive_Label As String
        Get
            Dim strLabelName As String = ""

            If UserGetLabelDsc("Gender_Archive", strLabelName) = False Then
                strLabelName = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return strLabelName
        End Get
    End Property


    ''' <summary>
    ''' Shown in every view mode unless the user code says Hide.
    ''' </summary>
    Public ReadOnly Property Gender_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Gender_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailsViewModes.Edit Then
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region


#Region " 1ST CONTACT "


#Region " Relationship Type "

    ''' <summary>
    ''' First contact's relationship type through Contact1RelationshipType_RelationshipTypeLK. The
    ''' Contact1 prefix keeps its label and visibility keys apart from Contact2's, which otherwise
    ''' match name for name.
    ''' </summary>
    <VSEditor("tblRelationshipType", "RelationshipTypeDsc", MaxLength:=50)>
    Public ReadOnly Property Contact1RelationshipType_RelationshipTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RelationshipTypeDsc Value)"
            End If

            Return Contact1RelationshipType_RelationshipTypeLK?.RelationshipTypeDsc
        End Get
    End Property


    ''' <summary>
    ''' The language key "RelationshipTypeDsc" is the same for both contacts, so translated labels
    ''' match while user overrides can differ per contact.
    ''' </summary>
    Public ReadOnly Property Contact1RelationshipType_RelationshipTypeDsc_Label As String
        Get
            Dim strLabelName As String = ""

            If UserGetLabelDsc("Contact1RelationshipType_RelationshipTypeDsc", strLabelName) = False Then
                strLabelName = XperiosLanguage.GetLanguageString("RelationshipTypeDsc", "Relationship Type")
            End If

            Return strLabelName
        End Get
    End Property


    ''' <summary>
    ''' Edit mode hides an empty or Nothing relationship description when the user code leaves
    ''' visibility unspecified.
    ''' </summary>
    Public ReadOnly Property Contact1RelationshipType_RelationshipTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1RelationshipType_RelationshipTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailsViewModes.Edit Then
                        If Contact1RelationshipType_RelationshipTypeDsc = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns 1 so the non-zero test in the visibility rule passes.
    ''' </summary>
    <VSEditor("tblRelationshipType", "Position")>
    Public ReadOnly Property Contact1RelationshipType_Position As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Return Contact1RelationshipType_RelationshipTypeLK?.Position
        End Get
    End Property


    Public ReadOnly Property Contact1RelationshipType_Position_Label As String
        Get
            Dim strLabelName As String = ""

            If UserGetLabelDsc("Contact1RelationshipType_Position", strLabelName) = False Then
                strLabelName = XperiosLanguage.GetLanguageString("Position", "Position")
            End If

            Return strLabelName
        End Get
    End Property


    ''' <summary>
    ''' In Edit mode a Position of 0 hides this field. For example, Position 2 shows in every mode.
    ''' </summary>
    Public ReadOnly Property Contact1RelationshipType_Position_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1RelationshipType_Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailsViewModes.Edit Then
                        If Contact1RelationshipType_Position = 0 Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean read from the first contact's relationship type lookup. Design mode returns False.
    ''' </summary>
    <VSEditor("tblRelationshipType", "ParentGuardianCarer")>
    Public ReadOnly Property Contact1RelationshipType_ParentGuardianCarer As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Return Contact1RelationshipType_RelationshipTypeLK?.ParentGuardianCarer
        End Get
    End Property


    Public ReadOnly Property Contact1RelationshipType_ParentGuardianCarer_Label As String
        Get
            Dim strLabelName As String = ""

            If UserGetLabelDsc("Contact1RelationshipType_ParentGuardianCarer", strLabelName) = False Then
                ' Default label text "Parent Guardian Carer" applies when neither a user label nor
                ' a translation is found.
                strLabelName = XperiosLanguage.GetLanguageString("ParentGuardianCarer", "Parent Guardian Carer")
            End If

            Return strLabelName
        End Get
    End Property


    ''' <summary>
    ''' No value test, so the flag shows in every mode, True or False, unless the user code hides
    ''' it.
    ''' </summary>
    Public ReadOnly Property Contact1RelationshipType_ParentGuardianCarer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1RelationshipType_ParentGuardianCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailsViewModes.Edit Then
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property


    ''' <summary>
    ''' User key "Contact1RelationshipType_Archive" with the shared "Archive" language fallback.
    ''' </summary>
    Public ReadOnly Property Contact1RelationshipType_Archive_Label As String
        Get
            Dim strLabelName As String = ""

            If UserGetLabelDsc("Contact1RelationshipType_Archive", strLabelName) = False Then
                strLabelName = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return strLabelName
        End Get
    End Property


    ''' <summary>
    ''' With no user rule this field is always shown.
    ''' </summary>
    Public ReadOnly Property Contact1RelationshipType_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1RelationshipType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailsViewModes.Edit Then
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region


#End Region

#Region " 2ND CONTACT "

#Region " Relationship Type "

    ''' <summary>
    ''' Second contact's relationship type mirrors the first member for member. Only the lookup
    ''' object and the key prefix differ, so a change to one contact's rules needs the same change
    ''' here.
    ''' </summary>
    <VSEditor("tblRelationshipType", "RelationshipTypeDsc", MaxLength:=50)>
    Public ReadOnly Property Contact2RelationshipType_RelationshipTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RelationshipTypeDsc Value)"
            End If

            Return Contact2RelationshipType_RelationshipTypeLK?.RelationshipTypeDsc
        End Get
    End Property


    ''' <summary>
    ''' Shares language key "RelationshipTypeDsc" with Contact1 and uses its own user label key.
    ''' </summary>
    Public ReadOnly Property Contact2RelationshipType_RelationshipTypeDsc_Label As String
        Get
            Dim strLabelName As String = ""

            If UserGetLabelDsc("Contact2RelationshipType_RelationshipTypeDsc", strLabelName) = False Then
                strLabelName = XperiosLanguage.GetLanguageString("RelationshipTypeDsc", "Relationship Type")
            End If

            Return strLabelName
        End Get
    End Property


    ''' <summary>
    ''' Empty-in-Edit rule applied to Contact2RelationshipType_RelationshipTypeDsc.
    ''' </summary>
    Public ReadOnly Property Contact2RelationshipType_RelationshipTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2RelationshipType_RelationshipTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailsViewModes.Edit Then
                        If Contact2RelationshipType_RelationshipTypeDsc = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns 1, matching the Contact1 position.
    ''' </summary>
    <VSEditor("tblRelationshipType", "Position")>
    Public ReadOnly Property Contact2RelationshipType_Position As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Return Contact2RelationshipType_RelationshipTypeLK?.Position
        End Get
    End Property


    Public ReadOnly Property Contact2RelationshipType_Position_Label As String
        Get
            Dim strLabelName As String = ""

            If UserGetLabelDsc("Contact2RelationshipType_Position", strLabelName) = False Then
                strLabelName = XperiosLanguage.GetLanguageString("Position", "Position")
            End If

            Return strLabelName
        End Get
    End Property


    ''' <summary>
    ''' Hides a zero position in Edit mode. Non-Edit modes show it.
    ''' </summary>
    Public ReadOnly Property Contact2RelationshipType_Position_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2RelationshipType_Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailsViewModes.Edit Then
                        If Contact2RelationshipType_Position = 0 Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads ParentGuardianCarer from Contact2RelationshipType_RelationshipTypeLK, independent of
    ''' the first contact's flag.
    ''' </summary>
    <VSEditor("tblRelationshipType", "ParentGuardianCarer")>
    Public ReadOnly Property Contact2RelationshipType_ParentGuardianCarer As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Return Contact2RelationshipType_RelationshipTypeLK?.ParentGuardianCarer
        End Get
    End Property


    Public ReadOnly Property Contact2RelationshipType_ParentGuardianCarer_Label As String
        Get
            Dim strLabelName As String = ""

            If UserGetLabelDsc("Contact2RelationshipType_ParentGuardianCarer", strLabelName) = False Then
                strLabelName = XperiosLanguage.GetLanguageString("ParentGuardianCarer", "Parent Guardian Carer")
            End If

            Return strLabelName
        End Get
    End Property


    ''' <summary>
    ''' Flag with no value test: shown in every mode unless the user code says Hide.
    ''' </summary>
    Public ReadOnly Property Contact2RelationshipType_ParentGuardianCarer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2RelationshipType_ParentGuardianCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailsViewModes.Edit Then
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property


    ''' <summary>
    ''' User key "Contact2RelationshipType_Archive" with the shared "Archive" fallback.
    ''' </summary>
    Public ReadOnly Property Contact2RelationshipType_Archive_Label As String
        Get
            Dim strLabelName As String = ""

            If UserGetLabelDsc("Contact2RelationshipType_Archive", strLabelName) = False Then
                strLabelName = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return strLabelName
        End Get
    End Property


    ''' <summary>
    ''' Always shown when no user rule is set.
    ''' </summary>
    Public ReadOnly Property Contact2RelationshipType_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2RelationshipType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailsViewModes.Edit Then
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#End Region

#Region " IActivityClientViewModel "

    ''' <summary>
    ''' Has no Implements clause, so callers reach it through this class rather than the interface.
    ''' It forwards to the root view model's collection on every read, with no caching.
    ''' </summary>
    Public ReadOnly Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
        Get
            ' IsAssignableFrom tests the runtime type of RootViewModel, so any root whose class
            ' implements IActivityServiceViewModel passes. When RootViewModel is Nothing, ?.
            ' passes Nothing, IsAssignableFrom returns False, and control goes to the error branch
            ' instead of failing at the cast.
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) = True Then
                Return CType(RootViewModel, IActivityServiceViewModel).ContactLedgerViewModelCollection
            Else
                ' After the message is shown the getter returns Nothing, so callers must handle a
                ' missing collection.
                DisplayErrorMessage("Ref to DLInvoiceViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Interface member. It follows the same root check as the other forwarding properties and
    ''' returns the root's diary collection.
    ''' </summary>
    Public ReadOnly Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityClientViewModel.DiaryViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) = True Then
                Return CType(RootViewModel, IActivityServiceViewModel).DiaryViewModelCollection
            Else
                DisplayErrorMessage("Ref to DiaryViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Interface member that forwards to the root's contact activity collection. It returns Nothing
    ''' after an error message when the root is absent or of another type.
    ''' </summary>
    Public ReadOnly Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IActivityClientViewModel.ContactActivityViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) = True Then
                Return CType(RootViewModel, IActivityServiceViewModel).ContactActivityViewModelCollection
            Else
                DisplayErrorMessage("Ref to ContactActivityViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Forwards to the root's activity plan collection. Like ContactLedgerViewModelCollection, it
    ''' is not bound to an interface member.
    ''' </summary>
    Public ReadOnly Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) = True Then
                Return CType(RootViewModel, IActivityServiceViewModel).ActivityPlanViewModelCollection
            Else
                DisplayErrorMessage("Ref to ActivityPlanViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the root's pupil activity collection, re-checking the root's type on each read.
    ''' </summary>
    Public ReadOnly Property PupilActivityViewModelCollection As PupilActivityViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) = True Then
                Return CType(RootViewModel, IActivityServiceViewModel).PupilActivityViewModelCollection
            Else
                DisplayErrorMessage("Ref to PupilActivityViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Maps to the root's IsChildOnScheduleView. The root reports whether its child is on the
    ''' schedule view, and from this side that reads as the parent being on it.
    ''' </summary>
    Public ReadOnly Property IsParentOnScheduleView As Boolean Implements IActivityClientViewModel.IsParentOnScheduleView
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) = True Then
                Return CType(RootViewModel, IActivityServiceViewModel).IsChildOnScheduleView
            Else
                DisplayErrorMessage("Ref to IsOnScheduleView", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                ' Nothing in a Boolean getter becomes False, so a missing or mismatched root
                ' reports not-on-schedule after showing the message.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Forwards to the root's resource assignment collection, or returns Nothing after an error
    ''' message.
    ''' </summary>
    Public ReadOnly Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) = True Then
                Return CType(RootViewModel, IActivityServiceViewModel).ResourceAssignmentViewModelCollection
            Else
                DisplayErrorMessage("Ref to ResourceAssignmentViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reads the root's IsChildOnDiaryView. It returns False after an error message when the root
    ''' does not implement IActivityServiceViewModel.
    ''' </summary>
    Public ReadOnly Property IsParentOnDiaryView As Boolean Implements IActivityClientViewModel.IsParentOnDiaryView
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) = True Then
                Return CType(RootViewModel, IActivityServiceViewModel).IsChildOnDiaryView
            Else
                DisplayErrorMessage("Ref to IsOnDiaryView", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing, which for Boolean is False, so this view model always reports itself as not
    ''' on the schedule view. Only the parent flags above come from the root.
    ''' </summary>
    Public ReadOnly Property IsOnScheduleView As Boolean Implements IActivityClientViewModel.IsOnScheduleView
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Likewise always False. Use IsParentOnDiaryView for the state held by the root.
    ''' </summary>
    Public ReadOnly Property IsOnDiaryView As Boolean Implements IActivityClientViewModel.IsOnDiaryView
        Get
            Return Nothing
        End Get
    End Property

#End Region
End Class
