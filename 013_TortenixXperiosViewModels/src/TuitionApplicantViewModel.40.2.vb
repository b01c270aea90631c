Imports Tortenix.Core
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.Models
Imports Zendevio.Models
Imports System.ComponentModel

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Public Control Status Members & Methods - TeacherID_TravelBase_Visible"

#Region "TeacherID_TravelBase_Visible"

    ''' <summary>
    ''' Every TeacherID_ value in this part is read-only and comes from TeacherID_TeacherLK. Each
    ''' field also has a _Label, a _Visible and, for dates, a _Formatted property, and each of those
    ''' asks user code first before applying its own default.
    ''' </summary>
    Public ReadOnly Property TeacherID_TravelBase_Visible As Boolean

        Get

            ' The name passed through NameOf is the key user code is asked with, so renaming the
            ' property changes what user code receives.
            Select Case Me.UserCodeCheckVisibility(NameOf(TeacherID_TravelBase))

                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                ' Under Normal, only ViewMode.View hides an empty field. Any other mode shows it
                ' whether it holds a value or not.
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's = treats a Nothing string as equal to "", so a missing linked
                        ' teacher, a Nothing TravelBase and an empty one all hide the field in
                        ' View mode. An Is Nothing test here would let an empty string show
                        ' instead.
                        If TeacherID_TravelBase = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                ' Any result other than Invisible, Visible or Normal hides the field. A new
                ' CheckVisibilityEnum member therefore hides every field in this part until a case
                ' is added for it.
                Case Else
                    Return False

            End Select

        End Get
    End Property ' End Control Visibility ''

#End Region

#End Region

#Region "TeacherID_Area Member"

    ''' <summary>
    ''' VS Editor Field Area * Defined in: tblTeacher => Area *
    ''' </summary>
    <VSEditor("tblTeacher", "Area")>
    Public ReadOnly Property TeacherID_Area As System.Nullable(Of Guid)
        Get
            ' Design mode returns a fixed value before TeacherID_TeacherLK is read, so no teacher
            ' has to be loaded. Because that value is not Nothing, the field counts as filled when
            ' visibility is checked.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000") '(Area Value)
            End If

            ' ?. yields Nothing when there is no linked teacher, which a caller cannot tell apart
            ' from an Area that is Nothing.
            Return TeacherID_TeacherLK?.Area
        End Get
    End Property

#End Region

#Region "Public Control Status Members & Methods - TeacherID_Area"

    ''' <summary>
    ''' Returns Label Name *TableName:[Area] *PropertyName:TeacherID_Area
    ''' </summary>

#Region "TeacherID_Area_Label"
    Public ReadOnly Property TeacherID_Area_Label As String
        Get
            Dim labelDsc As String = ""
            ' UserGetLabelDsc is asked first. Only when it returns False does the label come from
            ' XperiosLanguage, keyed by the field's short name rather than the property name.
            If UserGetLabelDsc(NameOf(TeacherID_Area), labelDsc) = False Then
                'Xperios's Area
                labelDsc = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return labelDsc
        End Get
    End Property
#End Region

    '** Control Visibility **
    'If no user code then check v_tortenix.IDCheckVisibilityEnum:
    '	Case Invisible
    '		Return False
    '	Case Visible
    '		Return True
    '	Case Normal
    '		If View Mode then, check if the field has value, if so return True else return False
    '		If Edit Mode then return True
    '	Case Else (If Not found)
    '		Return False
#Region "TeacherID_Area_Visible"
    ''' <summary>
    ''' In View mode under Normal, the Area field is shown only when TeacherID_Area has a value.
    ''' </summary>
    Public ReadOnly Property TeacherID_Area_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(TeacherID_Area))

                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For a Nullable(Of Guid), Is Nothing is True only when no value is held,
                        ' so any Guid that is present shows the field.
                        If TeacherID_Area Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                ' Results outside the three listed cases hide the field, as they do for every
                ' field here.
                Case Else
                    Return False

            End Select

        End Get
    End Property ' End Control Visibility ''
#End Region

#End Region ' End FK Control Status

#Region "TeacherID_Faculty Member"

    ''' <summary>
    ''' VS Editor Field Faculty * Defined in: tblTeacher => Faculty *
    ''' </summary>
    <VSEditor("tblTeacher", "Faculty")>
    Public ReadOnly Property TeacherID_Faculty As System.Nullable(Of Guid)
        Get
            ' Design mode skips TeacherID_TeacherLK and returns a value that is not Nothing.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000") '(Faculty Value)
            End If

            ' Nothing when there is no linked teacher, which hides the field in View mode.
            Return TeacherID_TeacherLK?.Faculty
        End Get
    End Property

#End Region

#Region "Public Control Status Members & Methods - TeacherID_Faculty"

    ''' <summary>
    ''' Returns Label Name *TableName:[Faculty] *PropertyName:TeacherID_Faculty
    ''' </summary>

