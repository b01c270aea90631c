' Exposes read-only copies of fields from the linked contact held in ContactID_ContactLK on the
' working-time view model, each with a companion _Label and _Visible property and, for some
' fields, a _Formatted property for binding. Every value getter first returns a fixed placeholder
' in design mode. Otherwise it reads the lookup once into a local and falls back to 0, False or
' Nothing when no contact is linked. Label and formatting getters ask a user hook first and build
' a default only when the hook reports False. Visibility getters combine a user override with the
' view mode, and in Edit mode some of them hide a field whose value is empty.
' EnsureItemLoadedAsync fetches the item only when none is loaded yet.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core

Partial Public Class WorkingTimeViewModel
#Region "Generated Code"
#Region "ContactID_LK"
    ''' <summary>
    ''' The attribute pairs the property with a table name and a column name for the editor. The
    ''' property has no setter, so a change to this value must be made on the linked contact object,
    ''' not through this view model.
    ''' </summary>
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property ContactID_Latitude As Single
        Get
            ' Design mode returns 1 without touching the lookup, so designers show a non-zero
            ' sample and the Edit-mode rule in ContactID_Latitude_Visible keeps the field shown.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' The lookup is read once into a local, so the null test and the member read below use
            ' the same object even if ContactID_ContactLK is replaced between them.
            Dim LKVM = Me.ContactID_ContactLK
            If LKVM Is Nothing Then
                ' An unlinked contact yields 0. The visibility rule treats this the same as a
                ' stored zero, so a missing contact and a latitude of exactly 0 both hide the
                ' field in Edit mode.
                Return 0
            Else
                Return LKVM.Latitude
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the hook's text when UserGetFormattedValue reports True. Otherwise the number is
    ''' formatted with the current culture, so 51.5 becomes "51.5" or "51,5" depending on the
    ''' decimal separator, and an unlinked contact shows "0".
    ''' </summary>
    Public ReadOnly Property ContactID_Latitude_Formatted As String
        Get
            Dim s As String = ""
            ' The hook receives the field's full property name as its key, so an override for this
            ' field must be registered under "ContactID_Latitude", not "Latitude".
            If Not Me.UserGetFormattedValue("ContactID_Latitude", s) Then

                s = String.Format("{0}", Me.ContactID_Latitude)
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Label text comes from UserGetLabelDsc when it reports True. Otherwise the language lookup is
    ''' called with a key and a default caption as its two arguments.
    ''' </summary>
    Public ReadOnly Property ContactID_Latitude_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_Latitude", s) Then


                ' The hook key carries the ContactID_ prefix but the language key is the bare
                ' column name, so a label override and a translation for the same field are looked
                ' up under different names.
                s = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Visibility is resolved in three steps. An explicit Hide or Show from UserCodeCheckVisibility
    ''' wins outright, and Notspecified falls back to view-mode rules. For example, Notspecified in
    ''' Edit mode with a latitude of 0 returns False, while the same value in any other mode returns
    ''' True.
    ''' </summary>
    Public ReadOnly Property ContactID_Latitude_Visible As Boolean
        Get
            Dim uchk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ContactID_Latitude")
            Select Case uchk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Edit mode depends on the value here; every other view mode falls to
                    ' Case Else and shows the field.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' A Single is compared against the integer 0, so any non-zero
                            ' latitude, however small, such as 0.0001, keeps the field visible.
                            If Me.ContactID_Latitude = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' Any enum value other than the three handled members hides the field rather
                    ' than showing it.
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' An unlinked contact reads as False, so it cannot be told apart from a contact whose flag is
    ''' cleared.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property ContactID_BlockAllCommunication As Boolean
        Get
            ' Design mode returns False, the same value an unlinked contact gives.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim LKVM = Me.ContactID_ContactLK
            If LKVM Is Nothing Then
                Return False
            Else
                Return LKVM.BlockAllCommunication
            End If
        End Get
    End Property
    ''' <summary>
    ''' The default caption passed to the language lookup is "Block All Communication", and it is
    ''' used only when the hook reports False.
    ''' </summary>
    Public ReadOnly Property ContactID_BlockAllCommunication_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_BlockAllCommunication", s) Then


                s = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' This field has no Edit-mode rule. Under Notspecified the inner Select has only Case Else, so
    ''' the field shows in every view mode whether the flag is True or False.
    ''' </summary>
    Public ReadOnly Property ContactID_BlockAllCommunication_Visible As Boolean
        Get
            Dim uchk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ContactID_BlockAllCommunication")
            Select Case uchk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 4000 is declared on the attribute only; the getter neither trims nor checks the
    ''' length of the returned text.
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property ContactID_Tags As String
        Get
            ' The placeholder text is non-empty, so in design mode ContactID_Tags_Visible keeps
            ' the field shown in Edit mode.
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            End If
            Dim LKVM = Me.ContactID_ContactLK
            If LKVM Is Nothing Then
                ' Returns Nothing, not an empty string, when no contact is linked. Callers that
                ' concatenate or measure the value must allow for that.
                Return Nothing
            Else
                Return LKVM.Tags
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_Tags_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_Tags", s) Then


                s = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Same three-step rule as the latitude field, but the Edit-mode test is against an empty
    ''' string instead of 0.
    ''' </summary>
    Public ReadOnly Property ContactID_Tags_Visible As Boolean
        Get
            Dim uchk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ContactID_Tags")
            Select Case uchk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' VB string equality treats Nothing as equal to "", so both an
                            ' unlinked contact (Nothing) and a stored empty Tags value hide the
                            ' field in Edit mode.
                            If Me.ContactID_Tags = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The Archive caption uses the same hook-then-language lookup, keyed "ContactID_Archive" for
    ''' the hook and "Archive" for the translation.
    ''' </summary>
    Public ReadOnly Property ContactID_Archive_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_Archive", s) Then


                s = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Under Notspecified this field shows in every view mode, because the check reads no value at
    ''' all.
    ''' </summary>
    Public ReadOnly Property ContactID_Archive_Visible As Boolean
        Get
            Dim uchk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ContactID_Archive")
            Select Case uchk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This is a nullable date. An unlinked contact gives Nothing, which the Edit-mode rule treats
    ''' as empty.
    ''' </summary>
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property ContactID_AnonymisedDate As Date?
        Get
            ' CDate parses the literal under the current culture's date rules, so design mode gets
            ' a fixed, non-null sample date.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Dim LKVM = Me.ContactID_ContactLK
            If LKVM Is Nothing Then
                Return Nothing
            Else
                Return LKVM.AnonymisedDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the hook's text when it reports True. Otherwise it formats the date with the current
    ''' UI culture as a two-digit day, abbreviated month name and two-digit year, so the month text
    ''' follows the user's UI language.
    ''' </summary>
    Public ReadOnly Property ContactID_AnonymisedDate_Formatted As String
        Get
            Dim s As String = ""
            If Not Me.UserGetFormattedValue("ContactID_AnonymisedDate", s) Then
                ' When the date has no value, s keeps its initial empty string, so the field
                ' renders blank rather than as a default date.
                If ContactID_AnonymisedDate.HasValue Then
                    s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ContactID_AnonymisedDate)
                End If
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_AnonymisedDate_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_AnonymisedDate", s) Then


                s = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Under Notspecified in Edit mode the field hides when the date is Nothing. This covers both a
    ''' missing contact and a contact with no date recorded.
    ''' </summary>
    Public ReadOnly Property ContactID_AnonymisedDate_Visible As Boolean
        Get
            Dim uchk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ContactID_AnonymisedDate")
            Select Case uchk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            If Me.ContactID_AnonymisedDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Unlike the tblContact-mapped fields above, this attribute passes an empty table name along
    ''' with the column name.
    ''' </summary>
    <VSEditor("", "UserArchive")>
    Public ReadOnly Property ContactID_UserArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' An unlinked contact gives False, so this and the other archive flags all read as
            ' cleared until a contact is linked.
            Dim LKVM = Me.ContactID_ContactLK
            If LKVM Is Nothing Then
                Return False
            Else
                Return LKVM.UserArchive
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_UserArchive_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_UserArchive", s) Then


                s = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Shows under Notspecified in every view mode; only an explicit Hide or an unhandled enum
    ''' value hides it.
    ''' </summary>
    Public ReadOnly Property ContactID_UserArchive_Visible As Boolean
        Get
            Dim uchk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ContactID_UserArchive")
            Select Case uchk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Follows the UserArchive pattern: design mode and an unlinked contact both return False, and
    ''' the value is passed through unchanged from the lookup.
    ''' </summary>
    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property ContactID_DebtorArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim LKVM = Me.ContactID_ContactLK
            If LKVM Is Nothing Then
                Return False
            Else
                Return LKVM.DebtorArchive
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_DebtorArchive_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_DebtorArchive", s) Then


                s = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Visibility here depends only on the user hook, not on whether the flag is set.
    ''' </summary>
    Public ReadOnly Property ContactID_DebtorArchive_Visible As Boolean
        Get
            Dim uchk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ContactID_DebtorArchive")
            Select Case uchk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same pass-through shape as the other archive flags, reading SchoolArchive from the linked
    ''' contact.
    ''' </summary>
    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property ContactID_SchoolArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim LKVM = Me.ContactID_ContactLK
            If LKVM Is Nothing Then
                Return False
            Else
                Return LKVM.SchoolArchive
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_SchoolArchive_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_SchoolArchive", s) Then


                s = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Notspecified always shows the field, because the inner Select has only Case Else.
    ''' </summary>
    Public ReadOnly Property ContactID_SchoolArchive_Visible As Boolean
        Get
            Dim uchk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ContactID_SchoolArchive")
            Select Case uchk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the lookup's CentreArchive flag, or False in design mode or when no contact is
    ''' linked.
    ''' </summary>
    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property ContactID_CentreArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim LKVM = Me.ContactID_ContactLK
            If LKVM Is Nothing Then
                Return False
            Else
                Return LKVM.CentreArchive
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_CentreArchive_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_CentreArchive", s) Then


                s = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' A cleared flag still shows in Edit mode, because this getter has no value test.
    ''' </summary>
    Public ReadOnly Property ContactID_CentreArchive_Visible As Boolean
        Get
            Dim uchk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ContactID_CentreArchive")
            Select Case uchk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Pass-through of TeacherArchive with the same False defaults as the other archive flags.
    ''' </summary>
    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property ContactID_TeacherArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim LKVM = Me.ContactID_ContactLK
            If LKVM Is Nothing Then
                Return False
            Else
                Return LKVM.TeacherArchive
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_TeacherArchive_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_TeacherArchive", s) Then


                s = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Visibility resolves exactly as for the other archive flags: hook first, otherwise shown.
    ''' </summary>
    Public ReadOnly Property ContactID_TeacherArchive_Visible As Boolean
        Get
            Dim uchk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ContactID_TeacherArchive")
            Select Case uchk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Pass-through of BookerArchive. A False result may mean the flag is cleared or that no
    ''' contact is linked.
    ''' </summary>
    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property ContactID_BookerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim LKVM = Me.ContactID_ContactLK
            If LKVM Is Nothing Then
                Return False
            Else
                Return LKVM.BookerArchive
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_BookerArchive_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_BookerArchive", s) Then


                s = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' With Notspecified, every view mode returns True.
    ''' </summary>
    Public ReadOnly Property ContactID_BookerArchive_Visible As Boolean
        Get
            Dim uchk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ContactID_BookerArchive")
            Select Case uchk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Pass-through of PupilArchive with False for design mode and for an unlinked contact.
    ''' </summary>
    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property ContactID_PupilArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim LKVM = Me.ContactID_ContactLK
            If LKVM Is Nothing Then
                Return False
            Else
                Return LKVM.PupilArchive
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_PupilArchive_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_PupilArchive", s) Then


                s = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Only Hide or an unhandled enum value returns False here.
    ''' </summary>
    Public ReadOnly Property ContactID_PupilArchive_Visible As Boolean
        Get
            Dim uchk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ContactID_PupilArchive")
            Select Case uchk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Pass-through of RepairerArchive with the same defaults as the other archive flags.
    ''' </summary>
    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property ContactID_RepairerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim LKVM = Me.ContactID_ContactLK
            If LKVM Is Nothing Then
                Return False
            Else
                Return LKVM.RepairerArchive
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_RepairerArchive_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_RepairerArchive", s) Then


                s = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' No Edit-mode value rule applies, so Notspecified always shows the field.
    ''' </summary>
    Public ReadOnly Property ContactID_RepairerArchive_Visible As Boolean
        Get
            Dim uchk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ContactID_RepairerArchive")
            Select Case uchk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Pass-through of CustomerArchive. It is the last of the archive flags that share this shape.
    ''' </summary>
    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property ContactID_CustomerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim LKVM = Me.ContactID_ContactLK
            If LKVM Is Nothing Then
                Return False
            Else
                Return LKVM.CustomerArchive
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_CustomerArchive_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_CustomerArchive", s) Then


                s = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Like the other archive flags, the result never depends on the flag's own value.
    ''' </summary>
    Public ReadOnly Property ContactID_CustomerArchive_Visible As Boolean
        Get
            Dim uchk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ContactID_CustomerArchive")
            Select Case uchk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 30 is attribute metadata only; the value is returned exactly as the lookup holds
    ''' it.
    ''' </summary>
    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property ContactID_AccountNo As String
        Get
            ' The non-empty placeholder keeps the field visible in Edit mode while designing.
            If Bootstrapper.IsDesignMode Then
                Return "(AccountNo Value)"
            End If
            Dim LKVM = Me.ContactID_ContactLK
            If LKVM Is Nothing Then
                Return Nothing
            Else
                Return LKVM.AccountNo
            End If
        End Get
    End Property
    ''' <summary>
    ''' The default caption "Account No" is used only when UserGetLabelDsc reports False.
    ''' </summary>
    Public ReadOnly Property ContactID_AccountNo_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_AccountNo", s) Then


                s = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_AccountNo_Visible As Boolean
        Get
            Dim uchk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ContactID_AccountNo")
            Select Case uchk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' An unlinked contact returns Nothing, which VB compares as equal to
                            ' "", so the account number is hidden in Edit mode both when no
                            ' contact is linked and when the number is blank.
                            If Me.ContactID_AccountNo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The integer 0 stands both for an unlinked contact and for the Edit-mode hide test below, so
    ''' a stored customer number of 0 is also hidden in Edit mode.
    ''' </summary>
    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property ContactID_CustomerNo As Integer
        Get
            ' Design mode returns 1, so the sample is non-zero and stays visible.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim LKVM = Me.ContactID_ContactLK
            If LKVM Is Nothing Then
                Return 0
            Else
                Return LKVM.CustomerNo
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label hook is keyed "ContactID_CustomerNo", while the translation key is "CustomerNo".
    ''' </summary>
    Public ReadOnly Property ContactID_CustomerNo_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_CustomerNo", s) Then


                s = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_CustomerNo_Visible As Boolean
        Get
            Dim uchk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ContactID_CustomerNo")
            Select Case uchk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' For example, a customer number of 42 shows in Edit mode, while 0 or
                            ' no linked contact hides it.
                            If Me.ContactID_CustomerNo = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A nullable Guid mapped to a tblSchool column. Nothing is returned when no contact is linked.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property ContactID_SchoolArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a parsed, non-null Guid, so the Edit-mode test in the
                ' visibility getter sees a value and keeps the field visible.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim LKVM = Me.ContactID_ContactLK
            If LKVM Is Nothing Then
                Return Nothing
            Else
                Return LKVM.SchoolArea
            End If
        End Get
    End Property
    ''' <summary>
    ''' The translation key is "SchoolArea", with "School Area" passed as the default caption.
    ''' </summary>
    Public ReadOnly Property ContactID_SchoolArea_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_SchoolArea", s) Then


                s = XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_SchoolArea_Visible As Boolean
        Get
            Dim uchk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ContactID_SchoolArea")
            Select Case uchk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Only a Nothing Guid hides the field; any Guid value counts as
                            ' present.
                            If Me.ContactID_SchoolArea Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same shape as ContactID_SchoolArea, reading CentreArea from the lookup.
    ''' </summary>
    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property ContactID_CentreArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim LKVM = Me.ContactID_ContactLK
            If LKVM Is Nothing Then
                Return Nothing
            Else
                Return LKVM.CentreArea
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_CentreArea_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_CentreArea", s) Then


                s = XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' In Edit mode the field hides only when the area is Nothing; other modes always show it under
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property ContactID_CentreArea_Visible As Boolean
        Get
            Dim uchk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ContactID_CentreArea")
            Select Case uchk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            If Me.ContactID_CentreArea Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same shape as the other area properties, reading TeacherArea from the lookup.
    ''' </summary>
    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property ContactID_TeacherArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim LKVM = Me.ContactID_ContactLK
            If LKVM Is Nothing Then
                Return Nothing
            Else
                Return LKVM.TeacherArea
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_TeacherArea_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_TeacherArea", s) Then


                s = XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' The hook is checked first, so an explicit Show displays the field even when the area is
    ''' Nothing in Edit mode.
    ''' </summary>
    Public ReadOnly Property ContactID_TeacherArea_Visible As Boolean
        Get
            Dim uchk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ContactID_TeacherArea")
            Select Case uchk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            If Me.ContactID_TeacherArea Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 100 is declared on the attribute, but no length rule is applied when reading the
    ''' value from the lookup.
    ''' </summary>
    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property ContactID_SchoolName As String
        Get
            ' A non-empty placeholder keeps the field visible in Edit mode at design time.
            If Bootstrapper.IsDesignMode Then
                Return "(SchoolName Value)"
            End If
            Dim LKVM = Me.ContactID_ContactLK
            If LKVM Is Nothing Then
                Return Nothing
            Else
                Return LKVM.SchoolName
            End If
        End Get
    End Property
    ''' <summary>
    ''' The default caption "School Name" is used only when the hook reports False.
    ''' </summary>
    Public ReadOnly Property ContactID_SchoolName_Label As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("ContactID_SchoolName", s) Then


                s = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ContactID_SchoolName_Visible As Boolean
        Get
            Dim uchk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ContactID_SchoolName")
            Select Case uchk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' As with Tags, Nothing equals "" under VB string comparison, so a
                            ' missing contact and a blank school name both hide the field in Edit
                            ' mode.
                            If Me.ContactID_SchoolName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#End Region
#Region "Code Added in Class Element"
    ''' <summary>
    ''' Loads the item only when ItemModel is Nothing, by awaiting GetItemAsync(0) and returning its
    ''' reply. When an item is already present, no request is made and an empty ServerReplyContext
    ''' is returned, so callers can await this before every use of ItemModel.
    ''' </summary>
    Public Overloads Async Function EnsureItemLoadedAsync() As Threading.Tasks.Task(Of ServerReplyContext)
        If Me.ItemModel Is Nothing Then
            ' The reply from GetItemAsync is passed straight back to the caller.
            Return Await GetItemAsync(0)
        End If
        ' This is a newly constructed context, not the reply from the earlier load.
        Return New ServerReplyContext
    End Function
#End Region
End Class
