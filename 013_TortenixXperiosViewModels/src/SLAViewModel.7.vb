' Supplies the SLA view model's read-only bindings for the contact held in SignedBy_ContactLK,
' plus the financial-year choice, cost totals and section headers. Each contact field has a value
' property and a label property, and most also have a visibility property. Value getters return a
' fixed placeholder in design mode; otherwise they read the contact through null-conditional
' access, so an unlinked contact yields Nothing or a type default. Labels and visibility first
' consult the UserGetLabelDsc and UserCodeCheckVisibility hooks, and fall back to language strings
' or ViewMode only when the hook gives no answer. The three SLA collections are stored behind
' change-notifying setters, and the totals and duration text are derived from whichever
' collections are present.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.XperiosTypes

Partial Public Class SLAViewModel

#Region "Properties"


    ''' <summary>
    ''' Visibility is resolved in three layers. A Hide or Show verdict from UserCodeCheckVisibility
    ''' is final. Notspecified defers to ViewMode. Any other enum value hides the field. For this
    ''' field both ViewMode branches return True, so it is shown unless the hook hides it or returns
    ''' an unlisted value.
    ''' </summary>
    Public ReadOnly Property SignedBy_BlockAllCommunication_Visible As Boolean
        Get
            ' The hook key is the property name without its _Visible suffix, and the label and
            ' formatted-value hooks below use the same key style. A renamed property therefore
            ' also needs its key strings updated in step.
            Select Case UserCodeCheckVisibility("SignedBy_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Search mode can differ from the other view modes in this family of
                    ' getters; for this field the two branches give the same answer.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute binds the value to tblContact.Tags with a 4000-character limit. Design mode
    ''' returns fixed placeholder text so a designer surface has something to render instead of
    ''' touching SignedBy_ContactLK.
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)> Public ReadOnly Property SignedBy_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"

            ' The ?. operator returns Nothing when no contact is linked, so callers get Nothing
            ' instead of an exception; the visibility getter below relies on this.
            Return SignedBy_ContactLK?.Tags
        End Get
    End Property

    ''' <summary>
    ''' UserGetLabelDsc gets the first chance to supply the label. Only when it returns False is the
    ''' text looked up under the language key "Tags", with "Tags" passed as the fallback text.
    ''' </summary>
    Public ReadOnly Property SignedBy_Tags_Label As String
        Get
            Dim sReturn As String = ""
            If Not UserGetLabelDsc("SignedBy_Tags", sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return sReturn
        End Get
    End Property


    ''' <summary>
    ''' Like the other visibility getters, except that Search mode with no hook verdict hides the
    ''' field when there is nothing to show.
    ''' </summary>
    Public ReadOnly Property SignedBy_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' In VB, comparing Nothing to "" with = gives True, so an empty Tags
                            ' value and an unlinked contact both hide the field in Search mode.
                            If SignedBy_Tags = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same label scheme, under hook key "SignedBy_Archive" and language key "Archive".
    ''' </summary>
    Public ReadOnly Property SignedBy_Archive_Label As String
        Get
            Dim sReturn As String = ""
            If Not UserGetLabelDsc("SignedBy_Archive", sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return sReturn
        End Get
    End Property


    ''' <summary>
    ''' Search mode applies no emptiness check here, so without a hook verdict the field is shown in
    ''' every view mode.
    ''' </summary>
    Public ReadOnly Property SignedBy_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date from the linked contact. In design mode the placeholder is produced by CDate
    ''' from a literal, so it is parsed with the current culture's date rules.
    ''' </summary>
    <VSEditor("tblContact", "AnonymisedDate")> Public ReadOnly Property SignedBy_AnonymisedDate As Date?
        Get
            ' The placeholder is used only when Bootstrapper.IsDesignMode is set; at run time the
            ' contact value is read instead.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Return SignedBy_ContactLK?.AnonymisedDate
        End Get
    End Property

    ''' <summary>
    ''' The formatted text comes from the UserGetFormattedValue hook if that hook claims it.
    ''' Otherwise a date with a value is rendered as a two-digit day, an abbreviated month name and
    ''' a two-digit year, separated by dashes. A missing date gives an empty string.
    ''' </summary>
    Public ReadOnly Property SignedBy_AnonymisedDate_Formatted As String
        Get
            Dim sReturn As String = ""
            If Not UserGetFormattedValue("SignedBy_AnonymisedDate", sReturn) Then
                If Me.SignedBy_AnonymisedDate.HasValue Then
                    ' The month abbreviation follows the current thread's UI culture, not its
                    ' formatting culture, so the month name changes with the user's display
                    ' language.
                    sReturn = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SignedBy_AnonymisedDate)
                End If
            End If
            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to language key "AnonymisedDate", with "Anonymised Date" as the default
    ''' text.
    ''' </summary>
    Public ReadOnly Property SignedBy_AnonymisedDate_Label As String
        Get
            Dim sReturn As String = ""
            If Not UserGetLabelDsc("SignedBy_AnonymisedDate", sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            End If
            Return sReturn
        End Get
    End Property


    ''' <summary>
    ''' When the hook leaves the decision open, Search mode hides the field if the date is Nothing;
    ''' that includes the case where no contact is linked.
    ''' </summary>
    Public ReadOnly Property SignedBy_AnonymisedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' The check uses Is Nothing because the value is a Date?; no date
                            ' value counts as empty here.
                            If Me.SignedBy_AnonymisedDate Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from the contact. The attribute names no table, unlike the Tags and area
    ''' fields.
    ''' </summary>
    <VSEditor("", "UserArchive")> Public ReadOnly Property SignedBy_UserArchive As Boolean
        Get
            ' Returning Nothing from a Boolean property yields False in VB, so in design mode the
            ' flag appears unset.
            If Bootstrapper.IsDesignMode Then Return Nothing

            ' If(…, False) turns the Nothing produced by ?. on an unlinked contact into False, so
            ' this property never returns a null value.
            Return If(SignedBy_ContactLK?.UserArchive, False)
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to language key "UserArchive", with "User Archive" as the default text.
    ''' </summary>
    Public ReadOnly Property SignedBy_UserArchive_Label As String
        Get
            Dim sReturn As String = ""
            If Not UserGetLabelDsc("SignedBy_UserArchive", sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            End If
            Return sReturn
        End Get
    End Property


    ''' <summary>
    ''' With no hook verdict this flag is visible in all view modes; a False value does not hide it
    ''' in Search mode.
    ''' </summary>
    Public ReadOnly Property SignedBy_UserArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_UserArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same flag pattern as SignedBy_UserArchive: False in design mode and False when no contact is
    ''' linked.
    ''' </summary>
    <VSEditor("", "DebtorArchive")> Public ReadOnly Property SignedBy_DebtorArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing

            Return If(SignedBy_ContactLK?.DebtorArchive, False)
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to language key "DebtorArchive".
    ''' </summary>
    Public ReadOnly Property SignedBy_DebtorArchive_Label As String
        Get
            Dim sReturn As String = ""
            If Not UserGetLabelDsc("SignedBy_DebtorArchive", sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            End If
            Return sReturn
        End Get
    End Property


    ''' <summary>
    ''' Shown in every view mode unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property SignedBy_DebtorArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_DebtorArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads SchoolArchive from the contact; an unlinked contact gives False.
    ''' </summary>
    <VSEditor("", "SchoolArchive")> Public ReadOnly Property SignedBy_SchoolArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing

            Return If(SignedBy_ContactLK?.SchoolArchive, False)
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to language key "SchoolArchive".
    ''' </summary>
    Public ReadOnly Property SignedBy_SchoolArchive_Label As String
        Get
            Dim sReturn As String = ""
            If Not UserGetLabelDsc("SignedBy_SchoolArchive", sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            End If
            Return sReturn
        End Get
    End Property


    ''' <summary>
    ''' Follows the same three-layer visibility resolution as SignedBy_UserArchive_Visible.
    ''' </summary>
    Public ReadOnly Property SignedBy_SchoolArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_SchoolArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads CentreArchive from the contact; Nothing in design mode becomes False.
    ''' </summary>
    <VSEditor("", "CentreArchive")> Public ReadOnly Property SignedBy_CentreArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing

            Return If(SignedBy_ContactLK?.CentreArchive, False)
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to language key "CentreArchive".
    ''' </summary>
    Public ReadOnly Property SignedBy_CentreArchive_Label As String
        Get
            Dim sReturn As String = ""
            If Not UserGetLabelDsc("SignedBy_CentreArchive", sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            End If
            Return sReturn
        End Get
    End Property


    ''' <summary>
    ''' No Search-mode emptiness check, so a False flag still shows.
    ''' </summary>
    Public ReadOnly Property SignedBy_CentreArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_CentreArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads TeacherArchive; an unlinked contact yields False.
    ''' </summary>
    <VSEditor("", "TeacherArchive")> Public ReadOnly Property SignedBy_TeacherArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing

            Return If(SignedBy_ContactLK?.TeacherArchive, False)
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to language key "TeacherArchive".
    ''' </summary>
    Public ReadOnly Property SignedBy_TeacherArchive_Label As String
        Get
            Dim sReturn As String = ""
            If Not UserGetLabelDsc("SignedBy_TeacherArchive", sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            End If
            Return sReturn
        End Get
    End Property


    ''' <summary>
    ''' Visible by default in all view modes.
    ''' </summary>
    Public ReadOnly Property SignedBy_TeacherArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_TeacherArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads BookerArchive; an unlinked contact yields False.
    ''' </summary>
    <VSEditor("", "BookerArchive")> Public ReadOnly Property SignedBy_BookerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing

            Return If(SignedBy_ContactLK?.BookerArchive, False)
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to language key "BookerArchive".
    ''' </summary>
    Public ReadOnly Property SignedBy_BookerArchive_Label As String
        Get
            Dim sReturn As String = ""
            If Not UserGetLabelDsc("SignedBy_BookerArchive", sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            End If
            Return sReturn
        End Get
    End Property


    ''' <summary>
    ''' Visible by default in all view modes.
    ''' </summary>
    Public ReadOnly Property SignedBy_BookerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_BookerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads PupilArchive; an unlinked contact yields False.
    ''' </summary>
    <VSEditor("", "PupilArchive")> Public ReadOnly Property SignedBy_PupilArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing

            Return If(SignedBy_ContactLK?.PupilArchive, False)
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to language key "PupilArchive".
    ''' </summary>
    Public ReadOnly Property SignedBy_PupilArchive_Label As String
        Get
            Dim sReturn As String = ""
            If Not UserGetLabelDsc("SignedBy_PupilArchive", sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            End If
            Return sReturn
        End Get
    End Property


    ''' <summary>
    ''' Visible by default in all view modes.
    ''' </summary>
    Public ReadOnly Property SignedBy_PupilArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_PupilArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads RepairerArchive; an unlinked contact yields False.
    ''' </summary>
    <VSEditor("", "RepairerArchive")> Public ReadOnly Property SignedBy_RepairerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing

            Return If(SignedBy_ContactLK?.RepairerArchive, False)
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to language key "RepairerArchive".
    ''' </summary>
    Public ReadOnly Property SignedBy_RepairerArchive_Label As String
        Get
            Dim sReturn As String = ""
            If Not UserGetLabelDsc("SignedBy_RepairerArchive", sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            End If
            Return sReturn
        End Get
    End Property


    ''' <summary>
    ''' Visible by default in all view modes.
    ''' </summary>
    Public ReadOnly Property SignedBy_RepairerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_RepairerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads CustomerArchive; an unlinked contact yields False.
    ''' </summary>
    <VSEditor("", "CustomerArchive")> Public ReadOnly Property SignedBy_CustomerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing

            Return If(SignedBy_ContactLK?.CustomerArchive, False)
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to language key "CustomerArchive".
    ''' </summary>
    Public ReadOnly Property SignedBy_CustomerArchive_Label As String
        Get
            Dim sReturn As String = ""
            If Not UserGetLabelDsc("SignedBy_CustomerArchive", sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            End If
            Return sReturn
        End Get
    End Property


    ''' <summary>
    ''' Visible by default in all view modes.
    ''' </summary>
    Public ReadOnly Property SignedBy_CustomerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_CustomerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Account number text, limited to 30 characters by the attribute. It is Nothing when no
    ''' contact is linked.
    ''' </summary>
    <VSEditor("", "AccountNo", MaxLength:=30)> Public ReadOnly Property SignedBy_AccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"

            Return SignedBy_ContactLK?.AccountNo
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to language key "AccountNo", with "Account No" as the default text.
    ''' </summary>
    Public ReadOnly Property SignedBy_AccountNo_Label As String
        Get
            Dim sReturn As String = ""
            If Not UserGetLabelDsc("SignedBy_AccountNo", sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return sReturn
        End Get
    End Property


    Public ReadOnly Property SignedBy_AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' An empty or Nothing account number compares equal to "" and hides
                            ' the field in Search mode.
                            If SignedBy_AccountNo = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer customer number. Design mode returns 1, and an unlinked contact gives 0 through the
    ''' If fallback.
    ''' </summary>
    <VSEditor("", "CustomerNo")> Public ReadOnly Property SignedBy_CustomerNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            Return If(SignedBy_ContactLK?.CustomerNo, 0)
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to language key "CustomerNo".
    ''' </summary>
    Public ReadOnly Property SignedBy_CustomerNo_Label As String
        Get
            Dim sReturn As String = ""
            If Not UserGetLabelDsc("SignedBy_CustomerNo", sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If
            Return sReturn
        End Get
    End Property


    Public ReadOnly Property SignedBy_CustomerNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_CustomerNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' Comparing an Integer to Nothing tests it against 0. A customer
                            ' number of 0, which is also the value for an unlinked contact,
                            ' therefore hides the field in Search mode, while a number of 1 shows
                            ' it.
                            If SignedBy_CustomerNo = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid area reference, bound by the attribute to tblSchool.SchoolArea; it stays
    ''' Nothing when no contact is linked. Design mode returns a fixed parsed placeholder.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolArea")> Public ReadOnly Property SignedBy_SchoolArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return SignedBy_ContactLK?.SchoolArea
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to language key "SchoolArea".
    ''' </summary>
    Public ReadOnly Property SignedBy_SchoolArea_Label As String
        Get
            Dim sReturn As String = ""
            If Not UserGetLabelDsc("SignedBy_SchoolArea", sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            End If
            Return sReturn
        End Get
    End Property


    Public ReadOnly Property SignedBy_SchoolArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_SchoolArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' Search mode hides the field only when the Guid? has no value; any
                            ' Guid that is present counts as filled.
                            If SignedBy_SchoolArea Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Centre area Guid? from the contact, bound to tblSchool.CentreArea; the design-mode
    ''' placeholder is handled the same way as for SchoolArea.
    ''' </summary>
    <VSEditor("tblSchool", "CentreArea")> Public ReadOnly Property SignedBy_CentreArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return SignedBy_ContactLK?.CentreArea
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to language key "CentreArea".
    ''' </summary>
    Public ReadOnly Property SignedBy_CentreArea_Label As String
        Get
            Dim sReturn As String = ""
            If Not UserGetLabelDsc("SignedBy_CentreArea", sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
            End If
            Return sReturn
        End Get
    End Property


    Public ReadOnly Property SignedBy_CentreArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_CentreArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' Search mode hides the field when no centre area is set or no contact
                            ' is linked.
                            If SignedBy_CentreArea Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Teacher area Guid? from the contact, bound to tblSchool.TeacherArea.
    ''' </summary>
    <VSEditor("tblSchool", "TeacherArea")> Public ReadOnly Property SignedBy_TeacherArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return SignedBy_ContactLK?.TeacherArea
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to language key "TeacherArea".
    ''' </summary>
    Public ReadOnly Property SignedBy_TeacherArea_Label As String
        Get
            Dim sReturn As String = ""
            If Not UserGetLabelDsc("SignedBy_TeacherArea", sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            End If
            Return sReturn
        End Get
    End Property


    Public ReadOnly Property SignedBy_TeacherArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_TeacherArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' Search mode hides the field when no teacher area is set or no
                            ' contact is linked.
                            If SignedBy_TeacherArea Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' School name text, limited to 100 characters by the attribute.
    ''' </summary>
    <VSEditor("", "SchoolName", MaxLength:=100)> Public ReadOnly Property SignedBy_SchoolName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SchoolName Value)"

            Return SignedBy_ContactLK?.SchoolName
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to language key "SchoolName", with "School Name" as the default text.
    ''' </summary>
    Public ReadOnly Property SignedBy_SchoolName_Label As String
        Get
            Dim sReturn As String = ""
            If Not UserGetLabelDsc("SignedBy_SchoolName", sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return sReturn
        End Get
    End Property


    Public ReadOnly Property SignedBy_SchoolName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy_SchoolName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' Nothing and "" both count as empty here, so either hides the field
                            ' in Search mode.
                            If SignedBy_SchoolName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Holds the tuition collection that TotalCost_Formatted, TotalDuration_Formatted and
    ''' TotalDuration_Visible read. PropertyChanged is raised only when ChangePropertyValue returns
    ''' True, and only under this property's own name; the derived totals are not raised by this
    ''' setter.
    ''' </summary>
    Public Property Debtor_SelectSLATuitionViewModelCollection As Debtor_SelectSLATuitionViewModelCollection
        Get
            Return m_Debtor_SelectSLATuitionViewModelCollection
        End Get
        Set(value As Debtor_SelectSLATuitionViewModelCollection)
            If ChangePropertyValue(m_Debtor_SelectSLATuitionViewModelCollection, value, "") Then RaisePropertyChanged(NameOf(Debtor_SelectSLATuitionViewModelCollection))
        End Set
    End Property

    ''' <summary>
    ''' Hire collection. It contributes to TotalCost_Formatted only, and uses the same
    ''' change-then-notify pattern as the tuition setter.
    ''' </summary>
    Public Property Debtor_SelectSLAHireViewModelCollection As Debtor_SelectSLAHireViewModelCollection
        Get
            Return m_Debtor_SelectSLAHireViewModelCollection
        End Get
        Set(value As Debtor_SelectSLAHireViewModelCollection)
            If ChangePropertyValue(m_Debtor_SelectSLAHireViewModelCollection, value, "") Then RaisePropertyChanged(NameOf(Debtor_SelectSLAHireViewModelCollection))
        End Set
    End Property

    ''' <summary>
    ''' Purchase collection. It contributes to TotalCost_Formatted only, and uses the same
    ''' change-then-notify pattern.
    ''' </summary>
    Public Property Debtor_SelectSLAPurchaseViewModelCollection As Debtor_SelectSLAPurchaseViewModelCollection
        Get
            Return m_Debtor_SelectSLAPurchaseViewModelCollection
        End Get
        Set(value As Debtor_SelectSLAPurchaseViewModelCollection)
            If ChangePropertyValue(m_Debtor_SelectSLAPurchaseViewModelCollection, value, "") Then RaisePropertyChanged(NameOf(Debtor_SelectSLAPurchaseViewModelCollection))
        End Set
    End Property

    ''' <summary>
    ''' Builds a new list of AcademicYearNo values on each read, in the order of
    ''' AvailableAcademicYearLK; an empty source gives an empty list.
    ''' </summary>
    Public ReadOnly Property FinancialYearList As List(Of Integer)
        Get
            Return AvailableAcademicYearLK.Select(Function(x) x.AcademicYearNo).ToList()
        End Get
    End Property

    ''' <summary>
    ''' The financial year is stored as the selected academic year. Reading returns
    ''' AcademicYear_AcademicYearNo, and writing replaces AcademicYear_AcademicYearLK with the first
    ''' available year whose number matches.
    ''' </summary>
    Public Property FinancialYear As Integer
        Get
            Return AcademicYear_AcademicYearNo
        End Get
        Set(value As Integer)
            ' FirstOrDefault returns Nothing when no entry matches, so setting a number absent
            ' from FinancialYearList clears the selected academic year. If several entries share a
            ' number, the first in list order wins.
            AcademicYear_AcademicYearLK = AvailableAcademicYearLK.Where(Function(x) x.AcademicYearNo = value).FirstOrDefault()
        End Set
    End Property

    Public ReadOnly Property FinancialYear_DisplayName As String
        Get
            ' The Integer year number is converted implicitly to its String text, so year number 7
            ' displays as "7".
            Return AcademicYear_AcademicYearNo
        End Get
    End Property

    Public ReadOnly Property FinancialYear_Label As String
        Get
            ' Fixed English text; unlike the other labels it goes through neither UserGetLabelDsc
            ' nor the language lookup.
            Return "Financial Year"
        End Get
    End Property

    Public ReadOnly Property FinancialYear_Visible As Boolean
        Get
            ' Visibility depends only on the global BillSchoolsByFinancialYear configuration flag,
            ' not on UserCodeCheckVisibility or ViewMode.
            Return XperiosViewModel.CurrentConfiguration.BillSchoolsByFinancialYear
        End Get
    End Property

    Public ReadOnly Property FinancialYear_ToolTip As String
        Get
            ' Fixed English tooltip text, the same as the label.
            Return "Financial Year"
        End Get
    End Property

    ''' <summary>
    ''' Adds TotalCost from each collection that is set, so a missing collection contributes zero.
    ''' For example, tuition 120.50 and hire 30 with no purchase collection sum to 150.50.
    ''' </summary>
    Public ReadOnly Property TotalCost_Formatted As String
        Get
            Dim dCost As Decimal = 0D
            If Debtor_SelectSLATuitionViewModelCollection IsNot Nothing Then
                dCost += Debtor_SelectSLATuitionViewModelCollection.TotalCost
            End If
            If Debtor_SelectSLAHireViewModelCollection IsNot Nothing Then
                dCost += Debtor_SelectSLAHireViewModelCollection.TotalCost
            End If
            If Debtor_SelectSLAPurchaseViewModelCollection IsNot Nothing Then
                dCost += Debtor_SelectSLAPurchaseViewModelCollection.TotalCost
            End If
            ' The "c" format in an interpolated string uses the current culture's currency symbol
            ' and decimals; with no collections the result is zero in that currency format.
            Return $"{dCost:c}"
        End Get
    End Property

    Public ReadOnly Property TotalCost_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TotalCost", "Total Cost")
        End Get
    End Property

    ''' <summary>
    ''' The duration covers tuition only. Its TotalDuration is passed in minutes to
    ''' CoreFunctions.MinutesAsHoursAndMinutes, and the text is empty when there is no tuition
    ''' collection.
    ''' </summary>
    Public ReadOnly Property TotalDuration_Formatted As String
        Get
            If Debtor_SelectSLATuitionViewModelCollection IsNot Nothing Then
                Return CoreFunctions.MinutesAsHoursAndMinutes(Debtor_SelectSLATuitionViewModelCollection.TotalDuration)
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property TotalDuration_Visible As Boolean
        Get
            ' Uses the same null test as TotalDuration_Formatted, so the duration is hidden
            ' exactly when its text would be empty.
            Return Debtor_SelectSLATuitionViewModelCollection IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' Localised label under key "TotalDuration".
    ''' </summary>
    Public ReadOnly Property TotalDuration_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TotalDuration", "Total Duration")
        End Get
    End Property

    ''' <summary>
    ''' The view's choice between a per-year and a per-term breakdown.
    ''' </summary>
    Public Property ShowByYear As Boolean
        Get
            Return m_ShowByYear
        End Get
        Set(value As Boolean)
            ' BreakdownHeader is derived from this flag, so it is raised as well; without that
            ' second notification a bound header would keep its old text after a toggle.
            If ChangePropertyValue(m_ShowByYear, value, "") Then
                RaisePropertyChanged(NameOf(ShowByYear))
                RaisePropertyChanged(NameOf(BreakdownHeader))
            End If
        End Set
    End Property

    ''' <summary>
    ''' False selects the per-term header text and True selects the per-year header text, both
    ''' looked up through XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property BreakdownHeader As String
        Get
            If Not ShowByYear Then
                Return XperiosLanguage.GetLanguageString("BreakdownByTerm", "Breakdown by Term")
            End If
            Return XperiosLanguage.GetLanguageString("BreakdownByYear", "Breakdown by Year")
        End Get
    End Property

    Public ReadOnly Property SLATuitionHeader As String
        Get
            ' The three section headers are localised under their own keys, falling back to the
            ' English words.
            Return XperiosLanguage.GetLanguageString("SLATuitionHeader", "Tuition")
        End Get
    End Property

    Public ReadOnly Property SLAHireHeader As String
        Get
            Return XperiosLanguage.GetLanguageString("SLAHireHeader", "Hire")
        End Get
    End Property

    Public ReadOnly Property SLAPurchaseHeader As String
        Get
            Return XperiosLanguage.GetLanguageString("SLAPurchaseHeader", "Purchase")
        End Get
    End Property

#End Region

End Class
