Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel
#Region "PupilID_SEN : Properties" 'group_properties
#Region "PupilID_SEN : Properties : Value" 'group_properties_value
    ''' <summary>
    ''' The value comes from the pupil behind this invoice line, not from the line.
    ''' </summary>
    <VSEditor("tblPupil", "SEN", MaxLength:=4)>
    Public ReadOnly Property PupilID_SEN As String 'export
        Get
            If Bootstrapper.IsDesignMode() Then
                Return "(SEN Value)"
            End If
            Return PupilID_PupilLK?.SEN
        End Get
    End Property
#End Region
#Region "PupilID_SEN : Properties : Labels" 'group_properties_labels    
    Public ReadOnly Property PupilID_SEN_Label As String 'export
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("PupilID_SEN", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("SEN", "SEN")
            End If
            Return sLabel
        End Get
    End Property
#End Region
#Region "PupilID_SEN : Properties : Visibility" 'group_properties_visibility
    Public ReadOnly Property PupilID_SEN_Visible As Boolean 'export
        Get
            Select Case UserCodeCheckVisibility("PupilID_SEN")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty or missing SEN value hides the field only in View mode.
                        If PupilID_SEN = "" Then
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
    End Property
#End Region
#End Region

End Class
