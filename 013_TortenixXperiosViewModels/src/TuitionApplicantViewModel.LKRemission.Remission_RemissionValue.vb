Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

#Region "RemissionValue"

    ''' <summary>
    ''' A missing lookup record gives 0, which cannot be told apart from a stored value of zero.
    ''' Design mode gives 1.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionValue")>
    Public ReadOnly Property Remission_RemissionValue() As Single
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return 1
            End If

            Return If(Remission_RemissionLK Is Nothing, 0, Remission_RemissionLK.RemissionValue)
        End Get
    End Property
#Region " Format "
    ''' <summary>
    ''' Formatting from user code wins. Otherwise the general numeric format of the current
    ''' culture is used.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionValue_Formatted As String
        Get
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim fmt As String = ""

#Enable Warning BC42105 ' Function doesn't return a value on all code paths
            If UserGetFormattedValue("Remission_RemissionValue", fmt) = False Then
                ' An empty format specifier uses the default Single formatting. For example,
                ' 12.5 gives "12.5" under an English culture, and 0 gives "0".
                fmt = String.Format("{0:}", Remission_RemissionValue)

            End If

            Return fmt
        End Get
    End Property

#End Region

#Region " Label "

    Public ReadOnly Property Remission_RemissionValue_Label As String
        Get
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim lbl As String = ""

#Enable Warning BC42105 ' Function doesn't return a value on all code paths
            If UserGetLabelDsc("Remission_RemissionValue", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")

            End If

            Return lbl
        End Get
    End Property

#End Region

#Region " Visible "

    Public ReadOnly Property Remission_RemissionValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionValue")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultRules
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
                    Select Case ViewMode
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Zero hides the value in ReadOnly mode. This covers both a real
                            ' zero and a missing lookup record.
                            If Remission_RemissionValue = 0 Then
                                Return False
                            End If
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#End Region

End Class