#Region "TeacherID_Faculty_Label"
    Public ReadOnly Property TeacherID_Faculty_Label As String
        Get
            Dim labelDsc As String = ""
            ' User code wins. Otherwise the label comes from the "Faculty" language key.
            If UserGetLabelDsc(NameOf(TeacherID_Faculty), labelDsc) = False Then
                'Xperios's Faculty
                labelDsc = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Faculty", "Faculty")
            End If
            Return labelDsc
        End Get
    End Property
#End Region

    '** Control Visibility **
    'If no user code then check v_tortenix.IDCheckVisibilityEnum:
    '	Case Invisible
    '		Return False
    '	Case Visible
    '		Return True
    '	Case Normal
    '		If View Mode then, check if the field has value, if so return True else return False
    '		If Edit Mode then return True
    '	Case Else (If Not found)
    '		Return False
#Region "TeacherID_Faculty_Visible"
    ''' <summary>
    ''' Shown in View mode only when TeacherID_Faculty has a value. Edit and other modes always show
    ''' it under Normal.
    ''' </summary>
    Public ReadOnly Property TeacherID_Faculty_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(TeacherID_Faculty))

                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If TeacherID_Faculty Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property ' End Control Visibility ''
#End Region

#End Region ' End FK Control Status

#Region "TeacherID_LineManager Member"

    ''' <summary>
    ''' VS Editor Field LineManager * Defined in: tblTeacher => LineManager *
    ''' </summary>
    <VSEditor("tblTeacher", "LineManager")>
    Public ReadOnly Property TeacherID_LineManager As System.Nullable(Of Guid)
        Get
            ' Design mode returns a value that is not Nothing, so the field shows in the designer.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000") '(LineManager Value)
            End If

            ' Nothing when there is no linked teacher.
            Return TeacherID_TeacherLK?.LineManager
        End Get
    End Property

#End Region

#Region "Public Control Status Members & Methods - TeacherID_LineManager"

    ''' <summary>
    ''' Returns Label Name *TableName:[LineManager] *PropertyName:TeacherID_LineManager
    ''' </summary>

#Region "TeacherID_LineManager_Label"
    Public ReadOnly Property TeacherID_LineManager_Label As String
        Get
            Dim labelDsc As String = ""
            ' The "LineManager" key is the field name without the TeacherID_ prefix, like the
            ' other label keys in this part.
            If UserGetLabelDsc(NameOf(TeacherID_LineManager), labelDsc) = False Then
                'Xperios's LineManager
                labelDsc = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("LineManager", "Line Manager")
            End If
            Return labelDsc
        End Get
    End Property
#End Region

    '** Control Visibility **
    'If no user code then check v_tortenix.IDCheckVisibilityEnum:
    '	Case Invisible
    '		Return False
    '	Case Visible
    '		Return True
    '	Case Normal
    '		If View Mode then, check if the field has value, if so return True else return False
    '		If Edit Mode then return True
    '	Case Else (If Not found)
    '		Return False
#Region "TeacherID_LineManager_Visible"
    ''' <summary>
    ''' Shown in View mode only when TeacherID_LineManager has a value.
    ''' </summary>
    Public ReadOnly Property TeacherID_LineManager_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(TeacherID_LineManager))

                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If TeacherID_LineManager Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property ' End Control Visibility ''
#End Region

#End Region ' End FK Control Status

#Region "TeacherID_VisionModerator Member"

    ''' <summary>
    ''' VS Editor Field VisionModerator * Defined in: tblTeacher => VisionModerator *
    ''' </summary>
    <VSEditor("tblTeacher", "VisionModerator")>
    Public ReadOnly Property TeacherID_VisionModerator As Boolean
        Get
            ' Design mode returns False, which still leaves the field visible under Normal.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False '(VisionModerator Value)
            End If

            ' The value is taken from TeacherID_TeacherLK as it stands.
            Return TeacherID_TeacherLK?.VisionModerator
        End Get
    End Property

#End Region

