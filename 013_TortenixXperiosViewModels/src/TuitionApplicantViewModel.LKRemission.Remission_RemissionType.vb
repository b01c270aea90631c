' Exposes the one-character type code of the applicant's selected remission record, a formatted
' text for it, its label, and visibility rules for the field and for each of its two choices. The
' code is read through Remission_RemissionLK and is Nothing when no record matches. The formatted
' text maps the code to a readable name unless user code supplies one. The label follows the same
' override-then-localized pattern.
Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

#Region "RemissionType"

    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
    Public ReadOnly Property Remission_RemissionType() As String
        Get
            ' Design time returns "P", a code the formatter maps to a name, without touching the
            ' lookup.
            If Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return "P"
            End If

            Return If(Remission_RemissionLK Is Nothing, Nothing, Remission_RemissionLK.RemissionType)
        End Get
    End Property
#Region " Format "
    Public ReadOnly Property Remission_RemissionType_Formatted As String
        Get
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim fmt As String = ""

#Enable Warning BC42105 ' Function doesn't return a value on all code paths
            ' UserGetFormattedValue fills fmt and returns True when user code formats the value
            ' itself; only otherwise is the built-in mapping used.
            If UserGetFormattedValue("Remission_RemissionType", fmt) = False Then
                If Remission_RemissionType Is Nothing Then
                    fmt = ""
                Else
                    ' Example: "P" gives "Percentage Remission" and "V" gives "Value Remission".
                    ' Any other code yields an empty string.
                    Select Case Remission_RemissionType
                        Case "P"
                            fmt = "Percentage Remission"
                        Case "V"
                            fmt = "Value Remission"
                        Case Else
                            fmt = ""
                    End Select

                End If

            End If

            Return fmt
        End Get
    End Property

#End Region

#Region " Label "

    Public ReadOnly Property Remission_RemissionType_Label As String
        Get
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim lbl As String = ""

#Enable Warning BC42105 ' Function doesn't return a value on all code paths
            ' A user label from UserGetLabelDsc takes priority over the localized "Remission Type"
            ' text.
            If UserGetLabelDsc("Remission_RemissionType", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")

            End If

            Return lbl
        End Get
    End Property

#End Region

#Region " Visible "

    Public ReadOnly Property Remission_RemissionType_Visible As Boolean
        Get
            ' Unhandled results from UserCodeCheckVisibility hide the field. Default rules show
            ' it, except in read-only mode when the code is empty or missing.
            Select Case UserCodeCheckVisibility("Remission_RemissionType")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultRules
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
                    Select Case ViewMode
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' A Nothing code equals "" under VB string comparison, so a missing
                            ' record also hides the field here.
                            If Remission_RemissionType = "" Then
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

    ''' <summary>
    ''' Visibility of the percentage choice depends only on user code. Default rules always show it,
    ''' and any unhandled result hides it.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_PercentageRemission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionType_PercentageRemission")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultRules
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The value choice follows the same rule, checked under its own user-code key.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_ValueRemission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionType_ValueRemission")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultRules
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#End Region

End Class
