Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Read-only view model over the hiring pupil's details. Every value comes from PupilID_PupilLK,
''' and each field has a value, a caption (_Label) and a visibility rule (_Visible). The captions
''' and visibility can be overridden by user code keyed on the property name.
''' </summary>
Public Class HireViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Display text for the date of birth. A user formatter takes priority over the built-in
    ''' format. With no override and no date, the result is an empty string, never Nothing.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Formatted() As String
        Get
            Dim str As String = ""
            ' When the user hook returns True, whatever it put into str is used as is, even if
            ' that is empty. The built-in format is then skipped entirely.
            If Not UserGetFormattedValue("PupilID_DOB", str) Then
                If PupilID_DOB.HasValue Then
                    ' Uses day-abbreviated month-two digit year. The month name follows
                    ' CurrentUICulture rather than CurrentCulture, so it matches the screen
                    ' language and not the regional settings.
                    str = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_DOB)
                End If
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' The caption is resolved the same way for every field. A user override comes first. Otherwise
    ''' the language lookup is used, with the English text as the fallback default.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Label() As String
        Get
            Dim str As String = ""
            ' The key "PupilID_DOB" matches the property name. A rename must change the key too,
            ' or existing overrides stop applying.
            If Not UserGetLabelDsc("PupilID_DOB", str) Then
                str = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' The visibility rule is the same pattern for every field. Hide and Show are explicit user
    ''' choices. Auto hides an empty value only in Construct mode and shows the field in every other
    ''' mode.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Only in Construct mode does emptiness matter. In other view modes the field
                    ' stays visible even when the pupil has no value.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Construct Then
                        If PupilID_DOB Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when the user hook returns a value other than Hide, Show or Auto. Such
            ' a value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The Gender value is the Guid stored on the pupil record, not display text.
    ''' </summary>
    <VSEditor("tblPupil", "Gender")>
    Public ReadOnly Property PupilID_Gender() As Guid?
        Get
            ' In design mode, no pupil is loaded. Guid.Empty is returned so the designer has a
            ' non-null value to bind.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returns Nothing when the pupil lookup is Nothing or the pupil has no gender set. In
            ' Construct mode, Auto visibility then hides the field.
            Return PupilID_PupilLK?.Gender
        End Get
    End Property

    Public ReadOnly Property PupilID_Gender_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("PupilID_Gender", str) Then
                str = XperiosLanguage.GetLanguageString("Gender", "Gender")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property PupilID_Gender_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Construct Then
                        If PupilID_Gender Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength matches the width of the tblContact column that the editor attribute names. The
    ''' other text fields below follow the same rule with their own limits.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property PupilID_FirstName() As String
        Get
            ' The bracketed placeholder is what the designer shows in place of real data. The same
            ' applies to every text field below.
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            ' The null-conditional returns Nothing when no pupil is linked, rather than throwing.
            Return PupilID_PupilLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property PupilID_FirstName_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("PupilID_FirstName", str) Then
                str = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property PupilID_FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Construct Then
                        ' In VB, comparing a string to "" is also True for Nothing. A missing
                        ' pupil and a blank first name are therefore both hidden under Auto in
                        ' Construct mode.
                        If PupilID_FirstName = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine1() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            Return PupilID_PupilLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine1_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("PupilID_AddressLine1", str) Then
                str = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Construct Then
                        ' A blank address line, including a missing pupil, counts as empty here in
                        ' the same way as the first name.
                        If PupilID_AddressLine1 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine2() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            Return PupilID_PupilLK?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine2_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("PupilID_AddressLine2", str) Then
                str = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Construct Then
                        If PupilID_AddressLine2 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property PupilID_Town() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            Return PupilID_PupilLK?.Town
        End Get
    End Property

    Public ReadOnly Property PupilID_Town_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("PupilID_Town", str) Then
                str = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property PupilID_Town_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Construct Then
                        If PupilID_Town = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property PupilID_County() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            Return PupilID_PupilLK?.County
        End Get
    End Property

    Public ReadOnly Property PupilID_County_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("PupilID_County", str) Then
                str = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property PupilID_County_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Construct Then
                        If PupilID_County = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property PupilID_PostCode() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            Return PupilID_PupilLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property PupilID_PostCode_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("PupilID_PostCode", str) Then
                str = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property PupilID_PostCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Construct Then
                        If PupilID_PostCode = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The limit is three characters, so only a short code fits, not a country name.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_CountryCode() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CountryCode Value)"
            Return PupilID_PupilLK?.CountryCode
        End Get
    End Property

    Public ReadOnly Property PupilID_CountryCode_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("PupilID_CountryCode", str) Then
                str = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property PupilID_CountryCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Construct Then
                        If PupilID_CountryCode = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The limit is 100 characters, the widest text field on this screen.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property PupilID_Email() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Return PupilID_PupilLK?.Email
        End Get
    End Property

    Public ReadOnly Property PupilID_Email_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("PupilID_Email", str) Then
                str = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property PupilID_Email_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Construct Then
                        If PupilID_Email = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property PupilID_Mobile1() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return PupilID_PupilLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property PupilID_Mobile1_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("PupilID_Mobile1", str) Then
                str = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property PupilID_Mobile1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Construct Then
                        If PupilID_Mobile1 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property PupilID_LandLine1() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            Return PupilID_PupilLK?.LandLine1
        End Get
    End Property

    Public ReadOnly Property PupilID_LandLine1_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("PupilID_LandLine1", str) Then
                str = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property PupilID_LandLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Construct Then
                        If PupilID_LandLine1 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The value comes from tblContact, like the address and phone fields, although it is read
    ''' through the pupil lookup.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property PupilID_ZendevioContactID() As Guid?
        Get
            ' In design mode, this returns Guid.Empty, the same as Gender.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property PupilID_ZendevioContactID_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("PupilID_ZendevioContactID", str) Then
                str = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property PupilID_ZendevioContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Construct Then
                        ' A Guid? is empty only when it is Nothing. Guid.Empty counts as a value
                        ' and stays visible.
                        If PupilID_ZendevioContactID Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike the text and Guid fields, this is a plain Boolean. Design mode shows it unticked.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PupilID_BlockAllCommunication() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' This reads the flag through the pupil lookup in the same way as the other fields.
            Return PupilID_PupilLK?.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property PupilID_BlockAllCommunication_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("PupilID_BlockAllCommunication", str) Then
                str = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Boolean fields have no empty state. Under Auto, both branches show the field, so only an
    ''' explicit Hide from user code can hide it.
    ''' </summary>
    Public ReadOnly Property PupilID_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Construct mode still shows the field, because False is a real value and not
                    ' an absent one.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Construct Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The flag comes from tblPupil rather than tblContact. Its visibility follows the same
    ''' always-shown Auto rule as the other Boolean fields.
    ''' </summary>
    <VSEditor("tblPupil", "Archive")>
    Public ReadOnly Property PupilID_Archive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilID_PupilLK?.Archive
        End Get
    End Property

    Public ReadOnly Property PupilID_Archive_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("PupilID_Archive", str) Then
                str = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property PupilID_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Construct Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This is a tblPupil flag. Design mode shows it as False.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2IncludeInCorrespondence")>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilID_PupilLK?.Contact2IncludeInCorrespondence
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("PupilID_Contact2IncludeInCorrespondence", str) Then
                ' The second argument is only the fallback caption used when no translation exists
                ' for the key.
                str = XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence", "Contact 2Include In Correspondence")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2IncludeInCorrespondence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Construct Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This is a tblPupil flag. Its visibility rule is the same as the other Boolean fields: shown
    ''' under Auto in every view mode.
    ''' </summary>
    <VSEditor("tblPupil", "MatureStudent")>
    Public ReadOnly Property PupilID_MatureStudent() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilID_PupilLK?.MatureStudent
        End Get
    End Property

    Public ReadOnly Property PupilID_MatureStudent_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("PupilID_MatureStudent", str) Then
                str = XperiosLanguage.GetLanguageString("MatureStudent", "Mature Student")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property PupilID_MatureStudent_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MatureStudent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Construct Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The limit of 30 characters matches the tblPupil column. A blank value, or a missing pupil,
    ''' hides the field under Auto in Construct mode.
    ''' </summary>
    <VSEditor("tblPupil", "Pronouns", MaxLength:=30)>
    Public ReadOnly Property PupilID_Pronouns() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Pronouns Value)"
            Return PupilID_PupilLK?.Pronouns
        End Get
    End Property

    Public ReadOnly Property PupilID_Pronouns_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("PupilID_Pronouns", str) Then
                str = XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property PupilID_Pronouns_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Pronouns")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Construct Then
                        If PupilID_Pronouns = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The free-text gender entry is stored separately from the Guid-based Gender field above, with
    ''' its own 30-character limit.
    ''' </summary>
    <VSEditor("tblPupil", "GenderSelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_GenderSelfIdentify() As String
        Get
            ' The designer placeholder follows the same bracketed pattern as the other text
            ' fields.
            If Bootstrapper.IsDesignMode Then Return "(GenderSelfIdentify Value)"
            Return PupilID_PupilLK?.GenderSelfIdentify
        End Get
    End Property

    ''' <summary>
    ''' The caption resolves in the same order as the others: a user override first, then the
    ''' language lookup with the English default.
    ''' </summary>
    Public ReadOnly Property PupilID_GenderSelfIdentify_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("PupilID_GenderSelfIdentify", str) Then
                str = XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
            End If
            Return str
        End Get
    End Property

End Class