#Region "Public Control Status Members & Methods - TeacherID_VisionModerator"

    ''' <summary>
    ''' Returns Label Name *TableName:[VisionModerator] *PropertyName:TeacherID_VisionModerator
    ''' </summary>

#Region "TeacherID_VisionModerator_Label"
    Public ReadOnly Property TeacherID_VisionModerator_Label As String
        Get
            Dim labelDsc As String = ""
            ' User code wins. Otherwise the label comes from the "VisionModerator" language key.
            If UserGetLabelDsc(NameOf(TeacherID_VisionModerator), labelDsc) = False Then
                'Xperios's VisionModerator
                labelDsc = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("VisionModerator", "Vision Moderator")
            End If
            Return labelDsc
        End Get
    End Property
#End Region

    '** Control Visibility **
    'If no user code then check v_tortenix.IDCheckVisibilityEnum:
    '	Case Invisible
    '		Return False
    '	Case Visible
    '		Return True
    '	Case Normal
    '		Return True
    '	Case Else (If Not found)
    '		Return False
#Region "TeacherID_VisionModerator_Visible"
    ''' <summary>
    ''' Unlike the value fields, this flag has no empty check, so only Invisible or an unmatched
    ''' result hides it.
    ''' </summary>
    Public ReadOnly Property TeacherID_VisionModerator_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(TeacherID_VisionModerator))

                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    ' A Boolean always holds True or False, so there is no empty case to hide on.
                    ' Normal shows this field in View and in every other mode, and a False value
                    ' stays visible.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property ' End Control Visibility ''
#End Region

#End Region ' End Boolean Control Status

#Region "TeacherID_VisionAdministrator Member"

    ''' <summary>
    ''' VS Editor Field VisionAdministrator * Defined in: tblTeacher => VisionAdministrator *
    ''' </summary>
    <VSEditor("tblTeacher", "VisionAdministrator")>
    Public ReadOnly Property TeacherID_VisionAdministrator As Boolean
        Get
            ' Design mode returns False without reading TeacherID_TeacherLK.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False '(VisionAdministrator Value)
            End If

            Return TeacherID_TeacherLK?.VisionAdministrator
        End Get
    End Property

#End Region

#Region "Public Control Status Members & Methods - TeacherID_VisionAdministrator"

    ''' <summary>
    ''' Returns Label Name *TableName:[VisionAdministrator] *PropertyName:TeacherID_VisionAdministrator
    ''' </summary>

#Region "TeacherID_VisionAdministrator_Label"
    Public ReadOnly Property TeacherID_VisionAdministrator_Label As String
        Get
            Dim labelDsc As String = ""
            ' User code wins. Otherwise the label comes from the "VisionAdministrator" language
            ' key.
            If UserGetLabelDsc(NameOf(TeacherID_VisionAdministrator), labelDsc) = False Then
                'Xperios's VisionAdministrator
                labelDsc = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("VisionAdministrator", "Vision Administrator")
            End If
            Return labelDsc
        End Get
    End Property
#End Region

    '** Control Visibility **
    'If no user code then check v_tortenix.IDCheckVisibilityEnum:
    '	Case Invisible
    '		Return False
    '	Case Visible
    '		Return True
    '	Case Normal
    '		Return True
    '	Case Else (If Not found)
    '		Return False
#Region "TeacherID_VisionAdministrator_Visible"
    ''' <summary>
    ''' Like the moderator flag, this flag is hidden only by Invisible or an unmatched result.
    ''' </summary>
    Public ReadOnly Property TeacherID_VisionAdministrator_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(TeacherID_VisionAdministrator))

                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    ' As with the moderator flag, False counts as a value, so both branches under
                    ' Normal show the field.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property ' End Control Visibility ''
#End Region

#End Region ' End Boolean Control Status

#Region "TeacherID_DBSCheck Member"

    ''' <summary>
    ''' VS Editor Field DBSCheck * Defined in: tblTeacher => DBSCheck *
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheck")>
    Public ReadOnly Property TeacherID_DBSCheck As System.Nullable(Of Date)
        Get
            ' Design mode returns a fixed date, so the _Formatted and _Visible properties have a
            ' value to work with.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000") '(DBSCheck Value)
            End If

            ' Nothing when there is no linked teacher or no DBSCheck date.
            Return TeacherID_TeacherLK?.DBSCheck
        End Get
    End Property

#End Region

#Region "Public Control Status Members & Methods - TeacherID_DBSCheck"

    ''' <summary>
    ''' Returns Formatted Value *TableName:[DBSCheck] *PropertyName:TeacherID_DBSCheck
    ''' </summary>

#Region "TeacherID_DBSCheck_Formatted"
    Public ReadOnly Property TeacherID_DBSCheck_Formatted As String
        Get
            Dim formatValue As String = ""
            ' When UserGetFormattedValue returns True, formatValue is returned as it stands after
            ' that call and the default pattern below is skipped. When it returns False and the
            ' date is Nothing, the empty branch leaves formatValue as "", so the result is an
            ' empty string, never Nothing.
            If UserGetFormattedValue(NameOf(TeacherID_DBSCheck), formatValue) = False Then


                'Text formatting
                If TeacherID_DBSCheck Is Nothing Then
                Else
                    ' dd-MMM-yy gives a two-digit day, the month name abbreviated by the current
                    ' UI culture and a two-digit year, joined by hyphens. Years a century apart
                    ' print alike. The month name follows CurrentUICulture, not CurrentCulture.
                    ' The nullable is boxed as its underlying Date, so the pattern applies to it.
                    formatValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheck)
                End If
            End If
            Return formatValue
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Returns Label Name *TableName:[DBSCheck] *PropertyName:TeacherID_DBSCheck
    ''' </summary>

