' Exposes read-only display data for the moderator and partner teachers linked to a vision
' assignment, one field at a time, for a view to bind to. Each field is a small group of
' properties: a value read through Moderator_TeacherLK or Partner_TeacherLK, with a fixed
' placeholder in design mode; a label that user code may supply before a language lookup fills in
' a default; and a visibility flag that asks user code first and then falls back to the view mode.
' In list or form mode a field with no value is hidden, while other modes show it. Date fields add
' a formatted text property that user code may also override. Nothing here writes back; every
' field value shown is read from the two lookups on each get.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports VelneNor
Imports VelneNor.SDKCoreRW
Imports VelneNor.SDK
Imports VelneNor.SDKCoreRO
Imports VelneNor.SDKCoreROEnums
Partial Public Class VisionAssignmentViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Fields"

#Region "Moderator (Teacher)"
#Region "EmergencyContactTelNo"
    ''' <summary>
    ''' The attribute pairs this property with the EmergencyContactTelNo column of tblTeacher and a
    ''' maximum length of 20. The getter itself applies no length check.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactTelNo", MaxLength:=20)>
    Public ReadOnly Property Moderator_EmergencyContactTelNo As String
        Get
            ' Design mode returns a fixed placeholder so a designer can show text without a loaded
            ' record. Because the placeholder is not empty, the list-form visibility test below
            ' also treats the field as present at design time.
            If IsDesignMode Then : Return "(EmergencyContactTelNo Value)" : End If

            ' The null-conditional read yields Nothing when Moderator_TeacherLK is Nothing, so a
            ' missing moderator gives an empty field instead of an exception.
            Return Moderator_TeacherLK?.EmergencyContactTelNo
        End Get
    End Property

    Public ReadOnly Property Moderator_EmergencyContactTelNo_Label As String
        Get
            ' Starts as an empty string, so if UserGetLabelDsc returns True and leaves this
            ' unchanged, the label is empty rather than Nothing.
            Dim labelDsc As String = ""
            ' User code is asked first, keyed by the view-model property name rather than the
            ' column name. Only a False result falls through to XperiosLanguage, which is given
            ' the column name and a spaced-out form of it.
            If UserGetLabelDsc("Moderator_EmergencyContactTelNo", labelDsc) = False Then
                'Default user label
                labelDsc = XperiosLanguage.GetLanguageString("EmergencyContactTelNo", "Emergency Contact Tel No")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Moderator_EmergencyContactTelNo_Visible As Boolean
        Get
            ' Order of precedence: an explicit Hide or Show from user code always wins. Only
            ' Notspecified defers to the view mode, and any other result hides the field.
            Select Case UserCodeCheckVisibility("Moderator_EmergencyContactTelNo")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                            'LIST/FORM
                        Case FieldViewMode.ListForm
                            ' VB string equality treats Nothing as equal to "". Both a missing
                            ' moderator and an empty stored number therefore hide the field in
                            ' list or form mode. For example, a teacher with no emergency number
                            ' reads as "", "" = "" is True, and the getter returns False.
                            If Moderator_EmergencyContactTelNo = "" Then : Return False
                            Else : Return True
                            End If

                            'NEW/EDIT
                        Case Else
                            ' Every mode other than list or form shows the field, even when the
                            ' value is empty or no moderator is linked.
                            Return True
                    End Select

                ' Reached only by an enum value other than Hide, Show and Notspecified.
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "EmergencyContactEmail"
    ''' <summary>
    ''' Same pattern as the telephone number, mapped to the EmergencyContactEmail column of
    ''' tblTeacher with a maximum length of 100.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactEmail", MaxLength:=100)>
    Public ReadOnly Property Moderator_EmergencyContactEmail As String
        Get
            If IsDesignMode Then : Return "(EmergencyContactEmail Value)" : End If

            ' Nothing when no moderator is linked, which the visibility check then treats as
            ' empty.
            Return Moderator_TeacherLK?.EmergencyContactEmail
        End Get
    End Property

    Public ReadOnly Property Moderator_EmergencyContactEmail_Label As String
        Get
            Dim labelDsc As String = ""
            ' The override key is Moderator_EmergencyContactEmail, so a user label for the partner
            ' or another group cannot collide with this one.
            If UserGetLabelDsc("Moderator_EmergencyContactEmail", labelDsc) = False Then
                'Default user label
                labelDsc = XperiosLanguage.GetLanguageString("EmergencyContactEmail", "Emergency Contact Email")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Moderator_EmergencyContactEmail_Visible As Boolean
        Get
            ' Hide and Show from user code bypass the empty-value rule entirely. A shown field may
            ' therefore be blank in list or form mode.
            Select Case UserCodeCheckVisibility("Moderator_EmergencyContactEmail")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                            'LIST/FORM
                        Case FieldViewMode.ListForm
                            ' Nothing and "" both compare equal to "" here, so an unlinked
                            ' moderator and a blank email hide the field alike.
                            If Moderator_EmergencyContactEmail = "" Then : Return False
                            Else : Return True
                            End If

                            'NEW/EDIT
                        Case Else
                            ' In new or edit mode the field stays visible even when blank.
                            Return True
                    End Select

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Archive"

    ''' <summary>
    ''' Archive has a label and a visibility flag but no value property in this file.
    ''' </summary>
    Public ReadOnly Property Moderator_Archive_Label As String
        Get
            Dim labelDsc As String = ""
            ' Same label rule as the other fields: the user label wins when UserGetLabelDsc
            ' returns True, otherwise the language string keyed Archive is used.
            If UserGetLabelDsc("Moderator_Archive", labelDsc) = False Then
                'Default user label
                labelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Moderator_Archive_Visible As Boolean
        Get
            ' Keyed by Moderator_Archive, so user code can hide or show this flag separately from
            ' any partner field.
            Select Case UserCodeCheckVisibility("Moderator_Archive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' This inner Select has only a Case Else. When user code leaves the choice
                    ' unspecified, Archive is shown in every view mode, list or form included,
                    ' with no emptiness test.
                    Select Case ViewMode
                            'NEW/EDIT
                        Case Else
                            Return True
                    End Select

                ' Any result other than the three named values hides the flag.
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#End Region
#Region "Moderator (Contact)"
#Region "Title"
    ''' <summary>
    ''' The contact fields below map to tblContact columns, yet they read from the same
    ''' Moderator_TeacherLK object as the tblTeacher fields above. Title allows at most 10
    ''' characters.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Moderator_Title As String
        Get
            ' Placeholder used only by the designer. It keeps the field visible in list-form
            ' previews.
            If IsDesignMode Then : Return "(Title Value)" : End If

            ' Returns Nothing when no moderator is linked.
            Return Moderator_TeacherLK?.Title
        End Get
    End Property

    Public ReadOnly Property Moderator_Title_Label As String
        Get
            Dim labelDsc As String = ""
            ' The user override is looked up by Moderator_Title. The default uses the column name
            ' for both language arguments.
            If UserGetLabelDsc("Moderator_Title", labelDsc) = False Then
                'Default user label
                labelDsc = XperiosLanguage.GetLanguageString("Title", "Title")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Moderator_Title_Visible As Boolean
        Get
            ' User code decides first; Notspecified alone reaches the view-mode rule.
            Select Case UserCodeCheckVisibility("Moderator_Title")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                            'LIST/FORM
                        Case FieldViewMode.ListForm
                            ' A missing moderator or an empty title both compare equal to "", so
                            ' the title is hidden in list or form mode.
                            If Moderator_Title = "" Then : Return False
                            Else : Return True
                            End If

                            'NEW/EDIT
                        Case Else
                            ' New and edit modes show the title even when it is empty.
                            Return True
                    End Select

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "FirstName"
    ''' <summary>
    ''' Maps to the FirstName column of tblContact, limited to 30 characters.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Moderator_FirstName As String
        Get
            If IsDesignMode Then : Return "(FirstName Value)" : End If

            ' Nothing when Moderator_TeacherLK is Nothing.
            Return Moderator_TeacherLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property Moderator_FirstName_Label As String
        Get
            Dim labelDsc As String = ""
            ' The override key is Moderator_FirstName. Without an override, the label comes from
            ' the FirstName language entry.
            If UserGetLabelDsc("Moderator_FirstName", labelDsc) = False Then
                'Default user label
                labelDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Moderator_FirstName_Visible As Boolean
        Get
            ' Hide and Show from user code apply in every view mode.
            Select Case UserCodeCheckVisibility("Moderator_FirstName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                            'LIST/FORM
                        Case FieldViewMode.ListForm
                            ' A first name that is Nothing or "" hides the field in list or form
                            ' mode. For example, an unlinked moderator reads as Nothing, Nothing =
                            ' "" is True, and the field is hidden.
                            If Moderator_FirstName = "" Then : Return False
                            Else : Return True
                            End If

                            'NEW/EDIT
                        Case Else
                            Return True
                    End Select

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "LastName"
    ''' <summary>
    ''' Maps to the LastName column of tblContact, limited to 30 characters, and reads through the
    ''' same moderator lookup as the first name.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Moderator_LastName As String
        Get
            If IsDesignMode Then : Return "(LastName Value)" : End If

            ' A missing moderator gives Nothing rather than an error.
            Return Moderator_TeacherLK?.LastName
        End Get
    End Property

    Public ReadOnly Property Moderator_LastName_Label As String
        Get
            Dim labelDsc As String = ""
            ' Falls back to the LastName language entry only when user code returns False.
            If UserGetLabelDsc("Moderator_LastName", labelDsc) = False Then
                'Default user label
                labelDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Moderator_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_LastName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                            'LIST/FORM
                        Case FieldViewMode.ListForm
                            ' Empty or missing last names are hidden in list or form mode; other
                            ' modes show them.
                            If Moderator_LastName = "" Then : Return False
                            Else : Return True
                            End If

                            'NEW/EDIT
                        Case Else
                            Return True
                    End Select

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Email"
    ''' <summary>
    ''' Maps to the Email column of tblContact with a maximum length of 100. It is separate from the
    ''' work email and from the tblTeacher emergency email.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Moderator_Email As String
        Get
            If IsDesignMode Then : Return "(Email Value)" : End If

            ' Nothing when no moderator is linked.
            Return Moderator_TeacherLK?.Email
        End Get
    End Property

    Public ReadOnly Property Moderator_Email_Label As String
        Get
            Dim labelDsc As String = ""
            ' The override key Moderator_Email is distinct from Moderator_WorkEmail, so the two
            ' labels can be set independently.
            If UserGetLabelDsc("Moderator_Email", labelDsc) = False Then
                'Default user label
                labelDsc = XperiosLanguage.GetLanguageString("Email", "Email")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Moderator_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_Email")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                            'LIST/FORM
                        Case FieldViewMode.ListForm
                            ' Hidden in list or form mode when the email is Nothing or "".
                            If Moderator_Email = "" Then : Return False
                            Else : Return True
                            End If

                            'NEW/EDIT
                        Case Else
                            Return True
                    End Select

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "WorkEmail"
    ''' <summary>
    ''' WorkEmail column of tblContact, limited to 100 characters.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property Moderator_WorkEmail As String
        Get
            If IsDesignMode Then : Return "(WorkEmail Value)" : End If

            ' Read through the same moderator lookup as the personal email.
            Return Moderator_TeacherLK?.WorkEmail
        End Get
    End Property

    Public ReadOnly Property Moderator_WorkEmail_Label As String
        Get
            Dim labelDsc As String = ""
            ' The default label comes from the WorkEmail language entry when user code gives none.
            If UserGetLabelDsc("Moderator_WorkEmail", labelDsc) = False Then
                'Default user label
                labelDsc = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Moderator_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_WorkEmail")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                            'LIST/FORM
                        Case FieldViewMode.ListForm
                            ' The same emptiness rule as the other text fields: Nothing or ""
                            ' hides it in list or form mode.
                            If Moderator_WorkEmail = "" Then : Return False
                            Else : Return True
                            End If

                            'NEW/EDIT
                        Case Else
                            Return True
                    End Select

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Mobile1"
    ''' <summary>
    ''' Mobile1 column of tblContact, limited to 20 characters, the same limit as the emergency
    ''' telephone number.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Moderator_Mobile1 As String
        Get
            If IsDesignMode Then : Return "(Mobile1 Value)" : End If

            ' Nothing when no moderator is linked.
            Return Moderator_TeacherLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property Moderator_Mobile1_Label As String
        Get
            Dim labelDsc As String = ""
            ' The override key Moderator_Mobile1 is checked first; the Mobile1 language entry is
            ' the fallback.
            If UserGetLabelDsc("Moderator_Mobile1", labelDsc) = False Then
                'Default user label
                labelDsc = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Moderator_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_Mobile1")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                            'LIST/FORM
                        Case FieldViewMode.ListForm
                            ' A missing or blank mobile number hides the field in list or form
                            ' mode only.
                            If Moderator_Mobile1 = "" Then : Return False
                            Else : Return True
                            End If

                            'NEW/EDIT
                        Case Else
                            Return True
                    End Select

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "AddressLine1"
    ''' <summary>
    ''' The first address line maps to the AddressLine1 column of tblContact, limited to 50
    ''' characters.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Moderator_AddressLine1 As String
        Get
            If IsDesignMode Then : Return "(AddressLine1 Value)" : End If

            ' Nothing when Moderator_TeacherLK is Nothing.
            Return Moderator_TeacherLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property Moderator_AddressLine1_Label As String
        Get
            Dim labelDsc As String = ""
            ' Each address line has its own override key, so the two lines can carry different
            ' user labels.
            If UserGetLabelDsc("Moderator_AddressLine1", labelDsc) = False Then
                'Default user label
                labelDsc = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Moderator_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_AddressLine1")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                            'LIST/FORM
                        Case FieldViewMode.ListForm
                            If Moderator_AddressLine1 = "" Then : Return False
                            Else : Return True
                            End If

                            'NEW/EDIT
                        Case Else
                            Return True
                    End Select

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "AddressLine2"
    ''' <summary>
    ''' AddressLine2 column of tblContact, limited to 50 characters.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Moderator_AddressLine2 As String
        Get
            If IsDesignMode Then : Return "(AddressLine2 Value)" : End If

            ' Read independently of AddressLine1 through the same lookup.
            Return Moderator_TeacherLK?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property Moderator_AddressLine2_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Moderator_AddressLine2", labelDsc) = False Then
                'Default user label
                labelDsc = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Moderator_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_AddressLine2")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                            'LIST/FORM
                        Case FieldViewMode.ListForm
                            ' Nothing or "" hides the second address line in list or form mode.
                            If Moderator_AddressLine2 = "" Then : Return False
                            Else : Return True
                            End If

                            'NEW/EDIT
                        Case Else
                            Return True
                    End Select

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Town"
    ''' <summary>
    ''' Town column of tblContact, limited to 50 characters.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Moderator_Town As String
        Get
            If IsDesignMode Then : Return "(Town Value)" : End If

            ' Nothing when no moderator is linked.
            Return Moderator_TeacherLK?.Town
        End Get
    End Property

    Public ReadOnly Property Moderator_Town_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Moderator_Town", labelDsc) = False Then
                'Default user label
                labelDsc = XperiosLanguage.GetLanguageString("Town", "Town")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Moderator_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_Town")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                            'LIST/FORM
                        Case FieldViewMode.ListForm
                            ' The town is hidden in list or form mode when missing or blank.
                            If Moderator_Town = "" Then : Return False
                            Else : Return True
                            End If

                            'NEW/EDIT
                        Case Else
                            Return True
                    End Select

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "County"
    ''' <summary>
    ''' County column of tblContact, limited to 50 characters.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Moderator_County As String
        Get
            If IsDesignMode Then : Return "(County Value)" : End If

            ' Nothing when no moderator is linked.
            Return Moderator_TeacherLK?.County
        End Get
    End Property

    Public ReadOnly Property Moderator_County_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Moderator_County", labelDsc) = False Then
                'Default user label
                labelDsc = XperiosLanguage.GetLanguageString("County", "County")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Moderator_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_County")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                            'LIST/FORM
                        Case FieldViewMode.ListForm
                            ' The county is hidden in list or form mode when missing or blank.
                            If Moderator_County = "" Then : Return False
                            Else : Return True
                            End If

                            'NEW/EDIT
                        Case Else
                            Return True
                    End Select

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "PostCode"
    ''' <summary>
    ''' PostCode column of tblContact, limited to 10 characters.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Moderator_PostCode As String
        Get
            If IsDesignMode Then : Return "(PostCode Value)" : End If

            ' Nothing when no moderator is linked.
            Return Moderator_TeacherLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property Moderator_PostCode_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Moderator_PostCode", labelDsc) = False Then
                'Default user label
                labelDsc = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Moderator_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_PostCode")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                            'LIST/FORM
                        Case FieldViewMode.ListForm
                            ' The post code is hidden in list or form mode when missing or blank.
                            If Moderator_PostCode = "" Then : Return False
                            Else : Return True
                            End If

                            'NEW/EDIT
                        Case Else
                            Return True
                    End Select

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "ZendevioContactID"
    ''' <summary>
    ''' Unlike the text fields, no MaxLength is given, and the value is a nullable Guid.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Moderator_ZendevioContactID As Guid?
        Get
            ' Design mode returns a parsed Guid rather than Nothing, so the Nothing test in the
            ' visibility getter treats the field as present in a designer.
            If IsDesignMode Then : Return Guid.Parse("00000000-0000-0000-0000-000000000000") : End If

            ' The Guid? return type lets the null-conditional read pass Nothing through when no
            ' moderator is linked.
            Return Moderator_TeacherLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property Moderator_ZendevioContactID_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Moderator_ZendevioContactID", labelDsc) = False Then
                'Default user label
                labelDsc = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Moderator_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_ZendevioContactID")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                            'LIST/FORM
                        Case FieldViewMode.ListForm
                            ' A nullable Guid has no empty-string form, so list or form mode tests
                            ' for Nothing instead of comparing with "".
                            If Moderator_ZendevioContactID Is Nothing Then : Return False
                            Else : Return True
                            End If

                            'NEW/EDIT
                        Case Else
                            Return True
                    End Select

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "BlockAllCommunication"
    ''' <summary>
    ''' A plain Boolean, so the property can never report a missing value to its binding.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Moderator_BlockAllCommunication As Boolean
        Get
            ' In a Boolean getter, Nothing converts to False, so designers show the unchecked
            ' state.
            If IsDesignMode Then : Return Nothing : End If

            ' The null-conditional yields a nullable Boolean, and If() turns a missing moderator
            ' into False. The getter therefore cannot tell an unblocked contact from an unlinked
            ' one.
            Return If(Moderator_TeacherLK?.BlockAllCommunication, False)
        End Get
    End Property

    Public ReadOnly Property Moderator_BlockAllCommunication_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Moderator_BlockAllCommunication", labelDsc) = False Then
                'Default user label
                labelDsc = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Moderator_BlockAllCommunication_Visible As Boolean
        Get
            ' User code may still hide or show the flag explicitly.
            Select Case UserCodeCheckVisibility("Moderator_BlockAllCommunication")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' As with Archive, only Case Else exists here. An unspecified result shows the
                    ' flag in every mode, including list or form, even when it reads False.
                    Select Case ViewMode
                            'NEW/EDIT
                        Case Else
                            Return True
                    End Select

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#End Region
#Region "Partner (Teacher)"
#Region "DateStarted"
    ''' <summary>
    ''' Partner fields read from Partner_TeacherLK, a separate lookup from the moderator's, so each
    ''' group is filled independently. DateStarted is a nullable date from tblTeacher.
    ''' </summary>
    <VSEditor("tblTeacher", "DateStarted")>
    Public ReadOnly Property Partner_DateStarted As Date?
        Get
            ' Design mode returns a fixed date, so the formatted text and the list-form visibility
            ' both behave as if a value exists.
            If IsDesignMode Then : Return CDate("01-Jan-2000") : End If

            ' Nothing when no partner is linked or the date is unset.
            Return Partner_TeacherLK?.DateStarted
        End Get
    End Property

    ''' <summary>
    ''' Display text for the start date. It is built again on each read from the current value.
    ''' </summary>
    Public ReadOnly Property Partner_DateStarted_Formatted As String
        Get
            'User formatted value
            Dim formattedValue As String = ""
            ' A False result from user code applies the default format. A True result keeps
            ' whatever formattedValue then holds, starting from "".
            If UserGetFormattedValue("Partner_DateStarted", formattedValue) = False Then
                ' A missing date, or a missing partner, leaves the text as "" instead of
                ' formatting Nothing.
                If Partner_DateStarted IsNot Nothing Then
                    ' Uses the current UI culture, so the month abbreviation follows the display
                    ' language. The pattern gives a two-digit day, the culture's abbreviated month
                    ' name and a two-digit year, joined by hyphens. The boxed Date? carries a
                    ' plain Date, so the custom pattern applies to it.
                    formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Partner_DateStarted)
                End If
            End If

            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property Partner_DateStarted_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Partner_DateStarted", labelDsc) = False Then
                'Default user label
                labelDsc = XperiosLanguage.GetLanguageString("DateStarted", "Date Started")
            End If

            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility tests the raw date rather than the formatted text, so a user-formatted value does
    ''' not affect it.
    ''' </summary>
    Public ReadOnly Property Partner_DateStarted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_DateStarted")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                            'LIST/FORM
                        Case FieldViewMode.ListForm
                            ' Date? has no empty text, so list or form mode hides the date only
                            ' when it is Nothing.
                            If Partner_DateStarted Is Nothing Then : Return False
                            Else : Return True
                            End If

                            'NEW/EDIT
                        Case Else
                            Return True
                    End Select

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "DateFinished"
    ''' <summary>
    ''' DateFinished column of tblTeacher, read as a nullable date like DateStarted.
    ''' </summary>
    <VSEditor("tblTeacher", "DateFinished")>
    Public ReadOnly Property Partner_DateFinished As Date?
        Get
            If IsDesignMode Then : Return CDate("01-Jan-2000") : End If

            ' Nothing when no partner is linked or no finish date is stored.
            Return Partner_TeacherLK?.DateFinished
        End Get
    End Property

    Public ReadOnly Property Partner_DateFinished_Formatted As String
        Get
            'User formatted value
            Dim formattedValue As String = ""
            ' User code keyed Partner_DateFinished gets the first chance to format the value.
            If UserGetFormattedValue("Partner_DateFinished", formattedValue) = False Then
                ' An unset finish date leaves the formatted text empty.
                If Partner_DateFinished IsNot Nothing Then
                    ' Same UI-culture day, abbreviated month and two-digit year pattern as the
                    ' start date. Changing one pattern does not change the other.
                    formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Partner_DateFinished)
                End If
            End If

            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property Partner_DateFinished_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Partner_DateFinished", labelDsc) = False Then
                'Default user label
                labelDsc = XperiosLanguage.GetLanguageString("DateFinished", "Date Finished")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Partner_DateFinished_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_DateFinished")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                            'LIST/FORM
                        Case FieldViewMode.ListForm
                            ' An open-ended record with no finish date is hidden in list or form
                            ' mode and shown in other modes.
                            If Partner_DateFinished Is Nothing Then : Return False
                            Else : Return True
                            End If

                            'NEW/EDIT
                        Case Else
                            Return True
                    End Select

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "PayReference"
    ''' <summary>
    ''' PayReference column of tblTeacher, limited to 20 characters.
    ''' </summary>
    <VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
    Public ReadOnly Property Partner_PayReference As String
        Get
            If IsDesignMode Then : Return "(PayReference Value)" : End If

            ' Nothing when no partner is linked.
            Return Partner_TeacherLK?.PayReference
        End Get
    End Property

    Public ReadOnly Property Partner_PayReference_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Partner_PayReference", labelDsc) = False Then
                'Default user label
                labelDsc = XperiosLanguage.GetLanguageString("PayReference", "Pay Reference")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Partner_PayReference_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_PayReference")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                            'LIST/FORM
                        Case FieldViewMode.ListForm
                            ' A pay reference that is Nothing or "" is hidden in list or form
                            ' mode.
                            If Partner_PayReference = "" Then : Return False
                            Else : Return True
                            End If

                            'NEW/EDIT
                        Case Else
                            Return True
                    End Select

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "DOB"
    ''' <summary>
    ''' DOB column of tblTeacher, a nullable date.
    ''' </summary>
    <VSEditor("tblTeacher", "DOB")>
    Public ReadOnly Property Partner_DOB As Date?
        Get
            If IsDesignMode Then : Return CDate("01-Jan-2000") : End If

            ' Nothing when no partner is linked or no birth date is stored.
            Return Partner_TeacherLK?.DOB
        End Get
    End Property

    Public ReadOnly Property Partner_DOB_Formatted As String
        Get
            'User formatted value
            Dim formattedValue As String = ""
            ' User formatting keyed Partner_DOB takes precedence over the default pattern.
            If UserGetFormattedValue("Partner_DOB", formattedValue) = False Then
                ' Guards against formatting a missing birth date.
                If Partner_DOB IsNot Nothing Then
                    ' The two-digit year pattern matches the other partner dates, so the century
                    ' is not shown.
                    formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Partner_DOB)
                End If
            End If

            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property Partner_DOB_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("Partner_DOB", labelDsc) = False Then
                'Default user label
                labelDsc = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Partner_DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_DOB")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                            'LIST/FORM
                        Case FieldViewMode.ListForm
                            ' Hidden in list or form mode only when the birth date is Nothing.
                            If Partner_DOB Is Nothing Then : Return False
                            Else : Return True
                            End If

                            'NEW/EDIT
                        Case Else
                            Return True
                    End Select

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "QualifiedTeacher"
    ''' <summary>
    ''' QualifiedTeacher has a value and a label but no visibility property in this file.
    ''' </summary>
    <VSEditor("tblTeacher", "QualifiedTeacher")>
    Public ReadOnly Property Partner_QualifiedTeacher As Boolean
        Get
            ' Nothing converts to False in a Boolean getter, so designers show it unchecked.
            If IsDesignMode Then : Return Nothing : End If

            ' Coalesced to False when no partner is linked, so "not qualified" and "no partner"
            ' read the same.
            Return If(Partner_TeacherLK?.QualifiedTeacher, False)
        End Get
    End Property

    Public ReadOnly Property Partner_QualifiedTeacher_Label As String
        Get
            Dim labelDsc As String = ""
            ' The override key Partner_QualifiedTeacher is checked first; the QualifiedTeacher
            ' language entry is the fallback.
            If UserGetLabelDsc("Partner_QualifiedTeacher", labelDsc) = False Then
                'Default user label
                labelDsc = XperiosLanguage.GetLanguageString("QualifiedTeacher", "Qualified Teacher")
            End If

            Return labelDsc
        End Get
    End Property
#End Region
#End Region

#End Region

End Class
