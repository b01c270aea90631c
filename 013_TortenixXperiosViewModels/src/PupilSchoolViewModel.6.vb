' Exposes read-only display fields of the pupil's selected school, and manages whether the pupil
' attends a school or some other education place. Each school field reads through the
' SchoolID_SchoolLK lookup record and has a matching label property and visibility property. Label
' properties first ask UserGetLabelDsc and fall back to a translated string. Visibility properties
' first ask UserCodeCheckVisibility and then depend on ViewMode. PupilSchoolType is derived from
' SchoolID in InitialiseViewModel, and BeforeUpdateUserCodeAsync clears whichever of SchoolID or
' EducationEstablishment does not match it. The combined EducationPlace text is refreshed from
' PropertyModified and LookupPopulated.
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports VelneNor.SDKCore.API.Zendevio

Partial Public Class PupilSchoolViewModel
    Inherits ListModifyItemBaseViewModel

    Public ReadOnly Property SchoolID_Town_Visible() As Boolean
        Get
            ' An explicit Hide or Show from user code wins. When nothing is specified, the field
            ' is hidden in ViewMode only if the town is empty, and it is shown in any other mode.
            ' For example, ViewMode with town "" returns False, while an editing mode with the
            ' same empty town returns True. Any enum value not listed falls to Case Else and hides
            ' the field.
            Select Case Me.UserCodeCheckVisibility("SchoolID_Town")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.ViewMode
                            ' In VB, a Nothing string compares equal to "". If the lookup is not
                            ' loaded, SchoolID_Town is Nothing, so this returns False and the
                            ' field is hidden.
                            Return (Me.SchoolID_Town <> "")

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property SchoolID_County() As String
        Get
            ' In the designer no lookup is loaded, so a fixed placeholder text is shown instead.
            If Bootstrapper.IsDesignMode Then Return "(County Value)"

            ' The ?. operator yields Nothing when the school lookup has not been populated, rather
            ' than throwing.
            Return Me.SchoolID_SchoolLK?.County

        End Get
    End Property

    Public ReadOnly Property SchoolID_County_Label() As String
        Get
            Dim output As String = ""

            ' The override of UserGetLabelDsc below only handles "SchoolID", so this key goes to
            ' the base implementation. If that reports False, the translated "County" string is
            ' used, with "County" as its default.
            If Not Me.UserGetLabelDsc("SchoolID_County", output) Then Return XperiosLanguage.GetLanguageString("County", "County")

            Return output

        End Get
    End Property

    ''' <summary>
    ''' This follows the same three-way rule as the town. Hide and Show win; otherwise an empty or
    ''' missing county hides the field only in ViewMode.
    ''' </summary>
    Public ReadOnly Property SchoolID_County_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SchoolID_County")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.ViewMode
                            Return (Me.SchoolID_County <> "")

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property SchoolID_PostCode() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"

            ' PostCode comes from the lookup record, not from this view model's own data, so it
            ' changes only when the lookup is repopulated.
            Return Me.SchoolID_SchoolLK?.PostCode

        End Get
    End Property

    Public ReadOnly Property SchoolID_PostCode_Label() As String
        Get
            Dim output As String = ""

            ' The key "PostCode" and the default text "Post Code" differ, so the fallback label
            ' has a space even though the property name does not.
            If Not Me.UserGetLabelDsc("SchoolID_PostCode", output) Then Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")

            Return output

        End Get
    End Property

    Public ReadOnly Property SchoolID_PostCode_Visible() As Boolean
        Get
            ' Hide and Show from user code win. Otherwise the field is hidden only in ViewMode
            ' when the post code is empty or Nothing.
            Select Case Me.UserCodeCheckVisibility("SchoolID_PostCode")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.ViewMode
                            Return (Me.SchoolID_PostCode <> "")

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property SchoolID_Email() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"

            ' This returns Nothing while SchoolID_SchoolLK is Nothing, which the visibility check
            ' below treats as empty.
            Return Me.SchoolID_SchoolLK?.Email

        End Get
    End Property

    Public ReadOnly Property SchoolID_Email_Label() As String
        Get
            Dim output As String = ""

            If Not Me.UserGetLabelDsc("SchoolID_Email", output) Then Return XperiosLanguage.GetLanguageString("Email", "Email")

            Return output

        End Get
    End Property

    Public ReadOnly Property SchoolID_Email_Visible() As Boolean
        Get
            ' Hide and Show from user code win. Otherwise the field is hidden only when viewing a
            ' school with no email address.
            Select Case Me.UserCodeCheckVisibility("SchoolID_Email")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.ViewMode
                            Return (Me.SchoolID_Email <> "")

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property SchoolID_LandLine1() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"

            ' This reads the first land line from the lookup record and returns Nothing when no
            ' lookup is loaded.
            Return Me.SchoolID_SchoolLK?.LandLine1

        End Get
    End Property

    Public ReadOnly Property SchoolID_LandLine1_Label() As String
        Get
            Dim output As String = ""

            If Not Me.UserGetLabelDsc("SchoolID_LandLine1", output) Then Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")

            Return output

        End Get
    End Property

    Public ReadOnly Property SchoolID_LandLine1_Visible() As Boolean
        Get
            ' Hide and Show from user code win. Otherwise an empty LandLine1 hides the field only
            ' in ViewMode, and every other mode shows it.
            Select Case Me.UserCodeCheckVisibility("SchoolID_LandLine1")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.ViewMode
                            Return (Me.SchoolID_LandLine1 <> "")

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property SchoolID_WebSiteURL() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WebSiteURL Value)"

            ' The URL text is returned exactly as stored in the lookup record, with no formatting.
            Return Me.SchoolID_SchoolLK?.WebSiteURL

        End Get
    End Property

    Public ReadOnly Property SchoolID_WebSiteURL_Label() As String
        Get
            Dim output As String = ""

            If Not Me.UserGetLabelDsc("SchoolID_WebSiteURL", output) Then Return XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")

            Return output

        End Get
    End Property

    Public ReadOnly Property SchoolID_WebSiteURL_Visible() As Boolean
        Get
            ' Hide and Show from user code win. Otherwise, in ViewMode the field is shown only
            ' when the URL is non-empty.
            Select Case Me.UserCodeCheckVisibility("SchoolID_WebSiteURL")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.ViewMode
                            Return (Me.SchoolID_WebSiteURL <> "")

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    <VSEditor("tblSchoolType", "SchoolTypeDsc", MaxLength:=50)>
    Public ReadOnly Property SchoolID_SchoolTypeDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SchoolTypeDsc Value)"

            ' The school type description is read from the lookup record, so no separate query is
            ' needed for it.
            Return Me.SchoolID_SchoolLK?.SchoolTypeDsc

        End Get
    End Property

    Public ReadOnly Property SchoolID_SchoolTypeDsc_Label() As String
        Get
            Dim output As String = ""

            If Not Me.UserGetLabelDsc("SchoolID_SchoolTypeDsc", output) Then Return XperiosLanguage.GetLanguageString("SchoolTypeDsc", "School Type")

            Return output

        End Get
    End Property

    Public ReadOnly Property SchoolID_SchoolTypeDsc_Visible() As Boolean
        Get
            ' Hide and Show from user code win. Otherwise, in ViewMode the field is shown only
            ' when a school type description exists.
            Select Case Me.UserCodeCheckVisibility("SchoolID_SchoolTypeDsc")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.ViewMode
                            Return (Me.SchoolID_SchoolTypeDsc <> "")

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    <VSEditor("", "SchoolCategoryDsc", MaxLength:=30)>
    Public ReadOnly Property SchoolID_SchoolCategoryDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SchoolCategoryDsc Value)"

            ' The category description is read from the lookup record and is Nothing until the
            ' lookup is populated.
            Return Me.SchoolID_SchoolLK?.SchoolCategoryDsc

        End Get
    End Property

    Public ReadOnly Property SchoolID_SchoolCategoryDsc_Label() As String
        Get
            Dim output As String = ""

            If Not Me.UserGetLabelDsc("SchoolID_SchoolCategoryDsc", output) Then Return XperiosLanguage.GetLanguageString("SchoolCategoryDsc", "School Category")

            Return output

        End Get
    End Property

    Public ReadOnly Property SchoolID_SchoolCategoryDsc_Visible() As Boolean
        Get
            ' Hide and Show from user code win. Otherwise, in ViewMode the field is hidden when
            ' the category is empty or Nothing.
            Select Case Me.UserCodeCheckVisibility("SchoolID_SchoolCategoryDsc")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.ViewMode
                            Return (Me.SchoolID_SchoolCategoryDsc <> "")

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    <VSEditor("", "FundingDsc", MaxLength:=30)>
    Public ReadOnly Property SchoolID_FundingDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FundingDsc Value)"

            ' The funding description is read from the lookup record and is Nothing until the
            ' lookup is populated.
            Return Me.SchoolID_SchoolLK?.FundingDsc

        End Get
    End Property

    Public ReadOnly Property SchoolID_FundingDsc_Label() As String
        Get
            Dim output As String = ""

            If Not Me.UserGetLabelDsc("SchoolID_FundingDsc", output) Then Return XperiosLanguage.GetLanguageString("FundingDsc", "Funding")

            Return output

        End Get
    End Property

    Public ReadOnly Property SchoolID_FundingDsc_Visible() As Boolean
        Get
            ' Hide and Show from user code win. Otherwise, in ViewMode the field is shown only
            ' when a funding description exists.
            Select Case Me.UserCodeCheckVisibility("SchoolID_FundingDsc")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.ViewMode
                            Return (Me.SchoolID_FundingDsc <> "")

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    <VSEditor("", "WardDsc", MaxLength:=100)>
    Public ReadOnly Property SchoolID_WardDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WardDsc Value)"

            ' The ward description is read from the lookup record and is Nothing until the lookup
            ' is populated.
            Return Me.SchoolID_SchoolLK?.WardDsc

        End Get
    End Property

    Public ReadOnly Property SchoolID_WardDsc_Label() As String
        Get
            Dim output As String = ""

            If Not Me.UserGetLabelDsc("SchoolID_WardDsc", output) Then Return XperiosLanguage.GetLanguageString("WardDsc", "Ward")

            Return output

        End Get
    End Property

    Public ReadOnly Property SchoolID_WardDsc_Visible() As Boolean
        Get
            ' Hide and Show from user code win. Otherwise, in ViewMode the field is shown only
            ' when a ward description exists.
            Select Case Me.UserCodeCheckVisibility("SchoolID_WardDsc")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.ViewMode
                            Return (Me.SchoolID_WardDsc <> "")

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    <VSEditor("", "LocalAuthorityDsc", MaxLength:=50)>
    Public ReadOnly Property SchoolID_LocalAuthorityDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LocalAuthorityDsc Value)"

            ' The local authority description is read from the lookup record and is Nothing until
            ' the lookup is populated.
            Return Me.SchoolID_SchoolLK?.LocalAuthorityDsc

        End Get
    End Property

    Public ReadOnly Property SchoolID_LocalAuthorityDsc_Label() As String
        Get
            Dim output As String = ""

            If Not Me.UserGetLabelDsc("SchoolID_LocalAuthorityDsc", output) Then Return XperiosLanguage.GetLanguageString("LocalAuthorityDsc", "Local Authority")

            Return output

        End Get
    End Property

    Public ReadOnly Property SchoolID_LocalAuthorityDsc_Visible() As Boolean
        Get
            ' Hide and Show from user code win. Otherwise, in ViewMode the field is shown only
            ' when a local authority description exists.
            Select Case Me.UserCodeCheckVisibility("SchoolID_LocalAuthorityDsc")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.ViewMode
                            Return (Me.SchoolID_LocalAuthorityDsc <> "")

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property SchoolID_ZendevioContactID() As Guid?
        Get
            ' Parsing this literal gives a non-null Guid?, so HasValue is True in design mode.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' The result is a nullable Guid. It is Nothing both when no lookup is loaded and when
            ' the record has no contact ID.
            Return Me.SchoolID_SchoolLK?.ZendevioContactID

        End Get
    End Property

    Public ReadOnly Property SchoolID_ZendevioContactID_Label() As String
        Get
            Dim output As String = ""

            ' A label supplied by user code wins. Otherwise the translated "ZendevioContactID"
            ' string is used, falling back to "Zendevio Contact ID".
            If Not Me.UserGetLabelDsc("SchoolID_ZendevioContactID", output) Then Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")

            Return output

        End Get
    End Property

    Public ReadOnly Property SchoolID_ZendevioContactID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SchoolID_ZendevioContactID")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.ViewMode
                            ' A Guid? cannot be compared with "" as the string fields are, so
                            ' emptiness is tested with HasValue instead.
                            Return (Me.SchoolID_ZendevioContactID.HasValue)

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is a computed value with no backing field. A School type shows the school's display
    ''' name; OtherEducation, or any other value, shows the free-text EducationEstablishment. It is
    ''' re-announced whenever SchoolID, EducationEstablishment or the school lookup changes.
    ''' </summary>
    Public ReadOnly Property EducationPlace() As String
        Get
            Select Case Me.PupilSchoolType
                Case PupilSchoolType.School
                    Return Me.SchoolID_DisplayName

                Case Else
                    Return Me.EducationEstablishment

            End Select
        End Get
    End Property

    Public Property PupilSchoolType() As PupilSchoolType
        Get
            Return Me.m_PupilSchoolType
        End Get
        Set(ByVal value As PupilSchoolType)

            ' Notifications are raised only when ChangePropertyValue reports that the stored value
            ' changed. IsSchool is derived from this property, so it is announced at the same
            ' time.
            If Me.ChangePropertyValue(Me.m_PupilSchoolType, value, "") Then
                Me.RaisePropertyChanged("PupilSchoolType")
                Me.RaisePropertyChanged("IsSchool")
            End If

        End Set
    End Property

    Public ReadOnly Property IsSchool() As Boolean
        Get
            ' The enum is named by its full path because the class also has a property called
            ' PupilSchoolType.
            Return (Me.PupilSchoolType = Tortenix.Core.ViewModels.PupilSchoolType.School)
        End Get
    End Property

    ''' <summary>
    ''' Loading the school lookup can change SchoolID_DisplayName, so EducationPlace is
    ''' re-announced. Every other lookup name is ignored here.
    ''' </summary>
    Protected Overrides Sub LookupPopulated(ByVal LookupName As String)

        Select Case LookupName

            Case "SchoolID_SchoolLK"
                Me.RaisePropertyChanged("EducationPlace")

            Case Else
                ' Not handled

        End Select

    End Sub

    ''' <summary>
    ''' The pupil's school type is not stored directly; it is inferred from whether a school is
    ''' linked. For example, a SchoolID of 42 gives School, and Nothing gives OtherEducation. The
    ''' inference is done through the property setter, before the base initialisation runs.
    ''' </summary>
    Public Overrides Sub InitialiseViewModel()

        If Me.SchoolID.HasValue Then
            Me.PupilSchoolType = Tortenix.Core.ViewModels.PupilSchoolType.School
        Else
            Me.PupilSchoolType = Tortenix.Core.ViewModels.PupilSchoolType.OtherEducation
        End If

        MyBase.InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Only the branch matching PupilSchoolType is kept before saving. OtherEducation drops any
    ''' linked school. Every other type, School included, blanks the free-text establishment. The
    ''' base update code runs only after this clean-up.
    ''' </summary>
    Public Overrides Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)

        If (Me.PupilSchoolType = Tortenix.Core.ViewModels.PupilSchoolType.OtherEducation) Then
            Me.SchoolID = Nothing
        Else
            Me.EducationEstablishment = ""
        End If

        Return MyBase.BeforeUpdateUserCodeAsync()

    End Function

    ''' <summary>
    ''' EducationPlace is built from SchoolID or EducationEstablishment, so a change to either must
    ''' refresh it. Every property name, handled or not, is still passed to the base implementation.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of P)(ByVal PropertyName As String, ByVal OldValue As P, Optional SetModified As Boolean = True)

        Select Case PropertyName

            Case "SchoolID", "EducationEstablishment"
                Me.RaisePropertyChanged("EducationPlace")

            Case Else
                ' Not handled

        End Select

        MyBase.PropertyModified(PropertyName, OldValue, SetModified)

    End Sub

    ''' <summary>
    ''' Only the "SchoolID" label is replaced here, by the translated "School". All other names,
    ''' including every SchoolID_ label key above, go to the base implementation, whose return value
    ''' decides whether the _Label properties use FormattedValue or their own fallback.
    ''' </summary>
    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean

        Select Case PropertyName

            Case "SchoolID"
                FormattedValue = XperiosLanguage.GetLanguageString("School", "School")
                Return True

            Case Else
                Return MyBase.UserGetLabelDsc(PropertyName, FormattedValue)

        End Select

    End Function

    ''' <summary>
    ''' If an item model is already present, this returns a new, empty ServerReplyContext without
    ''' calling the server. Otherwise it loads the item with a dependants mask of 0.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)

        If Me.ItemModel IsNot Nothing Then Return New ServerReplyContext()

        Return (Await Me.GetItemAsync(0))

    End Function

    ''' <summary>
    ''' The mask is forwarded to the overload together with this view model's PupilSchool value.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Return (Await Me.GetItemAsync(Me.PupilSchool, IncludeDependantsMask))

    End Function


End Class
