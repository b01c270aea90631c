' Exposes read-only display members for teacher and contact details held by the
' TeacherID_TeacherLK lookup object. A field group has up to four members: a value getter, a label
' getter, a visibility getter and, for the expiry date only, a formatted-text getter. The value
' getter returns a placeholder in design mode and otherwise reads the lookup through ?.. The label
' getter asks a user-code hook before the language table. Visibility getters consult their hook
' first and only then, where they test a value, call the value getter, so its result, placeholders
' included, decides whether an empty field is hidden in full view.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Imports System.Threading

Partial Public Class ConsultationEventServiceTypeViewModel

#Region "Properties"


#Region "Field : TeacherID_LastObservation1"
    ''' <summary>
    ''' Worked case: with the hook returning Notspecified, ViewMode Full and
    ''' TeacherID_LastObservation1 Nothing, this returns False. The same value under any other view
    ''' mode returns True, and a Show result returns True without the value ever being read.
    ''' </summary>
    Public ReadOnly Property TeacherID_LastObservation1_Visible As Boolean
        Get
            ' A Hide or Show result from the user-code hook wins over both view mode and value.
            ' Only Notspecified falls through to the default rule, and any other enum value hides
            ' the field. The key string must match the property's field name, so renaming the
            ' property without renaming this string quietly drops any override.
            Select Case Me.UserCodeCheckVisibility("TeacherID_LastObservation1")
                ' The hook is called again on every read of this property, so a hook whose answer
                ' changes takes effect at the next read; there is no cached result to clear.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Only this branch reads TeacherID_LastObservation1, so a Hide or Show result from
                ' the hook also avoids any read of the value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only full view hides an empty field. Every other view mode shows the field
                    ' whatever its value, so the slot stays in the layout.
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Full Then
                        ' Only Nothing hides this field in full view. No empty-string test is made
                        ' here.
                        If Me.TeacherID_LastObservation1 Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                ' Case Else returns False, the same answer as Hide, and never the Notspecified
                ' default.
                Case Else : Return False
            End Select

        End Get
    End Property
#End Region


#Region "Field : TeacherID_SafeguardingNotes"
    ''' <summary>
    ''' The attribute ties this read-only property to the SafeguardingNotes column of tblTeacher.
    ''' Nothing here writes back through it; the value only mirrors the lookup.
    ''' </summary>
    <VSEditor("tblTeacher", "SafeguardingNotes", maxlength:=255)>
    Public ReadOnly Property TeacherID_SafeguardingNotes As String
        Get
            ' Design mode returns a fixed placeholder and never reads the lookup, so layouts
            ' render without a teacher record. Because the placeholder is never empty, the field
            ' is always visible in full view at design time.
            If Bootstrapper.IsDesignMode Then Return "(SafeguardingNotes Value)"

            ' The ?. operator yields Nothing instead of throwing when TeacherID_TeacherLK is
            ' Nothing. Every non-design value getter in this class relies on that, and the
            ' full-view emptiness tests then hide the field.
            Return Me.TeacherID_TeacherLK?.SafeguardingNotes

        End Get
    End Property
    ''' <summary>
    ''' No design-mode check is made here, so labels come from the hook or the language table even
    ''' at design time, while the value getters in this class return placeholders.
    ''' </summary>
    Public ReadOnly Property TeacherID_SafeguardingNotes_Label As String
        Get
            ' sLabel starts as "", so a hook that returns True without assigning it leaves an
            ' empty label rather than Nothing.
            Dim sLabel As String = ""
            ' A True result keeps the label the hook wrote into sLabel, and the language table is
            ' not consulted. The hook key carries the TeacherID_ prefix, but the language key
            ' below is the bare column name.
            If Me.UserGetLabelDsc("TeacherID_SafeguardingNotes", sLabel) = False Then
                ' The second argument is the English text used when the language table has no
                ' entry for the key.
                sLabel = XperiosLanguage.GetLanguageString("SafeguardingNotes", "Safeguarding Notes")
            End If
            ' The text is returned as found, with no trimming and no second fallback after the
            ' language lookup.
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' This getter reads TeacherID_SafeguardingNotes rather than the lookup directly, so any change
    ''' to that value getter, such as a new placeholder or trimming, also changes when this field is
    ''' hidden.
    ''' </summary>
    Public ReadOnly Property TeacherID_SafeguardingNotes_Visible As Boolean
        Get
            ' This hook key equals the label hook key for the same field, so one name,
            ' TeacherID_SafeguardingNotes, covers both label and visibility overrides.
            Select Case Me.UserCodeCheckVisibility("TeacherID_SafeguardingNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is read on every get, so switching the view mode changes which
                    ' empty fields are hidden without any refresh step inside this class.
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Full Then
                        ' In Visual Basic, = treats a Nothing string as equal to "". So this also
                        ' hides the field when no teacher lookup is loaded and the getter returned
                        ' Nothing. A value made only of spaces is not equal to "" and stays
                        ' visible.
                        If Me.TeacherID_SafeguardingNotes = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                ' Any enum value other than Hide, Show or Notspecified hides the field, so a new
                ' visibility value added later is hidden here until this Select is extended.
                Case Else : Return False
            End Select

        End Get
    End Property
#End Region

#Region "Field : TeacherID_ObservationNotes"
    ''' <summary>
    ''' The attribute gives ObservationNotes a maxlength of 1000, four times the 255 on
    ''' SafeguardingNotes and PLINotes. This getter only reads, so no length limit is applied to the
    ''' text it returns.
    ''' </summary>
    <VSEditor("tblTeacher", "ObservationNotes", maxlength:=1000)>
    Public ReadOnly Property TeacherID_ObservationNotes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ObservationNotes Value)"

            ' When TeacherID_TeacherLK is set but its ObservationNotes is Nothing, the result is
            ' also Nothing, which the visibility test below cannot tell apart from a missing
            ' lookup.
            Return Me.TeacherID_TeacherLK?.ObservationNotes

        End Get
    End Property
    Public ReadOnly Property TeacherID_ObservationNotes_Label As String
        Get
            Dim sLabel As String = ""
            ' Because the language key drops the TeacherID_ prefix, any other property that looks
            ' up ObservationNotes receives the same translated text, while the hook key stays
            ' specific to this property.
            If Me.UserGetLabelDsc("TeacherID_ObservationNotes", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("ObservationNotes", "Observation Notes")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property TeacherID_ObservationNotes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_ObservationNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Full Then
                        ' The same Nothing-equals-"" rule applies here: a missing teacher lookup
                        ' and an empty note both hide the field in full view.
                        If Me.TeacherID_ObservationNotes = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select

        End Get
    End Property
#End Region

#Region "Field : TeacherID_PLIExpires"
    ''' <summary>
    ''' Unlike the string fields, this attribute sets no maxlength, and the Date? type lets Nothing
    ''' stand for an unset expiry.
    ''' </summary>
    <VSEditor("tblTeacher", "PLIExpires")>
    Public ReadOnly Property TeacherID_PLIExpires As Date?

        Get
            ' The design-mode placeholder is a non-Nothing date, so both the formatted text and
            ' full-view visibility behave as if an expiry date were set.
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)

            ' The ?. operator turns a missing lookup into a Nothing date, which the formatted and
            ' visible properties both treat as having no expiry.
            Return Me.TeacherID_TeacherLK?.PLIExpires
        End Get
    End Property
    ''' <summary>
    ''' The visibility rule below tests the raw Date? and never reads this text, so a formatting
    ''' hook that yields "" does not hide the field.
    ''' </summary>
    Public ReadOnly Property TeacherID_PLIExpires_Formatted As String
        Get
            Dim sValue As String = ""
            ' A True result means the hook has put the finished text into sValue, and the built-in
            ' date format is skipped.
            If Me.UserGetFormattedValue("TeacherID_PLIExpires", sValue) = False Then
                ' With no expiry date the property returns sValue as the hook left it. It starts
                ' as "", and Nothing is never passed to String.Format.
                If Me.TeacherID_PLIExpires Is Nothing Then Return sValue
                ' The month abbreviation comes from CurrentUICulture, not CurrentCulture, so it
                ' follows the interface language. The pattern gives a two-digit zero-padded day,
                ' the abbreviated month name and a two-digit year, joined by hyphens.
                sValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_PLIExpires)
            End If
            ' Worked example: a date with day 7, month 3 and a year ending 09 gives 07-Mar-09 when
            ' the current UI culture uses English month names. CurrentUICulture belongs to the
            ' calling thread. The value getter is read twice above, once for the Nothing test and
            ' once for formatting, and each read goes through the lookup again.
            Return sValue
        End Get
    End Property
    ''' <summary>
    ''' TeacherID_PLIExpires is also the key passed to the formatted-value and visibility hooks, so
    ''' all three overrides for this field share one name.
    ''' </summary>
    Public ReadOnly Property TeacherID_PLIExpires_Label As String
        Get
            Dim sLabel As String = ""
            If Me.UserGetLabelDsc("TeacherID_PLIExpires", sLabel) = False Then
                ' This fallback is the key itself, so an untranslated label shows the raw column
                ' name as it stands.
                sLabel = XperiosLanguage.GetLanguageString("PLIExpires", "PLIExpires")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Worked case: with hook Notspecified and ViewMode Full, no lookup or a lookup with PLIExpires
    ''' Nothing gives False, and any set date gives True whatever the formatted text would be.
    ''' </summary>
    Public ReadOnly Property TeacherID_PLIExpires_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_PLIExpires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only a Nothing date hides this field in full view. The date is not compared
                    ' with the current date, so an expiry in the past still shows.
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Full Then
                        ' The value is a nullable Date, so emptiness is tested with Is Nothing
                        ' rather than by comparing with "".
                        If Me.TeacherID_PLIExpires Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select

        End Get
    End Property
#End Region

#Region "Field : TeacherID_PLINotes"
    ''' <summary>
    ''' PLINotes shares the 255 maxlength of SafeguardingNotes and, like it, is read straight from
    ''' the lookup with no formatting step.
    ''' </summary>
    <VSEditor("tblTeacher", "PLINotes", maxlength:=255)>
    Public ReadOnly Property TeacherID_PLINotes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PLINotes Value)"

            Return Me.TeacherID_TeacherLK?.PLINotes

        End Get
    End Property
    ''' <summary>
    ''' The hook runs before the language table, so a hook returning True replaces the bare PLINotes
    ''' fallback text with its own label.
    ''' </summary>
    Public ReadOnly Property TeacherID_PLINotes_Label As String
        Get
            Dim sLabel As String = ""
            If Me.UserGetLabelDsc("TeacherID_PLINotes", sLabel) = False Then
                ' As with PLIExpires, the fallback equals the key, so an untranslated label shows
                ' it unchanged.
                sLabel = XperiosLanguage.GetLanguageString("PLINotes", "PLINotes")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property TeacherID_PLINotes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_PLINotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Full Then
                        ' A missing lookup or an empty PLINotes value hides the field in full
                        ' view. Whitespace-only text still shows.
                        If Me.TeacherID_PLINotes = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select

        End Get
    End Property
#End Region

#Region "Field : TeacherID_EmergencyContactName"
    ''' <summary>
    ''' The three emergency-contact members read separate properties of the same TeacherID_TeacherLK
    ''' object, with maxlengths of 100, 20 and 100 for name, telephone and email.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactName", maxlength:=100)>
    Public ReadOnly Property TeacherID_EmergencyContactName As String

        Get
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactName Value)"

            Return Me.TeacherID_TeacherLK?.EmergencyContactName

        End Get
    End Property

