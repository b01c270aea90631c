' Exposes four booker fields, three area Guids and a school name, each read through
' Booker_ContactLK and each paired with a label property and a visibility property for binding.
' Every getter computes its result on each read and stores nothing. Labels take a user-supplied
' text first and fall back to a localised string with an English default. Visibility lets user
' code force Hide or Show, and only when it leaves the choice unspecified does the current
' ViewMode decide. In View mode the field is hidden when its value is empty.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class EventDelegateViewModel

#Region "Sections"

#Region "Booker_TeacherArchive"


#End Region

#End Region


    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property Booker_SchoolArea As Guid?
        Get
            ' The design-time value is not Nothing, so the area field passes the View-mode check
            ' in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The null-conditional read yields Nothing when no contact is loaded, instead of
            ' throwing, and the visibility getter relies on that Nothing.
            Return Me.Booker_ContactLK?.SchoolArea
        End Get
    End Property
    Public ReadOnly Property Booker_SchoolArea_Label As String
        Get
            Dim result As String = ""
            ' The user-supplied text is returned only when the call reports True. Otherwise the
            ' language lookup runs with the key "SchoolArea" and "School Area" as its fallback
            ' text.
            If Me.UserGetLabelDsc("Booker_SchoolArea", result) Then Return result
            Return XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
        End Get
    End Property
    Public ReadOnly Property Booker_SchoolArea_Visible As Boolean
        Get
            ' User code is consulted before ViewMode, so Hide or Show overrides the empty-value
            ' rule. Any enum value other than the three listed falls to the final Case Else and
            ' hides the field.
            Select Case Me.UserCodeCheckVisibility("Booker_SchoolArea")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case EditModeEnum.View
                            ' Nothing here covers both an unset area and a missing contact. Both
                            ' hide the field in View mode.
                            If Booker_SchoolArea Is Nothing Then Return False Else Return True
                        Case Else
                            ' Any mode other than View shows the field, even when its value is
                            ' Nothing.
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property Booker_CentreArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' As with SchoolArea, CentreArea comes from the same contact, so all three areas
            ' become Nothing together when the contact is missing.
            Return Me.Booker_ContactLK?.CentreArea
        End Get
    End Property
    Public ReadOnly Property Booker_CentreArea_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Booker_CentreArea", result) Then Return result
            Return XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
        End Get
    End Property
    Public ReadOnly Property Booker_CentreArea_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_CentreArea")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case EditModeEnum.View
                            ' As for SchoolArea, an unset area and a missing contact both hide the
                            ' field in View mode.
                            If Booker_CentreArea Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property Booker_TeacherArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.Booker_ContactLK?.TeacherArea
        End Get
    End Property
    Public ReadOnly Property Booker_TeacherArea_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Booker_TeacherArea", result) Then Return result
            Return XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
        End Get
    End Property
    Public ReadOnly Property Booker_TeacherArea_Visible As Boolean
        Get
            ' The same three-step decision as for the other areas applies, keyed by the string
            ' "Booker_TeacherArea".
            Select Case Me.UserCodeCheckVisibility("Booker_TeacherArea")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case EditModeEnum.View
                            If Booker_TeacherArea Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property Booker_SchoolName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SchoolName Value)"
            Return Me.Booker_ContactLK?.SchoolName
        End Get
    End Property
    Public ReadOnly Property Booker_SchoolName_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Booker_SchoolName", result) Then Return result
            Return XperiosLanguage.GetLanguageString("SchoolName", "School Name")
        End Get
    End Property
    Public ReadOnly Property Booker_SchoolName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_SchoolName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case EditModeEnum.View
                            ' In Visual Basic, comparing a String with = treats Nothing as equal
                            ' to "". A missing contact, a Nothing name and an empty name therefore
                            ' all hide the field in View mode, while a name such as " " still
                            ' shows it.
                            If Booker_SchoolName = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
End Class
