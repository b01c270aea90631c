' Exposes read-only display properties for a pupil record reached through PupilID_PupilLK, with a
' value, a label and usually a visibility flag for each field. Value getters return fixed
' placeholders when Bootstrapper.IsDesignMode is set, and otherwise read the matching member of
' the lookup, giving Nothing (or False for flags) when no pupil is loaded. Label getters let
' UserGetLabelDsc supply text by field key first, then fall back to XperiosLanguage. Visibility
' getters let UserCodeCheckVisibility force Hide or Show; when it reports Notspecified, an add
' window hides empty values. Date fields also offer a Formatted string that UserGetFormattedValue
' can override.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel

#Region "Start Pupil ID_AddressLine2"
    Public ReadOnly Property PupilID_AddressLine2_Visible As Boolean
        Get
            ' The key passed here must match the property name exactly, because user code rules
            ' are looked up by this string.
            Select Case UserCodeCheckVisibility("PupilID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only an add window applies the emptiness test; in any other view mode,
                    ' Notspecified shows the field even when it holds nothing.
                    If ViewMode = TortenixCoreEnums.ScreenType.AddWindow Then
                        ' VB string equality treats Nothing as equal to "", so a missing pupil
                        ' lookup and a blank address line both hide the field here.
                        If PupilID_AddressLine2 = "" Then Return False
                    End If
                    Return True
            End Select

            ' Reached only when the check returns a value outside the three handled cases, and
            ' such a value hides the field.
            Return False
        End Get
    End Property
#End Region 'Start Pupil ID_AddressLine2
#Region "Start Pupil ID_Town"
    ''' <summary>
    ''' The attribute tags this value with the tblContact Town column and a 50-character limit,
    ''' although the value itself is read through the pupil lookup.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property PupilID_Town As String
        Get
            ' In design mode a readable placeholder is returned, so the designer surface shows
            ' text without needing a loaded record.
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            End If
            ' The null-conditional read returns Nothing when no pupil is linked, and the Visible
            ' getter below treats that as empty.
            Return PupilID_PupilLK?.Town
        End Get
    End Property
    Public ReadOnly Property PupilID_Town_Label As String
        Get
            ' Starts empty because it is returned unchanged whenever UserGetLabelDsc reports True,
            ' so any custom text has to arrive through this argument.
            Dim result = ""
            ' A True result ends the getter, so a user-supplied label always takes precedence over
            ' the language table.
            If UserGetLabelDsc("PupilID_Town", result) Then Return result
            ' Otherwise the language string is looked up by the column name, with the second
            ' argument as the English text.
            Return XperiosLanguage.GetLanguageString("Town", "Town")
        End Get
    End Property
    Public ReadOnly Property PupilID_Town_Visible As Boolean
        Get

            ' User code is consulted before the add-window rule, so a Show result displays Town
            ' even when it is empty in an add window.
            Select Case UserCodeCheckVisibility("PupilID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenType.AddWindow Then
                        ' Example: in an add window with no pupil loaded, PupilID_Town is Nothing,
                        ' which compares equal to "" and hides the field; in any other view mode,
                        ' the same Nothing still returns True.
                        If PupilID_Town = "" Then Return False
                    End If
                    Return True
            End Select

            ' Any result not matched above hides the field.
            Return False
        End Get
    End Property
#End Region 'Start Pupil ID_Town
#Region "Start Pupil ID_County"
    ''' <summary>
    ''' Tagged with the tblContact County column and a 50-character limit.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property PupilID_County As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            End If
            ' Returns Nothing if no pupil lookup is present; no empty-string substitution happens
            ' here.
            Return PupilID_PupilLK?.County
        End Get
    End Property
    Public ReadOnly Property PupilID_County_Label As String
        Get
            Dim result = ""
            ' The field key "PupilID_County" is shared with the Visible getter below, so a rename
            ' has to update both strings.
            If UserGetLabelDsc("PupilID_County", result) Then Return result
            ' The language key drops the PupilID_ prefix, so the same text can serve the County
            ' column wherever it appears.
            Return XperiosLanguage.GetLanguageString("County", "County")
        End Get
    End Property
    Public ReadOnly Property PupilID_County_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenType.AddWindow Then
                        ' Nothing and "" are handled alike here, so a blank county hides the field
                        ' only while ViewMode is AddWindow.
                        If PupilID_County = "" Then Return False
                    End If
                    Return True
            End Select

            ' Any result not matched above hides the field.
            Return False
        End Get
    End Property
#End Region 'Start Pupil ID_County
#Region "Start Pupil ID_PostCode"
    ''' <summary>
    ''' The PostCode column is limited to 10 characters by the attribute.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property PupilID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            End If
            ' Read straight from the lookup with no trimming or formatting.
            Return PupilID_PupilLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property PupilID_PostCode_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("PupilID_PostCode", result) Then Return result
            ' The language key has no space but the English text does, so the key and the
            ' displayed text are kept apart deliberately.
            Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
        End Get
    End Property
    Public ReadOnly Property PupilID_PostCode_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenType.AddWindow Then
                        ' An empty post code in an add window hides the field; a value that holds
                        ' only spaces is not "" and stays visible.
                        If PupilID_PostCode = "" Then Return False
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region 'Start Pupil ID_PostCode
#Region "Start Pupil ID_CountryCode"
    ''' <summary>
    ''' The attribute caps CountryCode at 3 characters.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_CountryCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CountryCode Value)"
            End If
            ' Returns Nothing when the lookup is absent, which the Visible getter below counts as
            ' empty.
            Return PupilID_PupilLK?.CountryCode
        End Get
    End Property
    Public ReadOnly Property PupilID_CountryCode_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("PupilID_CountryCode", result) Then Return result
            Return XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
        End Get
    End Property
    Public ReadOnly Property PupilID_CountryCode_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenType.AddWindow Then
                        ' Example: with Notspecified and an edit view, a Nothing country code
                        ' skips this test and the getter returns True, so the empty field still
                        ' shows.
                        If PupilID_CountryCode = "" Then Return False
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region 'Start Pupil ID_CountryCode
#Region "Start Pupil ID_Email"
    ''' <summary>
    ''' Email allows up to 100 characters per the attribute, the widest text limit in this block.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property PupilID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            End If
            ' The value is passed on exactly as read from the lookup.
            Return PupilID_PupilLK?.Email
        End Get
    End Property
    Public ReadOnly Property PupilID_Email_Label As String
        Get
            Dim result = ""
            ' Returns the user-supplied label whenever one exists for this key.
            If UserGetLabelDsc("PupilID_Email", result) Then Return result
            Return XperiosLanguage.GetLanguageString("Email", "Email")
        End Get
    End Property
    Public ReadOnly Property PupilID_Email_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenType.AddWindow Then
                        ' An empty email in an add window hides the field, the same rule the other
                        ' text fields use.
                        If PupilID_Email = "" Then Return False
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region 'Start Pupil ID_Email
#Region "Start Pupil ID_Mobile1"
    ''' <summary>
    ''' Mobile1 is tagged with a 20-character limit.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property PupilID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            End If
            ' Returns Nothing when PupilID_PupilLK is Nothing.
            Return PupilID_PupilLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property PupilID_Mobile1_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("PupilID_Mobile1", result) Then Return result
            ' The English text adds a space before the digit, while the key keeps the column name
            ' unchanged.
            Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
        End Get
    End Property
    Public ReadOnly Property PupilID_Mobile1_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenType.AddWindow Then
                        ' Nothing or "" hides the mobile number, but only in an add window.
                        If PupilID_Mobile1 = "" Then Return False
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region 'Start Pupil ID_Mobile1
#Region "Start Pupil ID_LandLine1"
    ''' <summary>
    ''' LandLine1 shares the 20-character limit with Mobile1.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property PupilID_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            End If
            ' Returns Nothing when no pupil is loaded.
            Return PupilID_PupilLK?.LandLine1
        End Get
    End Property
    Public ReadOnly Property PupilID_LandLine1_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("PupilID_LandLine1", result) Then Return result
            Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
        End Get
    End Property
    Public ReadOnly Property PupilID_LandLine1_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenType.AddWindow Then
                        ' The add-window test is the same as for Mobile1, so both phone fields
                        ' hide or show together when both are empty.
                        If PupilID_LandLine1 = "" Then Return False
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region 'Start Pupil ID_LandLine1
#Region "Start Pupil ID_ZendevioContactID"
    ''' <summary>
    ''' No MaxLength is given because the value is a Guid, not text.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property PupilID_ZendevioContactID As Guid?
        Get
            ' Design mode returns a non-null placeholder Guid instead of Nothing.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The lookup member is read as a nullable Guid; a missing lookup yields Nothing
            ' instead of throwing.
            Return PupilID_PupilLK?.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property PupilID_ZendevioContactID_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("PupilID_ZendevioContactID", result) Then Return result
            Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
        End Get
    End Property
    Public ReadOnly Property PupilID_ZendevioContactID_Visible As Boolean
        Get

            ' The key follows the same PupilID_ prefix convention, so user code can target this
            ' field by name.
            Select Case UserCodeCheckVisibility("PupilID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenType.AddWindow Then
                        ' A Guid? has no empty-string form, so emptiness here means Is Nothing.
                        If PupilID_ZendevioContactID Is Nothing Then Return False
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region 'Start Pupil ID_ZendevioContactID
#Region "Start Pupil ID_BlockAllCommunication"
    ''' <summary>
    ''' The attribute gives no MaxLength because the value is a flag.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PupilID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' The lookup read yields Boolean?; If(..., False) turns a missing pupil into False, so
            ' this property never returns Nothing.
            Return If(PupilID_PupilLK?.BlockAllCommunication, False)
        End Get
    End Property
    Public ReadOnly Property PupilID_BlockAllCommunication_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("PupilID_BlockAllCommunication", result) Then Return result
            ' Falls back to the spaced English text when no user label exists.
            Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
        End Get
    End Property
    Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Flags have no empty state, so this add-window branch tests nothing and
                    ' Notspecified always ends in True.
                    If ViewMode = TortenixCoreEnums.ScreenType.AddWindow Then
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region 'Start Pupil ID_BlockAllCommunication
#Region "Start Pupil ID_Archive"
    ''' <summary>
    ''' Archive exposes only a label and a visibility flag here; no value getter appears in this
    ''' block.
    ''' </summary>
    Public ReadOnly Property PupilID_Archive_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("PupilID_Archive", result) Then Return result
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property
    Public ReadOnly Property PupilID_Archive_Visible As Boolean
        Get
            ' The key "PupilID_Archive" lets user code hide or show the archive control even
            ' though no value is read here.
            Select Case UserCodeCheckVisibility("PupilID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The add-window branch is empty, so a Notspecified result shows Archive in
                    ' every view mode.
                    If ViewMode = TortenixCoreEnums.ScreenType.AddWindow Then
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region 'Start Pupil ID_Archive
#Region "Start Pupil ID_Contact2IncludeInCorrespondence"
    ''' <summary>
    ''' From this point the attributes name tblPupil rather than tblContact, yet the values still
    ''' come from the same PupilID_PupilLK lookup.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2IncludeInCorrespondence")>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' A missing lookup reads as False, the same result as an unset flag.
            Return If(PupilID_PupilLK?.Contact2IncludeInCorrespondence, False)
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("PupilID_Contact2IncludeInCorrespondence", result) Then Return result
            Return XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence", "Contact 2 Include In Correspondence")
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2IncludeInCorrespondence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Like the other flags, the add-window check does nothing, so Notspecified
                    ' shows the field.
                    If ViewMode = TortenixCoreEnums.ScreenType.AddWindow Then
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region 'Start Pupil ID_Contact2IncludeInCorrespondence
#Region "Start Pupil ID_MatureStudent"
    ''' <summary>
    ''' MatureStudent is a tblPupil flag without a length limit.
    ''' </summary>
    <VSEditor("tblPupil", "MatureStudent")>
    Public ReadOnly Property PupilID_MatureStudent As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' Coalesced to False, so bindings always receive a plain Boolean.
            Return If(PupilID_PupilLK?.MatureStudent, False)
        End Get
    End Property
    Public ReadOnly Property PupilID_MatureStudent_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("PupilID_MatureStudent", result) Then Return result
            Return XperiosLanguage.GetLanguageString("MatureStudent", "Mature Student")
        End Get
    End Property
    Public ReadOnly Property PupilID_MatureStudent_Visible As Boolean
        Get
            ' Hide and Show from user code are the only ways this flag can be hidden or forced on.
            Select Case UserCodeCheckVisibility("PupilID_MatureStudent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenType.AddWindow Then
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region 'Start Pupil ID_MatureStudent
#Region "Start Pupil ID_Pronouns"
    ''' <summary>
    ''' Pronouns is a tblPupil text column capped at 30 characters.
    ''' </summary>
    <VSEditor("tblPupil", "Pronouns", MaxLength:=30)>
    Public ReadOnly Property PupilID_Pronouns As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Pronouns Value)"
            End If
            ' Returns Nothing when no pupil is linked.
            Return PupilID_PupilLK?.Pronouns
        End Get
    End Property
    Public ReadOnly Property PupilID_Pronouns_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("PupilID_Pronouns", result) Then Return result
            Return XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
        End Get
    End Property
    Public ReadOnly Property PupilID_Pronouns_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_Pronouns")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenType.AddWindow Then
                        ' Nothing and "" both hide pronouns in an add window, and both show in
                        ' other view modes.
                        If PupilID_Pronouns = "" Then Return False
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region 'Start Pupil ID_Pronouns
#Region "Start Pupil ID_GenderSelfIdentify"
    ''' <summary>
    ''' GenderSelfIdentify shares the 30-character limit with Pronouns.
    ''' </summary>
    <VSEditor("tblPupil", "GenderSelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_GenderSelfIdentify As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(GenderSelfIdentify Value)"
            End If
            ' Returned as read from the lookup, with no normalisation.
            Return PupilID_PupilLK?.GenderSelfIdentify
        End Get
    End Property
    Public ReadOnly Property PupilID_GenderSelfIdentify_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("PupilID_GenderSelfIdentify", result) Then Return result
            Return XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
        End Get
    End Property
    Public ReadOnly Property PupilID_GenderSelfIdentify_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_GenderSelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenType.AddWindow Then
                        ' An empty value in an add window hides the field.
                        If PupilID_GenderSelfIdentify = "" Then Return False
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region 'Start Pupil ID_GenderSelfIdentify
#Region "Start Pupil ID_EthnicitySelfIdentify"
    ''' <summary>
    ''' EthnicitySelfIdentify is also capped at 30 characters.
    ''' </summary>
    <VSEditor("tblPupil", "EthnicitySelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EthnicitySelfIdentify Value)"
            End If
            ' Nothing when the lookup is absent.
            Return PupilID_PupilLK?.EthnicitySelfIdentify
        End Get
    End Property
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("PupilID_EthnicitySelfIdentify", result) Then Return result
            Return XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
        End Get
    End Property
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_EthnicitySelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenType.AddWindow Then
                        ' The same emptiness rule as the other free-text pupil fields applies.
                        If PupilID_EthnicitySelfIdentify = "" Then Return False
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region 'Start Pupil ID_EthnicitySelfIdentify
#Region "Start Pupil ID_FSM"
    ''' <summary>
    ''' FSM is a tblPupil flag; the attribute carries no length.
    ''' </summary>
    <VSEditor("tblPupil", "FSM")>
    Public ReadOnly Property PupilID_FSM As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' A null lookup becomes False through the If coalescing operator.
            Return If(PupilID_PupilLK?.FSM, False)
        End Get
    End Property
    Public ReadOnly Property PupilID_FSM_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("PupilID_FSM", result) Then Return result
            ' The key and the English default are identical, so the untranslated label shows the
            ' column name as is.
            Return XperiosLanguage.GetLanguageString("FSM", "FSM")
        End Get
    End Property
    Public ReadOnly Property PupilID_FSM_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FSM")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The add-window branch has no test, so Notspecified always shows FSM.
                    If ViewMode = TortenixCoreEnums.ScreenType.AddWindow Then
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region 'Start Pupil ID_FSM
#Region "Start Pupil ID_PupilPremium"
    ''' <summary>
    ''' PupilPremium is a tblPupil flag.
    ''' </summary>
    <VSEditor("tblPupil", "PupilPremium")>
    Public ReadOnly Property PupilID_PupilPremium As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' Never returns Nothing; a missing lookup reads as False.
            Return If(PupilID_PupilLK?.PupilPremium, False)
        End Get
    End Property
    Public ReadOnly Property PupilID_PupilPremium_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("PupilID_PupilPremium", result) Then Return result
            Return XperiosLanguage.GetLanguageString("PupilPremium", "Pupil Premium")
        End Get
    End Property
    Public ReadOnly Property PupilID_PupilPremium_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PupilPremium")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified shows this flag in every view mode, because the branch tests
                    ' nothing.
                    If ViewMode = TortenixCoreEnums.ScreenType.AddWindow Then
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region 'Start Pupil ID_PupilPremium
#Region "Start Pupil ID_ConsentDate1"
    ''' <summary>
    ''' ConsentDate1 is a nullable date; an unset date and a missing lookup both produce Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate1")>
    Public ReadOnly Property PupilID_ConsentDate1 As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed placeholder date parsed by CDate, so the Formatted
                ' and Visible getters see a value.
                Return CDate("01-Jan-2000")
            End If
            ' Nothing when no pupil is loaded or the date is unset.
            Return PupilID_PupilLK?.ConsentDate1
        End Get
    End Property
    ''' <summary>
    ''' Builds the display text for ConsentDate1, with any user-supplied formatted text taking
    ''' precedence.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate1_Formatted As String
        Get
            ' Stays "" when the date is Nothing, so a blank cell is shown instead of a formatted
            ' default date.
            Dim formatted = ""
            ' A True result returns the user-supplied text and skips the default pattern entirely.
            If UserGetFormattedValue("PupilID_ConsentDate1", formatted) Then Return formatted
            If Me.PupilID_ConsentDate1 IsNot Nothing Then
                ' The pattern gives a two-digit day, an abbreviated month name and a two-digit
                ' year joined by hyphens; the month abbreviation follows the current UI culture.
                formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate1)
            End If

            Return formatted
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate1_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("PupilID_ConsentDate1", result) Then Return result
            Return XperiosLanguage.GetLanguageString("ConsentDate1", "Consent Date 1")
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate1_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_ConsentDate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenType.AddWindow Then
                        ' The emptiness test for a Date? is Is Nothing, so an add window with no
                        ' consent date hides the field.
                        If PupilID_ConsentDate1 Is Nothing Then Return False
                    End If
                    Return True
            End Select

            ' Any result not matched above hides the field.
            Return False
        End Get
    End Property
#End Region 'Start Pupil ID_ConsentDate1
#Region "Start Pupil ID_ConsentDate2"
    ''' <summary>
    ''' ConsentDate2 follows the same value, format and visibility rules as ConsentDate1.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate2")>
    Public ReadOnly Property PupilID_ConsentDate2 As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' Nothing when the lookup is absent.
            Return PupilID_PupilLK?.ConsentDate2
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate2_Formatted As String
        Get
            Dim formatted = ""
            If UserGetFormattedValue("PupilID_ConsentDate2", formatted) Then Return formatted
            If Me.PupilID_ConsentDate2 IsNot Nothing Then
                ' Uses the same culture-aware short pattern as ConsentDate1, so all the consent
                ' dates render alike.
                formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate2)
            End If

            Return formatted
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate2_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("PupilID_ConsentDate2", result) Then Return result
            Return XperiosLanguage.GetLanguageString("ConsentDate2", "Consent Date 2")
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate2_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_ConsentDate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenType.AddWindow Then
                        ' A missing second consent date hides the field only in an add window.
                        If PupilID_ConsentDate2 Is Nothing Then Return False
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region 'Start Pupil ID_ConsentDate2
#Region "Start Pupil ID_ConsentDate3"
    ''' <summary>
    ''' ConsentDate3 is a nullable tblPupil date.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate3")>
    Public ReadOnly Property PupilID_ConsentDate3 As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' Returns Nothing for an unset date or a missing pupil.
            Return PupilID_PupilLK?.ConsentDate3
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate3_Formatted As String
        Get
            Dim formatted = ""
            ' A user formatter can replace the default text for this key.
            If UserGetFormattedValue("PupilID_ConsentDate3", formatted) Then Return formatted
            If Me.PupilID_ConsentDate3 IsNot Nothing Then
                formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate3)
            End If

            Return formatted
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate3_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("PupilID_ConsentDate3", result) Then Return result
            Return XperiosLanguage.GetLanguageString("ConsentDate3", "Consent Date 3")
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate3_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_ConsentDate3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenType.AddWindow Then
                        ' In an add window the field is hidden while the date is Nothing.
                        If PupilID_ConsentDate3 Is Nothing Then Return False
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region 'Start Pupil ID_ConsentDate3
#Region "Start Pupil ID_ConsentDate4"
    ''' <summary>
    ''' ConsentDate4 is tagged as a tblPupil date like the three before it.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate4")>
    Public ReadOnly Property PupilID_ConsentDate4 As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The same design-mode placeholder as the other consent dates is returned.
                Return CDate("01-Jan-2000")
            End If
            ' Returns Nothing when no pupil lookup is present.
            Return PupilID_PupilLK?.ConsentDate4
        End Get
    End Property
#End Region 'Start Pupil ID_ConsentDate4
End Class