#Region "TeacherID_DBSCheck_Label"
    Public ReadOnly Property TeacherID_DBSCheck_Label As String
        Get
            Dim labelDsc As String = ""
            ' User code wins. Otherwise the label comes from the "DBSCheck" language key.
            If UserGetLabelDsc(NameOf(TeacherID_DBSCheck), labelDsc) = False Then
                'Xperios's DBSCheck
                labelDsc = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("DBSCheck", "DBSCheck")
            End If
            Return labelDsc
        End Get
    End Property
#End Region

    '** Control Visibility **
    'If no user code then check v_tortenix.IDCheckVisibilityEnum:
    '	Case Invisible
    '		Return False
    '	Case Visible
    '		Return True
    '	Case Normal
    '		If View Mode then, check if the field has value, if so return True else return False
    '		If Edit Mode then return True
    '	Case Else (If Not found)
    '		Return False
#Region "TeacherID_DBSCheck_Visible"
    ''' <summary>
    ''' Shown in View mode only when TeacherID_DBSCheck has a value.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheck_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(TeacherID_DBSCheck))

                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' HasValue decides this, not the date itself, so any stored date shows the
                        ' field.
                        If TeacherID_DBSCheck Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property ' End Control Visibility ''
#End Region

#End Region ' End Date Control Status

#Region "TeacherID_DBSCheckSubmit Member"

    ''' <summary>
    ''' VS Editor Field DBSCheckSubmit * Defined in: tblTeacher => DBSCheckSubmit *
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckSubmit")>
    Public ReadOnly Property TeacherID_DBSCheckSubmit As System.Nullable(Of Date)
        Get
            ' Design mode returns a fixed date without reading TeacherID_TeacherLK.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000") '(DBSCheckSubmit Value)
            End If

            Return TeacherID_TeacherLK?.DBSCheckSubmit
        End Get
    End Property

#End Region

#Region "Public Control Status Members & Methods - TeacherID_DBSCheckSubmit"

    ''' <summary>
    ''' Returns Formatted Value *TableName:[DBSCheckSubmit] *PropertyName:TeacherID_DBSCheckSubmit
    ''' </summary>

#Region "TeacherID_DBSCheckSubmit_Formatted"
    Public ReadOnly Property TeacherID_DBSCheckSubmit_Formatted As String
        Get
            Dim formatValue As String = ""
            ' A True result from user code replaces the default format entirely. A False result
            ' with no date gives "".
            If UserGetFormattedValue(NameOf(TeacherID_DBSCheckSubmit), formatValue) = False Then


                'Text formatting
                If TeacherID_DBSCheckSubmit Is Nothing Then
                Else
                    ' Same dd-MMM-yy pattern and UI culture as the other dates, so all the dates
                    ' here read alike.
                    formatValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheckSubmit)
                End If
            End If
            Return formatValue
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Returns Label Name *TableName:[DBSCheckSubmit] *PropertyName:TeacherID_DBSCheckSubmit
    ''' </summary>

#Region "TeacherID_DBSCheckSubmit_Label"
    Public ReadOnly Property TeacherID_DBSCheckSubmit_Label As String
        Get
            Dim labelDsc As String = ""
            ' User code wins. Otherwise the label comes from the "DBSCheckSubmit" language key.
            If UserGetLabelDsc(NameOf(TeacherID_DBSCheckSubmit), labelDsc) = False Then
                'Xperios's DBSCheckSubmit
                labelDsc = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("DBSCheckSubmit", "DBSCheck Submit")
            End If
            Return labelDsc
        End Get
    End Property
#End Region

    '** Control Visibility **
    'If no user code then check v_tortenix.IDCheckVisibilityEnum:
    '	Case Invisible
    '		Return False
    '	Case Visible
    '		Return True
    '	Case Normal
    '		If View Mode then, check if the field has value, if so return True else return False
    '		If Edit Mode then return True
    '	Case Else (If Not found)
    '		Return False
#Region "TeacherID_DBSCheckSubmit_Visible"
    ''' <summary>
    ''' Shown in View mode only when TeacherID_DBSCheckSubmit has a value.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckSubmit_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(TeacherID_DBSCheckSubmit))

                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If TeacherID_DBSCheckSubmit Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property ' End Control Visibility ''
#End Region

#End Region ' End Date Control Status

#Region "TeacherID_DBSCheckRef Member"

    ''' <summary>
    ''' VS Editor Field DBSCheckRef * Defined in: tblTeacher => DBSCheckRef *
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)>
    Public ReadOnly Property TeacherID_DBSCheckRef As String
        Get
            ' Design mode returns non-empty text, so the = "" check treats the field as filled.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(DBSCheckRef Value)" '(DBSCheckRef Value)
            End If

            ' Nothing when there is no linked teacher. The visibility check treats that the same
            ' as "".
            Return TeacherID_TeacherLK?.DBSCheckRef
        End Get
    End Property

#End Region

