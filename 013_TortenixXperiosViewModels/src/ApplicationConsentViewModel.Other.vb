Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.Threading

Partial Public Class ApplicationConsentViewModel
    ''' <summary>
    ''' Returns the associated 'SEN' value from a 'RequestConnection' record referenced via a 'LK_RequestConnection' 'Lookup' object reference
    ''' </summary>
    <VSEditor("tblRequestConnection", "SEN", MaxLength:=4)>
    Public ReadOnly Property RequestConnectionID_SEN() As String
        Get
            If Bootstrapper.IsDesignMode Then Return ("(SEN Value)")
            Dim LinkedRecordLK As LKRequestConnectionViewModel = RequestConnectionID_RequestConnectionLK
            ' Returns Nothing without a linked entry.
            If LinkedRecordLK Is Nothing Then Return (Nothing)
            Return (LinkedRecordLK.SEN)
        End Get
    End Property
    ''' <summary>
    ''' This property returns the label to be displayed for the SEN property
    ''' </summary>
    Public ReadOnly Property RequestConnectionID_SEN_Label() As String
        Get
            Dim SysLabel As String = ""
            ' The override key is prefixed; the language key is the bare "SEN".
            If Not UserGetLabelDsc("RequestConnectionID_SEN", SysLabel) Then
                SysLabel = XperiosLanguage.GetLanguageString("SEN", "SEN")
            End If
            Return SysLabel
        End Get
    End Property

    ''' <summary>
    ''' If set to Visible = False a containing control can hide the Consent Item control when HideInvisible is true (default), or can replace HideInvisible with the Alternate Text property 
    ''' allowing an alternate text to be displayed in the control's place
    ''' </summary>
    Public ReadOnly Property RequestConnectionID_SEN_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestConnectionID_SEN")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' code hasn't over-ridden the visibility state, apply default state
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        ' Nothing and blank text both hide the field in read-only mode.
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' hide the control if the BoundItem's RequestConnectionID:'SEN' (SEN) is an empty string 
                            If RequestConnectionID_SEN = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

End Class
