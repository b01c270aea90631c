' Lines of another version moved out of TuitionApplicantViewModel.40.2.vb (out of the build, see the vbproj)
Imports Tortenix.Core
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.Models
Imports Zendevio.Models
Imports System.ComponentModel

Partial Public Class TuitionApplicantViewModel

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
                labelDsc = Xperios.ViewModels.XperiosLanguage.GetLanguageString("BOPAExpires", "BOPAExpires")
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
                labelDsc = Xperios.ViewModels.XperiosLanguage.GetLanguageString("BOPALocalAuthority", "BOPALocal Authority")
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

End Class
