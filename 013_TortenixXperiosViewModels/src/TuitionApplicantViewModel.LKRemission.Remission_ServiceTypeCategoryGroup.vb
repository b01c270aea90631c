Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

#Region "ServiceTypeCategoryGroup"
    ''' <summary>
    ''' Each member is a single bit, so categories combine in one Integer. For example,
    ''' CentreTuition plus Exams is 1 + 128 = 129. New members must be further powers of two,
    ''' and renumbering would change the meaning of stored values.
    ''' </summary>
    <Flags>
    Enum ServiceTypeCategoryGroupFlags As Integer
        CentreTuition = 1
        SchoolTuition = 2
        HomeTuition = 4
        GroupMembership = 8
        ResourceHire = 16
        Auditions = 32
        Events = 64
        Exams = 128
        Studies = 256
    End Enum
    ''' <summary>
    ''' Exposed as an Integer so that the lookup's bits pass through unchanged. Design mode
    ''' returns 1, which is CentreTuition alone. A missing lookup record gives 0, meaning no
    ''' categories.
    ''' </summary>
    <VSEditor("tblRemission", "ServiceTypeCategoryGroup")>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup() As Integer
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return 1
            End If

            Return If(Remission_RemissionLK Is Nothing, 0, Remission_RemissionLK.ServiceTypeCategoryGroup)
        End Get
    End Property
#Region " Format "
    ''' <summary>
    ''' Joins the names of the set bits with " And ", in the order of the checks below rather
    ''' than bit order. For example, 129 gives "Centre Tuition And Exams", and 18 (2 + 16) gives
    ''' "Resource Hire And School Tuition". A value of 0 gives "".
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Formatted As String
        Get
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim fmt As String = ""

#Enable Warning BC42105 ' Function doesn't return a value on all code paths
            ' When user code supplies the text, none of the bit tests run. The names below are
            ' fixed English and are not localised.
            If UserGetFormattedValue("Remission_ServiceTypeCategoryGroup", fmt) = False Then
                ' Masking with one flag and comparing to that flag is exact here only because
                ' every flag is a single bit.
                If (Remission_ServiceTypeCategoryGroup And ServiceTypeCategoryGroupFlags.CentreTuition) = ServiceTypeCategoryGroupFlags.CentreTuition Then
                    ' The separator is added only once a name is already present, so the text
                    ' never starts with " And ".
                    If fmt <> "" Then
                        fmt += " And "
                    End If
                    fmt += "Centre Tuition"
                End If

                ' Bit 128 is tested second, ahead of lower bits, which sets its place in the
                ' joined text.
                If (Remission_ServiceTypeCategoryGroup And ServiceTypeCategoryGroupFlags.Exams) = ServiceTypeCategoryGroupFlags.Exams Then
                    If fmt <> "" Then
                        fmt += " And "
                    End If
                    fmt += "Exams"
                End If

                ' Bit 16 comes before bit 2 (SchoolTuition) in the output.
                If (Remission_ServiceTypeCategoryGroup And ServiceTypeCategoryGroupFlags.ResourceHire) = ServiceTypeCategoryGroupFlags.ResourceHire Then
                    If fmt <> "" Then
                        fmt += " And "
                    End If
                    fmt += "Resource Hire"
                End If

                ' Bits above 256, or not listed in the enum, have no check and are left out of
                ' the text.
                If (Remission_ServiceTypeCategoryGroup And ServiceTypeCategoryGroupFlags.SchoolTuition) = ServiceTypeCategoryGroupFlags.SchoolTuition Then
                    If fmt <> "" Then
                        fmt += " And "
                    End If
                    fmt += "School Tuition"
                End If

                If (Remission_ServiceTypeCategoryGroup And ServiceTypeCategoryGroupFlags.Studies) = ServiceTypeCategoryGroupFlags.Studies Then
                    If fmt <> "" Then
                        fmt += " And "
                    End If
                    fmt += "Studies"
                End If

                If (Remission_ServiceTypeCategoryGroup And ServiceTypeCategoryGroupFlags.Auditions) = ServiceTypeCategoryGroupFlags.Auditions Then
                    If fmt <> "" Then
                        fmt += " And "
                    End If
                    fmt += "Auditions"
                End If

                ' This name is written without a space, unlike the other two-word names.
                If (Remission_ServiceTypeCategoryGroup And ServiceTypeCategoryGroupFlags.HomeTuition) = ServiceTypeCategoryGroupFlags.HomeTuition Then
                    If fmt <> "" Then
                        fmt += " And "
                    End If
                    fmt += "HomeTuition"
                End If

                If (Remission_ServiceTypeCategoryGroup And ServiceTypeCategoryGroupFlags.Events) = ServiceTypeCategoryGroupFlags.Events Then
                    If fmt <> "" Then
                        fmt += " And "
                    End If
                    fmt += "Events"
                End If

                If (Remission_ServiceTypeCategoryGroup And ServiceTypeCategoryGroupFlags.GroupMembership) = ServiceTypeCategoryGroupFlags.GroupMembership Then
                    If fmt <> "" Then
                        fmt += " And "
                    End If
                    fmt += "Group Membership"
                End If


            End If

            Return fmt
        End Get
    End Property

#End Region

#Region " Label "

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Label As String
        Get
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim lbl As String = ""

#Enable Warning BC42105 ' Function doesn't return a value on all code paths
            If UserGetLabelDsc("Remission_ServiceTypeCategoryGroup", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("ServiceTypeCategoryGroup", "Service Type Category Group")

            End If

            Return lbl
        End Get
    End Property

#End Region

#Region " Visible "

    ''' <summary>
    ''' Unrecognised check results give False. Under default rules only ReadOnly mode can hide
    ''' the field.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultRules
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
                    Select Case ViewMode
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Zero means no category bits are set, which also covers a missing
                            ' lookup record.
                            If Remission_ServiceTypeCategoryGroup = 0 Then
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
    ''' Visibility of the option for bit 1. Under default rules it is always shown, whether or
    ''' not the bit is set and in any view mode. The same pattern applies to each option below.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_CentreTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_CentreTuition")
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
    ''' Option for bit 128, keyed "Remission_ServiceTypeCategoryGroup_Exams" for user-code
    ''' overrides.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Exams_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Exams")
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
    ''' Option for bit 16.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_ResourceHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_ResourceHire")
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
    ''' Option for bit 2.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_SchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_SchoolTuition")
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
    ''' Option for bit 256, the highest flag.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Studies_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Studies")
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
    ''' Option for bit 32.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Auditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Auditions")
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
    ''' Option for bit 4.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_HomeTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_HomeTuition")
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
    ''' Option for bit 64.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Events_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Events")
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
    ''' Option for bit 8.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_GroupMembership_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_GroupMembership")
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