#Region "Public Control Status Members & Methods - TeacherID_DBSCheckRef"

    ''' <summary>
    ''' Returns Label Name *TableName:[DBSCheckRef] *PropertyName:TeacherID_DBSCheckRef
    ''' </summary>

#Region "TeacherID_DBSCheckRef_Label"
    Public ReadOnly Property TeacherID_DBSCheckRef_Label As String
        Get
            Dim labelDsc As String = ""
            ' User code wins. Otherwise the label comes from the "DBSCheckRef" language key.
            If UserGetLabelDsc(NameOf(TeacherID_DBSCheckRef), labelDsc) = False Then
                'Xperios's DBSCheckRef
                labelDsc = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("DBSCheckRef", "DBSCheck Ref")
            End If
            Return labelDsc
        End Get
    End Property
#End Region

    '** Control Visibility **
    'If no user code then check v_tortenix.IDCheckVisibilityEnum:
    '	Case Invisible
    '		Return False
    '	Case Visible
    '		Return True
    '	Case Normal
    '		If View Mode then, check if the field has value, if so return True else return False
    '		If Edit Mode then return True
    '	Case Else (If Not found)
    '		Return False
#Region "TeacherID_DBSCheckRef_Visible"
    ''' <summary>
    ''' Under Normal, View mode hides this field when it is Nothing or "".
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckRef_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(TeacherID_DBSCheckRef))

                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' As with the other string fields, = "" is also True for Nothing, so
                        ' DBSCheckRef hides in View mode both when it is blank and when there is
                        ' no linked teacher.
                        If TeacherID_DBSCheckRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property ' End Control Visibility ''
#End Region

#End Region ' End String Control Status

#Region "TeacherID_DBSFormSentToContactDate Member"

    ''' <summary>
    ''' VS Editor Field DBSFormSentToContactDate * Defined in: tblTeacher => DBSFormSentToContactDate *
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormSentToContactDate")>
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate As System.Nullable(Of Date)
        Get
            ' Design mode returns a fixed date without reading TeacherID_TeacherLK.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000") '(DBSFormSentToContactDate Value)
            End If

            Return TeacherID_TeacherLK?.DBSFormSentToContactDate
        End Get
    End Property

#End Region

#Region "Public Control Status Members & Methods - TeacherID_DBSFormSentToContactDate"

    ''' <summary>
    ''' Returns Formatted Value *TableName:[DBSFormSentToContactDate] *PropertyName:TeacherID_DBSFormSentToContactDate
    ''' </summary>

#Region "TeacherID_DBSFormSentToContactDate_Formatted"
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Formatted As String
        Get
            Dim formatValue As String = ""
            ' A True result from user code replaces the default format. A False result with no
            ' date gives "".
            If UserGetFormattedValue(NameOf(TeacherID_DBSFormSentToContactDate), formatValue) = False Then


                'Text formatting
                If TeacherID_DBSFormSentToContactDate Is Nothing Then
                Else
                    ' Two-digit day, UI-culture month abbreviation and two-digit year, as for the
                    ' other dates.
                    formatValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormSentToContactDate)
                End If
            End If
            Return formatValue
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Returns Label Name *TableName:[DBSFormSentToContactDate] *PropertyName:TeacherID_DBSFormSentToContactDate
    ''' </summary>

#Region "TeacherID_DBSFormSentToContactDate_Label"
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Label As String
        Get
            Dim labelDsc As String = ""
            ' User code wins. Otherwise the label comes from the "DBSFormSentToContactDate"
            ' language key.
            If UserGetLabelDsc(NameOf(TeacherID_DBSFormSentToContactDate), labelDsc) = False Then
                'Xperios's DBSFormSentToContactDate
                labelDsc = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
            End If
            Return labelDsc
        End Get
    End Property
#End Region

    '** Control Visibility **
    'If no user code then check v_tortenix.IDCheckVisibilityEnum:
    '	Case Invisible
    '		Return False
    '	Case Visible
    '		Return True
    '	Case Normal
    '		If View Mode then, check if the field has value, if so return True else return False
    '		If Edit Mode then return True
    '	Case Else (If Not found)
    '		Return False
#Region "TeacherID_DBSFormSentToContactDate_Visible"
    ''' <summary>
    ''' Shown in View mode only when TeacherID_DBSFormSentToContactDate has a value.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(TeacherID_DBSFormSentToContactDate))

                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If TeacherID_DBSFormSentToContactDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property ' End Control Visibility ''
#End Region

#End Region ' End Date Control Status

#Region "TeacherID_DBSFormReturnedFromContactDate Member"

    ''' <summary>
    ''' VS Editor Field DBSFormReturnedFromContactDate * Defined in: tblTeacher => DBSFormReturnedFromContactDate *
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate As System.Nullable(Of Date)
        Get
            ' Design mode returns a fixed date without reading TeacherID_TeacherLK.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000") '(DBSFormReturnedFromContactDate Value)
            End If

            Return TeacherID_TeacherLK?.DBSFormReturnedFromContactDate
        End Get
    End Property

#End Region

#Region "Public Control Status Members & Methods - TeacherID_DBSFormReturnedFromContactDate"

    ''' <summary>
    ''' Returns Formatted Value *TableName:[DBSFormReturnedFromContactDate] *PropertyName:TeacherID_DBSFormReturnedFromContactDate
    ''' </summary>