#End Region
    Public ReadOnly Property TeacherID_EmergencyContactName_Label As String
        Get
            Dim sLabel As String = ""
            If Me.UserGetLabelDsc("TeacherID_EmergencyContactName", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("EmergencyContactName", "Emergency Contact Name")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Each emergency-contact field is tested against its own value and its own hook key, so hiding
    ''' the name through the hook leaves the telephone and email rules untouched.
    ''' </summary>
    Public ReadOnly Property TeacherID_EmergencyContactName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_EmergencyContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Full Then
                        ' Emergency contact fields follow the same rule. In full view each hides
                        ' on its own when empty, so a partly filled contact shows only the parts
                        ' that are present.
                        If Me.TeacherID_EmergencyContactName = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select

        End Get
    End Property
#Region "Field : TeacherID_EmergencyContactTelNo"
    ''' <summary>
    ''' The telephone number is plain text. This group has no formatted getter, so the stored string
    ''' is shown as it is.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactTelNo", maxlength:=20)>
    Public ReadOnly Property TeacherID_EmergencyContactTelNo As String

        Get
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactTelNo Value)"

            Return Me.TeacherID_TeacherLK?.EmergencyContactTelNo

        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactTelNo_Label As String
        Get
            Dim sLabel As String = ""
            If Me.UserGetLabelDsc("TeacherID_EmergencyContactTelNo", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("EmergencyContactTelNo", "Emergency Contact Tel No")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Under Notspecified in full view, a telephone value of "" or a missing lookup hides this
    ''' field, while a value of one space stays visible.
    ''' </summary>
    Public ReadOnly Property TeacherID_EmergencyContactTelNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_EmergencyContactTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Full Then
                        If Me.TeacherID_EmergencyContactTelNo = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select

        End Get
    End Property
#End Region

#Region "Field : TeacherID_EmergencyContactEmail"
    ''' <summary>
    ''' No format or validation is applied to the email text; outside design mode the getter passes
    ''' the stored string through unchanged.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactEmail", maxlength:=100)>
    Public ReadOnly Property TeacherID_EmergencyContactEmail As String

        Get
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactEmail Value)"

            Return Me.TeacherID_TeacherLK?.EmergencyContactEmail

        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactEmail_Label As String
        Get
            Dim sLabel As String = ""
            If Me.UserGetLabelDsc("TeacherID_EmergencyContactEmail", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("EmergencyContactEmail", "Emergency Contact Email")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_EmergencyContactEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Full Then
                        If Me.TeacherID_EmergencyContactEmail = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select

        End Get
    End Property
#End Region

#Region "Field : TeacherID_Archive"
    ''' <summary>
    ''' This group defines no value getter, and the visibility getter below tests no value, so
    ''' Archive's visibility depends only on the hook result.
    ''' </summary>
    Public ReadOnly Property TeacherID_Archive_Label As String
        Get
            Dim sLabel As String = ""
            If Me.UserGetLabelDsc("TeacherID_Archive", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property TeacherID_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Archive makes no emptiness test, so under Notspecified it shows in every
                    ' view mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Full Then
                        Return True
                    Else
                        Return True
                    End If
                ' This branch and Hide are the only paths that return False for Archive.
                Case Else : Return False
            End Select

        End Get
    End Property
#End Region

#Region "Field : TeacherID_Title"
    ''' <summary>
    ''' Title and the contact fields that follow are tagged with tblContact, yet they are read from
    ''' the same TeacherID_TeacherLK object as the tblTeacher fields above.
    ''' </summary>
    <VSEditor("tblContact", "Title", maxlength:=10)>
    Public ReadOnly Property TeacherID_Title As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"

            ' Like the rest of the tblContact fields, Title comes from TeacherID_TeacherLK through
            ' ?.. A missing lookup therefore hides all of them together in full view, while other
            ' view modes still show every slot.
            Return Me.TeacherID_TeacherLK?.Title
        End Get
    End Property
    Public ReadOnly Property TeacherID_Title_Label As String
        Get
            Dim sLabel As String = ""
            If Me.UserGetLabelDsc("TeacherID_Title", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property TeacherID_Title_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Full Then
                        If Me.TeacherID_Title = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select

        End Get
    End Property
#End Region

#Region "Field : TeacherID_FirstName"
    ''' <summary>
    ''' FirstName and LastName each carry maxlength 30 and are read and hidden separately. This
    ''' group builds no combined name, so a teacher with only a last name shows one of the two
    ''' fields in full view.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", maxlength:=30)>
    Public ReadOnly Property TeacherID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"

            Return Me.TeacherID_TeacherLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property TeacherID_FirstName_Label As String
        Get
            Dim sLabel As String = ""
            If Me.UserGetLabelDsc("TeacherID_FirstName", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property TeacherID_FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Full Then
                        If Me.TeacherID_FirstName = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select

        End Get
    End Property
#End Region

#Region "Field : TeacherID_LastName"
    <VSEditor("tblContact", "LastName", maxlength:=30)>
    Public ReadOnly Property TeacherID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"

            Return Me.TeacherID_TeacherLK?.LastName

        End Get
    End Property
    Public ReadOnly Property TeacherID_LastName_Label As String
        Get
            Dim sLabel As String = ""
            If Me.UserGetLabelDsc("TeacherID_LastName", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Full Then
                        If Me.TeacherID_LastName = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select

        End Get
    End Property
#End Region

#Region "Field : TeacherID_Email"
    ''' <summary>
    ''' Email and WorkEmail are two separate columns, each with maxlength 100 and its own emptiness
    ''' test, so one can be hidden while the other shows.
    ''' </summary>
    <VSEditor("tblContact", "Email", maxlength:=100)>
    Public ReadOnly Property TeacherID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"

            Return Me.TeacherID_TeacherLK?.Email

        End Get
    End Property
    Public ReadOnly Property TeacherID_Email_Label As String
        Get
            Dim sLabel As String = ""
            If Me.UserGetLabelDsc("TeacherID_Email", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property TeacherID_Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Full Then
                        If Me.TeacherID_Email = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select

        End Get
    End Property
#End Region

#Region "Field : TeacherID_WorkEmail"
    <VSEditor("tblContact", "WorkEmail", maxlength:=100)>
    Public ReadOnly Property TeacherID_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"

            ' Nothing here falls back from WorkEmail to Email, or the other way, when either is
            ' empty; each getter returns only its own column.
            Return Me.TeacherID_TeacherLK?.WorkEmail

        End Get
    End Property
    Public ReadOnly Property TeacherID_WorkEmail_Label As String
        Get
            Dim sLabel As String = ""
            If Me.UserGetLabelDsc("TeacherID_WorkEmail", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property TeacherID_WorkEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Full Then
                        If Me.TeacherID_WorkEmail = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select

        End Get
    End Property
#End Region

#Region "Field : TeacherID_Mobile1"
    ''' <summary>
    ''' Mobile1 has a maxlength of 20, the same as EmergencyContactTelNo, and like it has no
    ''' formatting step.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", maxlength:=20)>
    Public ReadOnly Property TeacherID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"

            Return Me.TeacherID_TeacherLK?.Mobile1

        End Get
    End Property
    Public ReadOnly Property TeacherID_Mobile1_Label As String
        Get
            Dim sLabel As String = ""
            If Me.UserGetLabelDsc("TeacherID_Mobile1", sLabel) = False Then
                ' The fallback text splits the column name into words, Mobile 1 here. PLIExpires
                ' and PLINotes, by contrast, repeat the key unchanged as their fallback.
                sLabel = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property TeacherID_Mobile1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Full Then
                        If Me.TeacherID_Mobile1 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select

        End Get
    End Property
#End Region

#Region "Field : TeacherID_AddressLine1"
    ''' <summary>
    ''' AddressLine1, AddressLine2, Town, County and PostCode each hide on their own when empty in
    ''' full view, so a partly filled address shows only the parts that have text.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", maxlength:=50)>
    Public ReadOnly Property TeacherID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"

            Return Me.TeacherID_TeacherLK?.AddressLine1

        End Get
    End Property
    Public ReadOnly Property TeacherID_AddressLine1_Label As String
        Get
            Dim sLabel As String = ""
            If Me.UserGetLabelDsc("TeacherID_AddressLine1", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property TeacherID_AddressLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Full Then
                        If Me.TeacherID_AddressLine1 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select

        End Get
    End Property
#End Region

#Region "Field : TeacherID_AddressLine2"
    <VSEditor("tblContact", "AddressLine2", maxlength:=50)>
    Public ReadOnly Property TeacherID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"

            Return Me.TeacherID_TeacherLK?.AddressLine2

        End Get
    End Property
    Public ReadOnly Property TeacherID_AddressLine2_Label As String
        Get
            Dim sLabel As String = ""
            If Me.UserGetLabelDsc("TeacherID_AddressLine2", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property TeacherID_AddressLine2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Full Then
                        If Me.TeacherID_AddressLine2 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select

        End Get
    End Property
#End Region

#Region "Field : TeacherID_Town"
    <VSEditor("tblContact", "Town", maxlength:=50)>
    Public ReadOnly Property TeacherID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"

            Return Me.TeacherID_TeacherLK?.Town

        End Get
    End Property
    Public ReadOnly Property TeacherID_Town_Label As String
        Get
            Dim sLabel As String = ""
            If Me.UserGetLabelDsc("TeacherID_Town", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Worked case: hook Notspecified, ViewMode Full and Town "" give False. Any other view mode
    ''' gives True for the same empty Town, keeping its slot.
    ''' </summary>
    Public ReadOnly Property TeacherID_Town_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Full Then
                        If Me.TeacherID_Town = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select

        End Get
    End Property
#End Region

#Region "Field : TeacherID_County"
    <VSEditor("tblContact", "County", maxlength:=50)>
    Public ReadOnly Property TeacherID_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"

            Return Me.TeacherID_TeacherLK?.County
        End Get
    End Property
    Public ReadOnly Property TeacherID_County_Label As String
        Get
            Dim sLabel As String = ""
            If Me.UserGetLabelDsc("TeacherID_County", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property TeacherID_County_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Full Then
                        If Me.TeacherID_County = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select

        End Get
    End Property
#End Region

#Region "Field : TeacherID_PostCode"
    ''' <summary>
    ''' PostCode shares the maxlength of 10 with Title, the shortest limit among these contact
    ''' fields.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", maxlength:=10)>
    Public ReadOnly Property TeacherID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"

            Return Me.TeacherID_TeacherLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property TeacherID_PostCode_Label As String
        Get
            Dim sLabel As String = ""
            If Me.UserGetLabelDsc("TeacherID_PostCode", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property TeacherID_PostCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Full Then
                        If Me.TeacherID_PostCode = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select

        End Get
    End Property
#End Region
#Region "Field : TeacherID_ZendevioContactID"
    ''' <summary>
    ''' This group has no formatted getter, so no display text is built for the Guid here, and the
    ''' attribute sets no maxlength.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property TeacherID_ZendevioContactID As Guid?
        Get
            ' The design-mode value is a parsed Guid and not Nothing, so the full-view test below
            ' treats it as present.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return Me.TeacherID_TeacherLK?.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property TeacherID_ZendevioContactID_Label As String
        Get
            Dim sLabel As String = ""
            If Me.UserGetLabelDsc("TeacherID_ZendevioContactID", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property TeacherID_ZendevioContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.Full Then
                        ' The value is a nullable Guid, so only Nothing hides it in full view.
                        If Me.TeacherID_ZendevioContactID Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select

        End Get
    End Property
#End Region

#End Region

End Class
