' Exposes display-ready fields from three lookup objects the class holds: a pupil record
' (PupilID_PupilLK), a relationship type (RelationshipType_RelationshipTypeLK) and a remission
' (HireRemission_RemissionLK). Most fields come as a group of properties: a value property, a
' _Label, a _Visible and, for dates and the remission type, a _Formatted text. The value property
' returns a placeholder in design mode and otherwise reads the lookup through a null-conditional
' access. Label, formatted and visible properties first ask a user hook (UserGetLabelDsc,
' UserGetFormattedValue, UserCodeCheckVisibility) and fall back to built-in behaviour only when
' the hook declines. Several _Visible results also depend on ViewMode, so the same record can show
' or hide a field differently as the mode changes.
Imports Tortenix.Xperios.Core

Partial Public Class RequestConnectionViewModel

    ''' <summary>
    ''' Display text of the fifth consent date. UserGetFormattedValue gets the first chance; only
    ''' when it returns False is the built-in format applied, and a date with no value yields the
    ''' empty string rather than a placeholder.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate5_Formatted As String
        Get
            Dim lsRetValue As String = ""
            ' When the hook returns True, whatever lsRetValue holds after the call is returned
            ' unchanged, including the empty string it started as.
            If Me.UserGetFormattedValue("PupilID_ConsentDate5", lsRetValue) = False Then
                If PupilID_ConsentDate5.HasValue Then
                    ' The pattern dd-MMM-yy gives a two-digit day, the abbreviated month name and
                    ' a two-digit year, separated by hyphens. The provider is the thread's
                    ' CurrentUICulture rather than CurrentCulture, so the month name follows the
                    ' user's interface language.
                    lsRetValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate5)
                End If
            End If
            Return lsRetValue
        End Get
    End Property

    ''' <summary>
    ''' Caption for the field. A label from UserGetLabelDsc wins; otherwise XperiosLanguage is asked
    ''' for the key ConsentDate5, with the literal caption as its second argument.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate5_Label As String
        Get
            Dim lsRetValue As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentDate5", lsRetValue) = False Then
                ' The hook is keyed by the full stem PupilID_ConsentDate5, but the language lookup
                ' uses only the column name. Any two properties in this class that pass the same
                ' key and the same literal get the same caption.
                lsRetValue = XperiosLanguage.GetLanguageString("ConsentDate5", "Consent Date 5")
            End If
            Return lsRetValue
        End Get
    End Property
    ''' <summary>
    ''' An explicit Hide or Show from UserCodeCheckVisibility is final. With Notspecified, Modify
    ''' mode shows the date only when it has a value, and every other view mode shows it.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate5_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: in Modify mode with no date recorded, HasValue is False and the
                    ' field is hidden. The same record in any other view mode shows it.
                    If Me.ViewMode = ViewModeEnum.Modify Then
                        Return PupilID_ConsentDate5.HasValue
                    End If
                    Return True
                ' Any enum value outside the three handled cases lands here and hides the field.
                ' Every _Visible property in this class ends the same way.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute ties this property to tblPupil.ConsentDate6. The value itself is read
    ''' from the pupil lookup object.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate6")>
    Public ReadOnly Property PupilID_ConsentDate6 As Date?
        Get
            ' Design mode returns a fixed string literal. VB converts it to a Date when it is
            ' returned as Date?, so a designer sees a filled date without the lookup being read.
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            ' The null-conditional access yields Nothing when PupilID_PupilLK is Nothing. The date
            ' then has no value, _Formatted returns "", and Modify-mode visibility hides the
            ' field.
            Return PupilID_PupilLK?.ConsentDate6
        End Get
    End Property

    ''' <summary>
    ''' Same scheme as the fifth date. It re-reads PupilID_ConsentDate6 on each call instead of
    ''' caching it, so the text always reflects the lookup's current value.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate6_Formatted As String
        Get
            Dim lsRetValue As String = ""
            If Me.UserGetFormattedValue("PupilID_ConsentDate6", lsRetValue) = False Then
                If PupilID_ConsentDate6.HasValue Then
                    ' The same pattern and UI culture are used for every date in this class, so
                    ' all dates render alike.
                    lsRetValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate6)
                End If
            End If
            Return lsRetValue
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate6_Label As String
        Get
            Dim lsRetValue As String = ""
            ' Falls back to the key ConsentDate6 only when the hook supplies no caption.
            If Me.UserGetLabelDsc("PupilID_ConsentDate6", lsRetValue) = False Then
                lsRetValue = XperiosLanguage.GetLanguageString("ConsentDate6", "Consent Date 6")
            End If
            Return lsRetValue
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate6_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Modify Then
                        ' Empty dates are hidden only in Modify mode; all other modes show them
                        ' even when blank.
                        Return PupilID_ConsentDate6.HasValue
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean consent flag bound to tblPupil.ConsentGiven1.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven1")>
    Public ReadOnly Property PupilID_ConsentGiven1 As Boolean
        Get
            ' Returning Nothing from a Boolean property yields False in VB, so in design mode the
            ' flag appears unset.
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return PupilID_PupilLK?.ConsentGiven1
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven1_Label As String
        Get
            Dim lsRetValue As String = ""
            ' A hook caption wins; otherwise the ConsentGiven1 key is looked up.
            If Me.UserGetLabelDsc("PupilID_ConsentGiven1", lsRetValue) = False Then
                lsRetValue = XperiosLanguage.GetLanguageString("ConsentGiven1", "Consent Given 1")
            End If
            Return lsRetValue
        End Get
    End Property
    ''' <summary>
    ''' Flags have no Modify-mode rule. With Notspecified they are shown in every view mode, so a
    ''' False flag stays visible where an empty date or text would be hidden.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentGiven1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim lcThisView As ViewModeEnum = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as ConsentGiven1: False in design mode, otherwise the pupil lookup's flag.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven2")>
    Public ReadOnly Property PupilID_ConsentGiven2 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return PupilID_PupilLK?.ConsentGiven2
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven2_Label As String
        Get
            Dim lsRetValue As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentGiven2", lsRetValue) = False Then
                lsRetValue = XperiosLanguage.GetLanguageString("ConsentGiven2", "Consent Given 2")
            End If
            Return lsRetValue
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven2_Visible As Boolean
        Get
            ' The hook is asked under the stem PupilID_ConsentGiven2, so an override for one flag
            ' does not affect the others.
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentGiven2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim lcThisView As ViewModeEnum = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Third flag, same shape; only the column name and hook keys differ.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven3")>
    Public ReadOnly Property PupilID_ConsentGiven3 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return PupilID_PupilLK?.ConsentGiven3
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven3_Label As String
        Get
            Dim lsRetValue As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentGiven3", lsRetValue) = False Then
                lsRetValue = XperiosLanguage.GetLanguageString("ConsentGiven3", "Consent Given 3")
            End If
            Return lsRetValue
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven3_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentGiven3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim lcThisView As ViewModeEnum = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Fourth flag, read from the same pupil lookup as the other five.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven4")>
    Public ReadOnly Property PupilID_ConsentGiven4 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return PupilID_PupilLK?.ConsentGiven4
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven4_Label As String
        Get
            Dim lsRetValue As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentGiven4", lsRetValue) = False Then
                lsRetValue = XperiosLanguage.GetLanguageString("ConsentGiven4", "Consent Given 4")
            End If
            Return lsRetValue
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven4_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentGiven4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim lcThisView As ViewModeEnum = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Fifth flag; design mode returns False like the others.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven5")>
    Public ReadOnly Property PupilID_ConsentGiven5 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return PupilID_PupilLK?.ConsentGiven5
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven5_Label As String
        Get
            Dim lsRetValue As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentGiven5", lsRetValue) = False Then
                lsRetValue = XperiosLanguage.GetLanguageString("ConsentGiven5", "Consent Given 5")
            End If
            Return lsRetValue
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven5_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentGiven5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim lcThisView As ViewModeEnum = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Sixth and last consent flag in this group.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven6")>
    Public ReadOnly Property PupilID_ConsentGiven6 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return PupilID_PupilLK?.ConsentGiven6
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven6_Label As String
        Get
            Dim lsRetValue As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentGiven6", lsRetValue) = False Then
                lsRetValue = XperiosLanguage.GetLanguageString("ConsentGiven6", "Consent Given 6")
            End If
            Return lsRetValue
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven6_Visible As Boolean
        Get
            ' As with the other flags, Notspecified means shown whatever the view mode.
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentGiven6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim lcThisView As ViewModeEnum = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Doctor's name text. The VSEditor attribute carries a 256-character limit; this read-only
    ''' property does not check length itself.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsName", MaxLength:=256)>
    Public ReadOnly Property PupilID_DoctorsName As String
        Get
            ' Design mode returns a bracketed placeholder naming the column, so a layout shows
            ' which field sits where.
            If Bootstrapper.IsDesignMode Then
                Return "(DoctorsName Value)"
            End If
            ' Nothing when the pupil lookup is Nothing.
            Return PupilID_PupilLK?.DoctorsName
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsName_Label As String
        Get
            Dim lsRetValue As String = ""
            If Me.UserGetLabelDsc("PupilID_DoctorsName", lsRetValue) = False Then
                ' The caption fallback key is the bare column name DoctorsName.
                lsRetValue = XperiosLanguage.GetLanguageString("DoctorsName", "Doctors Name")
            End If
            Return lsRetValue
        End Get
    End Property
    Public ReadOnly Property PupilID_DoctorsName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_DoctorsName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In VB a Nothing string compares equal to "", so both a missing lookup and an
                    ' empty name hide the field here. Example: lookup Nothing gives a Nothing
                    ' name; Nothing <> "" is False, so the field is hidden.
                    If Me.ViewMode = ViewModeEnum.Modify Then
                        Return PupilID_DoctorsName <> ""
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Surgery name, also tagged with a 256-character limit.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsSurgery", MaxLength:=256)>
    Public ReadOnly Property PupilID_DoctorsSurgery As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DoctorsSurgery Value)"
            End If
            Return PupilID_PupilLK?.DoctorsSurgery
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsSurgery_Label As String
        Get
            Dim lsRetValue As String = ""
            If Me.UserGetLabelDsc("PupilID_DoctorsSurgery", lsRetValue) = False Then
                lsRetValue = XperiosLanguage.GetLanguageString("DoctorsSurgery", "Doctors Surgery")
            End If
            Return lsRetValue
        End Get
    End Property
    Public ReadOnly Property PupilID_DoctorsSurgery_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_DoctorsSurgery")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Modify Then
                        ' Same test as the name: Nothing or empty text hides the field in Modify
                        ' mode.
                        Return PupilID_DoctorsSurgery <> ""
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Doctor's address, tagged with a 1000-character limit, the largest text limit in this class.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsAddress", MaxLength:=1000)>
    Public ReadOnly Property PupilID_DoctorsAddress As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DoctorsAddress Value)"
            End If
            Return PupilID_PupilLK?.DoctorsAddress
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsAddress_Label As String
        Get
            Dim lsRetValue As String = ""
            If Me.UserGetLabelDsc("PupilID_DoctorsAddress", lsRetValue) = False Then
                lsRetValue = XperiosLanguage.GetLanguageString("DoctorsAddress", "Doctors Address")
            End If
            Return lsRetValue
        End Get
    End Property
    Public ReadOnly Property PupilID_DoctorsAddress_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_DoctorsAddress")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Modify Then
                        ' An address made only of spaces is not equal to "" and so stays visible.
                        Return PupilID_DoctorsAddress <> ""
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Telephone number held as text, tagged with a 20-character limit; no formatting is applied to
    ''' it here.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsTelNo", MaxLength:=20)>
    Public ReadOnly Property PupilID_DoctorsTelNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DoctorsTelNo Value)"
            End If
            Return PupilID_PupilLK?.DoctorsTelNo
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsTelNo_Label As String
        Get
            Dim lsRetValue As String = ""
            If Me.UserGetLabelDsc("PupilID_DoctorsTelNo", lsRetValue) = False Then
                lsRetValue = XperiosLanguage.GetLanguageString("DoctorsTelNo", "Doctors Tel No")
            End If
            Return lsRetValue
        End Get
    End Property
    Public ReadOnly Property PupilID_DoctorsTelNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_DoctorsTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Modify Then
                        ' Hidden in Modify mode when the number is Nothing or "".
                        Return PupilID_DoctorsTelNo <> ""
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Assisted purchase date, using the same design-time literal and lookup path as the consent
    ''' dates.
    ''' </summary>
    <VSEditor("tblPupil", "AssistedPurchaseDate")>
    Public ReadOnly Property PupilID_AssistedPurchaseDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            Return PupilID_PupilLK?.AssistedPurchaseDate
        End Get
    End Property

    ''' <summary>
    ''' Formatted with the same dd-MMM-yy pattern and UI culture as the consent dates; a date with
    ''' no value gives "".
    ''' </summary>
    Public ReadOnly Property PupilID_AssistedPurchaseDate_Formatted As String
        Get
            Dim lsRetValue As String = ""
            If Me.UserGetFormattedValue("PupilID_AssistedPurchaseDate", lsRetValue) = False Then
                If PupilID_AssistedPurchaseDate.HasValue Then
                    lsRetValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_AssistedPurchaseDate)
                End If
            End If
            Return lsRetValue
        End Get
    End Property

    Public ReadOnly Property PupilID_AssistedPurchaseDate_Label As String
        Get
            Dim lsRetValue As String = ""
            If Me.UserGetLabelDsc("PupilID_AssistedPurchaseDate", lsRetValue) = False Then
                lsRetValue = XperiosLanguage.GetLanguageString("AssistedPurchaseDate", "Assisted Purchase Date")
            End If
            Return lsRetValue
        End Get
    End Property
    Public ReadOnly Property PupilID_AssistedPurchaseDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_AssistedPurchaseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Modify Then
                        ' Example: in Modify mode, a pupil with no assisted purchase date has this
                        ' field hidden, while View or other modes still show it blank.
                        Return PupilID_AssistedPurchaseDate.HasValue
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Description read from the relationship-type lookup. That lookup is separate from the pupil
    ''' one, so it can be Nothing while pupil fields still have values.
    ''' </summary>
    <VSEditor("tblRelationshipType", "RelationshipTypeDsc", MaxLength:=50)>
    Public ReadOnly Property RelationshipType_RelationshipTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RelationshipTypeDsc Value)"
            End If
            Return RelationshipType_RelationshipTypeLK?.RelationshipTypeDsc
        End Get
    End Property

    Public ReadOnly Property RelationshipType_RelationshipTypeDsc_Label As String
        Get
            Dim lsRetValue As String = ""
            If Me.UserGetLabelDsc("RelationshipType_RelationshipTypeDsc", lsRetValue) = False Then
                ' The key RelationshipTypeDsc is passed with the caption Relationship Type,
                ' without the Dsc suffix.
                lsRetValue = XperiosLanguage.GetLanguageString("RelationshipTypeDsc", "Relationship Type")
            End If
            Return lsRetValue
        End Get
    End Property
    Public ReadOnly Property RelationshipType_RelationshipTypeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RelationshipType_RelationshipTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Modify Then
                        Return RelationshipType_RelationshipTypeDsc <> ""
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer Position column of tblRelationshipType.
    ''' </summary>
    <VSEditor("tblRelationshipType", "Position")>
    Public ReadOnly Property RelationshipType_Position As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1 so that the value is non-zero and passes the Modify-mode
                ' visibility test below.
                Return 1
            End If
            Return RelationshipType_RelationshipTypeLK?.Position
        End Get
    End Property

    Public ReadOnly Property RelationshipType_Position_Label As String
        Get
            Dim lsRetValue As String = ""
            If Me.UserGetLabelDsc("RelationshipType_Position", lsRetValue) = False Then
                lsRetValue = XperiosLanguage.GetLanguageString("Position", "Position")
            End If
            Return lsRetValue
        End Get
    End Property
    Public ReadOnly Property RelationshipType_Position_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RelationshipType_Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Modify Then
                        ' Zero counts as empty for this integer. A Position of 0 is hidden in
                        ' Modify mode; any other value, negatives included, is shown.
                        Return RelationshipType_Position <> 0
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from tblRelationshipType; design mode yields False through Nothing.
    ''' </summary>
    <VSEditor("tblRelationshipType", "ParentGuardianCarer")>
    Public ReadOnly Property RelationshipType_ParentGuardianCarer As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return RelationshipType_RelationshipTypeLK?.ParentGuardianCarer
        End Get
    End Property

    Public ReadOnly Property RelationshipType_ParentGuardianCarer_Label As String
        Get
            Dim lsRetValue As String = ""
            If Me.UserGetLabelDsc("RelationshipType_ParentGuardianCarer", lsRetValue) = False Then
                lsRetValue = XperiosLanguage.GetLanguageString("ParentGuardianCarer", "Parent Guardian Carer")
            End If
            Return lsRetValue
        End Get
    End Property
    Public ReadOnly Property RelationshipType_ParentGuardianCarer_Visible As Boolean
        Get
            ' Shown in every view mode when the hook gives Notspecified, like the consent flags.
            Select Case Me.UserCodeCheckVisibility("RelationshipType_ParentGuardianCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim lcThisView As ViewModeEnum = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Caption for the Archive column of the relationship type, resolved through the same
    ''' hook-then-language order as the others.
    ''' </summary>
    Public ReadOnly Property RelationshipType_Archive_Label As String
        Get
            Dim lsRetValue As String = ""
            If Me.UserGetLabelDsc("RelationshipType_Archive", lsRetValue) = False Then
                lsRetValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return lsRetValue
        End Get
    End Property
    ''' <summary>
    ''' The Notspecified branch tests no value, so the Archive field is shown in every view mode
    ''' unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property RelationshipType_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RelationshipType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim lcThisView As ViewModeEnum = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Short remission description, tagged with a 50-character limit and read from
    ''' HireRemission_RemissionLK.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
    Public ReadOnly Property HireRemission_RemissionDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RemissionDsc Value)"
            End If
            Return HireRemission_RemissionLK?.RemissionDsc
        End Get
    End Property

    Public ReadOnly Property HireRemission_RemissionDsc_Label As String
        Get
            Dim lsRetValue As String = ""
            If Me.UserGetLabelDsc("HireRemission_RemissionDsc", lsRetValue) = False Then
                ' Caption text drops the Dsc suffix and shows just Remission.
                lsRetValue = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            End If
            Return lsRetValue
        End Get
    End Property
    Public ReadOnly Property HireRemission_RemissionDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireRemission_RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Modify Then
                        Return HireRemission_RemissionDsc <> ""
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Longer remission description, tagged with a 500-character limit.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionFullDsc", MaxLength:=500)>
    Public ReadOnly Property HireRemission_RemissionFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RemissionFullDsc Value)"
            End If
            Return HireRemission_RemissionLK?.RemissionFullDsc
        End Get
    End Property

    Public ReadOnly Property HireRemission_RemissionFullDsc_Label As String
        Get
            Dim lsRetValue As String = ""
            If Me.UserGetLabelDsc("HireRemission_RemissionFullDsc", lsRetValue) = False Then
                ' The key RemissionFullDsc is passed with the caption Remission Full.
                lsRetValue = XperiosLanguage.GetLanguageString("RemissionFullDsc", "Remission Full")
            End If
            Return lsRetValue
        End Get
    End Property
    Public ReadOnly Property HireRemission_RemissionFullDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireRemission_RemissionFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Modify Then
                        Return HireRemission_RemissionFullDsc <> ""
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' One-character remission code, tagged with MaxLength 1.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
    Public ReadOnly Property HireRemission_RemissionType As String
        Get
            ' Design mode returns "P", so the formatted property shows Percentage Remission in the
            ' designer.
            If Bootstrapper.IsDesignMode Then
                Return "P"
            End If
            Return HireRemission_RemissionLK?.RemissionType
        End Get
    End Property

    ''' <summary>
    ''' Turns the code into text: "P" gives Percentage Remission and "V" gives Value Remission. Any
    ''' other code, including Nothing, gives "" unless the hook supplies text.
    ''' </summary>
    Public ReadOnly Property HireRemission_RemissionType_Formatted As String
        Get
            Dim lsRetValue As String = ""
            If Me.UserGetFormattedValue("HireRemission_RemissionType", lsRetValue) = False Then
                ' Nothing arises when the remission lookup is Nothing and is turned into "" before
                ' the code is matched.
                If HireRemission_RemissionType Is Nothing Then
                    lsRetValue = ""
                Else
                    Select Case HireRemission_RemissionType
                        Case "P"
                            ' These display texts are literals and do not pass through
                            ' XperiosLanguage, unlike the captions, so they do not change with the
                            ' user's language.
                            lsRetValue = "Percentage Remission"
                        Case "V"
                            lsRetValue = "Value Remission"
                        Case Else
                            lsRetValue = ""
                    End Select
                End If
            End If
            Return lsRetValue
        End Get
    End Property

    Public ReadOnly Property HireRemission_RemissionType_Label As String
        Get
            Dim lsRetValue As String = ""
            If Me.UserGetLabelDsc("HireRemission_RemissionType", lsRetValue) = False Then
                lsRetValue = XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
            End If
            Return lsRetValue
        End Get
    End Property
    Public ReadOnly Property HireRemission_RemissionType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireRemission_RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Modify Then
                        ' Visibility tests the raw code, not the formatted text. An unknown code
                        ' such as "X" is non-empty and therefore shown in Modify mode, even though
                        ' _Formatted renders it as "".
                        Return HireRemission_RemissionType <> ""
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the percentage option of the remission type, asked of the hook under its own
    ''' key. With Notspecified it is shown in every view mode, whatever the current RemissionType
    ''' holds.
    ''' </summary>
    Public ReadOnly Property HireRemission_RemissionType_PercentageRemission_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireRemission_RemissionType_PercentageRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Only an unhandled enum value hides this option.
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