#Region "TeacherID_DBSFormReturnedFromContactDate_Formatted"
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Formatted As String
        Get
            Dim formatValue As String = ""
            ' A True result from user code replaces the default format. A False result with no
            ' date gives "".
            If UserGetFormattedValue(NameOf(TeacherID_DBSFormReturnedFromContactDate), formatValue) = False Then


                'Text formatting
                If TeacherID_DBSFormReturnedFromContactDate Is Nothing Then
                Else
                    ' Same dd-MMM-yy pattern under CurrentUICulture as the other dates.
                    formatValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormReturnedFromContactDate)
                End If
            End If
            Return formatValue
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Returns Label Name *TableName:[DBSFormReturnedFromContactDate] *PropertyName:TeacherID_DBSFormReturnedFromContactDate
    ''' </summary>

#Region "TeacherID_DBSFormReturnedFromContactDate_Label"
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Label As String
        Get
            Dim labelDsc As String = ""
            ' User code wins. Otherwise the label comes from the "DBSFormReturnedFromContactDate"
            ' language key.
            If UserGetLabelDsc(NameOf(TeacherID_DBSFormReturnedFromContactDate), labelDsc) = False Then
                'Xperios's DBSFormReturnedFromContactDate
                labelDsc = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
            End If
            Return labelDsc
        End Get
    End Property
#End Region

    '** Control Visibility **
    'If no user code then check v_tortenix.IDCheckVisibilityEnum:
    '	Case Invisible
    '		Return False
    '	Case Visible
    '		Return True
    '	Case Normal
    '		If View Mode then, check if the field has value, if so return True else return False
    '		If Edit Mode then return True
    '	Case Else (If Not found)
    '		Return False
#Region "TeacherID_DBSFormReturnedFromContactDate_Visible"
    ''' <summary>
    ''' Shown in View mode only when TeacherID_DBSFormReturnedFromContactDate has a value.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(TeacherID_DBSFormReturnedFromContactDate))

                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If TeacherID_DBSFormReturnedFromContactDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property ' End Control Visibility ''
#End Region

#End Region ' End Date Control Status

#Region "TeacherID_DBSCheckNotes Member"

    ''' <summary>
    ''' VS Editor Field DBSCheckNotes * Defined in: tblTeacher => DBSCheckNotes *
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_DBSCheckNotes As String
        Get
            ' Design mode returns non-empty text, so the field counts as filled.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(DBSCheckNotes Value)" '(DBSCheckNotes Value)
            End If

            ' Nothing when there is no linked teacher.
            Return TeacherID_TeacherLK?.DBSCheckNotes
        End Get
    End Property

#End Region

#Region "Public Control Status Members & Methods - TeacherID_DBSCheckNotes"

    ''' <summary>
    ''' Returns Label Name *TableName:[DBSCheckNotes] *PropertyName:TeacherID_DBSCheckNotes
    ''' </summary>

#Region "TeacherID_DBSCheckNotes_Label"
    Public ReadOnly Property TeacherID_DBSCheckNotes_Label As String
        Get
            Dim labelDsc As String = ""
            ' User code wins. Otherwise the label comes from the "DBSCheckNotes" language key.
            If UserGetLabelDsc(NameOf(TeacherID_DBSCheckNotes), labelDsc) = False Then
                'Xperios's DBSCheckNotes
                labelDsc = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("DBSCheckNotes", "DBSCheck Notes")
            End If
            Return labelDsc
        End Get
    End Property
#End Region

    '** Control Visibility **
    'If no user code then check v_tortenix.IDCheckVisibilityEnum:
    '	Case Invisible
    '		Return False
    '	Case Visible
    '		Return True
    '	Case Normal
    '		If View Mode then, check if the field has value, if so return True else return False
    '		If Edit Mode then return True
    '	Case Else (If Not found)
    '		Return False
#Region "TeacherID_DBSCheckNotes_Visible"
    Public ReadOnly Property TeacherID_DBSCheckNotes_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(TeacherID_DBSCheckNotes))

                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' = "" matches Nothing as well as an empty string, so the notes hide in
                        ' View mode when TeacherID_TeacherLK is Nothing too.
                        If TeacherID_DBSCheckNotes = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property ' End Control Visibility ''
#End Region

#End Region ' End String Control Status

