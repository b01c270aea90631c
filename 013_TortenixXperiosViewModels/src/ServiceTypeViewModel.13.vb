' Supplies read-only display properties for three related records: a teacher activity type read
' through TeacherActivityType_TeacherActivityTypeLK, and a manager and an assistant manager read
' through Manager_UserLK and AssistantManager_UserLK. Value getters return a fixed placeholder in
' the designer and otherwise read their lookup with a null-conditional. Label getters ask
' UserGetLabelDsc for an override before falling back to XperiosLanguage. Visibility getters ask
' UserCodeCheckVisibility first and apply a default rule only on Notspecified, a rule that in Form
' view can hide empty values. No getter stores state, so they can be read in any order, and the
' visibility getters that test emptiness re-read their value property against the current lookup
' and ViewMode.
Imports Tortenix.Xperios.Core

Partial Public Class ServiceTypeViewModel

    ''' <summary>
    ''' Each field has the same three parts: the value read through its lookup object, a _Label
    ''' and a _Visible rule. The string passed to UserGetLabelDsc and UserCodeCheckVisibility is
    ''' the property name without its suffix. It is the key the user overrides are looked up by,
    ''' so renaming a property means changing that string with it.
    ''' </summary>
    <VSEditor("tblTeacherActivityType", "TeacherActivityTypeDsc", MaxLength:=100)>
    Public ReadOnly Property TeacherActivityType_TeacherActivityTypeDsc As String
        Get
            ' In the designer a bracketed placeholder is returned so the layout shows text
            ' without a loaded record. The lookup object is never read there.
            If Bootstrapper.IsDesignMode Then Return "(TeacherActivityTypeDsc Value)"
            ' If the lookup is Nothing, the null-conditional yields Nothing instead of
            ' throwing, so this property can return a Nothing string.
            Return TeacherActivityType_TeacherActivityTypeLK?.TeacherActivityTypeDsc
        End Get
    End Property
    ''' <summary>
    ''' Every _Label property in this class is built the same way: a user override from
    ''' UserGetLabelDsc under the full field key, otherwise a language lookup under the bare column
    ''' key. The getter keeps nothing, so each read by a binding repeats both calls.
    ''' </summary>
    Public ReadOnly Property TeacherActivityType_TeacherActivityTypeDsc_Label As String
        Get
            ' Starting from "" means that if UserGetLabelDsc returns True without writing
            ' ReturnValue, the label comes back as an empty string rather than Nothing.
            Dim ReturnValue As String = ""

            ' A user-supplied label wins, and ReturnValue is replaced only when
            ' UserGetLabelDsc returns False. The language key is the bare column name, not the
            ' prefixed field name, so fields showing the same column share one translation.
            If Not UserGetLabelDsc("TeacherActivityType_TeacherActivityTypeDsc", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("TeacherActivityTypeDsc", "Teacher Activity Type")
            End If
            ' Whichever branch ran, the text is returned as it stands, with no trimming and no
            ' fallback to the field name.
            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' The value property is read only under Notspecified in Form view, so when a user rule says
    ''' Hide or Show the lookup object is not touched at all.
    ''' </summary>
    Public ReadOnly Property TeacherActivityType_TeacherActivityTypeDsc_Visible As Boolean
        Get
            ' An explicit Hide or Show from user code is final. Only Notspecified falls
            ' through to the default rule below.
            Select Case UserCodeCheckVisibility("TeacherActivityType_TeacherActivityTypeDsc")
                ' The three cases are distinct values of one Select, so the order in which they
                ' are tested does not change the result.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The empty-value rule applies only in Form view. In every other view mode
                    ' the field is shown even when blank.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' VB's = treats Nothing and "" as equal, so this also hides the field
                        ' when the lookup is missing, not just when the description is empty.
                        If TeacherActivityType_TeacherActivityTypeDsc = "" Then Return False
                    End If
                    ' Reached both outside Form view and in Form view with a non-empty
                    ' description. In the designer the value is the bracketed placeholder, so a
                    ' Form-view layout with no user rule shows the field there.
                    Return True
            End Select
            ' Reached only for an enum value outside the three handled cases, and such a value
            ' hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The raw category number feeds both the _Formatted text and the zero test in _Visible below.
    ''' </summary>
    <VSEditor("tblTeacherActivityType", "TeacherActivityCategory")>
    Public ReadOnly Property TeacherActivityType_TeacherActivityCategory As Integer
        Get
            ' In the designer the category is 1, so the formatted property shows "Tuition
            ' Activity" there.
            If Bootstrapper.IsDesignMode Then Return 1
            Return TeacherActivityType_TeacherActivityTypeLK?.TeacherActivityCategory
        End Get
    End Property
    ''' <summary>
    ''' Turns the category number into display text. UserGetFormattedValue is asked under the same
    ''' key that the _Label and _Visible rules use, so one field name covers all three overrides.
    ''' </summary>
    Public ReadOnly Property TeacherActivityType_TeacherActivityCategory_Formatted As String
        Get
            ' As with the labels, a True return from UserGetFormattedValue that leaves ReturnValue
            ' unwritten yields "".
            Dim ReturnValue As String = ""
            ' A user-formatted value takes precedence, and the built-in category names are
            ' used only when none is given. These names are fixed English text and do not go
            ' through XperiosLanguage the way the labels do.
            If Not UserGetFormattedValue("TeacherActivityType_TeacherActivityCategory", ReturnValue) Then
                ' For example, category 3 gives "Audition Activity", while 0 or 9 gives "".
                Select Case TeacherActivityType_TeacherActivityCategory
                    ' Codes 1 to 7 line up in order with the seven per-category _Visible
                    ' properties further down, whose keys use shorter names, for example
                    ' GroupActivity for code 2.
                    Case 1
                        ReturnValue = "Tuition Activity"
                    Case 2
                        ReturnValue = "Group Member Activity"
                    Case 3
                        ReturnValue = "Audition Activity"
                    Case 4
                        ReturnValue = "Exam Activity"
                    Case 5
                        ReturnValue = "Purchased Activity"
                    Case 6
                        ReturnValue = "Allowance Activity"
                    Case 7
                        ' 7 is the highest code with a name, so 8 and above fall to Case Else.
                        ReturnValue = "Event Activity"
                    ' Any code outside 1 to 7, including 0, shows as blank rather than
                    ' failing.
                    Case Else
                        ReturnValue = ""
                End Select
            End If
            ' The formatted text does not depend on any _Visible result. A hidden field still
            ' formats, and a category name is returned even when its per-category flag is False.
            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' The language key TeacherActivityCategory is also the column name given to VSEditor on the
    ''' value property.
    ''' </summary>
    Public ReadOnly Property TeacherActivityType_TeacherActivityCategory_Label As String
        Get
            Dim ReturnValue As String = ""

            ' Label, formatted value and visibility overrides for this field are all looked up
            ' under TeacherActivityType_TeacherActivityCategory.
            If Not UserGetLabelDsc("TeacherActivityType_TeacherActivityCategory", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("TeacherActivityCategory", "Teacher Activity Category")
            End If
            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' The test reads the raw number, not the formatted text. A category of 8 formats as "" but is
    ''' not 0, so in Form view with no user rule it shows as a visible blank field.
    ''' </summary>
    Public ReadOnly Property TeacherActivityType_TeacherActivityCategory_Visible As Boolean
        Get
            ' The override key carries no _Formatted or _Visible suffix, matching the key used for
            ' the formatted value.
            Select Case UserCodeCheckVisibility("TeacherActivityType_TeacherActivityCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' 0 has no category name and formats as blank, so in Form view the
                        ' field is hidden rather than shown empty.
                        If TeacherActivityType_TeacherActivityCategory = 0 Then Return False
                    End If
                    ' Outside Form view even category 0 is shown, as a blank, because only Form
                    ' view applies the zero test.
                    Return True
            End Select
            ' Fallback for any enum value outside the three cases, as for the description field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The per-category visibility flags look at neither the record's category nor the view
    ''' mode. Without a user rule, all seven are shown.
    ''' </summary>
    Public ReadOnly Property TeacherActivityType_TeacherActivityCategory_TuitionActivity_Visible As Boolean
        Get
            ' Each per-category flag has its own key, so a user rule can turn off one flag, such
            ' as AuditionActivity, without changing the other six.
            Select Case UserCodeCheckVisibility("TeacherActivityType_TeacherActivityCategory_TuitionActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified gives the same answer as Show, so only an explicit Hide turns
                    ' this flag off.
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property TeacherActivityType_TeacherActivityCategory_GroupActivity_Visible As Boolean
        Get
            ' The key ends in GroupActivity even though code 2 formats as "Group Member Activity";
            ' a user rule has to use the key exactly as written here.
            Select Case UserCodeCheckVisibility("TeacherActivityType_TeacherActivityCategory_GroupActivity")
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
    Public ReadOnly Property TeacherActivityType_TeacherActivityCategory_AuditionActivity_Visible As Boolean
        Get
            ' These keys share the prefix of the main category field but are separate entries, so
            ' hiding the main field leaves all seven flags as they were.
            Select Case UserCodeCheckVisibility("TeacherActivityType_TeacherActivityCategory_AuditionActivity")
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
    Public ReadOnly Property TeacherActivityType_TeacherActivityCategory_ExamActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherActivityType_TeacherActivityCategory_ExamActivity")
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
    Public ReadOnly Property TeacherActivityType_TeacherActivityCategory_PurchasedActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherActivityType_TeacherActivityCategory_PurchasedActivity")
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
    Public ReadOnly Property TeacherActivityType_TeacherActivityCategory_AllowanceActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherActivityType_TeacherActivityCategory_AllowanceActivity")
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
    Public ReadOnly Property TeacherActivityType_TeacherActivityCategory_EventActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherActivityType_TeacherActivityCategory_EventActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Last of the seven flags. Together they cover codes 1 to 7 in the same order as the
            ' formatted names above.
            Return False
        End Get
    End Property

    Public ReadOnly Property TeacherActivityType_Archive_Label As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("TeacherActivityType_Archive", ReturnValue) Then
                ' The Archive label here and Manager_Archive use the same "Archive" language
                ' key. Their user overrides are keyed separately, as
                ' TeacherActivityType_Archive and Manager_Archive.
                ReturnValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property TeacherActivityType_Archive_Visible As Boolean
        Get
            ' Archive has no value property in this class, so under Notspecified it is shown
            ' in every view mode.
            Select Case UserCodeCheckVisibility("TeacherActivityType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The manager fields all read Manager_UserLK. This MaxLength of 10000 is far above the contact
    ''' columns further down, whose limits run from 10 to 100.
    ''' </summary>
    <VSEditor("tblUser", "EmailSignature", MaxLength:=10000)>
    Public ReadOnly Property Manager_EmailSignature As String
        Get
            ' The placeholder is non-empty, so in the designer the Form-view empty test in
            ' Manager_EmailSignature_Visible never hides this field.
            If Bootstrapper.IsDesignMode Then Return "(EmailSignature Value)"
            ' Gives Nothing when Manager_UserLK is Nothing, so in Form view the signature is
            ' hidden both for a missing manager and for a blank signature.
            Return Manager_UserLK?.EmailSignature
        End Get
    End Property
    Public ReadOnly Property Manager_EmailSignature_Label As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("Manager_EmailSignature", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("EmailSignature", "Email Signature")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property Manager_EmailSignature_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_EmailSignature")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' Outside Form view a blank signature is still shown unless a user rule
                        ' returns Hide.
                        If Manager_EmailSignature = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean column. Its _Visible rule never reads it, so the value matters only to whatever
    ''' binds this property directly.
    ''' </summary>
    <VSEditor("tblUser", "LicenceAllocated")>
    Public ReadOnly Property Manager_LicenceAllocated As Boolean
        Get
            ' The designer value is False, the same as a loaded False, so at design time the two
            ' cannot be told apart.
            If Bootstrapper.IsDesignMode Then Return False
            Return Manager_UserLK?.LicenceAllocated
        End Get
    End Property
    Public ReadOnly Property Manager_LicenceAllocated_Label As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("Manager_LicenceAllocated", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("LicenceAllocated", "Licence Allocated")
            End If
            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' A Boolean has no empty state, so with no user rule this field is always shown, whether
    ''' the value is True or False.
    ''' </summary>
    Public ReadOnly Property Manager_LicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_LicenceAllocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Theme is the last tblUser column in the manager group; the fields after it are tagged
    ''' tblContact.
    ''' </summary>
    <VSEditor("tblUser", "Theme", MaxLength:=50)>
    Public ReadOnly Property Manager_Theme As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Theme Value)"
            Return Manager_UserLK?.Theme
        End Get
    End Property
    Public ReadOnly Property Manager_Theme_Label As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("Manager_Theme", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("Theme", "Theme")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property Manager_Theme_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_Theme")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' A Theme of "" or a missing lookup hides the field in Form view. A value
                        ' made only of spaces is not equal to "", so it stays visible.
                        If Manager_Theme = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The contact columns are tagged against tblContact, yet they are read through
    ''' Manager_UserLK, the same lookup as the tblUser columns above.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property Manager_WorkEmail As String
        Get
            ' As in every Manager_ value property, the designer check comes first, so design-time
            ' rendering never needs Manager_UserLK to exist.
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
            Return Manager_UserLK?.WorkEmail
        End Get
    End Property
    Public ReadOnly Property Manager_WorkEmail_Label As String
        Get
            Dim ReturnValue As String = ""

            ' WorkEmail and Email are separate columns, each with its own key, label, override and
            ' Form-view test.
            If Not UserGetLabelDsc("Manager_WorkEmail", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property Manager_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If Manager_WorkEmail = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Email carries the same MaxLength of 100 as WorkEmail.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Manager_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Return Manager_UserLK?.Email
        End Get
    End Property
    Public ReadOnly Property Manager_Email_Label As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("Manager_Email", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property Manager_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' An empty Email in Form view hides only this field. WorkEmail is tested
                        ' on its own, so one can show while the other is hidden.
                        If Manager_Email = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Title has the smallest MaxLength of these columns, 10.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Manager_Title As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            Return Manager_UserLK?.Title
        End Get
    End Property
    Public ReadOnly Property Manager_Title_Label As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("Manager_Title", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property Manager_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If Manager_Title = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Manager_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Return Manager_UserLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property Manager_FirstName_Label As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("Manager_FirstName", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property Manager_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If Manager_FirstName = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Manager_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return Manager_UserLK?.LastName
        End Get
    End Property
    Public ReadOnly Property Manager_LastName_Label As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("Manager_LastName", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property Manager_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' FirstName and LastName are tested separately, so a contact with only a
                        ' first name shows FirstName and hides LastName in Form view.
                        If Manager_LastName = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Manager_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return Manager_UserLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property Manager_Mobile1_Label As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("Manager_Mobile1", ReturnValue) Then
                ' The digit stays in the language key Mobile1, while the fallback wording adds a
                ' space, giving "Mobile 1".
                ReturnValue = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property Manager_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If Manager_Mobile1 = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Manager_ZendevioContactID As Guid?
        Get
            ' In the designer a fixed parsed value is returned, so the nullable has a value there
            ' and the Form-view Is Nothing test leaves the field shown.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Manager_UserLK?.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property Manager_ZendevioContactID_Label As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("Manager_ZendevioContactID", ReturnValue) Then
                ' The language key ZendevioContactID is the same as the column name given to
                ' VSEditor.
                ReturnValue = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property Manager_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' The ID is nullable, so emptiness is tested with Is Nothing rather
                        ' than against "". In Form view the field is hidden both when the
                        ' lookup is missing and when it carries no ID.
                        If Manager_ZendevioContactID Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Manager_BlockAllCommunication As Boolean
        Get
            ' Design mode answers False before the lookup is read, as LicenceAllocated does.
            If Bootstrapper.IsDesignMode Then Return False
            Return Manager_UserLK?.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property Manager_BlockAllCommunication_Label As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("Manager_BlockAllCommunication", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property Manager_BlockAllCommunication_Visible As Boolean
        Get
            ' Like the other Boolean fields, this one has no empty test and is shown by
            ' default even when the value is False.
            Select Case UserCodeCheckVisibility("Manager_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Pairs with Manager_Archive_Visible, and neither of them reads Manager_UserLK.
    ''' </summary>
    Public ReadOnly Property Manager_Archive_Label As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("Manager_Archive", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property Manager_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The assistant manager fields mirror the manager fields one for one but read
    ''' AssistantManager_UserLK. Their user overrides are keyed by the AssistantManager_ prefix,
    ''' so a rule set for a manager field does not carry over to the matching assistant manager
    ''' field.
    ''' </summary>
    <VSEditor("tblUser", "EmailSignature", MaxLength:=10000)>
    Public ReadOnly Property AssistantManager_EmailSignature As String
        Get
            ' The placeholder text is the same as the manager's, so at design time the two
            ' signatures look alike.
            If Bootstrapper.IsDesignMode Then Return "(EmailSignature Value)"
            ' Reads AssistantManager_UserLK, not Manager_UserLK. A record with a manager but no
            ' assistant manager gives Nothing here while the manager fields still have values.
            Return AssistantManager_UserLK?.EmailSignature
        End Get
    End Property
    Public ReadOnly Property AssistantManager_EmailSignature_Label As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("AssistantManager_EmailSignature", ReturnValue) Then
                ' Same language key as Manager_EmailSignature_Label. Changing that translation
                ' changes both labels, while a user label override changes only this one.
                ReturnValue = XperiosLanguage.GetLanguageString("EmailSignature", "Email Signature")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property AssistantManager_EmailSignature_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssistantManager_EmailSignature")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' Hidden in Form view when blank, apart from Manager_EmailSignature, which
                        ' tests its own lookup.
                        If AssistantManager_EmailSignature = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblUser", "LicenceAllocated")>
    Public ReadOnly Property AssistantManager_LicenceAllocated As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return AssistantManager_UserLK?.LicenceAllocated
        End Get
    End Property
    Public ReadOnly Property AssistantManager_LicenceAllocated_Label As String
        Get
            Dim ReturnValue As String = ""

            ' Overridden under its own AssistantManager_ key but translated with the same
            ' LicenceAllocated language key as the manager's label.
            If Not UserGetLabelDsc("AssistantManager_LicenceAllocated", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("LicenceAllocated", "Licence Allocated")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property AssistantManager_LicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssistantManager_LicenceAllocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblUser", "Theme", MaxLength:=50)>
    Public ReadOnly Property AssistantManager_Theme As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Theme Value)"
            Return AssistantManager_UserLK?.Theme
        End Get
    End Property
    Public ReadOnly Property AssistantManager_Theme_Label As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("AssistantManager_Theme", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("Theme", "Theme")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property AssistantManager_Theme_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssistantManager_Theme")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' The same Form-view empty test as Manager_Theme, applied to the assistant
                        ' manager's value.
                        If AssistantManager_Theme = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property AssistantManager_WorkEmail As String
        Get
            ' The assistant manager's contact columns are also read through
            ' AssistantManager_UserLK despite the tblContact tag.
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
            Return AssistantManager_UserLK?.WorkEmail
        End Get
    End Property
    Public ReadOnly Property AssistantManager_WorkEmail_Label As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("AssistantManager_WorkEmail", ReturnValue) Then
                ' Shares the WorkEmail language key with Manager_WorkEmail_Label, while the
                ' override key AssistantManager_WorkEmail keeps user labels for the two fields
                ' apart.
                ReturnValue = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            ' As with every label here, an override from UserGetLabelDsc is returned as given, and
            ' only the fallback goes through XperiosLanguage.
            Return ReturnValue
        End Get
    End Property

End Class
