' Exposes fields of the record held in PupilID_PupilLK as read-only properties of the exam view
' model, for a view to bind to. Most fields come as a group: a value property tagged with its
' table and column, a _Label property, a _Visible property and, for dates, a _Formatted property,
' each keyed by the value property's name. Values are read from PupilID_PupilLK through a
' null-conditional access, or are a fixed placeholder when Bootstrapper.IsDesignMode is set.
' Labels, visibility and date text first ask the per-user hooks UserGetLabelDsc,
' UserCodeCheckVisibility and UserGetFormattedValue, and fall back to built-in rules only when the
' hook gives nothing.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Data.SqlClient
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.DataProxy
Imports System.Xml.Schema

Partial Public Class PupilExamViewModel

    ''' <summary>
    ''' Decides whether the mobile field is shown, using the pattern shared by every _Visible
    ''' property with an emptiness test: an explicit Hide or Show from the user hook wins;
    ''' otherwise, in Data view mode, an empty value hides the field, and any other view mode shows
    ''' it.
    ''' </summary>
    Public ReadOnly Property PupilID_Mobile1_Visible As Boolean
        Get
            ' NameOf passes the value property's name as the lookup key, so renaming the property
            ' also changes the key the hook receives.
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Mobile1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Xperios.Core.TortenixCoreEnums.ViewModeEnum.Data Then
                        ' In Visual Basic, comparing a string to "" with = treats Nothing as equal
                        ' to "", so this also hides the field when PupilID_PupilLK is Nothing and
                        ' the value property returns Nothing.
                        If PupilID_Mobile1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside Data mode the field is shown even when empty.
                        Return True
                    End If
                ' Any enum value other than the three handled above hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Binds the property to column LandLine1 of tblContact and gives the editor a maximum length
    ''' of 20 characters.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property PupilID_LandLine1 As String
        Get
            ' In the designer there is no loaded record, so a fixed text is returned in place of
            ' the value.
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            ' The null-conditional ?. yields Nothing when PupilID_PupilLK is Nothing, so the
            ' property returns Nothing in that case.
            Return PupilID_PupilLK?.LandLine1
        End Get
    End Property

    ''' <summary>
    ''' Caption for the land line field; the same two-step lookup is used by every _Label property
    ''' here.
    ''' </summary>
    Public ReadOnly Property PupilID_LandLine1_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_LandLine1), Label) Then Label = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Trace: with no hook setting, Data mode and a land line of "" or Nothing this returns False;
    ''' the same record in any other view mode returns True.
    ''' </summary>
    Public ReadOnly Property PupilID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_LandLine1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Xperios.Core.TortenixCoreEnums.ViewModeEnum.Data Then
                        If PupilID_LandLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Bound to tblContact.ZendevioContactID. There is no MaxLength because the value is a
    ''' Guid.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property PupilID_ZendevioContactID As System.Nullable(Of System.Guid)
        Get
            ' The placeholder is parsed from its literal text on each designer call; outside the
            ' designer this line is skipped.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The result stays Nullable, so a missing PupilID_PupilLK and a null column both give
            ' Nothing.
            Return PupilID_PupilLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property PupilID_ZendevioContactID_Label As String
        Get
            Dim Label As String = ""
            ' Falls back to the language key "ZendevioContactID" with the default text "Zendevio
            ' Contact ID" when no per-user caption is found.
            If Not UserGetLabelDsc(NameOf(PupilID_ZendevioContactID), Label) Then Label = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Same decision order as the string fields, but emptiness is tested on the Nullable Guid
    ''' instead of on text.
    ''' </summary>
    Public ReadOnly Property PupilID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_ZendevioContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Xperios.Core.TortenixCoreEnums.ViewModeEnum.Data Then
                        ' Is Nothing on a Nullable is True when it holds no value, which covers
                        ' both a missing PupilID_PupilLK and a null column.
                        If PupilID_ZendevioContactID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Bound to column BlockAllCommunication of tblContact; a Boolean column needs no MaxLength.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PupilID_BlockAllCommunication As Boolean
        Get
            ' The designer sees the checkbox as unchecked.
            If Bootstrapper.IsDesignMode Then Return False
            ' The null-conditional read gives a Nullable Boolean here, which is converted to the
            ' property's Boolean return type.
            Return PupilID_PupilLK?.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property PupilID_BlockAllCommunication_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_BlockAllCommunication), Label) Then Label = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Boolean fields have no empty state to test, so without a hook setting this field is shown in
    ''' every view mode.
    ''' </summary>
    Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_BlockAllCommunication))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Mode As Xperios.Core.TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    ' Returns True here whatever ViewMode holds.
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Caption for an archive field; the key is the string literal "PupilID_Archive" rather than
    ''' NameOf, so it has to be kept in step with the name used by the per-user settings by hand.
    ''' </summary>
    Public ReadOnly Property PupilID_Archive_Label As String
        Get
            Dim Label As String = ""
            ' The language key "Archive" and its default text are the same, so the caption reads
            ' Archive whenever no translation is found.
            If Not UserGetLabelDsc("PupilID_Archive", Label) Then Label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the same literal key as the label above; without a hook setting it is always
    ''' shown.
    ''' </summary>
    Public ReadOnly Property PupilID_Archive_Visible As Boolean
        Get
            ' The key must match the one used in PupilID_Archive_Label, or the caption and the
            ' visibility would be looked up under different names.
            Select Case UserCodeCheckVisibility("PupilID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Mode As Xperios.Core.TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Mapped to tblPupil, unlike the tblContact fields above, yet read from the same
    ''' PupilID_PupilLK object.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "Contact2IncludeInCorrespondence")>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Read through the same null-conditional pattern as the other Boolean fields.
            Return PupilID_PupilLK?.Contact2IncludeInCorrespondence
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Label As String
        Get
            Dim Label As String = ""
            ' Per-user caption first, then the language key with the spaced default text.
            If Not UserGetLabelDsc(NameOf(PupilID_Contact2IncludeInCorrespondence), Label) Then Label = XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence", "Contact 2 Include In Correspondence")
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Without a hook setting this checkbox is always shown, so a maintainer hiding it per user
    ''' must do so through UserCodeCheckVisibility.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Contact2IncludeInCorrespondence))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Mode As Xperios.Core.TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean column MatureStudent of tblPupil.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "MatureStudent")>
    Public ReadOnly Property PupilID_MatureStudent As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Same read as the other flags; the designer value comes from the line above.
            Return PupilID_PupilLK?.MatureStudent
        End Get
    End Property

    Public ReadOnly Property PupilID_MatureStudent_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_MatureStudent), Label) Then Label = XperiosLanguage.GetLanguageString("MatureStudent", "Mature Student")
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless the user hook returns Hide or an unhandled value.
    ''' </summary>
    Public ReadOnly Property PupilID_MatureStudent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_MatureStudent))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Mode As Xperios.Core.TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Text column Pronouns of tblPupil, limited to 30 characters in the editor.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "Pronouns", MaxLength:=30)>
    Public ReadOnly Property PupilID_Pronouns As String
        Get
            ' The designer placeholder is not empty, so the field counts as filled in design mode.
            If Bootstrapper.IsDesignMode Then Return "(Pronouns Value)"
            Return PupilID_PupilLK?.Pronouns
        End Get
    End Property

    Public ReadOnly Property PupilID_Pronouns_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Pronouns), Label) Then Label = XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Trace: a value of " " (one space) is not equal to "", so in Data mode it is shown; only ""
    ''' or Nothing hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_Pronouns_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Pronouns))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Xperios.Core.TortenixCoreEnums.ViewModeEnum.Data Then
                        ' The = test here treats Nothing and "" alike.
                        If PupilID_Pronouns = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Text column GenderSelfIdentify of tblPupil, limited to 30 characters.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "GenderSelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_GenderSelfIdentify As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(GenderSelfIdentify Value)"
            ' Nothing when there is no linked record, which the _Visible property below treats as
            ' empty.
            Return PupilID_PupilLK?.GenderSelfIdentify
        End Get
    End Property

    Public ReadOnly Property PupilID_GenderSelfIdentify_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_GenderSelfIdentify), Label) Then Label = XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Same three-way decision as the Pronouns field: hook first, then the Data-mode emptiness
    ''' test.
    ''' </summary>
    Public ReadOnly Property PupilID_GenderSelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_GenderSelfIdentify))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Xperios.Core.TortenixCoreEnums.ViewModeEnum.Data Then
                        ' An empty self-identification in Data mode hides the field; in other
                        ' modes it stays visible.
                        If PupilID_GenderSelfIdentify = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Text column EthnicitySelfIdentify of tblPupil, limited to 30 characters.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "EthnicitySelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EthnicitySelfIdentify Value)"
            ' The null-conditional access guards against PupilID_PupilLK being Nothing.
            Return PupilID_PupilLK?.EthnicitySelfIdentify
        End Get
    End Property

    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_EthnicitySelfIdentify), Label) Then Label = XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Hides an empty value only in Data view mode; the hook's Hide or Show overrides that.
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_EthnicitySelfIdentify))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Xperios.Core.TortenixCoreEnums.ViewModeEnum.Data Then
                        ' Both "" and Nothing count as empty here.
                        If PupilID_EthnicitySelfIdentify = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean column FSM of tblPupil.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "FSM")>
    Public ReadOnly Property PupilID_FSM As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilID_PupilLK?.FSM
        End Get
    End Property

    Public ReadOnly Property PupilID_FSM_Label As String
        Get
            Dim Label As String = ""
            ' The language key and the default text are the same string, so an untranslated label
            ' shows the column name as it stands.
            If Not UserGetLabelDsc(NameOf(PupilID_FSM), Label) Then Label = XperiosLanguage.GetLanguageString("FSM", "FSM")
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Never hidden by the built-in rule; only the user hook can hide it.
    ''' </summary>
    Public ReadOnly Property PupilID_FSM_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_FSM))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Mode As Xperios.Core.TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean column PupilPremium of tblPupil.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "PupilPremium")>
    Public ReadOnly Property PupilID_PupilPremium As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilID_PupilLK?.PupilPremium
        End Get
    End Property

    Public ReadOnly Property PupilID_PupilPremium_Label As String
        Get
            Dim Label As String = ""
            ' Per-user caption first, then the language key "PupilPremium" with default "Pupil
            ' Premium".
            If Not UserGetLabelDsc(NameOf(PupilID_PupilPremium), Label) Then Label = XperiosLanguage.GetLanguageString("PupilPremium", "Pupil Premium")
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Shown regardless of view mode unless the hook says Hide.
    ''' </summary>
    Public ReadOnly Property PupilID_PupilPremium_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_PupilPremium))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Mode As Xperios.Core.TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable date column ConsentDate1 of tblPupil; a null column gives Nothing.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "ConsentDate1")>
    Public ReadOnly Property PupilID_ConsentDate1 As System.Nullable(Of System.DateTime)
        Get
            ' The string literal is converted at run time to the Nullable DateTime return type,
            ' giving the designer a fixed sample date.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return PupilID_PupilLK?.ConsentDate1
        End Get
    End Property


    ''' <summary>
    ''' Display text for the first consent date; this is the pattern shared by every _Formatted
    ''' property here.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate1_Formatted As String
        Get
            Dim txt As String = ""
            ' UserGetFormattedValue fills txt through its ByRef argument and returns True when a
            ' per-user format applies; the built-in format below is used only on False.
            If Not UserGetFormattedValue(NameOf(PupilID_ConsentDate1), txt) Then
                ' The pattern "dd-MMM-yy" gives a two-digit day, the month abbreviation of the
                ' current UI culture and a two-digit year, each part joined by a hyphen; a
                ' single-digit day such as 7 becomes 07.
                If PupilID_ConsentDate1.HasValue Then txt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate1)
            End If
            ' Without an override or a value, the result is "", so a missing date shows as blank
            ' text rather than throwing.
            Return txt
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate1_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_ConsentDate1), Label) Then Label = XperiosLanguage.GetLanguageString("ConsentDate1", "Consent Date 1")
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' In Data mode a missing first consent date hides the field; the hook can still force Show or
    ''' Hide.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_ConsentDate1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Xperios.Core.TortenixCoreEnums.ViewModeEnum.Data Then
                        ' True both for a null column and for a missing PupilID_PupilLK.
                        If PupilID_ConsentDate1 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Second consent date, column ConsentDate2 of tblPupil, following the same value, text,
    ''' caption and visibility pattern as ConsentDate1.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "ConsentDate2")>
    Public ReadOnly Property PupilID_ConsentDate2 As System.Nullable(Of System.DateTime)
        Get
            ' Same designer sample date as the other consent dates.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return PupilID_PupilLK?.ConsentDate2
        End Get
    End Property


    ''' <summary>
    ''' The per-user format wins; otherwise the same "dd-MMM-yy" text as ConsentDate1, or "" when
    ''' there is no date.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate2_Formatted As String
        Get
            Dim txt As String = ""
            If Not UserGetFormattedValue(NameOf(PupilID_ConsentDate2), txt) Then
                ' HasValue guards the format call, so Nothing never reaches String.Format.
                If PupilID_ConsentDate2.HasValue Then txt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate2)
            End If
            Return txt
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate2_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_ConsentDate2), Label) Then Label = XperiosLanguage.GetLanguageString("ConsentDate2", "Consent Date 2")
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Visible unless the hook hides it or, in Data mode, the date has no value.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_ConsentDate2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Xperios.Core.TortenixCoreEnums.ViewModeEnum.Data Then
                        If PupilID_ConsentDate2 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Third consent date, column ConsentDate3 of tblPupil.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "ConsentDate3")>
    Public ReadOnly Property PupilID_ConsentDate3 As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' Returns Nothing when PupilID_PupilLK is Nothing or the column is null.
            Return PupilID_PupilLK?.ConsentDate3
        End Get
    End Property


    ''' <summary>
    ''' Culture-dependent text: the month abbreviation follows the thread's UI culture, not a fixed
    ''' language.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate3_Formatted As String
        Get
            Dim txt As String = ""
            If Not UserGetFormattedValue(NameOf(PupilID_ConsentDate3), txt) Then
                If PupilID_ConsentDate3.HasValue Then txt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate3)
            End If
            Return txt
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate3_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_ConsentDate3), Label) Then Label = XperiosLanguage.GetLanguageString("ConsentDate3", "Consent Date 3")
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Hook result first; the Data-mode null test decides only for Notspecified.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_ConsentDate3))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Xperios.Core.TortenixCoreEnums.ViewModeEnum.Data Then
                        If PupilID_ConsentDate3 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Fourth consent date, column ConsentDate4 of tblPupil.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "ConsentDate4")>
    Public ReadOnly Property PupilID_ConsentDate4 As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return PupilID_PupilLK?.ConsentDate4
        End Get
    End Property


    ''' <summary>
    ''' Blank text for a missing date unless a per-user format supplies its own text.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate4_Formatted As String
        Get
            Dim txt As String = ""
            If Not UserGetFormattedValue(NameOf(PupilID_ConsentDate4), txt) Then
                If PupilID_ConsentDate4.HasValue Then txt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate4)
            End If
            Return txt
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate4_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_ConsentDate4), Label) Then Label = XperiosLanguage.GetLanguageString("ConsentDate4", "Consent Date 4")
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Outside Data mode the field is shown even with no date.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_ConsentDate4))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Xperios.Core.TortenixCoreEnums.ViewModeEnum.Data Then
                        If PupilID_ConsentDate4 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Fifth consent date, column ConsentDate5 of tblPupil.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "ConsentDate5")>
    Public ReadOnly Property PupilID_ConsentDate5 As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return PupilID_PupilLK?.ConsentDate5
        End Get
    End Property


    ''' <summary>
    ''' Same formatting chain as the other consent dates: user override, then "dd-MMM-yy", then "".
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate5_Formatted As String
        Get
            Dim txt As String = ""
            If Not UserGetFormattedValue(NameOf(PupilID_ConsentDate5), txt) Then
                If PupilID_ConsentDate5.HasValue Then txt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate5)
            End If
            Return txt
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate5_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_ConsentDate5), Label) Then Label = XperiosLanguage.GetLanguageString("ConsentDate5", "Consent Date 5")
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Trace: no hook setting, Data mode and a null ConsentDate5 gives False; a set date gives
    ''' True.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_ConsentDate5))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Xperios.Core.TortenixCoreEnums.ViewModeEnum.Data Then
                        If PupilID_ConsentDate5 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Sixth consent date, column ConsentDate6 of tblPupil.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "ConsentDate6")>
    Public ReadOnly Property PupilID_ConsentDate6 As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return PupilID_PupilLK?.ConsentDate6
        End Get
    End Property


    ''' <summary>
    ''' The per-user formatter is asked under the key "PupilID_ConsentDate6".
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate6_Formatted As String
        Get
            Dim txt As String = ""
            If Not UserGetFormattedValue(NameOf(PupilID_ConsentDate6), txt) Then
                If PupilID_ConsentDate6.HasValue Then txt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate6)
            End If
            Return txt
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate6_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_ConsentDate6), Label) Then Label = XperiosLanguage.GetLanguageString("ConsentDate6", "Consent Date 6")
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Same visibility rule as the other consent dates.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_ConsentDate6))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Xperios.Core.TortenixCoreEnums.ViewModeEnum.Data Then
                        If PupilID_ConsentDate6 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean column ConsentGiven1 of tblPupil, read alongside the consent dates but with no
    ''' emptiness test for visibility.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "ConsentGiven1")>
    Public ReadOnly Property PupilID_ConsentGiven1 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Converted from the null-conditional result to Boolean like the other flags.
            Return PupilID_PupilLK?.ConsentGiven1
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven1_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_ConsentGiven1), Label) Then Label = XperiosLanguage.GetLanguageString("ConsentGiven1", "Consent Given 1")
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Without a hook setting the checkbox is shown in every view mode, even when the matching
    ''' consent date is empty.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_ConsentGiven1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Mode As Xperios.Core.TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean column ConsentGiven2 of tblPupil.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "ConsentGiven2")>
    Public ReadOnly Property PupilID_ConsentGiven2 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilID_PupilLK?.ConsentGiven2
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven2_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_ConsentGiven2), Label) Then Label = XperiosLanguage.GetLanguageString("ConsentGiven2", "Consent Given 2")
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Only the user hook can hide this checkbox.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_ConsentGiven2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Mode As Xperios.Core.TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean column ConsentGiven3 of tblPupil; its value is read like the other consent flags.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "ConsentGiven3")>
    Public ReadOnly Property PupilID_ConsentGiven3 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Unchecked in the designer; otherwise read from PupilID_PupilLK through the
            ' null-conditional access.
            Return PupilID_PupilLK?.ConsentGiven3
        End Get
    End Property

End Class