#Region "TeacherID_BOPAExpires Member"

    ''' <summary>
    ''' VS Editor Field BOPAExpires * Defined in: tblTeacher => BOPAExpires *
    ''' </summary>
    <VSEditor("tblTeacher", "BOPAExpires")>
    Public ReadOnly Property TeacherID_BOPAExpires As System.Nullable(Of Date)
        Get
            ' Design mode returns a fixed date without reading TeacherID_TeacherLK.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000") '(BOPAExpires Value)
            End If

            Return TeacherID_TeacherLK?.BOPAExpires
        End Get
    End Property

#End Region

#Region "Public Control Status Members & Methods - TeacherID_BOPAExpires"

    ''' <summary>
    ''' Returns Formatted Value *TableName:[BOPAExpires] *PropertyName:TeacherID_BOPAExpires
    ''' </summary>

#Region "TeacherID_BOPAExpires_Formatted"
    Public ReadOnly Property TeacherID_BOPAExpires_Formatted As String
        Get
            Dim formatValue As String = ""
            ' A True result from user code replaces the default format. A False result with no
            ' date gives "".
            If UserGetFormattedValue(NameOf(TeacherID_BOPAExpires), formatValue) = False Then


                'Text formatting
                If TeacherID_BOPAExpires Is Nothing Then
                Else
                    ' Same dd-MMM-yy pattern under CurrentUICulture as the other dates.
                    formatValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_BOPAExpires)
                End If
            End If
            Return formatValue
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Returns Label Name *TableName:[BOPAExpires] *PropertyName:TeacherID_BOPAExpires
    ''' </summary>

#Region "TeacherID_BOPAExpires_Label"
    Public ReadOnly Property TeacherID_BOPAExpires_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc(NameOf(TeacherID_BOPAExpires), labelDsc) = False Then
                'Xperios's BOPAExpires
                labelDsc = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("BOPAExpires", "BOPAExpires")
            End If
            Return labelDsc
        End Get
    End Property
#End Region

    '** Control Visibility **
    'If no user code then check v_tortenix.IDCheckVisibilityEnum:
    '	Case Invisible
    '		Return False
    '	Case Visible
    '		Return True
    '	Case Normal
    '		If View Mode then, check if the field has value, if so return True else return False
    '		If Edit Mode then return True
    '	Case Else (If Not found)
    '		Return False
#Region "TeacherID_BOPAExpires_Visible"
    ''' <summary>
    ''' Shown in View mode only when TeacherID_BOPAExpires has a value.
    ''' </summary>
    Public ReadOnly Property TeacherID_BOPAExpires_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(TeacherID_BOPAExpires))

                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If TeacherID_BOPAExpires Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property ' End Control Visibility ''
#End Region

#End Region ' End Date Control Status

#Region "TeacherID_BOPALocalAuthority Member"

    ''' <summary>
    ''' VS Editor Field BOPALocalAuthority * Defined in: tblTeacher => BOPALocalAuthority *
    ''' </summary>
    <VSEditor("tblTeacher", "BOPALocalAuthority")>
    Public ReadOnly Property TeacherID_BOPALocalAuthority As System.Nullable(Of Guid)
        Get
            ' Design mode returns a value that is not Nothing, so the field shows in the designer.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000") '(BOPALocalAuthority Value)
            End If

            ' Nothing when there is no linked teacher, which hides the field in View mode.
            Return TeacherID_TeacherLK?.BOPALocalAuthority
        End Get
    End Property

#End Region

#Region "Public Control Status Members & Methods - TeacherID_BOPALocalAuthority"

    ''' <summary>
    ''' Returns Label Name *TableName:[BOPALocalAuthority] *PropertyName:TeacherID_BOPALocalAuthority
    ''' </summary>

#Region "TeacherID_BOPALocalAuthority_Label"
    Public ReadOnly Property TeacherID_BOPALocalAuthority_Label As String
        Get
            Dim labelDsc As String = ""
            ' User code wins. Otherwise the label comes from the "BOPALocalAuthority" language
            ' key.
            If UserGetLabelDsc(NameOf(TeacherID_BOPALocalAuthority), labelDsc) = False Then
                'Xperios's BOPALocalAuthority
                labelDsc = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("BOPALocalAuthority", "BOPALocal Authority")
            End If
            Return labelDsc
        End Get
    End Property
#End Region

    '** Control Visibility **
    'If no user code then check v_tortenix.IDCheckVisibilityEnum:
    '	Case Invisible
    '		Return False
    '	Case Visible
    '		Return True
    '	Case Normal
    '		If View Mode then, check if the field has value, if so return True else return False
    '		If Edit Mode then return True
    '	Case Else (If Not found)
    '		Return False
