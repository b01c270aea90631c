' Exposes fields of the record held in ProgressedFrom_TuitionApplicantLK as read-only display
' properties on the tuition applicant view model, most paired with a _Label and a _Visible
' property and a few with a _Formatted one. Value getters return a fixed placeholder in design
' mode, otherwise the lookup's field, or Nothing when the lookup is Nothing. Label getters first
' ask UserGetLabelDsc for an override and otherwise fall back to a language string with an English
' default. Visible getters let UserCodeCheckVisibility force Hide or Show; on Default they hide
' empty or zero values only in View mode and show the field in every other ViewMode. No getter
' stores state; each reads the lookup again on every call, so the properties need no particular
' call order.
Option Explicit On
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.ViewModels.PupilActivityViewModel



Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel


#Region "Variable Fields for Dropdown Lists"

    ''' <summary>
    ''' Label text for the remission value. When UserGetLabelDsc reports True, the text it placed in
    ''' labelDsc is returned unchanged. Otherwise the language lookup under the key "RemissionValue"
    ''' supplies the text, with "Remission Value" as its default. The language key drops the
    ''' ProgressedFrom_ prefix that the override lookup uses, so the fallback text is looked up by
    ''' the bare field name.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_RemissionValue_Label As String
        Get
            ' labelDsc starts empty and is handed to UserGetLabelDsc; its content is returned only
            ' when that call reports True.
            Dim labelDsc As String = ""
            If UserGetLabelDsc("ProgressedFrom_RemissionValue", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the remission value is shown. The same three-way rule is repeated by every
    ''' _Visible property in this file, with only the emptiness test changing to suit the value's
    ''' type.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_RemissionValue_Visible As Boolean
        Get
            ' The user code result decides first: Hide and Show are final and ignore both ViewMode
            ' and the value itself.
            Select Case UserCodeCheckVisibility("ProgressedFrom_RemissionValue")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    ' Only View mode hides empty data; in every other ViewMode the Default case
                    ' returns True, so the field appears even when it holds nothing.
                    If ViewMode = ViewModeEnum.View Then
                        ' Worked example in View mode: a remission value of 0 returns False and
                        ' the field is hidden, while 5 returns True and the field is shown.
                        Return If(ProgressedFrom_RemissionValue = 0, False, True)
                    Else
                        Return True
                    End If
                ' Any CheckVisibilityEnum value other than Hide, Show and Default hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property


#End Region

#Region "Variable Fields for LK Tables"

    ''' <summary>
    ''' The VSEditor attribute records table "tblSubsidy", column "SubsidyDsc" and a maximum length
    ''' of 50. The property itself has no setter and only relays the lookup's value.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)>
    Public ReadOnly Property ProgressedFrom_SubsidyDsc As String
        Get
            ' The design-mode test runs before the lookup is read, so a designer gets placeholder
            ' text without any loaded record.
            If Bootstrapper.IsDesignMode Then Return "(SubsidyDsc Value)"
            ' The lookup is read once into lkVM, so the Nothing test and the member read use the
            ' same instance. A missing lookup yields Nothing instead of raising an exception.
            Dim lkVM = ProgressedFrom_TuitionApplicantLK : If lkVM Is Nothing Then Return Nothing Else Return lkVM.SubsidyDsc
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_SubsidyDsc_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("ProgressedFrom_SubsidyDsc", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_SubsidyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_SubsidyDsc")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.View Then
                        ' VB's string "=" treats Nothing as equal to "". When the lookup is
                        ' missing, the description is Nothing, so in View mode it is hidden just
                        ' like blank text.
                        Return If(ProgressedFrom_SubsidyDsc = "", False, True)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' The maximum length of 1 limits the subsidy type to a single-character value.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)>
    Public ReadOnly Property ProgressedFrom_SubsidyType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubsidyType Value)"
            Dim lkVM = ProgressedFrom_TuitionApplicantLK : If lkVM Is Nothing Then Return Nothing Else Return lkVM.SubsidyType
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_SubsidyType_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("ProgressedFrom_SubsidyType", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_SubsidyType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_SubsidyType")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.View Then
                        ' A Nothing or "" subsidy type is hidden in View mode by the same string
                        ' comparison used for the description.
                        Return If(ProgressedFrom_SubsidyType = "", False, True)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select

        End Get
    End Property


    <VSEditor("tblSubsidy", "SubsidyValue")>
    Public ReadOnly Property ProgressedFrom_SubsidyValue As Single?
        Get
            ' In design mode the getter returns the number 1, widened to Single?, as its
            ' placeholder.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim lkVM = ProgressedFrom_TuitionApplicantLK : If lkVM Is Nothing Then Return Nothing Else Return lkVM.SubsidyValue
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for the subsidy value. An override from UserGetFormattedValue wins when it
    ''' reports True. Otherwise String.Format with no provider uses the current culture, so 12.5
    ''' becomes "12.5" under a culture that uses a point and "12,5" under one that uses a comma. A
    ''' Nothing value is rendered as "".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_SubsidyValue_Formatted As String
        Get
            Dim result As String = "" : If UserGetFormattedValue("ProgressedFrom_SubsidyValue", result) Then Return result
            Return String.Format("{0}", ProgressedFrom_SubsidyValue)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_SubsidyValue_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("ProgressedFrom_SubsidyValue", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_SubsidyValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_SubsidyValue")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.View Then
                        ' In View mode a subsidy value of exactly 0 is hidden, while 0.5 or 20 is
                        ' shown.
                        Return If(ProgressedFrom_SubsidyValue = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Relayed from the lookup like the subsidy fields; the attribute names "tblActivityPlan", with
    ''' a maximum length of 100.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public ReadOnly Property ProgressedFrom_ActivityPlanDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ActivityPlanDsc Value)"
            Dim lkVM = ProgressedFrom_TuitionApplicantLK : If lkVM Is Nothing Then Return Nothing Else Return lkVM.ActivityPlanDsc
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ActivityPlanDsc_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("ProgressedFrom_ActivityPlanDsc", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ActivityPlanDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ActivityPlanDsc")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.View Then
                        Return If(ProgressedFrom_ActivityPlanDsc = "", False, True)
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' The VSEditor table argument is empty here, while the column "FirstName" and the maximum
    ''' length of 30 are still given.
    ''' </summary>
    <VSEditor("", "FirstName", MaxLength:=30)>
    Public ReadOnly Property ProgressedFrom_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Dim lkVM = ProgressedFrom_TuitionApplicantLK : If lkVM Is Nothing Then Return Nothing Else Return lkVM.FirstName
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_FirstName_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("ProgressedFrom_FirstName", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_FirstName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.View Then
                        ' A first name that is Nothing or "" is hidden in View mode, because VB
                        ' string equality treats the two the same.
                        Return If(ProgressedFrom_FirstName = "", False, True)
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select

        End Get
    End Property


    <VSEditor("", "LastName", MaxLength:=30)>
    Public ReadOnly Property ProgressedFrom_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            ' The same relay pattern as the first name: Nothing whenever the lookup is missing.
            Dim lkVM = ProgressedFrom_TuitionApplicantLK : If lkVM Is Nothing Then Return Nothing Else Return lkVM.LastName
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_LastName_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("ProgressedFrom_LastName", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_LastName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.View Then
                        Return If(ProgressedFrom_LastName = "", False, True)
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' A nullable flag from the lookup. In design mode the placeholder is False rather than text.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property ProgressedFrom_BlockAllCommunication As Boolean?
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim lkVM = ProgressedFrom_TuitionApplicantLK : If lkVM Is Nothing Then Return Nothing Else Return lkVM.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_BlockAllCommunication_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("ProgressedFrom_BlockAllCommunication", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_BlockAllCommunication")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                ' The Default case returns True in both branches. Unless user code returns Hide,
                ' this flag is therefore always shown, even when it is False or Nothing.
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select

        End Get
    End Property


    <VSEditor("tblContact", "VenueContactName", MaxLength:=100)>
    Public ReadOnly Property ProgressedFrom_VenueContactName As String
        Get
            ' The design-mode placeholder reads "(ContactName Value)", although the property
            ' relays VenueContactName.
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            Dim lkVM = ProgressedFrom_TuitionApplicantLK : If lkVM Is Nothing Then Return Nothing Else Return lkVM.VenueContactName
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_VenueContactName_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("ProgressedFrom_VenueContactName", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("VenueContactName", "Venue Contact Name")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_VenueContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_VenueContactName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.View Then
                        Return If(ProgressedFrom_VenueContactName = "", False, True)
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' The property is a plain Byte. Returning Nothing from it yields 0 in VB, so a missing lookup
    ''' reads as category 0 rather than as no value.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ProgressedFrom_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim lkVM = ProgressedFrom_TuitionApplicantLK : If lkVM Is Nothing Then Return Nothing Else Return lkVM.ServiceTypeCategory
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ServiceTypeCategory_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("ProgressedFrom_ServiceTypeCategory", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ServiceTypeCategory")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    ' As with the communication flag, Default shows the field in every ViewMode,
                    ' so category 0 is still displayed.
                    If ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select

        End Get
    End Property


    <VSEditor("", "DOB")>
    Public ReadOnly Property ProgressedFrom_DOB As Date?
        Get
            ' The design-mode placeholder is text that relies on VB's implicit conversion to the
            ' nullable Date the property returns.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Dim lkVM = ProgressedFrom_TuitionApplicantLK : If lkVM Is Nothing Then Return Nothing Else Return lkVM.DOB
        End Get
    End Property

    ''' <summary>
    ''' Formatted date of birth. An override from UserGetFormattedValue wins when it reports True.
    ''' Otherwise a present date is formatted as dd-MMM-yy.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_DOB_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("ProgressedFrom_DOB", result) Then Return result
            If ProgressedFrom_DOB.HasValue Then
                ' The format uses CurrentUICulture rather than CurrentCulture, so month
                ' abbreviations follow the display language. Worked example: 7 February 2011 under
                ' an English UI culture becomes "07-Feb-11".
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_DOB)
            End If

            ' With no date and no override, the getter returns result, which started as "".
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_DOB_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("ProgressedFrom_DOB", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_DOB")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.View Then
                        ' For Date?, Is Nothing is True when no date is present, so a missing date
                        ' of birth is hidden in View mode.
                        Return If(ProgressedFrom_DOB Is Nothing, False, True)
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' The attribute names "tblPupil"; the design-mode placeholder is 1.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property ProgressedFrom_SchoolYearOffset As Integer?
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim lkVM = ProgressedFrom_TuitionApplicantLK : If lkVM Is Nothing Then Return Nothing Else Return lkVM.SchoolYearOffset
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_SchoolYearOffset_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("ProgressedFrom_SchoolYearOffset", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_SchoolYearOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_SchoolYearOffset")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.View Then
                        ' An offset of 0 is hidden in View mode, while offsets such as -1 or 2 are
                        ' shown.
                        Return If(ProgressedFrom_SchoolYearOffset = 0, False, True)
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select

        End Get
    End Property


    <VSEditor("", "TeacherFirstName", MaxLength:=30)>
    Public ReadOnly Property ProgressedFrom_TeacherFirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TeacherFirstName Value)"
            ' Relayed from the lookup, like the pupil's own names, with the same 30-character
            ' length and empty table argument.
            Dim lkVM = ProgressedFrom_TuitionApplicantLK : If lkVM Is Nothing Then Return Nothing Else Return lkVM.TeacherFirstName
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_TeacherFirstName_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("ProgressedFrom_TeacherFirstName", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_TeacherFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_TeacherFirstName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.View Then
                        Return If(ProgressedFrom_TeacherFirstName = "", False, True)
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select

        End Get
    End Property


    <VSEditor("", "TeacherLastName", MaxLength:=30)>
    Public ReadOnly Property ProgressedFrom_TeacherLastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TeacherLastName Value)"
            Dim lkVM = ProgressedFrom_TuitionApplicantLK : If lkVM Is Nothing Then Return Nothing Else Return lkVM.TeacherLastName
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_TeacherLastName_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("ProgressedFrom_TeacherLastName", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_TeacherLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_TeacherLastName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.View Then
                        ' A teacher last name of Nothing or "" is hidden in View mode.
                        Return If(ProgressedFrom_TeacherLastName = "", False, True)
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' The attribute allows the rate description up to 500 characters, the longest limit in this
    ''' file.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property ProgressedFrom_ActivityRateDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ActivityRateDsc Value)"
            Dim lkVM = ProgressedFrom_TuitionApplicantLK : If lkVM Is Nothing Then Return Nothing Else Return lkVM.ActivityRateDsc
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ActivityRateDsc_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("ProgressedFrom_ActivityRateDsc", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ActivityRateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ActivityRateDsc")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.View Then
                        Return If(ProgressedFrom_ActivityRateDsc = "", False, True)
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select

        End Get
    End Property


    <VSEditor("tblActivityRate", "PupilDuration")>
    Public ReadOnly Property ProgressedFrom_PupilDuration As Integer?
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' A nullable integer from the lookup; it is Nothing when there is no lookup and 1 in
            ' design mode.
            Dim lkVM = ProgressedFrom_TuitionApplicantLK : If lkVM Is Nothing Then Return Nothing Else Return lkVM.PupilDuration
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_PupilDuration_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("ProgressedFrom_PupilDuration", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("PupilDuration", "Pupil Duration")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_PupilDuration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_PupilDuration")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.View Then
                        ' In View mode a duration of 0 is hidden, while 45 is shown.
                        Return If(ProgressedFrom_PupilDuration = 0, False, True)
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' The contact time equivalent is relayed from the lookup with the same pattern: 1 in design
    ''' mode, otherwise the lookup's value, or Nothing when there is no lookup.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeEquiv")>
    Public ReadOnly Property ProgressedFrom_ContactTimeEquiv As Integer?
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' As in every value getter here, the lookup is read once into lkVM before its member
            ' is accessed.
            Dim lkVM = ProgressedFrom_TuitionApplicantLK : If lkVM Is Nothing Then Return Nothing Else Return lkVM.ContactTimeEquiv
        End Get
    End Property

#End Region

End Class
