' Presents the pupil linked to a tuition applicant as flat, read-only properties, so a form can
' bind to each pupil field beside the applicant's own fields. Most fields come as a trio. A value
' getter reads through the pupil lookup view model. A label getter prefers a user-defined caption
' and otherwise falls back to a language-string lookup. A visible getter maps the user's
' visibility setting and, in insert mode, hides empty fields. The visible getters call the value
' getters, so they reflect whatever the lookup holds when they are read. In design mode the value
' getters return fixed placeholders instead of touching the lookup, so a designer can render
' without loaded data.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

    ''' <summary>
    ''' Caption for the nationality code field. UserGetLabelDsc is asked first, with sReturn passed
    ''' in. When it reports True, sReturn is returned as it stands after the call, so an override
    ''' caption has to come back through that argument. When it reports False, the language lookup
    ''' is queried with the field key, and the English text is passed as the fallback.
    ''' </summary>
    Public ReadOnly Property PupilID_NationalityCode_Label() As String
        Get
            Dim sReturn As String = ""

            ' Only a False result takes the fallback path. A True result returns sReturn even if
            ' the call left it empty, which would show a blank caption.
            If (UserGetLabelDsc("PupilID_NationalityCode", sReturn) = False) Then
                Return XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
            End If

            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the nationality code control is shown. Hidden and Visible map straight to
    ''' False and True. VisibleOnInsert shows the field in every mode except insert, and in insert
    ''' mode it shows only when a value is present.
    ''' </summary>
    Public ReadOnly Property PupilID_NationalityCode_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_NationalityCode")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleOnInsert
                    If (Me.ViewMode = ViewModeEnum.Insert) Then
                        ' In Visual Basic a Nothing string compares equal to "", so a missing
                        ' value and a blank code both hide the field. For example, inserting an
                        ' applicant before any nationality code is set returns False.
                        If (Me.PupilID_NationalityCode = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            ' Reached only when the setting matches none of the three cases above, so any other
            ' value of the visibility enum hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Ethnic group identifier of the linked pupil, read through PupilID_PupilLK. The attribute
    ''' ties the property to the pupil table and its ethnic group column. Being nullable, it returns
    ''' Nothing rather than throwing when there is no pupil.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblPupil", "EthnicGroup")>
    Public ReadOnly Property PupilID_EthnicGroup() As Guid?
        Get
            ' Design mode returns a fixed placeholder Guid without touching the lookup. Because
            ' the placeholder is non-null, the field counts as filled in the designer.
            If (Bootstrapper.IsDesignMode = True) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The lookup is read once into a local, so the null test and the member read use the
            ' same instance.
            Dim pid As LKPupilViewModel = Me.PupilID_PupilLK
            ' A missing pupil gives Nothing, which the visibility getter below treats as an empty
            ' field.
            If (pid Is Nothing) Then Return Nothing
            Return pid.EthnicGroup
        End Get
    End Property

    ''' <summary>
    ''' Same override-then-language-lookup path as the other captions, with "EthnicGroup" as the
    ''' lookup key.
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicGroup_Label() As String
        Get
            Dim sReturn As String = ""

            If (UserGetLabelDsc("PupilID_EthnicGroup", sReturn) = False) Then
                Return XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
            End If

            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' Same visibility mapping as nationality code. Here the emptiness test is a null check,
    ''' because the value is a nullable Guid.
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicGroup_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_EthnicGroup")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleOnInsert
                    If (Me.ViewMode = ViewModeEnum.Insert) Then
                        ' Nullable values are tested with Is Nothing rather than compared with "",
                        ' so any non-null identifier counts as filled.
                        If (Me.PupilID_EthnicGroup Is Nothing) Then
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
    ''' Date of birth of the linked pupil as a nullable date. Nothing means either no linked pupil
    ''' or no date held by the lookup.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblPupil", "DOB")>
    Public ReadOnly Property PupilID_DOB() As DateTime?
        Get
            ' The string literal is turned into the nullable date by Visual Basic's implicit
            ' string-to-date conversion, giving a sample date for the designer.
            If (Bootstrapper.IsDesignMode = True) Then Return "01-Jan-2000"
            Dim pid As LKPupilViewModel = Me.PupilID_PupilLK
            If (pid Is Nothing) Then Return Nothing
            Return pid.DOB
        End Get
    End Property

    ''' <summary>
    ''' Display text for the date of birth. A user-defined formatter is tried first through
    ''' UserGetFormattedValue, and the date is formatted here only when that call reports False.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Formatted() As String
        Get
            Dim sReturn As String = ""

            ' When the formatter reports True, whatever it placed in sReturn is returned
            ' unchanged, including an empty string.
            If (UserGetFormattedValue("PupilID_DOB", sReturn) = False) Then
                ' A missing date leaves sReturn as "", so an unlinked pupil shows blank text
                ' rather than a default date.
                If (Me.PupilID_DOB IsNot Nothing) Then
                    ' Uses the current UI culture for month names with a day-month-two-digit-year
                    ' pattern. For example, 1 January 2000 in an English UI culture becomes
                    ' "01-Jan-00".
                    sReturn = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_DOB)
                End If
            End If

            Return sReturn
        End Get
    End Property


    ''' <summary>
    ''' Caption for the date of birth. Both the language key and the fallback text are "DOB".
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Label() As String
        Get
            Dim sReturn As String = ""

            If (UserGetLabelDsc("PupilID_DOB", sReturn) = False) Then
                Return XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If

            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the date of birth. Under VisibleOnInsert, an insert with no date yet hides
    ''' the field, and every other mode shows it.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_DOB")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleOnInsert
                    If (Me.ViewMode = ViewModeEnum.Insert) Then
                        ' Compares the nullable date itself, not the formatted text, so a custom
                        ' formatter that returns "" does not hide the field.
                        If (Me.PupilID_DOB Is Nothing) Then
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
    ''' Gender identifier of the linked pupil, read the same way as the ethnic group. Design mode
    ''' again returns a non-null placeholder.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblPupil", "Gender")>
    Public ReadOnly Property PupilID_Gender() As Guid?
        Get
            If (Bootstrapper.IsDesignMode = True) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim pid As LKPupilViewModel = Me.PupilID_PupilLK
            If (pid Is Nothing) Then Return Nothing
            Return pid.Gender
        End Get
    End Property

    ''' <summary>
    ''' Caption for gender, falling back to the language string keyed "Gender".
    ''' </summary>
    Public ReadOnly Property PupilID_Gender_Label() As String
        Get
            Dim sReturn As String = ""

            If (UserGetLabelDsc("PupilID_Gender", sReturn) = False) Then
                Return XperiosLanguage.GetLanguageString("Gender", "Gender")
            End If

            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility for gender. A missing pupil, or a pupil with no gender set, hides the field
    ''' during insert.
    ''' </summary>
    Public ReadOnly Property PupilID_Gender_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Gender")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleOnInsert
                    If (Me.ViewMode = ViewModeEnum.Insert) Then
                        If (Me.PupilID_Gender Is Nothing) Then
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
    ''' First name of the linked pupil. The attribute points at the contact table rather than the
    ''' pupil table and carries a maximum length of 30, yet the value is still read from the pupil
    ''' lookup.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property PupilID_FirstName() As String
        Get
            ' The placeholder is a non-empty string, so VisibleOnInsert keeps the field visible in
            ' the designer.
            If (Bootstrapper.IsDesignMode = True) Then Return "(FirstName Value)"
            Dim pid As LKPupilViewModel = Me.PupilID_PupilLK
            If (pid Is Nothing) Then Return Nothing
            Return pid.FirstName
        End Get
    End Property

    ''' <summary>
    ''' Caption for the first name, falling back to "First Name".
    ''' </summary>
    Public ReadOnly Property PupilID_FirstName_Label() As String
        Get
            Dim sReturn As String = ""

            If (UserGetLabelDsc("PupilID_FirstName", sReturn) = False) Then
                Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If

            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the first name. During insert, both a missing pupil and an empty name hide
    ''' it.
    ''' </summary>
    Public ReadOnly Property PupilID_FirstName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_FirstName")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleOnInsert
                    If (Me.ViewMode = ViewModeEnum.Insert) Then
                        ' A Nothing returned by the getter for a missing pupil compares equal to
                        ' "" here, so it takes the False branch.
                        If (Me.PupilID_FirstName = "") Then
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
    ''' First address line of the linked pupil. The attribute gives the contact table column and a
    ''' maximum length of 50.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine1() As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then Return "(AddressLine1 Value)"
            Dim pid As LKPupilViewModel = Me.PupilID_PupilLK
            If (pid Is Nothing) Then Return Nothing
            Return pid.AddressLine1
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine1_Label() As String
        Get
            Dim sReturn As String = ""

            If (UserGetLabelDsc("PupilID_AddressLine1", sReturn) = False) Then
                Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If

            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the first address line, following the same insert-mode emptiness rule.
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine1_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_AddressLine1")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleOnInsert
                    If (Me.ViewMode = ViewModeEnum.Insert) Then
                        If (Me.PupilID_AddressLine1 = "") Then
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
    ''' Second address line of the linked pupil. The attribute gives the contact table column with a
    ''' maximum length of 50.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine2() As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then Return "(AddressLine2 Value)"
            Dim pid As LKPupilViewModel = Me.PupilID_PupilLK
            If (pid Is Nothing) Then Return Nothing
            Return pid.AddressLine2
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine2_Label() As String
        Get
            Dim sReturn As String = ""

            If (UserGetLabelDsc("PupilID_AddressLine2", sReturn) = False) Then
                Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If

            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the second address line. An empty second line during insert hides the control
    ''' even when the first line is filled.
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine2_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_AddressLine2")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleOnInsert
                    If (Me.ViewMode = ViewModeEnum.Insert) Then
                        If (Me.PupilID_AddressLine2 = "") Then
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
    ''' Town of the linked pupil. The attribute gives the contact table column with a maximum length
    ''' of 50.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property PupilID_Town() As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then Return "(Town Value)"
            Dim pid As LKPupilViewModel = Me.PupilID_PupilLK
            If (pid Is Nothing) Then Return Nothing
            Return pid.Town
        End Get
    End Property

    Public ReadOnly Property PupilID_Town_Label() As String
        Get
            Dim sReturn As String = ""

            If (UserGetLabelDsc("PupilID_Town", sReturn) = False) Then
                Return XperiosLanguage.GetLanguageString("Town", "Town")
            End If

            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the town, with the same insert-mode rule: Nothing or "" hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_Town_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Town")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleOnInsert
                    If (Me.ViewMode = ViewModeEnum.Insert) Then
                        If (Me.PupilID_Town = "") Then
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
    ''' County of the linked pupil. The attribute gives the contact table column with a maximum
    ''' length of 50.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property PupilID_County() As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then Return "(County Value)"
            Dim pid As LKPupilViewModel = Me.PupilID_PupilLK
            If (pid Is Nothing) Then Return Nothing
            Return pid.County
        End Get
    End Property

    Public ReadOnly Property PupilID_County_Label() As String
        Get
            Dim sReturn As String = ""

            If (UserGetLabelDsc("PupilID_County", sReturn) = False) Then
                Return XperiosLanguage.GetLanguageString("County", "County")
            End If

            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the county. Outside insert mode it is shown whenever the setting is
    ''' VisibleOnInsert, even if empty.
    ''' </summary>
    Public ReadOnly Property PupilID_County_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_County")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleOnInsert
                    If (Me.ViewMode = ViewModeEnum.Insert) Then
                        If (Me.PupilID_County = "") Then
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
    ''' Post code of the linked pupil. The attribute gives the contact table column with a maximum
    ''' length of 10.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property PupilID_PostCode() As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then Return "(PostCode Value)"
            Dim pid As LKPupilViewModel = Me.PupilID_PupilLK
            If (pid Is Nothing) Then Return Nothing
            Return pid.PostCode
        End Get
    End Property

    Public ReadOnly Property PupilID_PostCode_Label() As String
        Get
            Dim sReturn As String = ""

            If (UserGetLabelDsc("PupilID_PostCode", sReturn) = False) Then
                Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If

            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the post code, following the same mapping as the other string fields.
    ''' </summary>
    Public ReadOnly Property PupilID_PostCode_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_PostCode")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleOnInsert
                    If (Me.ViewMode = ViewModeEnum.Insert) Then
                        If (Me.PupilID_PostCode = "") Then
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
    ''' Country code of the linked pupil. The attribute caps it at three characters.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_CountryCode() As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then Return "(CountryCode Value)"
            Dim pid As LKPupilViewModel = Me.PupilID_PupilLK
            If (pid Is Nothing) Then Return Nothing
            Return pid.CountryCode
        End Get
    End Property

    Public ReadOnly Property PupilID_CountryCode_Label() As String
        Get
            Dim sReturn As String = ""

            If (UserGetLabelDsc("PupilID_CountryCode", sReturn) = False) Then
                Return XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If

            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the country code. A blank code during insert hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_CountryCode_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_CountryCode")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleOnInsert
                    If (Me.ViewMode = ViewModeEnum.Insert) Then
                        If (Me.PupilID_CountryCode = "") Then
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
    ''' Email of the linked pupil. The attribute gives the contact table column with a maximum
    ''' length of 100.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property PupilID_Email() As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then Return "(Email Value)"
            Dim pid As LKPupilViewModel = Me.PupilID_PupilLK
            If (pid Is Nothing) Then Return Nothing
            Return pid.Email
        End Get
    End Property

    Public ReadOnly Property PupilID_Email_Label() As String
        Get
            Dim sReturn As String = ""

            If (UserGetLabelDsc("PupilID_Email", sReturn) = False) Then
                Return XperiosLanguage.GetLanguageString("Email", "Email")
            End If

            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the email field, hidden during insert while no address is present.
    ''' </summary>
    Public ReadOnly Property PupilID_Email_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Email")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleOnInsert
                    If (Me.ViewMode = ViewModeEnum.Insert) Then
                        If (Me.PupilID_Email = "") Then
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
    ''' First mobile number of the linked pupil. The attribute gives a maximum length of 20.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property PupilID_Mobile1() As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then Return "(Mobile1 Value)"
            Dim pid As LKPupilViewModel = Me.PupilID_PupilLK
            If (pid Is Nothing) Then Return Nothing
            Return pid.Mobile1
        End Get
    End Property

    Public ReadOnly Property PupilID_Mobile1_Label() As String
        Get
            Dim sReturn As String = ""

            If (UserGetLabelDsc("PupilID_Mobile1", sReturn) = False) Then
                Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If

            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the first mobile number, using the same insert-mode emptiness rule.
    ''' </summary>
    Public ReadOnly Property PupilID_Mobile1_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Mobile1")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleOnInsert
                    If (Me.ViewMode = ViewModeEnum.Insert) Then
                        If (Me.PupilID_Mobile1 = "") Then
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
    ''' First land line number of the linked pupil. The attribute gives a maximum length of 20.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property PupilID_LandLine1() As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then Return "(LandLine1 Value)"
            Dim pid As LKPupilViewModel = Me.PupilID_PupilLK
            If (pid Is Nothing) Then Return Nothing
            Return pid.LandLine1
        End Get
    End Property

    Public ReadOnly Property PupilID_LandLine1_Label() As String
        Get
            Dim sReturn As String = ""

            If (UserGetLabelDsc("PupilID_LandLine1", sReturn) = False) Then
                Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If

            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the first land line. Nothing from a missing pupil and "" both count as empty
    ''' during insert.
    ''' </summary>
    Public ReadOnly Property PupilID_LandLine1_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_LandLine1")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleOnInsert
                    If (Me.ViewMode = ViewModeEnum.Insert) Then
                        If (Me.PupilID_LandLine1 = "") Then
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
    ''' Contact identifier of the linked pupil as a nullable Guid. The attribute carries no maximum
    ''' length, since the value is not text.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property PupilID_ZendevioContactID() As Guid?
        Get
            If (Bootstrapper.IsDesignMode = True) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim pid As LKPupilViewModel = Me.PupilID_PupilLK
            If (pid Is Nothing) Then Return Nothing
            Return pid.ZendevioContactID
        End Get
    End Property

    ''' <summary>
    ''' Caption for the contact identifier, using the same override-then-language-lookup path as the
    ''' other captions.
    ''' </summary>
    Public ReadOnly Property PupilID_ZendevioContactID_Label() As String
        Get
            Dim sReturn As String = ""

            If (UserGetLabelDsc("PupilID_ZendevioContactID", sReturn) = False) Then
                Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If

            Return sReturn
        End Get
    End Property





    ''' <summary>
    ''' Archive flag of the linked pupil. Because the type is a plain Boolean, design mode and a
    ''' missing pupil both collapse to False, so a caller cannot tell an unlinked pupil from one
    ''' that is not archived.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblPupil", "Archive")>
    Public ReadOnly Property PupilID_Archive() As Boolean
        Get
            If (Bootstrapper.IsDesignMode = True) Then Return False
            Dim pid As LKPupilViewModel = Me.PupilID_PupilLK
            ' Returns False instead of Nothing, because a non-nullable Boolean has no empty state
            ' to report.
            If (pid Is Nothing) Then Return False
            Return pid.Archive
        End Get
    End Property








End Class
