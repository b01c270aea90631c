Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.IO
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy.XperiosBLL
Imports HtmlAgilityPack


Partial Public Class RemissionEvidenceViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Virtual binding"
    ''' <summary>
    ''' Visible property.
    ''' </summary>
    ''' <remarks>This property is set by the control it is binded to using TortenixBindVisible property.</remarks>
    Public ReadOnly Property TuitionApplicant_DOB_Visible As Boolean
        Get
            ' UserCodeCheckVisibility gets the first say. Hide and Show are final, and only
            ' Notspecified falls through to the view-mode rule below. Any other enum value
            ' hides the field, so a new enum member is hidden by default until a case is added
            ' for it.
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_DOB))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In a search item the date shows only when it has a value. In every other
                    ' view mode it always shows.
                    If Me.ViewMode = ViewModeEnum.SearchItem Then
                        Return TuitionApplicant_DOB.HasValue
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region


    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property TuitionApplicant_SchoolYearOffset As System.Nullable(Of Integer)
        Get
            'Added check for the control property IsDesignMode to enable Kendo Grid design.
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed sample so the grid designer can render a row
                ' without a loaded applicant. At run time IsDesignMode is false and the value
                ' comes from the lookup below.
                Return CType(1, Integer?)

            Else
                ' The ?. makes this return Nothing while TuitionApplicant_TuitionApplicantLK
                ' is not set, instead of throwing. The same holds for every lookup-backed
                ' property in this class.
                Return TuitionApplicant_TuitionApplicantLK?.SchoolYearOffset

            End If
        End Get
    End Property

    ''' <summary>
    ''' Kendo grid column Header text.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_SchoolYearOffset_Label() As String
        Get
            ' The label starts empty and is filled by UserGetLabelDsc through its ByRef
            ' argument when that call succeeds.
            Dim _label As String = ""
            ' A label supplied by UserGetLabelDsc wins. Only when it returns False does the
            ' language lookup supply the header text, keyed by the field name with the English
            ' wording passed alongside.
            If UserGetLabelDsc(NameOf(TuitionApplicant_SchoolYearOffset), _label) = False Then
                _label = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' Visible property.
    ''' </summary>
    ''' <remarks>This property is set by the control it is binded to using TortenixBindVisible property.</remarks>
    Public ReadOnly Property TuitionApplicant_SchoolYearOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_SchoolYearOffset))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.SearchItem Then
                        ' For a Nullable(Of Integer), comparing Nothing with 0 gives Nothing,
                        ' and If treats that as false. So a missing offset keeps the column
                        ' visible, and only an actual zero hides it. The other numeric
                        ' _Visible properties in this class follow the same rule.
                        If TuitionApplicant_SchoolYearOffset = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    <VSEditor("", "TeacherFirstName", MaxLength:=30)>
    Public ReadOnly Property TuitionApplicant_TeacherFirstName As String
        Get
            'Added check for the control property IsDesignMode to enable Kendo Grid design.
            If Bootstrapper.IsDesignMode Then
                Return "(TeacherFirstName Value)"

            Else
                Return TuitionApplicant_TuitionApplicantLK?.TeacherFirstName

            End If
        End Get
    End Property

    ''' <summary>
    ''' Kendo grid column Header text.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_TeacherFirstName_Label() As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc(NameOf(TuitionApplicant_TeacherFirstName), _label) = False Then
                _label = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' Visible property.
    ''' </summary>
    ''' <remarks>This property is set by the control it is binded to using TortenixBindVisible property.</remarks>
    Public ReadOnly Property TuitionApplicant_TeacherFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_TeacherFirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.SearchItem Then
                        ' In VB, a Nothing string compares equal to "", so both a missing and
                        ' an empty teacher name hide the field in a search item.
                        Return (TuitionApplicant_TeacherFirstName <> "")
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    <VSEditor("", "TeacherLastName", MaxLength:=30)>
    Public ReadOnly Property TuitionApplicant_TeacherLastName As String
        Get
            'Added check for the control property IsDesignMode to enable Kendo Grid design.
            If Bootstrapper.IsDesignMode Then
                Return "(TeacherLastName Value)"

            Else
                Return TuitionApplicant_TuitionApplicantLK?.TeacherLastName

            End If
        End Get
    End Property

    ''' <summary>
    ''' Kendo grid column Header text.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_TeacherLastName_Label() As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc(NameOf(TuitionApplicant_TeacherLastName), _label) = False Then
                _label = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' Visible property.
    ''' </summary>
    ''' <remarks>This property is set by the control it is binded to using TortenixBindVisible property.</remarks>
    Public ReadOnly Property TuitionApplicant_TeacherLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_TeacherLastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.SearchItem Then
                        ' A Nothing or empty last name hides the field in a search item, as
                        ' with the first name.
                        Return (TuitionApplicant_TeacherLastName <> "")
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property TuitionApplicant_ActivityRateDsc As String
        Get
            'Added check for the control property IsDesignMode to enable Kendo Grid design.
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityRateDsc Value)"

            Else
                Return TuitionApplicant_TuitionApplicantLK?.ActivityRateDsc

            End If
        End Get
    End Property

    ''' <summary>
    ''' Kendo grid column Header text.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_ActivityRateDsc_Label() As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc(NameOf(TuitionApplicant_ActivityRateDsc), _label) = False Then
                _label = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' Visible property.
    ''' </summary>
    ''' <remarks>This property is set by the control it is binded to using TortenixBindVisible property.</remarks>
    Public ReadOnly Property TuitionApplicant_ActivityRateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_ActivityRateDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.SearchItem Then
                        ' A Nothing or empty activity rate hides the field in a search item.
                        Return (TuitionApplicant_ActivityRateDsc <> "")
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    <VSEditor("tblActivityRate", "PupilDuration")>
    Public ReadOnly Property TuitionApplicant_PupilDuration As System.Nullable(Of Integer)
        Get
            'Added check for the control property IsDesignMode to enable Kendo Grid design.
            If Bootstrapper.IsDesignMode Then
                Return CType(1, Integer?)

            Else
                Return TuitionApplicant_TuitionApplicantLK?.PupilDuration

            End If
        End Get
    End Property

    ''' <summary>
    ''' Kendo grid column Header text.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_PupilDuration_Label() As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc(NameOf(TuitionApplicant_PupilDuration), _label) = False Then
                _label = XperiosLanguage.GetLanguageString("PupilDuration", "Pupil Duration")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' Visible property.
    ''' </summary>
    ''' <remarks>This property is set by the control it is binded to using TortenixBindVisible property.</remarks>
    Public ReadOnly Property TuitionApplicant_PupilDuration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_PupilDuration))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.SearchItem Then
                        ' A Nothing duration takes the Else branch and stays visible; only an
                        ' exact zero hides it.
                        If TuitionApplicant_PupilDuration = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    <VSEditor("tblActivityRate", "ContactTimeEquiv")>
    Public ReadOnly Property TuitionApplicant_ContactTimeEquiv As System.Nullable(Of Single)
        Get
            'Added check for the control property IsDesignMode to enable Kendo Grid design.
            If Bootstrapper.IsDesignMode Then
                Return CType(1, Single?)

            Else
                Return TuitionApplicant_TuitionApplicantLK?.ContactTimeEquiv

            End If
        End Get
    End Property

    ''' <summary>
    ''' Kendo grid column values.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_ContactTimeEquiv_Formatted As String
        Get
            Dim formatted As String = ""
            If UserGetFormattedValue(NameOf(TuitionApplicant_ContactTimeEquiv), formatted) = False Then
                ' String.Format writes an empty string for a Nothing argument, so a missing
                ' value shows as a blank cell rather than failing.
                formatted = String.Format("{0}", TuitionApplicant_ContactTimeEquiv)
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Kendo grid column Header text.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_ContactTimeEquiv_Label() As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc(NameOf(TuitionApplicant_ContactTimeEquiv), _label) = False Then
                _label = XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' Visible property.
    ''' </summary>
    ''' <remarks>This property is set by the control it is binded to using TortenixBindVisible property.</remarks>
    Public ReadOnly Property TuitionApplicant_ContactTimeEquiv_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_ContactTimeEquiv))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.SearchItem Then
                        ' Single is compared with 0 exactly, so a small non-zero value such as
                        ' 0.01 still shows. Nothing stays visible, as with the integer fields.
                        If TuitionApplicant_ContactTimeEquiv = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    <VSEditor("tblActivityRate", "BandTimeEquivType")>
    Public ReadOnly Property TuitionApplicant_BandTimeEquivType As System.Nullable(Of Boolean)
        Get
            'Added check for the control property IsDesignMode to enable Kendo Grid design.
            If Bootstrapper.IsDesignMode Then
                Return CType(False, Boolean?)

            Else
                Return TuitionApplicant_TuitionApplicantLK?.BandTimeEquivType

            End If
        End Get
    End Property

    ''' <summary>
    ''' Kendo grid column Header text.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_BandTimeEquivType_Label() As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc(NameOf(TuitionApplicant_BandTimeEquivType), _label) = False Then
                _label = XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' Visible property.
    ''' </summary>
    ''' <remarks>This property is set by the control it is binded to using TortenixBindVisible property.</remarks>
    Public ReadOnly Property TuitionApplicant_BandTimeEquivType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_BandTimeEquivType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Every view mode returns True. A Boolean has no empty value to test, so
                    ' only a user-code Hide can remove this field.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ListItem : Return True
                        Case ViewModeEnum.SearchItem : Return True
                        Case Else : Return True
                    End Select
                ' Any enum value other than Hide, Show or Notspecified hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property


    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
    Public ReadOnly Property TuitionApplicant_ContactTimeBand1Pupils As System.Nullable(Of Integer)
        Get
            'Added check for the control property IsDesignMode to enable Kendo Grid design.
            If Bootstrapper.IsDesignMode Then
                Return CType(1, Integer?)

            Else
                Return TuitionApplicant_TuitionApplicantLK?.ContactTimeBand1Pupils

            End If
        End Get
    End Property

    ''' <summary>
    ''' Kendo grid column Header text.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_ContactTimeBand1Pupils_Label() As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc(NameOf(TuitionApplicant_ContactTimeBand1Pupils), _label) = False Then
                _label = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Contact Time Band 1 Pupils")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' Visible property.
    ''' </summary>
    ''' <remarks>This property is set by the control it is binded to using TortenixBindVisible property.</remarks>
    Public ReadOnly Property TuitionApplicant_ContactTimeBand1Pupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_ContactTimeBand1Pupils))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.SearchItem Then
                        If TuitionApplicant_ContactTimeBand1Pupils = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    Public ReadOnly Property TuitionApplicant_ContactTimeBand1Duration As System.Nullable(Of Single)
        Get
            'Added check for the control property IsDesignMode to enable Kendo Grid design.
            If Bootstrapper.IsDesignMode Then
                Return CType(1, Single?)

            Else
                Return TuitionApplicant_TuitionApplicantLK?.ContactTimeBand1Duration

            End If
        End Get
    End Property

    ''' <summary>
    ''' Kendo grid column values.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_ContactTimeBand1Duration_Formatted As String
        Get
            Dim formatted As String = ""
            If UserGetFormattedValue(NameOf(TuitionApplicant_ContactTimeBand1Duration), formatted) = False Then
                formatted = String.Format("{0}", TuitionApplicant_ContactTimeBand1Duration)
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Kendo grid column Header text.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_ContactTimeBand1Duration_Label() As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc(NameOf(TuitionApplicant_ContactTimeBand1Duration), _label) = False Then
                _label = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Contact Time Band 1 Duration")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' Visible property.
    ''' </summary>
    ''' <remarks>This property is set by the control it is binded to using TortenixBindVisible property.</remarks>
    Public ReadOnly Property TuitionApplicant_ContactTimeBand1Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_ContactTimeBand1Duration))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.SearchItem Then
                        ' Same zero rule as the other Single fields: only an exact zero hides
                        ' the column in a search item, and Nothing keeps it visible.
                        If TuitionApplicant_ContactTimeBand1Duration = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    Public ReadOnly Property TuitionApplicant_ContactTimeBand2Duration As System.Nullable(Of Single)
        Get
            'Added check for the control property IsDesignMode to enable Kendo Grid design.
            If Bootstrapper.IsDesignMode Then
                Return CType(1, Single?)

            Else
                Return TuitionApplicant_TuitionApplicantLK?.ContactTimeBand2Duration

            End If
        End Get
    End Property

    ''' <summary>
    ''' Kendo grid column values.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_ContactTimeBand2Duration_Formatted As String
        Get
            Dim formatted As String = ""
            If UserGetFormattedValue(NameOf(TuitionApplicant_ContactTimeBand2Duration), formatted) = False Then
                formatted = String.Format("{0}", TuitionApplicant_ContactTimeBand2Duration)
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Kendo grid column Header text.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_ContactTimeBand2Duration_Label() As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc(NameOf(TuitionApplicant_ContactTimeBand2Duration), _label) = False Then
                _label = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Contact Time Band 2 Duration")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' Visible property.
    ''' </summary>
    ''' <remarks>This property is set by the control it is binded to using TortenixBindVisible property.</remarks>
    Public ReadOnly Property TuitionApplicant_ContactTimeBand2Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_ContactTimeBand2Duration))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.SearchItem Then
                        If TuitionApplicant_ContactTimeBand2Duration = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public ReadOnly Property TuitionApplicant_ActivityDsc As String
        Get
            'Added check for the control property IsDesignMode to enable Kendo Grid design.
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityDsc Value)"

            Else
                Return TuitionApplicant_TuitionApplicantLK?.ActivityDsc

            End If
        End Get
    End Property

    ''' <summary>
    ''' Kendo grid column Header text.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_ActivityDsc_Label() As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc(NameOf(TuitionApplicant_ActivityDsc), _label) = False Then
                _label = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' Visible property.
    ''' </summary>
    ''' <remarks>This property is set by the control it is binded to using TortenixBindVisible property.</remarks>
    Public ReadOnly Property TuitionApplicant_ActivityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_ActivityDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Nothing or empty activity hides the field in a search item.
                    If Me.ViewMode = ViewModeEnum.SearchItem Then
                        Return (TuitionApplicant_ActivityDsc <> "")
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    <VSEditor("", "Area")>
    Public ReadOnly Property TuitionApplicant_Area As System.Nullable(Of System.Guid)
        Get
            'Added check for the control property IsDesignMode to enable Kendo Grid design.
            If Bootstrapper.IsDesignMode Then
                Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), System.Guid?)

            Else
                Return TuitionApplicant_TuitionApplicantLK?.Area

            End If
        End Get
    End Property

    ''' <summary>
    ''' Kendo grid column Header text.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_Area_Label() As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc(NameOf(TuitionApplicant_Area), _label) = False Then
                _label = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' Visible property.
    ''' </summary>
    ''' <remarks>This property is set by the control it is binded to using TortenixBindVisible property.</remarks>
    Public ReadOnly Property TuitionApplicant_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_Area))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.SearchItem Then
                        ' In a search item the field shows whenever the Guid has a value.
                        ' Unlike the integer fields, there is no zero test here.
                        Return TuitionApplicant_Area.HasValue
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    <VSEditor("", "RequestedArea")>
    Public ReadOnly Property TuitionApplicant_RequestedArea As System.Nullable(Of System.Guid)
        Get
            'Added check for the control property IsDesignMode to enable Kendo Grid design.
            If Bootstrapper.IsDesignMode Then
                Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), System.Guid?)

            Else
                Return TuitionApplicant_TuitionApplicantLK?.RequestedArea

            End If
        End Get
    End Property

    ''' <summary>
    ''' Kendo grid column Header text.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_RequestedArea_Label() As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc(NameOf(TuitionApplicant_RequestedArea), _label) = False Then
                _label = XperiosLanguage.GetLanguageString("RequestedArea", "Requested Area")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' Visible property.
    ''' </summary>
    ''' <remarks>This property is set by the control it is binded to using TortenixBindVisible property.</remarks>
    Public ReadOnly Property TuitionApplicant_RequestedArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_RequestedArea))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.SearchItem Then
                        Return TuitionApplicant_RequestedArea.HasValue
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property AttachmentNotSupported As String
        Get
            ' This message is only read from the language lookup, with no user-code override,
            ' unlike the field labels above.
            Return XperiosLanguage.GetLanguageString("EvidenceNotSupported", "This Evidence type is not viewable in Xperios. Click the folder icon to open the evidence on your computer.")
        End Get
    End Property

    Public ReadOnly Property OpenAttachment_ToolTip As String
        Get
            ' Image, YouTube and Word share the browser wording. Keep this list in step with
            ' OpenAttachmentIconPath, or the tooltip and icon will disagree for the same
            ' evidence.
            Select Case MediaTypeNo
                Case MediaTypeNoEnum.Image, MediaTypeNoEnum.YouTube, MediaTypeNoEnum.Word
                    Return XperiosLanguage.GetLanguageString("OpenEvidence_Label", "Open Evidence in Browser")
                Case Else
                    Return XperiosLanguage.GetLanguageString("OpenEvidence_ToolTip", "Open Evidence File")
            End Select
        End Get
    End Property


    Public ReadOnly Property EventEvidenceDsc As String
        Get
            ' This exposes RemissionEvidenceDsc under a second name, so bindings to either
            ' name show the same text.
            Return RemissionEvidenceDsc
        End Get
    End Property


    Public ReadOnly Property EvidenceIconPath As String
        Get
            ' These are resource keys, not file paths, and they must match the icon names the
            ' views look up. Word and Spreadsheet use the keys "Word" and "DataImport" rather
            ' than the "...Icon" pattern. Anything unmatched, including None, gets "Attach".
            Select Case Me.MediaTypeNo
                Case MediaTypeNoEnum.Image : Return "ImageIcon"
                Case MediaTypeNoEnum.Audio : Return "AudioIcon"
                Case MediaTypeNoEnum.Video : Return "VideoIcon"
                Case MediaTypeNoEnum.Text : Return "TextIcon"
                Case MediaTypeNoEnum.PDF : Return "PDFIcon"
                Case MediaTypeNoEnum.YouTube : Return "YouTubeIcon"
                Case MediaTypeNoEnum.Word : Return "Word"
                Case MediaTypeNoEnum.Spreadsheet : Return "DataImport"
                Case Else : Return "Attach"
            End Select
        End Get
    End Property


    Public ReadOnly Property OpenAttachmentIconPath As String
        Get
            Select Case MediaTypeNo
                ' Same three kinds as OpenAttachment_ToolTip. Adding a kind to one list but
                ' not the other splits the icon from its tooltip.
                Case MediaTypeNoEnum.Image, MediaTypeNoEnum.YouTube, MediaTypeNoEnum.Word
                    Return "OpenEvidenceImage"
                Case Else
                    Return "OpenAttachment"
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Do not confuse with MediaType. This is a calculated property used only by the application
    ''' </summary>
    Public ReadOnly Property MediaTypeNo As MediaTypeNoEnum
        Get
            ' A MediaType of Nothing is read as "", so only the link test can match.
            Dim MediaType As String = If(Me.MediaType, "")
            ' The tests run in order and the first match wins. The prefix tests compare
            ' lowercased text, so "Image/PNG" still counts as Image. The Length guards stop
            ' Substring from throwing on short values such as "img".
            If MediaType.Length >= 5 AndAlso MediaType.Substring(0, 5).ToLower = "image" Then
                Return MediaTypeNoEnum.Image

            ElseIf MediaType.Length >= 5 AndAlso MediaType.Substring(0, 5).ToLower = "audio" Then
                Return MediaTypeNoEnum.Audio

            ElseIf MediaType.Length >= 5 AndAlso MediaType.Substring(0, 5).ToLower = "video" Then
                Return MediaTypeNoEnum.Video

            ElseIf MediaType.Length >= 4 AndAlso MediaType.Substring(0, 4).ToLower = "text" Then
                Return MediaTypeNoEnum.Text

            ElseIf MediaType.ToLower = "application/pdf" Then
                ' This is an exact match after lowercasing, so a value with parameters
                ' appended does not count as PDF.
                Return MediaTypeNoEnum.PDF

            ElseIf MediaType.Contains(".doc") OrElse MediaType.Contains("officedocument.word") Then
                ' Contains is case-sensitive here, unlike the prefix tests above. ".docx" also
                ' contains ".doc", so both map to Word. The OpenXML word type matches on
                ' "officedocument.word".
                Return MediaTypeNoEnum.Word

            ElseIf MediaType.Contains(".xls") OrElse MediaType.Contains("officedocument.spre") Then
                ' The OpenXML spreadsheet type matches on "officedocument.spre". ".xlsx" also
                ' contains ".xls". Both tests are case-sensitive.
                Return MediaTypeNoEnum.Spreadsheet

            ElseIf LinkURL <> "" AndAlso LinkURL.ToLower.IndexOf("youtube") <> 0 Then
                ' This is reached only when no MediaType test matched, so a link is judged
                ' YouTube solely from LinkURL. The <> "" comparison is also false for a
                ' Nothing LinkURL, so a missing link falls to None.
                Return MediaTypeNoEnum.YouTube

            Else
                ' None gives the "Attach" icon, the file-style open tooltip and an empty
                ' extension from GetExtension.
                Return MediaTypeNoEnum.None

            End If
        End Get
    End Property


    Public Function GetYoutubeURI() As String
        Try
            ' The "youtube" host is tested before "youtu.be". A short youtu.be link does not
            ' contain "youtube", so it reaches the second branch. A Nothing LinkURL throws on
            ' Contains and is handled by the Catch below.
            If LinkURL.Contains("youtube") Then
                'Youtube url is saved like https://www.youtube.com/watch?v=3bhvg1sD1Uw
                'Link needs to be https://www.youtube.com/embed/3bhvg1sD1Uw for the share link to work
                Dim youtubeID As String = LinkURL.Substring(LinkURL.IndexOf("=") + 1)

                ' The ID is everything after the first "=" in the whole link, so v must be the
                ' first query parameter. For example, watch?v=abc123&t=10 gives "abc123&t=10",
                ' and cutting at "&" leaves "abc123".
                If youtubeID.Contains("&") Then
                    youtubeID = youtubeID.Split("&").First
                End If

                Return $"https://www.youtube.com/embed/{youtubeID}" & "?&autoplay=1&rel=0"

            ElseIf LinkURL.Contains("youtu.be") Then
                'Youtube url is saved like https://youtu.be/mp2qdD6t3-E?t=236
                'Link needs to be https://www.youtube.com/embed/mp2qdD6t3-E for the share link to work
                Dim youtubeID As String = LinkURL.Substring(LinkURL.LastIndexOf("/") + 1)

                If youtubeID.Contains("?") Then
                    youtubeID = youtubeID.Split("?").First
                End If

                ' Both branches produce the same embed form, so the views get one address
                ' shape whichever link style was stored.
                Return $"https://www.youtube.com/embed/{youtubeID}" & "?&autoplay=1&rel=0"

            End If

            ' A link on neither host is returned unchanged, so callers can use the result for
            ' any link, not only YouTube ones.
            Return LinkURL
        Catch ex As Exception
            ' Any failure while parsing returns the link as stored, including Nothing, rather
            ' than raising to the view.
            Return LinkURL
        End Try
    End Function

    Private Function GetExtension() As String
        Select Case MediaTypeNo
            Case MediaTypeNoEnum.Image, MediaTypeNoEnum.Audio, MediaTypeNoEnum.Video, MediaTypeNoEnum.PDF
                ' The extension is the subtype after "/". For example, "image/png" gives
                ' ".png" and "application/pdf" gives ".pdf". If there is no "/", IndexOf
                ' returns -1 and the whole MediaType is used, so "png" also gives ".png".
                Dim pos As Integer = MediaType.IndexOf("/")
                Dim ext As String = MediaType.Substring(pos + 1)

                ' MediaType needs at least one character after "/", because ext(0) on an empty
                ' string throws IndexOutOfRangeException.
                If Not ext(0) = "." Then
                    Return "." & ext
                End If
            Case MediaTypeNoEnum.Word
                ' The OpenXML word type carries no usable extension text, so ".docx" is
                ' returned directly.
                If MediaType.Contains("officedocument.word") Then
                    Return ".docx"
                Else
                    ' Otherwise MediaType matched on ".doc" and is returned unchanged as the
                    ' extension.
                    Return MediaType
                End If
            Case MediaTypeNoEnum.Spreadsheet
                If MediaType.Contains("officedocument.spre") Then
                    ' The OpenXML spreadsheet type maps to ".xlsx" in the same way as Word.
                    Return ".xlsx"

                Else
                    ' Otherwise MediaType matched on ".xls" and is returned unchanged.
                    Return MediaType
                End If
        End Select

        ' Text, YouTube and None have no case above and always end here with an empty
        ' extension.
        Return ""
    End Function

    Private Function nui(Param As Object) As Task(Of CommandReplyContext)
        ' This passes Param straight to the base ProcessCommandAsync and returns its task
        ' without awaiting it, so any exception surfaces in the caller that awaits the task.
        Return MyBase.ProcessCommandAsync(Param)
    End Function

End Class
