' Exposes a contact's consent flags, marketing consent date and category to a bound view, each as
' a value property plus label, tooltip, visibility and sometimes formatted-text companions. Value
' getters read ItemModel when one is loaded, else LKContactViewModel by field name, and return
' fixed samples in design mode. Setters write only into ItemModel, raise notifications for the
' value and its dependent companions, then report the edit through PropertyModified. Each
' companion getter asks user code first (UserGetLabelDsc, UserDefinedToolTip,
' UserGetFormattedValue, UserCodeCheckVisibility) and falls back to language strings or built-in
' rules.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK

Partial Public Class ContactViewModel

    Implements IActivityServiceViewModel

#Region "Consent Properties"

    Public ReadOnly Property ConsentToEmailGiven_Visible As Boolean
        Get

            ' User code decides first. An explicit Hide or Show wins, Notspecified defaults to
            ' shown, and any other enum result hides the field. The mail, phone, partner-sharing
            ' and SMS flags below repeat this exact rule.
            Select Case UserCodeCheckVisibility("ConsentToEmailGiven")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ConsentToEmailGiven_ToolTip As String
        Get
            Dim patternDsc As String = UserDefinedToolTip("ConsentToEmailGiven")
            ' VB's string = treats Nothing as equal to "", so a tooltip that user code leaves
            ' unset also falls through to the localized text. That text is keyed by the field name
            ' plus _ToolTip, with the second argument passed to GetLanguageString as the fallback.
            If patternDsc = "" Then
                patternDsc = XperiosLanguage.GetLanguageString("ConsentToEmailGiven_ToolTip", "Enter Consent To Email Given")

            End If
            Return patternDsc
        End Get
    End Property

    <VSEditor("tblContact", "ConsentToMailGiven")>
    Public Property ConsentToMailGiven As Boolean
        Get

            ' Read order matters. Design mode returns a fixed False so no data source is touched.
            ' A loaded ItemModel takes priority, and LKContactViewModel is read by column name
            ' only when no ItemModel exists. With neither source the flag reads False.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ConsentToMailGiven
            ElseIf LKContactViewModel IsNot Nothing Then
                Return LKContactViewModel.GetValue(Of Boolean)("ConsentToMailGiven")
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)

            ' Without an ItemModel the assignment is dropped silently, even while the getter is
            ' showing a value taken from LKContactViewModel. This setter therefore never writes
            ' into that source.
            If ItemModel Is Nothing Then
                Return
            End If

            ' oldValue is taken before ChangePropertyValue runs so PropertyModified sees the prior
            ' state. PropertyModified runs even when no change is reported. For example, assigning
            ' True over True still reports with oldValue True, while the change notification is
            ' skipped.
            Dim oldValue As Boolean = ItemModel.ConsentToMailGiven
            If ChangePropertyValue(ItemModel.ConsentToMailGiven, value, "ConsentToMailGiven") Then
                RaisePropertyChanged("ConsentToMailGiven")
            End If
            PropertyModified("ConsentToMailGiven", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property ConsentToMailGiven_Label As String
        Get
            ' UserGetLabelDsc receives result and returns True when user code supplies a label. In
            ' that case result is returned as that call left it. Otherwise the localized label
            ' keyed by the bare field name replaces it.
            Dim result As String = ""

            'Check the User Code, otherwise use standard language label
            If UserGetLabelDsc("ConsentToMailGiven", result) = False Then
                result = XperiosLanguage.GetLanguageString("ConsentToMailGiven", "Consent To Mail Given")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property ConsentToMailGiven_Visible As Boolean
        Get

            ' Same rule as the email flag. Notspecified shows the field regardless of ViewMode or
            ' the stored value.
            Select Case UserCodeCheckVisibility("ConsentToMailGiven")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ConsentToMailGiven_ToolTip As String
        Get
            ' An empty or unset user tooltip falls back to the localized mail-consent tooltip.
            Dim patternDsc As String = UserDefinedToolTip("ConsentToMailGiven")
            If patternDsc = "" Then
                patternDsc = XperiosLanguage.GetLanguageString("ConsentToMailGiven_ToolTip", "Enter Consent To Mail Given")

            End If
            Return patternDsc
        End Get
    End Property

    Public ReadOnly Property ConsentToMarketing_Formatted As String
        Get
            ' User formatting wins. Otherwise a stored date is written with the dd-MMM-yy pattern
            ' under the current UI culture: two-digit day, the culture's abbreviated month name,
            ' two-digit year. No date yields an empty string.
            Dim result As String = ""
            If UserGetFormattedValue("ConsentToMarketing", result) Then
                Return result
            Else
                If ConsentToMarketing.HasValue = True Then
                    ' Boxing a Date? that holds a value produces the underlying Date, so the
                    ' format pattern in {0:...} applies to the date itself.
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConsentToMarketing)
                End If
            End If

            Return ""
        End Get
    End Property

    <VSEditor("tblContact", "ConsentToMarketing")>
    Public Property ConsentToMarketing As Date?
        Get
            ' Design mode returns a fixed sample date parsed by CDate so the formatted text has
            ' something to show. The inner HasValue branch passes the model's nullable through
            ' unchanged either way.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ConsentToMarketing.HasValue Then
                    Return ItemModel.ConsentToMarketing
                Else
                    Return Nothing
                End If
            ElseIf LKContactViewModel IsNot Nothing Then
                Return LKContactViewModel.GetValue(Of Date?)("ConsentToMarketing")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)

            ' As with the Boolean flags, writes without an ItemModel are ignored, so the checkbox
            ' wrapper below cannot store a date then either.
            If ItemModel Is Nothing Then
                Return
            End If

            Dim oldValue As Date? = ItemModel.ConsentToMarketing
            If ChangePropertyValue(ItemModel.ConsentToMarketing, value, "ConsentToMarketing") Then
                ' The formatted text and the View-mode visibility rule both read this value, so
                ' their bindings refresh together with it whenever the stored date actually
                ' changes.
                RaisePropertyChanged("ConsentToMarketing")
                RaisePropertyChanged("ConsentToMarketing_Formatted")
                RaisePropertyChanged("ConsentToMarketing_Visible")
            End If
            ' Reported even when the new date equals the old one, with oldValue holding the
            ' previous nullable date.
            PropertyModified("ConsentToMarketing", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ConsentToMarketing_Label As String
        Get
            Dim result As String = ""

            'Check the User Code, otherwise use standard language label
            If UserGetLabelDsc("ConsentToMarketing", result) = False Then
                result = XperiosLanguage.GetLanguageString("ConsentToMarketing", "Consent To Marketing")
            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of the nullable date: checked means a date is stored, unchecked means Nothing.
    ''' </summary>
    Public Property ConsentToMarketing_IsChecked As Boolean
        Get
            Return ConsentToMarketing.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = ConsentToMarketing.HasValue
            ' Checking stamps today's date at midnight on the local clock (Now.Date). It replaces
            ' any earlier consent date, even if the box was already checked. Unchecking clears the
            ' date. Both paths go through the ConsentToMarketing setter, so with no ItemModel
            ' nothing is stored and the getter keeps reporting the old state.
            If value Then
                ConsentToMarketing = Now.Date
            Else
                ConsentToMarketing = Nothing
            End If
            ' These notifications fire unconditionally, whether or not the stored date changed.
            RaisePropertyChanged("ConsentToMarketing_IsChecked")
            RaisePropertyChanged("ConsentToMarketing_Visible")

            ' One click reports twice: once inside the ConsentToMarketing setter with the old
            ' date, and here with the old checked state. For example, ticking an empty box passes
            ' oldValue False.
            PropertyModified("ConsentToMarketing_IsChecked", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property ConsentToMarketing_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ConsentToMarketing")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' When user code is silent, any ViewMode other than View shows the field so a
                    ' date can be entered. In View mode the field shows only when a date is
                    ' stored. For example, a contact without marketing consent hides the row when
                    ' merely viewed.
                    If ViewMode <> ViewModeEnum.View Then
                        Return True

                    Else
                        If ConsentToMarketing.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ConsentToMarketing_ToolTip As String
        Get
            Dim patternDsc As String = UserDefinedToolTip("ConsentToMarketing")
            If patternDsc = "" Then
                ' The tooltip fallback key carries the _ToolTip suffix, kept apart from the label
                ' key used by ConsentToMarketing_Label.
                patternDsc = XperiosLanguage.GetLanguageString("ConsentToMarketing_ToolTip", "Enter Consent To Marketing")

            End If
            Return patternDsc
        End Get
    End Property

    <VSEditor("tblContact", "ConsentToPhoneGiven")>
    Public Property ConsentToPhoneGiven As Boolean
        Get

            ' Same source order and design-mode default as the other Boolean consent flags,
            ' applied to the phone consent column.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ConsentToPhoneGiven
            ElseIf LKContactViewModel IsNot Nothing Then
                Return LKContactViewModel.GetValue(Of Boolean)("ConsentToPhoneGiven")
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)

            ' No ItemModel means the phone consent edit is discarded without notification or
            ' PropertyModified.
            If ItemModel Is Nothing Then
                Return
            End If

            Dim oldValue As Boolean = ItemModel.ConsentToPhoneGiven
            ' The change notification depends on ChangePropertyValue's result, but
            ' PropertyModified below does not.
            If ChangePropertyValue(ItemModel.ConsentToPhoneGiven, value, "ConsentToPhoneGiven") Then
                RaisePropertyChanged("ConsentToPhoneGiven")
            End If
            PropertyModified("ConsentToPhoneGiven", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property ConsentToPhoneGiven_Label As String
        Get
            Dim result As String = ""

            'Check the User Code, otherwise use standard language label
            If UserGetLabelDsc("ConsentToPhoneGiven", result) = False Then
                result = XperiosLanguage.GetLanguageString("ConsentToPhoneGiven", "Consent To Phone Given")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property ConsentToPhoneGiven_Visible As Boolean
        Get

            ' Notspecified shows the phone consent regardless of mode; only Hide or an
            ' unrecognised result hides it.
            Select Case UserCodeCheckVisibility("ConsentToPhoneGiven")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ConsentToPhoneGiven_ToolTip As String
        Get
            Dim patternDsc As String = UserDefinedToolTip("ConsentToPhoneGiven")
            If patternDsc = "" Then
                patternDsc = XperiosLanguage.GetLanguageString("ConsentToPhoneGiven_ToolTip", "Enter Consent To Phone Given")

            End If
            Return patternDsc
        End Get
    End Property

    <VSEditor("tblContact", "ConsentToShareToPartners")>
    Public Property ConsentToShareToPartners As Boolean
        Get

            ' Partner-sharing consent follows the same read chain; with neither model loaded it
            ' reads False.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ConsentToShareToPartners
            ElseIf LKContactViewModel IsNot Nothing Then
                Return LKContactViewModel.GetValue(Of Boolean)("ConsentToShareToPartners")
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)

            ' Edits need a loaded ItemModel; otherwise they are discarded.
            If ItemModel Is Nothing Then
                Return
            End If

            Dim oldValue As Boolean = ItemModel.ConsentToShareToPartners
            ' Only this property's own notification is raised, because no companion property reads
            ' the sharing flag.
            If ChangePropertyValue(ItemModel.ConsentToShareToPartners, value, "ConsentToShareToPartners") Then
                RaisePropertyChanged("ConsentToShareToPartners")
            End If
            PropertyModified("ConsentToShareToPartners", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property ConsentToShareToPartners_Label As String
        Get
            Dim result As String = ""

            'Check the User Code, otherwise use standard language label
            If UserGetLabelDsc("ConsentToShareToPartners", result) = False Then
                result = XperiosLanguage.GetLanguageString("ConsentToShareToPartners", "Consent To Share To Partners")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property ConsentToShareToPartners_Visible As Boolean
        Get

            ' The default-shown rule here does not look at ViewMode, unlike the marketing date.
            Select Case UserCodeCheckVisibility("ConsentToShareToPartners")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ConsentToShareToPartners_ToolTip As String
        Get
            Dim patternDsc As String = UserDefinedToolTip("ConsentToShareToPartners")
            If patternDsc = "" Then
                patternDsc = XperiosLanguage.GetLanguageString("ConsentToShareToPartners_ToolTip", "Enter Consent To Share To Partners")

            End If
            Return patternDsc
        End Get
    End Property

    <VSEditor("tblContact", "ConsentToSMSGiven")>
    Public Property ConsentToSMSGiven As Boolean
        Get

            ' SMS consent uses the same read chain; design mode reads False.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ConsentToSMSGiven
            ElseIf LKContactViewModel IsNot Nothing Then
                Return LKContactViewModel.GetValue(Of Boolean)("ConsentToSMSGiven")
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)

            If ItemModel Is Nothing Then
                Return
            End If

            ' The old flag is captured before the write so PropertyModified can report the
            ' transition, for example False to True.
            Dim oldValue As Boolean = ItemModel.ConsentToSMSGiven
            If ChangePropertyValue(ItemModel.ConsentToSMSGiven, value, "ConsentToSMSGiven") Then
                RaisePropertyChanged("ConsentToSMSGiven")
            End If
            PropertyModified("ConsentToSMSGiven", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property ConsentToSMSGiven_Label As String
        Get
            Dim result As String = ""

            'Check the User Code, otherwise use standard language label
            If UserGetLabelDsc("ConsentToSMSGiven", result) = False Then
                result = XperiosLanguage.GetLanguageString("ConsentToSMSGiven", "Consent To SMSGiven")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property ConsentToSMSGiven_Visible As Boolean
        Get

            ' User code keyed ConsentToSMSGiven can hide the SMS checkbox. Without an answer it
            ' stays visible.
            Select Case UserCodeCheckVisibility("ConsentToSMSGiven")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ConsentToSMSGiven_ToolTip As String
        Get
            Dim patternDsc As String = UserDefinedToolTip("ConsentToSMSGiven")
            If patternDsc = "" Then
                patternDsc = XperiosLanguage.GetLanguageString("ConsentToSMSGiven_ToolTip", "Enter Consent To SMSGiven")

            End If
            Return patternDsc
        End Get
    End Property

#End Region

#Region "Contact Properties"

    Public ReadOnly Property ContactCategory_Formatted As String
        Get
            ' User formatting wins. Otherwise the stored number is matched against each
            ' ContactCategoryEnum member and the member name is returned as plain, unlocalized
            ' text. A Nothing category matches no Case, because the lifted comparison yields
            ' Nothing and is treated as False. So a Nothing category gives "", as does any number
            ' outside the listed members.
            Dim result As String = ""
            If UserGetFormattedValue("ContactCategory", result) Then
                Return result
            Else
                Select Case ContactCategory
                    Case ContactModel.ContactCategoryEnum.None
                        Return "None"
                    Case ContactModel.ContactCategoryEnum.User
                        Return "User"
                    Case ContactModel.ContactCategoryEnum.XperiosTeacher
                        Return "XperiosTeacher"
                    Case ContactModel.ContactCategoryEnum.Prospect
                        Return "Prospect"
                    Case ContactModel.ContactCategoryEnum.Centre
                        Return "Centre"
                    Case ContactModel.ContactCategoryEnum.Repairer
                        Return "Repairer"
                    Case ContactModel.ContactCategoryEnum.Debtor
                        Return "Debtor"
                    Case ContactModel.ContactCategoryEnum.ParentGuardian
                        Return "ParentGuardian"
                    Case ContactModel.ContactCategoryEnum.Teacher
                        Return "Teacher"
                    Case ContactModel.ContactCategoryEnum.XperiosCustomer
                        Return "XperiosCustomer"
                    Case ContactModel.ContactCategoryEnum.Crediror
                        Return "Crediror"
                    Case ContactModel.ContactCategoryEnum.Pupil
                        Return "Pupil"
                    Case ContactModel.ContactCategoryEnum.Booker
                        Return "Booker"
                    Case ContactModel.ContactCategoryEnum.School
                        Return "School"
                    Case ContactModel.ContactCategoryEnum.XperiosUser
                        Return "XperiosUser"
                    Case Else
                        Return ""
                End Select
            End If
        End Get
    End Property

    <VSEditor("tblContact", "ContactCategory")>
    Public Property ContactCategory As Integer?
        Get

            ' Unlike the consent date, design mode and the no-source case return 0 rather than
            ' Nothing. Only LKContactViewModel can yield Nothing here.
            If Bootstrapper.IsDesignMode Then
                Return 0
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ContactCategory
            ElseIf LKContactViewModel IsNot Nothing Then
                Return LKContactViewModel.GetValue(Of Integer?)("ContactCategory")
            Else
                Return 0
            End If

        End Get
        Set(ByVal value As Integer?)

            ' Nothing is ignored rather than stored. ItemModel.ContactCategory is wrapped with New
            ' Integer? below, so the model holds a plain number and this setter can change the
            ' category but never clear it. A missing ItemModel also skips the whole update.
            If value.HasValue AndAlso ItemModel IsNot Nothing Then
                ' Wrapping the old value as Integer? gives PropertyModified the same type this
                ' property exposes.
                Dim oldValue = New Integer?(ItemModel.ContactCategory)
                If ChangePropertyValue(ItemModel.ContactCategory, value.Value, "ContactCategory") Then
                    RaisePropertyChanged("ContactCategory")
                    ' ContactCategory_Formatted derives from the category, so its binding
                    ' refreshes alongside the value.
                    RaisePropertyChanged("ContactCategory_Formatted")
                End If
                ' Reported for every non-Nothing assignment, even when ChangePropertyValue saw no
                ' change.
                PropertyModified("ContactCategory", oldValue, True)


            End If

        End Set
    End Property

    Public ReadOnly Property ContactCategory_Label As String
        Get
            Dim result As String = ""

            'Check the User Code, otherwise use standard language label
            If UserGetLabelDsc("ContactCategory", result) = False Then
                result = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ContactCategory")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' In View mode the field hides only when the category equals the None member.
                    ' A Nothing category matches no Case and stays shown, and any ViewMode other
                    ' than View shows it whatever its value.
                    If ViewMode = ViewModeEnum.View Then
                        Select Case ContactCategory
                            Case ContactModel.ContactCategoryEnum.None
                                Return False
                        End Select
                    End If
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ContactCategory_None_Visible As Boolean
        Get

            ' Per-option visibility: this and the following properties each ask user code about
            ' one category choice under the key ContactCategory_ plus the option name. They
            ' default to shown, ignoring the current category and ViewMode.
            Select Case UserCodeCheckVisibility("ContactCategory_None")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ContactCategory_User_Visible As Boolean
        Get

            ' Key ContactCategory_User; Hide or an unrecognised result removes this choice.
            Select Case UserCodeCheckVisibility("ContactCategory_User")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ContactCategory_XperiosTeacher_Visible As Boolean
        Get

            ' Key ContactCategory_XperiosTeacher; shown unless user code hides it.
            Select Case UserCodeCheckVisibility("ContactCategory_XperiosTeacher")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ContactCategory_Prospect_Visible As Boolean
        Get

            ' Key ContactCategory_Prospect; Notspecified keeps the option visible.
            Select Case UserCodeCheckVisibility("ContactCategory_Prospect")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ContactCategory_Centre_Visible As Boolean
        Get

            ' Key ContactCategory_Centre; only user code can hide this option.
            Select Case UserCodeCheckVisibility("ContactCategory_Centre")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ContactCategory_Repairer_Visible As Boolean
        Get

            ' Key ContactCategory_Repairer; Show and Notspecified both keep it visible.
            Select Case UserCodeCheckVisibility("ContactCategory_Repairer")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ContactCategory_Debtor_Visible As Boolean
        Get

            ' Key ContactCategory_Debtor; the answer is independent of the stored category.
            Select Case UserCodeCheckVisibility("ContactCategory_Debtor")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ContactCategory_ParentGuardian_Visible As Boolean
        Get

            ' Key ContactCategory_ParentGuardian; default shown when user code is silent.
            Select Case UserCodeCheckVisibility("ContactCategory_ParentGuardian")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ContactCategory_Teacher_Visible As Boolean
        Get

            ' Key ContactCategory_Teacher, separate from the XperiosTeacher key, so each can be
            ' hidden on its own.
            Select Case UserCodeCheckVisibility("ContactCategory_Teacher")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ContactCategory_XperiosCustomer_Visible As Boolean
        Get

            ' Key ContactCategory_XperiosCustomer; shown unless user code hides it.
            Select Case UserCodeCheckVisibility("ContactCategory_XperiosCustomer")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ContactCategory_Creditor_Visible As Boolean
        Get

            ' User code must answer to the key ContactCategory_Creditor, as written here, for this
            ' option's visibility.
            Select Case UserCodeCheckVisibility("ContactCategory_Creditor")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ContactCategory_Pupil_Visible As Boolean
        Get

            ' Key ContactCategory_Pupil; default shown when user code is silent.
            Select Case UserCodeCheckVisibility("ContactCategory_Pupil")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ContactCategory_Booker_Visible As Boolean
        Get

            ' Key ContactCategory_Booker; Hide or an unrecognised result removes this option.
            Select Case UserCodeCheckVisibility("ContactCategory_Booker")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ContactCategory_School_Visible As Boolean
        Get

            ' Key ContactCategory_School; Notspecified keeps it visible.
            Select Case UserCodeCheckVisibility("ContactCategory_School")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ContactCategory_XperiosUser_Visible As Boolean
        Get

            ' Key ContactCategory_XperiosUser, separate from the User key, so the two options are
            ' controlled independently.
            Select Case UserCodeCheckVisibility("ContactCategory_XperiosUser")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

End Class
