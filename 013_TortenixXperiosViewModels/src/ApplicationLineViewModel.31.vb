' Exposes read-only fields of the pupil record reached through PupilID_PupilLK, first its contact
' details and then its pupil flags and self-identified details, so a view can bind a value, a
' caption and a visibility flag for each field. Every value getter returns a fixed placeholder
' when Bootstrapper.IsDesignMode is set, and otherwise reads the linked record through a
' null-conditional access, so a missing record yields Nothing for strings and nullable types and
' False for booleans. Each caption first asks UserGetLabelDsc for an override and falls back to
' XperiosLanguage only when that hook declines. Each visibility flag asks UserCodeCheckVisibility
' first and, on NotSet, combines ViewMode with the field's current value, so it calls the value
' getter of the same field. Nothing here writes data; the VSEditor attributes only carry table,
' column and maximum length metadata.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel

#Region "Table Field - tblContact"

    ''' <summary>
    ''' Visibility rule shared by the text fields: an explicit Hide or Visible from
    ''' UserCodeCheckVisibility always wins, and on NotSet the field is hidden only in View mode
    ''' with no value, so any other mode keeps it on screen for input.
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine2_Visible() As Boolean
        Get
            ' The hook key is the "PupilID_" field name, the same form the label and formatting
            ' hooks in this class receive, so one key per field drives all of its overrides.
            Select Case UserCodeCheckVisibility("PupilID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        ' VB's string = operator treats Nothing as equal to "", so a missing
                        ' linked record and an empty column both hide the field here.
                        If PupilID_AddressLine2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            ' Reached only when the hook returns a member other than the three handled above, and
            ' then the field is hidden by default.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The attribute ties the property to column Town of tblContact with a 50-character limit; the
    ''' property has no setter, so the limit is metadata for editors rather than something enforced
    ''' here.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)> Public ReadOnly Property PupilID_Town() As String
        Get
            ' Designer placeholder keeps bound controls non-empty, and because it is not "" it
            ' also makes PupilID_Town_Visible return True in View mode.
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            ' The ?. operator returns Nothing instead of throwing when no pupil record is linked.
            Return PupilID_PupilLK?.Town
        End Get
    End Property
    Public ReadOnly Property PupilID_Town_Label() As String
        Get
            ' dsc starts empty; when UserGetLabelDsc reports True, whatever dsc then holds is
            ' returned, which is "" unless the hook wrote text into it.
            Dim dsc = ""
            If Not UserGetLabelDsc("PupilID_Town", dsc) Then
                ' The language key is the bare column name without the "PupilID_" prefix, and the
                ' second argument is the text used when no translation exists.
                Return XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property PupilID_Town_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        ' Trace: in View mode with no linked record the getter gives Nothing,
                        ' which equals "", so the field hides; in any other mode the same state
                        ' shows it.
                        If PupilID_Town = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same shape as Town: column County of tblContact, limited to 50 characters, read from the
    ''' linked record.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)> Public ReadOnly Property PupilID_County() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            Return PupilID_PupilLK?.County
        End Get
    End Property
    Public ReadOnly Property PupilID_County_Label() As String
        Get
            Dim dsc = ""
            ' The override key "PupilID_County" and the language key "County" are separate
            ' lookups, so overriding one does not change the other.
            If Not UserGetLabelDsc("PupilID_County", dsc) Then
                Return XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property PupilID_County_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        ' Only a value equal to "" or Nothing hides County; a value of spaces
                        ' compares unequal and keeps it visible.
                        If PupilID_County = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' PostCode is limited to 10 characters in the metadata, the shortest text limit in the contact
    ''' region apart from CountryCode.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)> Public ReadOnly Property PupilID_PostCode() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            Return PupilID_PupilLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property PupilID_PostCode_Label() As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("PupilID_PostCode", dsc) Then
                ' Language key "PostCode" has no space while the fallback caption "Post Code"
                ' does, so the key and the displayed default differ.
                Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property PupilID_PostCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        ' A post code made only of whitespace is not equal to "", so in View mode
                        ' it still counts as a value and the field stays visible.
                        If PupilID_PostCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' CountryCode carries a 3-character limit, which is metadata only; the getter returns whatever
    ''' the linked record holds.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)> Public ReadOnly Property PupilID_CountryCode() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CountryCode Value)"
            Return PupilID_PupilLK?.CountryCode
        End Get
    End Property
    Public ReadOnly Property PupilID_CountryCode_Label() As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("PupilID_CountryCode", dsc) Then
                Return XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property PupilID_CountryCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        ' Same empty test as the other text fields: Nothing and "" both hide
                        ' CountryCode in View mode.
                        If PupilID_CountryCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Email allows 100 characters, the longest text limit in this file.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)> Public ReadOnly Property PupilID_Email() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Return PupilID_PupilLK?.Email
        End Get
    End Property
    Public ReadOnly Property PupilID_Email_Label() As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("PupilID_Email", dsc) Then
                Return XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property PupilID_Email_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        ' An Email that is Nothing, from a missing record or a null column, hides
                        ' the field in View mode through the same = "" test.
                        If PupilID_Email = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Mobile1 and LandLine1 share a 20-character limit and the same read path through
    ''' PupilID_PupilLK.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)> Public ReadOnly Property PupilID_Mobile1() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return PupilID_PupilLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property PupilID_Mobile1_Label() As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("PupilID_Mobile1", dsc) Then
                ' The fallback caption inserts a space before the digit, giving "Mobile 1", while
                ' the key stays "Mobile1".
                Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property PupilID_Mobile1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        ' With Mobile1 empty in View mode the field hides; setting the view to any
                        ' other mode shows it again without a value change.
                        If PupilID_Mobile1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' LandLine1 follows the Mobile1 pattern: column of tblContact, 20-character limit, Nothing
    ''' when no record is linked.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)> Public ReadOnly Property PupilID_LandLine1() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            Return PupilID_PupilLK?.LandLine1
        End Get
    End Property
    Public ReadOnly Property PupilID_LandLine1_Label() As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("PupilID_LandLine1", dsc) Then
                Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property PupilID_LandLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        ' Same View-mode rule: an empty or missing land line hides the field only
                        ' while viewing.
                        If PupilID_LandLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A nullable Guid column, so the attribute has no MaxLength and emptiness is tested with Is
    ''' Nothing below.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")> Public ReadOnly Property PupilID_ZendevioContactID() As Guid?
        Get
            ' The design-mode value is a parsed Guid rather than Nothing, so designer previews
            ' take the "has value" branch of the visibility check.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The result is Nothing both when no record is linked and when the column itself is
            ' empty; callers cannot tell the two apart.
            Return PupilID_PupilLK?.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property PupilID_ZendevioContactID_Label() As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("PupilID_ZendevioContactID", dsc) Then
                Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property PupilID_ZendevioContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        ' Nullable values cannot use the = "" test of the text fields, so absence
                        ' is checked with Is Nothing instead.
                        If PupilID_ZendevioContactID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Boolean column; the property type is non-nullable, so absence has to be mapped to a concrete
    ''' value.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")> Public ReadOnly Property PupilID_BlockAllCommunication() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' If(x, False) coalesces the Boolean? from the ?. access: with no linked record it is
            ' Nothing and the property returns False.
            Return If(PupilID_PupilLK?.BlockAllCommunication, False)
        End Get
    End Property
    Public ReadOnly Property PupilID_BlockAllCommunication_Label() As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("PupilID_BlockAllCommunication", dsc) Then
                Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property PupilID_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' A Boolean has no empty state, so both arms return True and on NotSet the
                    ' field is shown in every mode; only an explicit Hide removes it.
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Table Field - tblPupil"

    ''' <summary>
    ''' Archive starts the tblPupil region but reads from the same PupilID_PupilLK record as the
    ''' contact fields above.
    ''' </summary>
    <VSEditor("tblPupil", "Archive")> Public ReadOnly Property PupilID_Archive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing record reads as not archived, because the Nothing from ?. coalesces to
            ' False.
            Return If(PupilID_PupilLK?.Archive, False)
        End Get
    End Property
    Public ReadOnly Property PupilID_Archive_Label() As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("PupilID_Archive", dsc) Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property PupilID_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' As with every Boolean field here, View mode does not hide Archive when it is
                    ' False.
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblPupil", "Contact2IncludeInCorrespondence")> Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Missing record and False column give the same result, so the property cannot
            ' distinguish them.
            Return If(PupilID_PupilLK?.Contact2IncludeInCorrespondence, False)
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Label() As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("PupilID_Contact2IncludeInCorrespondence", dsc) Then
                ' The second argument is shown unchanged when no translation is found for
                ' "Contact2IncludeInCorrespondence".
                Return XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence", "Contact 2Include In Correspondence")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2IncludeInCorrespondence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblPupil", "MatureStudent")> Public ReadOnly Property PupilID_MatureStudent() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Same coalescing as the other flags: Nothing from the linked record becomes False.
            Return If(PupilID_PupilLK?.MatureStudent, False)
        End Get
    End Property
    Public ReadOnly Property PupilID_MatureStudent_Label() As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("PupilID_MatureStudent", dsc) Then
                Return XperiosLanguage.GetLanguageString("MatureStudent", "Mature Student")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property PupilID_MatureStudent_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MatureStudent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' MatureStudent stays visible on NotSet whether ViewMode is View or not.
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Pronouns is a 30-character text column of tblPupil; GenderSelfIdentify and
    ''' EthnicitySelfIdentify below share that limit.
    ''' </summary>
    <VSEditor("tblPupil", "Pronouns", MaxLength:=30)> Public ReadOnly Property PupilID_Pronouns() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Pronouns Value)"
            Return PupilID_PupilLK?.Pronouns
        End Get
    End Property
    Public ReadOnly Property PupilID_Pronouns_Label() As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("PupilID_Pronouns", dsc) Then
                Return XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property PupilID_Pronouns_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Pronouns")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        ' Empty or missing pronouns hide the field only while viewing, so an edit
                        ' form still offers the input.
                        If PupilID_Pronouns = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblPupil", "GenderSelfIdentify", MaxLength:=30)> Public ReadOnly Property PupilID_GenderSelfIdentify() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(GenderSelfIdentify Value)"
            ' Returns Nothing when no pupil record is linked; the visibility check then treats it
            ' as empty.
            Return PupilID_PupilLK?.GenderSelfIdentify
        End Get
    End Property
    Public ReadOnly Property PupilID_GenderSelfIdentify_Label() As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("PupilID_GenderSelfIdentify", dsc) Then
                Return XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property PupilID_GenderSelfIdentify_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_GenderSelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        ' Trace: ViewMode View with GenderSelfIdentify "" returns False; the same
                        ' value in another mode returns True.
                        If PupilID_GenderSelfIdentify = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblPupil", "EthnicitySelfIdentify", MaxLength:=30)> Public ReadOnly Property PupilID_EthnicitySelfIdentify() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EthnicitySelfIdentify Value)"
            ' Read through the same null-conditional path as the other self-identified text
            ' fields.
            Return PupilID_PupilLK?.EthnicitySelfIdentify
        End Get
    End Property
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Label() As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("PupilID_EthnicitySelfIdentify", dsc) Then
                Return XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EthnicitySelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        ' Whitespace-only text does not equal "", so it still counts as a value
                        ' and keeps the field visible.
                        If PupilID_EthnicitySelfIdentify = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblPupil", "FSM")> Public ReadOnly Property PupilID_FSM() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' FSM with no linked record reads as False rather than raising an error.
            Return If(PupilID_PupilLK?.FSM, False)
        End Get
    End Property
    Public ReadOnly Property PupilID_FSM_Label() As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("PupilID_FSM", dsc) Then
                Return XperiosLanguage.GetLanguageString("FSM", "FSM")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property PupilID_FSM_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FSM")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' Both arms return True, so on NotSet FSM is always shown and its False state
                    ' is displayed instead of hidden.
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblPupil", "PupilPremium")> Public ReadOnly Property PupilID_PupilPremium() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' PupilPremium coalesces a missing value to False like the other flags of tblPupil.
            Return If(PupilID_PupilLK?.PupilPremium, False)
        End Get
    End Property
    Public ReadOnly Property PupilID_PupilPremium_Label() As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("PupilID_PupilPremium", dsc) Then
                Return XperiosLanguage.GetLanguageString("PupilPremium", "Pupil Premium")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property PupilID_PupilPremium_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PupilPremium")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' Only an explicit Hide from the hook removes PupilPremium; NotSet shows it in
                    ' every mode.
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Nullable date column; Nothing means either no linked record or no stored date.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate1")> Public ReadOnly Property PupilID_ConsentDate1() As DateTime?
        Get
            ' In design mode a string literal is converted with CType, VB's string-to-date
            ' conversion, so previews get a non-Nothing date for the formatted and visibility
            ' properties.
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", DateTime?)
            Return PupilID_PupilLK?.ConsentDate1
        End Get
    End Property
    ''' <summary>
    ''' Display text for the date: UserGetFormattedValue may supply the whole string, otherwise a
    ''' fixed pattern is applied.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate1_Formatted() As String
        Get
            Dim dsc = ""
            ' When the hook reports True, its dsc is returned as is and the default pattern below
            ' is skipped.
            If Not UserGetFormattedValue("PupilID_ConsentDate1", dsc) Then
                ' Without a date, dsc stays "" so the view shows nothing instead of a formatted
                ' default value.
                If PupilID_ConsentDate1 IsNot Nothing Then
                    ' Pattern dd-MMM-yy gives a two-digit day, the month abbreviation of
                    ' CurrentUICulture and a two-digit year, so day 5 starts "05-" and the month
                    ' name follows the UI language rather than CurrentCulture.
                    dsc = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate1)
                End If
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate1_Label() As String
        Get
            Dim dsc = ""
            ' Language key "ConsentDate1" falls back to "Consent Date 1" when no translation
            ' exists.
            If Not UserGetLabelDsc("PupilID_ConsentDate1", dsc) Then
                Return XperiosLanguage.GetLanguageString("ConsentDate1", "Consent Date 1")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        ' A Nothing date hides the field in View mode; in any other mode it stays
                        ' visible so a date can be entered.
                        If PupilID_ConsentDate1 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            ' Default for hook results outside Hide, Visible and NotSet: the field is hidden.
            Return False
        End Get
    End Property
#End Region

End Class
