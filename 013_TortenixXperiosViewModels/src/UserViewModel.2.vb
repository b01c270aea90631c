' Exposes the user record's email signature, read-tracking dates, licence, notification and
' schedule-display fields as bindable properties. Each field also has companion label, visibility
' and tooltip properties, and each date also has formatted-text and checkbox properties. Reads
' come from ItemModel when one is loaded, otherwise from LKUserViewModel by column name, otherwise
' a type default; design mode short-circuits to sample values. Writes reach only ItemModel:
' ChangePropertyValue decides whether a change notification fires, and PropertyModified is then
' called with the old value whether or not it changed. Label, tooltip and formatted text first
' consult the user-customisation hooks before falling back to language strings or a
' culture-formatted date, and visibility combines a user-code verdict with the view mode and
' whether the field is empty.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports System.Threading
Imports HtmlAgilityPack
Imports SkiaSharp
Imports System.CodeDom.Compiler

Partial Public Class UserViewModel
    Inherits RecordCardBaseViewModel(Of UserModel)
    Implements IContactTypeViewModel, IActivityClientViewModel

#Region "UserViewModel Properties"

    ''' <summary>
    ''' Visibility of the additional-email-4 choice for the default send address; unlike the field
    ''' visibilities further down it ignores ViewMode and emptiness, so an unspecified verdict
    ''' simply shows it.
    ''' </summary>
    Public ReadOnly Property DefaultSendEmail_AdditionalEmail4_Visible As Boolean
        Get
            ' UserCodeCheckVisibility is keyed by the same string the label and tooltip lookups
            ' use, so a rule registered under that key governs this flag.
            Select Case UserCodeCheckVisibility("DefaultSendEmail_AdditionalEmail4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            ' Reached only for an enum value other than the three handled above, which is then
            ' treated as hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same verdict mapping as the other default-send-email choices: Hide gives False, Show or
    ''' Notspecified gives True, and anything else falls through to False.
    ''' </summary>
    Public ReadOnly Property DefaultSendEmail_BusinessEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DefaultSendEmail_BusinessEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Private-email choice of the default send address, resolved the same way as the business and
    ''' additional choices.
    ''' </summary>
    Public ReadOnly Property DefaultSendEmail_PrivateEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DefaultSendEmail_PrivateEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A tooltip from UserDefinedToolTip wins; because VB's = treats Nothing as equal to "", a
    ''' Nothing result also falls through to the language table, whose second argument is the
    ''' English fallback text.
    ''' </summary>
    Public ReadOnly Property DefaultSendEmail_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("DefaultSendEmail")
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString("DefaultSendEmail_ToolTip", "Default Email to use  when sending emails")
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute ties this property to the tblUser EmailSignature column and declares
    ''' a 10000-character limit for editing it.
    ''' </summary>
    <VSEditor("tblUser", "EmailSignature", MaxLength:=10000)>
    Public Property EmailSignature As String
        Get
            ' The designer gets a placeholder string so bound controls show something without a
            ' loaded record.
            If Bootstrapper.IsDesignMode Then Return "(EmailSignature Value)"

            ' A loaded ItemModel is preferred; otherwise the lookup view model is read by column
            ' name, and with neither source the property yields Nothing.
            If ItemModel IsNot Nothing Then
                Return ItemModel.EmailSignature
            ElseIf LKUserViewModel IsNot Nothing Then
                Return LKUserViewModel.GetValue(Of String)("EmailSignature")
            Else
                Return Nothing
            End If
        End Get

        Set(value As String)
            ' Nothing is ignored rather than stored, so a binding cannot null the signature;
            ' clearing it takes an empty string.
            If value Is Nothing Then Exit Property

            If ItemModel IsNot Nothing Then
                ' Captured before the change so PropertyModified receives the signature as it was.
                Dim OldValue As String = ItemModel.EmailSignature
                ' Notification fires only when ChangePropertyValue returns True, so an assignment
                ' that leaves the text unchanged does not refresh bound controls.
                If ChangePropertyValue(ItemModel.EmailSignature, value, "EmailSignature") Then
                    RaisePropertyChanged("EmailSignature")
                End If
                ' PropertyModified runs even when nothing changed, so it sees every assignment
                ' that reaches a loaded model.
                PropertyModified("EmailSignature", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc gets the first chance to supply the caption; only when it returns False is
    ''' the language string looked up, with its second argument as the default caption.
    ''' </summary>
    Public ReadOnly Property EmailSignature_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("EmailSignature", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("EmailSignature", "Email Signature")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Explicit Show or Hide from user code overrides everything; otherwise a signature that is ""
    ''' or Nothing (VB = treats them alike) is hidden in View mode, while other modes keep it
    ''' visible so it can be typed.
    ''' </summary>
    Public ReadOnly Property EmailSignature_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailSignature")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If EmailSignature = "" Then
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
    ''' Same override-then-language-table fallback as the other tooltips.
    ''' </summary>
    Public ReadOnly Property EmailSignature_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("EmailSignature")
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString("EmailSignature_ToolTip", "Enter Email Signature")
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' A custom formatter through UserGetFormattedValue takes precedence; otherwise the date
    ''' becomes two-digit day, abbreviated month name and two-digit year joined by hyphens, and a
    ''' missing date yields "" rather than Nothing.
    ''' </summary>
    Public ReadOnly Property LastReadIssues_Formatted As String
        Get
            Dim str As String = ""
            If UserGetFormattedValue("LastReadIssues", str) = False Then
                If LastReadIssues IsNot Nothing Then
                    ' CurrentUICulture supplies the month abbreviation, so the text follows the
                    ' display language rather than the regional formatting culture.
                    str = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastReadIssues)
                End If
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Nullable because a user may never have read issues; Nothing is the unset state that the
    ''' checkbox and visibility properties test for.
    ''' </summary>
    <VSEditor("tblUser", "LastReadIssues")>
    Public Property LastReadIssues As Date?
        Get
            ' Design mode returns a fixed sample date so the formatted text and checkbox render in
            ' the designer.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            If ItemModel IsNot Nothing Then
                If ItemModel.LastReadIssues IsNot Nothing Then Return ItemModel.LastReadIssues
                Return Nothing
            ElseIf LKUserViewModel IsNot Nothing Then
                ' The lookup fallback reads the column as a nullable DateTime so an absent value
                ' stays Nothing instead of becoming a default date.
                Return LKUserViewModel.GetValue(Of Nullable(Of DateTime))("LastReadIssues")
            Else
                Return Nothing
            End If
        End Get

        Set(value As Date?)

            ' With no ItemModel the assignment is dropped; an instance backed only by the lookup
            ' view model cannot change this date.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date? = ItemModel.LastReadIssues
                ' The formatted text and the visibility both depend on this date, so they are
                ' re-announced together with it whenever it changes.
                If ChangePropertyValue(ItemModel.LastReadIssues, value, "LastReadIssues") Then
                    RaisePropertyChanged("LastReadIssues")
                    RaisePropertyChanged("LastReadIssues_Formatted")
                    RaisePropertyChanged("LastReadIssues_Visible")
                End If
                PropertyModified("LastReadIssues", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption lookup follows the same UserGetLabelDsc-then-language-table order as every other
    ''' label here.
    ''' </summary>
    Public ReadOnly Property LastReadIssues_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("LastReadIssues", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("LastReadIssues", "Last Read Issues")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of the nullable date: checked means a date is present.
    ''' </summary>
    Public Property LastReadIssues_IsChecked As Boolean
        Get
            Return LastReadIssues IsNot Nothing
        End Get

        Set(value As Boolean)
            ' Old state is taken from the getter, so it reflects whichever source (ItemModel or
            ' lookup) is currently in use.
            Dim OldValue As Boolean = LastReadIssues IsNot Nothing
            ' Checking stamps today's date with the time part cleared and unchecking sets Nothing;
            ' checking again later replaces any earlier date with the new day.
            LastReadIssues = If(value, New Date?(Date.Now.Date), Nothing)
            ' Raised unconditionally, even when the inner setter made no change or had no
            ' ItemModel, so the checkbox rebinds to whatever LastReadIssues now reports.
            RaisePropertyChanged("LastReadIssues_IsChecked")
            RaisePropertyChanged("LastReadIssues_Visible")
            ' Recorded under the checkbox's own key with the old Boolean, in addition to the
            ' LastReadIssues entry the inner setter already recorded.
            PropertyModified("LastReadIssues_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Example: in View mode with no date the field is hidden, and with a date it shows; in any
    ''' other mode it stays visible so the checkbox can set one.
    ''' </summary>
    Public ReadOnly Property LastReadIssues_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastReadIssues")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If LastReadIssues Is Nothing Then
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

    Public ReadOnly Property LastReadIssues_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("LastReadIssues")
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString("LastReadIssues_ToolTip", "Enter Last Read Issues")
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Same culture-aware short date rendering as the issues date, with "" for a missing value.
    ''' </summary>
    Public ReadOnly Property LastReadSupportIssues_Formatted As String
        Get
            Dim str As String = ""
            If UserGetFormattedValue("LastReadSupportIssues", str) = False Then
                If LastReadSupportIssues IsNot Nothing Then
                    str = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastReadSupportIssues)
                End If
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Second read-tracking date, stored and announced independently of LastReadIssues.
    ''' </summary>
    <VSEditor("tblUser", "LastReadSupportIssues")>
    Public Property LastReadSupportIssues As Date?
        Get
            ' Fixed sample date for the designer, matching the other date properties.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            If ItemModel IsNot Nothing Then
                If ItemModel.LastReadSupportIssues IsNot Nothing Then Return ItemModel.LastReadSupportIssues
                Return Nothing
            ElseIf LKUserViewModel IsNot Nothing Then
                ' Read as nullable so a missing lookup value remains Nothing.
                Return LKUserViewModel.GetValue(Of Nullable(Of DateTime))("LastReadSupportIssues")
            Else
                Return Nothing
            End If
        End Get

        Set(value As Date?)

            ' Only a loaded ItemModel is written; otherwise the value is discarded without
            ' notification.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date? = ItemModel.LastReadSupportIssues
                ' Re-announces the formatted text and visibility because both are computed from
                ' this date.
                If ChangePropertyValue(ItemModel.LastReadSupportIssues, value, "LastReadSupportIssues") Then
                    RaisePropertyChanged("LastReadSupportIssues")
                    RaisePropertyChanged("LastReadSupportIssues_Formatted")
                    RaisePropertyChanged("LastReadSupportIssues_Visible")
                End If
                PropertyModified("LastReadSupportIssues", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LastReadSupportIssues_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("LastReadSupportIssues", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("LastReadSupportIssues", "Last Read Support Issues")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Checked exactly when a support-issues date exists.
    ''' </summary>
    Public Property LastReadSupportIssues_IsChecked As Boolean
        Get
            Return LastReadSupportIssues IsNot Nothing
        End Get

        Set(value As Boolean)
            Dim OldValue As Boolean = LastReadSupportIssues IsNot Nothing
            ' Checking sets today's date without a time part; unchecking clears it.
            LastReadSupportIssues = If(value, New Date?(Date.Now.Date), Nothing)
            ' Raised whether or not the date actually changed, keeping the checkbox and the
            ' visibility in step with the getter.
            RaisePropertyChanged("LastReadSupportIssues_IsChecked")
            RaisePropertyChanged("LastReadSupportIssues_Visible")
            PropertyModified("LastReadSupportIssues_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Hidden in View mode only while no date is set; other modes show it so a date can be entered.
    ''' </summary>
    Public ReadOnly Property LastReadSupportIssues_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastReadSupportIssues")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If LastReadSupportIssues Is Nothing Then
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

    Public ReadOnly Property LastReadSupportIssues_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("LastReadSupportIssues")
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString("LastReadSupportIssues_ToolTip", "Enter Last Read Support Issues")
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Plain Boolean, so there is no unset state: a missing record or lookup reads as False.
    ''' </summary>
    <VSEditor("tblUser", "LicenceAllocated")>
    Public Property LicenceAllocated As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            If ItemModel IsNot Nothing Then
                Return ItemModel.LicenceAllocated
            ElseIf LKUserViewModel IsNot Nothing Then
                ' The lookup column is read as Boolean, matching the ItemModel field's type.
                Return LKUserViewModel.GetValue(Of Boolean)("LicenceAllocated")
            Else
                Return False
            End If
        End Get

        Set(value As Boolean)

            ' Like the other setters, only a loaded ItemModel receives the value.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.LicenceAllocated
                If ChangePropertyValue(ItemModel.LicenceAllocated, value, "LicenceAllocated") Then
                    RaisePropertyChanged("LicenceAllocated")
                End If
                PropertyModified("LicenceAllocated", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LicenceAllocated_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("LicenceAllocated", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("LicenceAllocated", "Licence Allocated")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' The nested Select has only Case Else, so an unspecified verdict is visible in every
    ''' ViewMode; a False flag is not treated as empty.
    ''' </summary>
    Public ReadOnly Property LicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LicenceAllocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property LicenceAllocated_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("LicenceAllocated")
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString("LicenceAllocated_ToolTip", "Enter Licence Allocated")
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Renders NewLastRead the same way as the other dates, falling back to "" when it is Nothing.
    ''' </summary>
    Public ReadOnly Property NewLastRead_Formatted As String
        Get
            Dim str As String = ""
            If UserGetFormattedValue("NewLastRead", str) = False Then
                If NewLastRead IsNot Nothing Then
                    str = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", NewLastRead)
                End If
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Third nullable read-tracking date, with the same design-mode, lookup and write rules as the
    ''' two above.
    ''' </summary>
    <VSEditor("tblUser", "NewLastRead")>
    Public Property NewLastRead As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            If ItemModel IsNot Nothing Then
                If ItemModel.NewLastRead IsNot Nothing Then Return ItemModel.NewLastRead
                Return Nothing
            ElseIf LKUserViewModel IsNot Nothing Then
                ' Nullable read keeps an absent lookup value as Nothing.
                Return LKUserViewModel.GetValue(Of Nullable(Of DateTime))("NewLastRead")
            Else
                Return Nothing
            End If
        End Get

        Set(value As Date?)

            ' Ignored unless a model is loaded.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date? = ItemModel.NewLastRead
                ' Formatted text and visibility derive from this date, so they are refreshed
                ' alongside it.
                If ChangePropertyValue(ItemModel.NewLastRead, value, "NewLastRead") Then
                    RaisePropertyChanged("NewLastRead")
                    RaisePropertyChanged("NewLastRead_Formatted")
                    RaisePropertyChanged("NewLastRead_Visible")
                End If
                PropertyModified("NewLastRead", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property NewLastRead_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("NewLastRead", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("NewLastRead", "New Last Read")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view: True means a NewLastRead date is set.
    ''' </summary>
    Public Property NewLastRead_IsChecked As Boolean
        Get
            Return NewLastRead IsNot Nothing
        End Get

        Set(value As Boolean)
            Dim OldValue As Boolean = NewLastRead IsNot Nothing
            ' Checked stores the current date at midnight, unchecked stores Nothing.
            NewLastRead = If(value, New Date?(Date.Now.Date), Nothing)
            ' Raised even when the date was already in the requested state, so the checkbox
            ' re-reads the getter.
            RaisePropertyChanged("NewLastRead_IsChecked")
            RaisePropertyChanged("NewLastRead_Visible")
            PropertyModified("NewLastRead_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' In View mode a missing date hides the field; elsewhere it stays visible for editing.
    ''' </summary>
    Public ReadOnly Property NewLastRead_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NewLastRead")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If NewLastRead Is Nothing Then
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

    Public ReadOnly Property NewLastRead_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("NewLastRead")
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString("NewLastRead_ToolTip", "Enter New Last Read")
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Integer field whose value 0 counts as empty for visibility purposes.
    ''' </summary>
    <VSEditor("tblUser", "Notifications")>
    Public Property Notifications As Integer
        Get
            ' Design mode returns 1, so a design-time View layout still shows this field.
            If Bootstrapper.IsDesignMode Then Return 1

            If ItemModel IsNot Nothing Then
                Return ItemModel.Notifications
            ElseIf LKUserViewModel IsNot Nothing Then
                ' The lookup column is read as Integer, and with no source at all the value is 0.
                Return LKUserViewModel.GetValue(Of Integer)("Notifications")
            Else
                Return 0
            End If
        End Get

        Set(value As Integer)

            ' Writes only reach a loaded ItemModel.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Integer = ItemModel.Notifications
                If ChangePropertyValue(ItemModel.Notifications, value, "Notifications") Then
                    RaisePropertyChanged("Notifications")
                End If
                PropertyModified("Notifications", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Notifications_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("Notifications", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("Notifications", "Notifications")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Notifications_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Notifications")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: View mode with Notifications 0 and no user-code rule gives
                        ' False; the same value in any non-View mode gives True.
                        If Notifications = 0 Then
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

    Public ReadOnly Property Notifications_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("Notifications")
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString("Notifications_ToolTip", "Enter Notifications")
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute declares a 20-character limit for this tblUser column.
    ''' </summary>
    <VSEditor("tblUser", "ReleaseNoteVersion", MaxLength:=20)>
    Public Property ReleaseNoteVersion As String
        Get
            ' Placeholder text for the designer in place of a real version string.
            If Bootstrapper.IsDesignMode Then Return "(ReleaseNoteVersion Value)"

            If ItemModel IsNot Nothing Then
                Return ItemModel.ReleaseNoteVersion
            ElseIf LKUserViewModel IsNot Nothing Then
                Return LKUserViewModel.GetValue(Of String)("ReleaseNoteVersion")
            Else
                Return Nothing
            End If
        End Get

        Set(value As String)
            ' Nothing is ignored so the stored version cannot be nulled through this setter; "" is
            ' needed to clear it.
            If value Is Nothing Then Exit Property

            If ItemModel IsNot Nothing Then
                ' Old text captured first so PropertyModified can report it after the change.
                Dim OldValue As String = ItemModel.ReleaseNoteVersion
                If ChangePropertyValue(ItemModel.ReleaseNoteVersion, value, "ReleaseNoteVersion") Then
                    RaisePropertyChanged("ReleaseNoteVersion")
                End If
                PropertyModified("ReleaseNoteVersion", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ReleaseNoteVersion_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ReleaseNoteVersion", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("ReleaseNoteVersion", "Release Note Version")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property ReleaseNoteVersion_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReleaseNoteVersion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' "" and Nothing both count as empty under VB string =, so either hides
                        ' the field in View mode.
                        If ReleaseNoteVersion = "" Then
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

    Public ReadOnly Property ReleaseNoteVersion_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("ReleaseNoteVersion")
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString("ReleaseNoteVersion_ToolTip", "Enter Release Note Version")
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Integer setting read from the model or the lookup; 0 is both the no-source default and the
    ''' value treated as empty.
    ''' </summary>
    <VSEditor("tblUser", "ScheduleViewMode")>
    Public Property ScheduleViewMode As Integer
        Get
            ' Design mode yields 1, which is nonzero and therefore visible in View mode.
            If Bootstrapper.IsDesignMode Then Return 1

            If ItemModel IsNot Nothing Then
                Return ItemModel.ScheduleViewMode
            ElseIf LKUserViewModel IsNot Nothing Then
                Return LKUserViewModel.GetValue(Of Integer)("ScheduleViewMode")
            Else
                Return 0
            End If
        End Get

        Set(value As Integer)

            ' No ItemModel means the new mode is not stored.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Integer = ItemModel.ScheduleViewMode
                If ChangePropertyValue(ItemModel.ScheduleViewMode, value, "ScheduleViewMode") Then
                    RaisePropertyChanged("ScheduleViewMode")
                End If
                PropertyModified("ScheduleViewMode", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ScheduleViewMode_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ScheduleViewMode", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("ScheduleViewMode", "Schedule View Mode")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property ScheduleViewMode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ScheduleViewMode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A zero mode is hidden in View mode; any nonzero value shows.
                        If ScheduleViewMode = 0 Then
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

    Public ReadOnly Property ScheduleViewMode_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("ScheduleViewMode")
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString("ScheduleViewMode_ToolTip", "Enter Schedule View Mode")
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Boolean display preference; False when neither ItemModel nor the lookup is available.
    ''' </summary>
    <VSEditor("tblUser", "ShowScheduleAsGrid")>
    Public Property ShowScheduleAsGrid As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            If ItemModel IsNot Nothing Then
                Return ItemModel.ShowScheduleAsGrid
            ElseIf LKUserViewModel IsNot Nothing Then
                ' Lookup fallback reads the column by name as Boolean.
                Return LKUserViewModel.GetValue(Of Boolean)("ShowScheduleAsGrid")
            Else
                Return False
            End If
        End Get

        Set(value As Boolean)

            ' Stored only on a loaded ItemModel, with notification only on an actual change.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.ShowScheduleAsGrid
                If ChangePropertyValue(ItemModel.ShowScheduleAsGrid, value, "ShowScheduleAsGrid") Then
                    RaisePropertyChanged("ShowScheduleAsGrid")
                End If
                PropertyModified("ShowScheduleAsGrid", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ShowScheduleAsGrid_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ShowScheduleAsGrid", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("ShowScheduleAsGrid", "Show Schedule As Grid")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Case Else alone makes an unspecified verdict visible in every ViewMode, since a False
    ''' preference is a meaningful setting rather than a blank.
    ''' </summary>
    Public ReadOnly Property ShowScheduleAsGrid_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ShowScheduleAsGrid")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ShowScheduleAsGrid_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("ShowScheduleAsGrid")
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString("ShowScheduleAsGrid_ToolTip", "Enter Show Schedule As Grid")
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Boolean display preference with the same read order and defaults as ShowScheduleAsGrid.
    ''' </summary>
    <VSEditor("tblUser", "ShowWaitingPupilsAsGrid")>
    Public Property ShowWaitingPupilsAsGrid As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            If ItemModel IsNot Nothing Then
                Return ItemModel.ShowWaitingPupilsAsGrid
            ElseIf LKUserViewModel IsNot Nothing Then
                ' Read from the lookup by column name when no model is loaded.
                Return LKUserViewModel.GetValue(Of Boolean)("ShowWaitingPupilsAsGrid")
            Else
                Return False
            End If
        End Get

        Set(value As Boolean)

            ' Discarded unless a model is loaded; PropertyModified still runs after an unchanged
            ' assignment.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.ShowWaitingPupilsAsGrid
                If ChangePropertyValue(ItemModel.ShowWaitingPupilsAsGrid, value, "ShowWaitingPupilsAsGrid") Then
                    RaisePropertyChanged("ShowWaitingPupilsAsGrid")
                End If
                PropertyModified("ShowWaitingPupilsAsGrid", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ShowWaitingPupilsAsGrid_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ShowWaitingPupilsAsGrid", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("ShowWaitingPupilsAsGrid", "Show Waiting Pupils As Grid")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Visible in every ViewMode unless user code returns Hide, or a value outside the three
    ''' handled ones.
    ''' </summary>
    Public ReadOnly Property ShowWaitingPupilsAsGrid_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ShowWaitingPupilsAsGrid")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' User-defined text wins, and a "" or Nothing override falls back to the language table's
    ''' default.
    ''' </summary>
    Public ReadOnly Property ShowWaitingPupilsAsGrid_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("ShowWaitingPupilsAsGrid")
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString("ShowWaitingPupilsAsGrid_ToolTip", "Enter Show Waiting Pupils As Grid")
            End If
            Return tt
        End Get
    End Property

#End Region

End Class
