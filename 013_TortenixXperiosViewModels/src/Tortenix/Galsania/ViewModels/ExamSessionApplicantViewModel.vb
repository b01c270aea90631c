' Exposes the booker contact's centre area, teacher area and school name as read-only properties
' of the exam session applicant view model, each with a caption and a visibility flag. Every value
' is read through Booker_ContactLK. In design mode, each value returns a fixed placeholder
' instead. Captions come from a user override first and otherwise from the language strings.
' Visibility first asks user code, and only when that leaves it unspecified does it depend on
' ViewMode and whether the value is present.
Imports Tortenix.Xperios.ViewModels
Imports System.Threading
Imports Tortenix.Galsania.Core
Imports Tortenix.Galsania.Models
#Disable Warning
Namespace Global.Tortenix.Xperios.ViewModels
Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel

    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property Booker_CentreArea As Guid?
        Get
            ' In design mode, a fixed placeholder is returned, so a designer has a value to show
            ' without needing a loaded booker contact.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The null-conditional returns Nothing when there is no booker contact. In
            ' AlreadySelected mode, that Nothing makes the visibility property hide the field.
            Return Booker_ContactLK?.CentreArea
        End Get
    End Property
    Public ReadOnly Property Booker_CentreArea_Label As String
        Get
            Dim strCaption As String = ""
            ' When UserGetLabelDsc returns True, the caption it supplied through strCaption is
            ' used. Otherwise, the language string keyed "CentreArea" is used, with "Centre Area"
            ' as its fallback text.
            If UserGetLabelDsc("Booker_CentreArea", strCaption) = False Then
                strCaption = GalsaniaLanguage.GetLanguageString("CentreArea", "Centre Area")
            End If
            Return strCaption
        End Get
    End Property
    Public ReadOnly Property Booker_CentreArea_Visible As Boolean
        Get
            ' A user-code Hide or Show decides the result outright. Notspecified defers to
            ' ViewMode, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("Booker_CentreArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' When ViewMode is AlreadySelected, an empty centre area is hidden. In
                        ' every other mode, the field is shown even when it has no value.
                        Case ViewMode.AlreadySelected : Return Not Booker_CentreArea Is Nothing
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property Booker_TeacherArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Booker_ContactLK?.TeacherArea
        End Get
    End Property
    Public ReadOnly Property Booker_TeacherArea_Label As String
        Get
            Dim strCaption As String = ""
            If UserGetLabelDsc("Booker_TeacherArea", strCaption) = False Then
                strCaption = GalsaniaLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            End If
            Return strCaption
        End Get
    End Property
    Public ReadOnly Property Booker_TeacherArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_TeacherArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' This follows the same rule as the centre area: in AlreadySelected mode,
                        ' the field is hidden when there is no contact or no teacher area.
                        Case ViewMode.AlreadySelected : Return Not Booker_TeacherArea Is Nothing
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property Booker_SchoolName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SchoolName Value)"
            End If
            Return Booker_ContactLK?.SchoolName
        End Get
    End Property
    Public ReadOnly Property Booker_SchoolName_Label As String
        Get
            Dim strCaption As String = ""
            If UserGetLabelDsc("Booker_SchoolName", strCaption) = False Then
                strCaption = GalsaniaLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return strCaption
        End Get
    End Property
    Public ReadOnly Property Booker_SchoolName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_SchoolName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Visual Basic, <> treats Nothing as equal to "". A missing contact and
                        ' an empty name therefore both hide the field in this mode.
                        Case ViewMode.AlreadySelected : Return Booker_SchoolName <> ""
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


End Class
End Namespace
#Enable Warning