#Region "TeacherID_BOPALocalAuthority_Visible"
    ''' <summary>
    ''' Shown in View mode only when TeacherID_BOPALocalAuthority has a value.
    ''' </summary>
    Public ReadOnly Property TeacherID_BOPALocalAuthority_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(TeacherID_BOPALocalAuthority))

                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If TeacherID_BOPALocalAuthority Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property ' End Control Visibility ''
#End Region

#End Region ' End FK Control Status

#Region "TeacherID_SafeguardingTraining Member"

    ''' <summary>
    ''' VS Editor Field SafeguardingTraining * Defined in: tblTeacher => SafeguardingTraining *
    ''' </summary>
    <VSEditor("tblTeacher", "SafeguardingTraining")>
    Public ReadOnly Property TeacherID_SafeguardingTraining As System.Nullable(Of Date)
        Get
            ' Design mode returns a fixed date without reading TeacherID_TeacherLK.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000") '(SafeguardingTraining Value)
            End If

            Return TeacherID_TeacherLK?.SafeguardingTraining
        End Get
    End Property

#End Region

#Region "Public Control Status Members & Methods - TeacherID_SafeguardingTraining"

    ''' <summary>
    ''' Returns Formatted Value *TableName:[SafeguardingTraining] *PropertyName:TeacherID_SafeguardingTraining
    ''' </summary>

#Region "TeacherID_SafeguardingTraining_Formatted"
    Public ReadOnly Property TeacherID_SafeguardingTraining_Formatted As String
        Get
            Dim formatValue As String = ""
            ' A True result from user code replaces the default format. A False result with no
            ' date gives "".
            If UserGetFormattedValue(NameOf(TeacherID_SafeguardingTraining), formatValue) = False Then


                'Text formatting
                If TeacherID_SafeguardingTraining Is Nothing Then
                Else
                    ' Same dd-MMM-yy pattern under CurrentUICulture as the other dates.
                    formatValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_SafeguardingTraining)
                End If
            End If
            Return formatValue
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Returns Label Name *TableName:[SafeguardingTraining] *PropertyName:TeacherID_SafeguardingTraining
    ''' </summary>

#Region "TeacherID_SafeguardingTraining_Label"
    Public ReadOnly Property TeacherID_SafeguardingTraining_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc(NameOf(TeacherID_SafeguardingTraining), labelDsc) = False Then
                'Xperios's SafeguardingTraining
                labelDsc = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("SafeguardingTraining", "Safeguarding Training")
            End If
            Return labelDsc
        End Get
    End Property
#End Region

    '** Control Visibility **
    'If no user code then check v_tortenix.IDCheckVisibilityEnum:
    '	Case Invisible
    '		Return False
    '	Case Visible
    '		Return True
    '	Case Normal
    '		If View Mode then, check if the field has value, if so return True else return False
    '		If Edit Mode then return True
    '	Case Else (If Not found)
    '		Return False
#Region "TeacherID_SafeguardingTraining_Visible"
    ''' <summary>
    ''' Shown in View mode only when TeacherID_SafeguardingTraining has a value.
    ''' </summary>
    Public ReadOnly Property TeacherID_SafeguardingTraining_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(TeacherID_SafeguardingTraining))

                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If TeacherID_SafeguardingTraining Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property ' End Control Visibility ''
#End Region

#End Region ' End Date Control Status

#Region "TeacherID_NINumber Member"

    ''' <summary>
    ''' VS Editor Field NINumber * Defined in: tblTeacher => NINumber *
    ''' </summary>
    <VSEditor("tblTeacher", "NINumber", MaxLength:=20)>
    Public ReadOnly Property TeacherID_NINumber As String
        Get
            ' Design mode returns non-empty text, so the field counts as filled.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(NINumber Value)" '(NINumber Value)
            End If

            ' Nothing when there is no linked teacher.
            Return TeacherID_TeacherLK?.NINumber
        End Get
    End Property

#End Region

#Region "Public Control Status Members & Methods - TeacherID_NINumber"

    ''' <summary>
    ''' Returns Label Name *TableName:[NINumber] *PropertyName:TeacherID_NINumber
    ''' </summary>

#Region "TeacherID_NINumber_Label"
    Public ReadOnly Property TeacherID_NINumber_Label As String
        Get
            Dim labelDsc As String = ""
            ' User code wins. Otherwise the label comes from the "NINumber" language key.
            If UserGetLabelDsc(NameOf(TeacherID_NINumber), labelDsc) = False Then
                'Xperios's NINumber
                labelDsc = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("NINumber", "NINumber")
            End If
            Return labelDsc
        End Get
    End Property
#End Region

    '** Control Visibility **
    'If no user code then check v_tortenix.IDCheckVisibilityEnum:
    '	Case Invisible
    '		Return False
    '	Case Visible
    '		Return True
    '	Case Normal
    '		If View Mode then, check if the field has value, if so return True else return False
    '		If Edit Mode then return True
    '	Case Else (If Not found)
    '		Return False
#Region "TeacherID_NINumber_Visible"
    Public ReadOnly Property TeacherID_NINumber_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(TeacherID_NINumber))

                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' = "" matches Nothing as well as an empty string, so the NI number hides
                        ' in View mode when there is no linked teacher or the number is blank.
                        If TeacherID_NINumber = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property ' End Control Visibility ''
#End Region

#End Region ' End String Control Status

End Class
