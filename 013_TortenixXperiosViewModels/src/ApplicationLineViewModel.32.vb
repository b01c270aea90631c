' Exposes read-only, display-ready values that an application line takes from two related records:
' the pupil's consent dates and consent flags, and the fields of the resource group. Each field
' has a value property plus companion _Formatted, _Label and _Visible properties, which a view
' binds to by name. Value getters read through lookup view models with null-conditional access, so
' a lookup that is not resolved gives Nothing, False or Guid.Empty instead of an exception; in
' design mode they return fixed values and skip the lookups entirely. Each companion first asks a
' user hook (UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility) and applies built-in
' rules only when the hook declines. ResourceGroup_ResourceGroupLK turns the ResourceGroup ID into
' a lookup item and caches it, and every resource group field is read through it.
Imports Tortenix.Core.ViewModels
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core.DataProxy
Imports Tortenix.Core.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.SharedModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Models
Imports System.Threading

Partial Public Class ApplicationLineViewModel

#Region "Physical Fields"

    ''' <summary>
    ''' Second consent date from the pupil lookup. In design mode a fixed date comes back without
    ''' touching the lookup. Otherwise the null-conditional read gives an empty Nullable when
    ''' PupilID_PupilLK is Nothing, so every caller has to handle HasValue being False.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate2")>
    Public Shadows ReadOnly Property PupilID_ConsentDate2 As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return PupilID_PupilLK?.ConsentDate2
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text for the second consent date. UserGetFormattedValue is asked first, and only a
    ''' False result lets the built-in pattern apply; on True, whatever b holds after the call is
    ''' returned unchanged.
    ''' </summary>
    Public Shadows ReadOnly Property PupilID_ConsentDate2_Formatted As String
        Get
            Dim b = ""
            If Me.UserGetFormattedValue(NameOf(PupilID_ConsentDate2), b) = False Then
                ' dd-MMM-yy under the current thread's UI culture gives a two-digit day, the
                ' culture's abbreviated month name and a two-digit year; with no value b stays "",
                ' so an empty date shows as blank text rather than failing.
                If PupilID_ConsentDate2.HasValue Then b = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate2)
            End If
            Return b
        End Get
    End Property

    ''' <summary>
    ''' Label text. A hook override from UserGetLabelDsc wins; otherwise the language lookup
    ''' receives the key "ConsentDate2" together with a default text, and the same key is shared by
    ''' any other screen that asks for that string.
    ''' </summary>
    Public Shadows ReadOnly Property PupilID_ConsentDate2_Label As String
        Get
            Dim l_label = ""
            If Me.UserGetLabelDsc(NameOf(PupilID_ConsentDate2), l_label) = False Then
                l_label = XperiosLanguage.GetLanguageString("ConsentDate2", "Consent Date 2")
            End If
            Return l_label
        End Get
    End Property

    Public Shadows ReadOnly Property PupilID_ConsentDate2_Visible As Boolean
        Get
            ' UserCodeCheckVisibility yields the outcome. ReturnFalse and ReturnTrue are final,
            ' CheckEmpty defers to the view mode and the value, and any other enum value hides the
            ' field.
            Select Case MyBase.UserCodeCheckVisibility(NameOf(PupilID_ConsentDate2))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckEmpty
                    ' Trace: CheckEmpty in ReadOnly mode with PupilID_ConsentDate2 Nothing (which
                    ' also covers no pupil lookup resolved) returns False; the same case in any
                    ' other view mode returns True, so editable screens keep the field visible
                    ' even when it is blank.
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If PupilID_ConsentDate2 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Third consent date. It follows the second exactly and only the column and lookup member
    ''' differ, so a rule changed in one consent-date group normally has to be repeated in all five
    ''' (dates 2 to 6).
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate3")>
    Public Shadows ReadOnly Property PupilID_ConsentDate3 As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return PupilID_PupilLK?.ConsentDate3
            End If
        End Get
    End Property

    ''' <summary>
    ''' If the hook returns True here, the dd-MMM-yy pattern is bypassed completely, so culture
    ''' handling then belongs to the hook.
    ''' </summary>
    Public Shadows ReadOnly Property PupilID_ConsentDate3_Formatted As String
        Get
            Dim b = ""
            If Me.UserGetFormattedValue(NameOf(PupilID_ConsentDate3), b) = False Then
                If PupilID_ConsentDate3.HasValue Then b = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate3)
            End If
            Return b
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to the "ConsentDate3" language key when no hook text is supplied.
    ''' </summary>
    Public Shadows ReadOnly Property PupilID_ConsentDate3_Label As String
        Get
            Dim l_label = ""
            If Me.UserGetLabelDsc(NameOf(PupilID_ConsentDate3), l_label) = False Then
                l_label = XperiosLanguage.GetLanguageString("ConsentDate3", "Consent Date 3")
            End If
            Return l_label
        End Get
    End Property

    Public Shadows ReadOnly Property PupilID_ConsentDate3_Visible As Boolean
        Get
            ' Under CheckEmpty the third date is hidden only in ReadOnly mode with no value;
            ' ReturnTrue shows it even when empty.
            Select Case MyBase.UserCodeCheckVisibility(NameOf(PupilID_ConsentDate3))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckEmpty
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If PupilID_ConsentDate3 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Fourth consent date, read the same way; a missing pupil lookup and a pupil with no fourth
    ''' date both give an empty Nullable and cannot be told apart here.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate4")>
    Public Shadows ReadOnly Property PupilID_ConsentDate4 As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return PupilID_PupilLK?.ConsentDate4
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for the fourth date; an empty value gives "" rather than a formatted default.
    ''' </summary>
    Public Shadows ReadOnly Property PupilID_ConsentDate4_Formatted As String
        Get
            Dim b = ""
            If Me.UserGetFormattedValue(NameOf(PupilID_ConsentDate4), b) = False Then
                If PupilID_ConsentDate4.HasValue Then b = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate4)
            End If
            Return b
        End Get
    End Property

    ''' <summary>
    ''' Hook label first, then the "ConsentDate4" language key.
    ''' </summary>
    Public Shadows ReadOnly Property PupilID_ConsentDate4_Label As String
        Get
            Dim l_label = ""
            If Me.UserGetLabelDsc(NameOf(PupilID_ConsentDate4), l_label) = False Then
                l_label = XperiosLanguage.GetLanguageString("ConsentDate4", "Consent Date 4")
            End If
            Return l_label
        End Get
    End Property

    Public Shadows ReadOnly Property PupilID_ConsentDate4_Visible As Boolean
        Get
            ' Same three-way visibility rule as the other consent dates, keyed by the nameof
            ' string so the hook can tell the fields apart.
            Select Case MyBase.UserCodeCheckVisibility(NameOf(PupilID_ConsentDate4))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckEmpty
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If PupilID_ConsentDate4 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Fifth consent date; design mode returns the same fixed date used by the other consent dates.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate5")>
    Public Shadows ReadOnly Property PupilID_ConsentDate5 As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return PupilID_PupilLK?.ConsentDate5
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatting uses CurrentUICulture rather than CurrentCulture, so month abbreviations follow
    ''' the user's UI language.
    ''' </summary>
    Public Shadows ReadOnly Property PupilID_ConsentDate5_Formatted As String
        Get
            Dim b = ""
            If Me.UserGetFormattedValue(NameOf(PupilID_ConsentDate5), b) = False Then
                If PupilID_ConsentDate5.HasValue Then b = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate5)
            End If
            Return b
        End Get
    End Property

    ''' <summary>
    ''' Hook label first, then the "ConsentDate5" language key.
    ''' </summary>
    Public Shadows ReadOnly Property PupilID_ConsentDate5_Label As String
        Get
            Dim l_label = ""
            If Me.UserGetLabelDsc(NameOf(PupilID_ConsentDate5), l_label) = False Then
                l_label = XperiosLanguage.GetLanguageString("ConsentDate5", "Consent Date 5")
            End If
            Return l_label
        End Get
    End Property

    Public Shadows ReadOnly Property PupilID_ConsentDate5_Visible As Boolean
        Get
            ' Visibility for the fifth date; only CheckEmpty looks at the value, and only in
            ' ReadOnly mode.
            Select Case MyBase.UserCodeCheckVisibility(NameOf(PupilID_ConsentDate5))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckEmpty
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If PupilID_ConsentDate5 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Sixth and last consent date of this group, resolved through the same pupil lookup.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate6")>
    Public Shadows ReadOnly Property PupilID_ConsentDate6 As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return PupilID_PupilLK?.ConsentDate6
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for the sixth date; the hook is consulted on every read, since nothing is
    ''' cached.
    ''' </summary>
    Public Shadows ReadOnly Property PupilID_ConsentDate6_Formatted As String
        Get
            Dim b = ""
            If Me.UserGetFormattedValue(NameOf(PupilID_ConsentDate6), b) = False Then
                If PupilID_ConsentDate6.HasValue Then b = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate6)
            End If
            Return b
        End Get
    End Property

    ''' <summary>
    ''' Hook label first, then the "ConsentDate6" language key.
    ''' </summary>
    Public Shadows ReadOnly Property PupilID_ConsentDate6_Label As String
        Get
            Dim l_label = ""
            If Me.UserGetLabelDsc(NameOf(PupilID_ConsentDate6), l_label) = False Then
                l_label = XperiosLanguage.GetLanguageString("ConsentDate6", "Consent Date 6")
            End If
            Return l_label
        End Get
    End Property

    Public Shadows ReadOnly Property PupilID_ConsentDate6_Visible As Boolean
        Get
            ' Visibility for the sixth date, evaluated afresh on each read from the current
            ' ViewMode and value.
            Select Case MyBase.UserCodeCheckVisibility(NameOf(PupilID_ConsentDate6))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckEmpty
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If PupilID_ConsentDate6 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' First consent flag. If(..., False) collapses a missing pupil lookup to False, so an
    ''' unresolved pupil reads the same as consent not given; design mode also returns False.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven1")>
    Public Shadows ReadOnly Property PupilID_ConsentGiven1 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(PupilID_PupilLK?.ConsentGiven1, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Flags have no _Formatted companion, so only the label and visibility are resolved through
    ''' hooks.
    ''' </summary>
    Public Shadows ReadOnly Property PupilID_ConsentGiven1_Label As String
        Get
            Dim l_label = ""
            If Me.UserGetLabelDsc(NameOf(PupilID_ConsentGiven1), l_label) = False Then
                l_label = XperiosLanguage.GetLanguageString("ConsentGiven1", "Consent Given 1")
            End If
            Return l_label
        End Get
    End Property

    Public Shadows ReadOnly Property PupilID_ConsentGiven1_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility(NameOf(PupilID_ConsentGiven1))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckEmpty
                    ' Under CheckEmpty both view modes return True because a plain Boolean always
                    ' holds a value; only the hook's ReturnFalse or an unrecognised outcome hides
                    ' a consent flag.
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Second consent flag; a False result cannot show whether the pupil lookup was missing or
    ''' consent was not given.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven2")>
    Public Shadows ReadOnly Property PupilID_ConsentGiven2 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(PupilID_PupilLK?.ConsentGiven2, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook label first, then the "ConsentGiven2" language key.
    ''' </summary>
    Public Shadows ReadOnly Property PupilID_ConsentGiven2_Label As String
        Get
            Dim l_label = ""
            If Me.UserGetLabelDsc(NameOf(PupilID_ConsentGiven2), l_label) = False Then
                l_label = XperiosLanguage.GetLanguageString("ConsentGiven2", "Consent Given 2")
            End If
            Return l_label
        End Get
    End Property

    Public Shadows ReadOnly Property PupilID_ConsentGiven2_Visible As Boolean
        Get
            ' Visible unless the hook says ReturnFalse or returns an outcome outside the three
            ' handled ones.
            Select Case MyBase.UserCodeCheckVisibility(NameOf(PupilID_ConsentGiven2))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckEmpty
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Third consent flag, defaulting to False when no pupil lookup is resolved.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven3")>
    Public Shadows ReadOnly Property PupilID_ConsentGiven3 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(PupilID_PupilLK?.ConsentGiven3, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook label first, then the "ConsentGiven3" language key.
    ''' </summary>
    Public Shadows ReadOnly Property PupilID_ConsentGiven3_Label As String
        Get
            Dim l_label = ""
            If Me.UserGetLabelDsc(NameOf(PupilID_ConsentGiven3), l_label) = False Then
                l_label = XperiosLanguage.GetLanguageString("ConsentGiven3", "Consent Given 3")
            End If
            Return l_label
        End Get
    End Property

    Public Shadows ReadOnly Property PupilID_ConsentGiven3_Visible As Boolean
        Get
            ' Same always-visible CheckEmpty rule as the other flags.
            Select Case MyBase.UserCodeCheckVisibility(NameOf(PupilID_ConsentGiven3))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckEmpty
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Fourth consent flag, read straight from the pupil lookup on every access.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven4")>
    Public Shadows ReadOnly Property PupilID_ConsentGiven4 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(PupilID_PupilLK?.ConsentGiven4, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook label first, then the "ConsentGiven4" language key.
    ''' </summary>
    Public Shadows ReadOnly Property PupilID_ConsentGiven4_Label As String
        Get
            Dim l_label = ""
            If Me.UserGetLabelDsc(NameOf(PupilID_ConsentGiven4), l_label) = False Then
                l_label = XperiosLanguage.GetLanguageString("ConsentGiven4", "Consent Given 4")
            End If
            Return l_label
        End Get
    End Property

    Public Shadows ReadOnly Property PupilID_ConsentGiven4_Visible As Boolean
        Get
            ' Visibility depends only on the hook outcome, never on the flag's value.
            Select Case MyBase.UserCodeCheckVisibility(NameOf(PupilID_ConsentGiven4))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckEmpty
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Fifth consent flag, with the same False fallback.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven5")>
    Public Shadows ReadOnly Property PupilID_ConsentGiven5 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(PupilID_PupilLK?.ConsentGiven5, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook label first, then the "ConsentGiven5" language key.
    ''' </summary>
    Public Shadows ReadOnly Property PupilID_ConsentGiven5_Label As String
        Get
            Dim l_label = ""
            If Me.UserGetLabelDsc(NameOf(PupilID_ConsentGiven5), l_label) = False Then
                l_label = XperiosLanguage.GetLanguageString("ConsentGiven5", "Consent Given 5")
            End If
            Return l_label
        End Get
    End Property

    Public Shadows ReadOnly Property PupilID_ConsentGiven5_Visible As Boolean
        Get
            ' Hook-driven visibility; the ViewMode test makes no difference here because both
            ' branches return True.
            Select Case MyBase.UserCodeCheckVisibility(NameOf(PupilID_ConsentGiven5))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckEmpty
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Sixth consent flag, the last field in the physical group.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven6")>
    Public Shadows ReadOnly Property PupilID_ConsentGiven6 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(PupilID_PupilLK?.ConsentGiven6, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook label first, then the "ConsentGiven6" language key.
    ''' </summary>
    Public Shadows ReadOnly Property PupilID_ConsentGiven6_Label As String
        Get
            Dim l_label = ""
            If Me.UserGetLabelDsc(NameOf(PupilID_ConsentGiven6), l_label) = False Then
                l_label = XperiosLanguage.GetLanguageString("ConsentGiven6", "Consent Given 6")
            End If
            Return l_label
        End Get
    End Property

    Public Shadows ReadOnly Property PupilID_ConsentGiven6_Visible As Boolean
        Get
            ' Same hook-driven visibility as the other five flags.
            Select Case MyBase.UserCodeCheckVisibility(NameOf(PupilID_ConsentGiven6))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckEmpty
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Linked Fields"
    ''' <summary>
    ''' Resource group description, with MaxLength 100 given on its attribute. Design mode returns
    ''' fixed text; otherwise the value is Nothing whenever ResourceGroup_ResourceGroupLK cannot be
    ''' resolved.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public Shadows ReadOnly Property ResourceGroup_ResourceGroupDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceGroupDsc Value)"
            Else
                Return ResourceGroup_ResourceGroupLK?.ResourceGroupDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook label first, then the "ResourceGroupDsc" language key with its default text.
    ''' </summary>
    Public Shadows ReadOnly Property ResourceGroup_ResourceGroupDsc_Label As String
        Get
            Dim l_label = ""
            If Me.UserGetLabelDsc(NameOf(ResourceGroup_ResourceGroupDsc), l_label) = False Then
                l_label = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If
            Return l_label
        End Get
    End Property

    Public Shadows ReadOnly Property ResourceGroup_ResourceGroupDsc_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility(NameOf(ResourceGroup_ResourceGroupDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckEmpty
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' VB string equality treats Nothing as equal to "", so a description that
                        ' is Nothing because no lookup was found also hides the field in ReadOnly
                        ' mode.
                        If ResourceGroup_ResourceGroupDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Category GUID of the resolved group. The property type is a non-nullable Guid, so If(...,
    ''' Guid.Empty) turns an unresolved lookup into Guid.Empty instead of Nothing.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceCategory")>
    Public Shadows ReadOnly Property ResourceGroup_ResourceCategory As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(ResourceGroup_ResourceGroupLK?.ResourceCategory, Guid.Empty)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook label first, then the "ResourceCategory" language key.
    ''' </summary>
    Public Shadows ReadOnly Property ResourceGroup_ResourceCategory_Label As String
        Get
            Dim l_label = ""
            If Me.UserGetLabelDsc(NameOf(ResourceGroup_ResourceCategory), l_label) = False Then
                l_label = XperiosLanguage.GetLanguageString("ResourceCategory", "Resource Category")
            End If
            Return l_label
        End Get
    End Property

    Public Shadows ReadOnly Property ResourceGroup_ResourceCategory_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility(NameOf(ResourceGroup_ResourceCategory))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckEmpty
                    ' A Guid always holds a value, so CheckEmpty never hides it, even when it came
                    ' back as Guid.Empty from a missing lookup.
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VAT code GUID of the resolved group, with the same Guid.Empty fallback as the category.
    ''' </summary>
    <VSEditor("tblResourceGroup", "VATCode")>
    Public Shadows ReadOnly Property ResourceGroup_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(ResourceGroup_ResourceGroupLK?.VATCode, Guid.Empty)
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property ResourceGroup_VATCode_Label As String
        Get
            Dim l_label = ""
            If Me.UserGetLabelDsc(NameOf(ResourceGroup_VATCode), l_label) = False Then
                ' Here the language key and the default text are the same string.
                l_label = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return l_label
        End Get
    End Property

    Public Shadows ReadOnly Property ResourceGroup_VATCode_Visible As Boolean
        Get
            ' Visible under CheckEmpty in every view mode, like the other GUID fields.
            Select Case MyBase.UserCodeCheckVisibility(NameOf(ResourceGroup_VATCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckEmpty
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Ledger code GUID of the resolved group; an unresolved lookup gives Guid.Empty.
    ''' </summary>
    <VSEditor("tblResourceGroup", "LedgerCode")>
    Public Shadows ReadOnly Property ResourceGroup_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(ResourceGroup_ResourceGroupLK?.LedgerCode, Guid.Empty)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook label first, then the "LedgerCode" language key.
    ''' </summary>
    Public Shadows ReadOnly Property ResourceGroup_LedgerCode_Label As String
        Get
            Dim l_label = ""
            If Me.UserGetLabelDsc(NameOf(ResourceGroup_LedgerCode), l_label) = False Then
                l_label = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return l_label
        End Get
    End Property

    ''' <summary>
    ''' Resolves the line's ResourceGroup ID to a lookup item. All resource group fields above read
    ''' through it, so its result decides whether they show real data or their empty fallbacks.
    ''' </summary>
    Public Shadows Property ResourceGroup_ResourceGroupLK As LKResourceGroupViewModel
        Get
            ' Without a ResourceGroup ID nothing can match, so it returns before any search and
            ' leaves the cache as it is.
            If ResourceGroup Is Nothing Then Return Nothing

            ' The check uses exact type identity (GetType Is), so a subclass of
            ' ResourceGroupViewModel does not match and goes down the search path. When it
            ' matches, the parent's own lookup item is returned directly, without comparing IDs
            ' and without touching the cache.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso DirectCast(ParentCollection.ParentUpdateableViewModel, Object).GetType Is GetType(ResourceGroupViewModel) Then
                Return DirectCast(ParentCollection.ParentUpdateableViewModel, ResourceGroupViewModel).LKResourceGroupViewModel
            Else
                ' The list searched depends on ParentCollection: the collection's ResourceGroupLK
                ' when the line belongs to one, otherwise the line's own ResourceGroupLK. A list
                ' that is Nothing means there is nothing to resolve against.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ResourceGroupLK Is Nothing Then Return Nothing
                If ParentCollection Is Nothing AndAlso ResourceGroupLK Is Nothing Then Return Nothing

                ' The cached item is reused while its ID still equals ResourceGroup. Trace: the
                ' cache holds item A and ResourceGroup is now B, so the cache is cleared and the
                ' list scanned for B; if no B exists, Nothing is returned and the scan repeats on
                ' every later read.
                If m_ResourceGroup_ResourceGroupLK Is Nothing OrElse m_ResourceGroup_ResourceGroupLK.ID <> ResourceGroup Then
                    'Not correct, go ahead and find it
                    m_ResourceGroup_ResourceGroupLK = Nothing
                    If ParentCollection IsNot Nothing Then
                        ' Linear scan in which the first ID match wins, so duplicate IDs in the
                        ' list resolve to the earliest entry.
                        For Each l_Item As LKResourceGroupViewModel In ParentCollection.ResourceGroupLK
                            If l_Item.ID = ResourceGroup Then
                                m_ResourceGroup_ResourceGroupLK = l_Item
                                Exit For
                            End If
                        Next
                    Else
                        ' The same first-match scan, over the line's own lookup list when no
                        ' ParentCollection is present.
                        For Each l_Item As LKResourceGroupViewModel In ResourceGroupLK
                            If l_Item.ID = ResourceGroup Then
                                m_ResourceGroup_ResourceGroupLK = l_Item
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_ResourceGroup_ResourceGroupLK
            End If
        End Get
        Set(value As LKResourceGroupViewModel)
            ' The given item becomes the cache at once. Assigning Nothing clears the cache but
            ' leaves ResourceGroup unchanged, so the next read searches again by the old ID.
            m_ResourceGroup_ResourceGroupLK = value
            ' The ID is written, and the change flagged, only when the item's ID differs from
            ' ResourceGroup or ResourceGroup is empty; assigning an item whose ID already matches
            ' only updates the cache.
            If m_ResourceGroup_ResourceGroupLK IsNot Nothing AndAlso (ResourceGroup Is Nothing OrElse ResourceGroup <> m_ResourceGroup_ResourceGroupLK.ID) Then
                ResourceGroup = m_ResourceGroup_ResourceGroupLK.ID
                ' An attached line flags its ParentCollection as modified rather than itself, so
                ' change tracking lands on the owning collection.
                If Me.Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If

            End If
        End Set
    End Property

    ''' <summary>
    ''' Display name of the resolved group. Design mode returns fixed text, and an unresolved lookup
    ''' gives Nothing, which bindings have to tolerate.
    ''' </summary>
    Public Shadows ReadOnly Property ResourceGroup_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                Return ResourceGroup_ResourceGroupLK?.DisplayName
            End If
        End Get
    End Property
#End Region

End Class
