' Exposes display-ready columns from four related lookup records (remission, subject, subsidy and
' VAT code) on the exam session applicant view model. Each column has a value, a label and a
' visibility flag, and a few also have a formatted text. Value getters return a fixed sample at
' design time and otherwise read the matching *LK object, with Nothing as the fallback when that
' object is unset. Labels and formatted texts first ask a user hook and build their own text only
' when it returns False. Visibility asks UserCodeCheckVisibility by a literal key and falls back
' to ViewMode only on Notspecified, often reading the value getter, so a value's empty case
' decides when its field shows.
Imports Tortenix.Xperios.Core

Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Remission Fields"
#Region "Remission_ServiceType"
    ''' <summary>
    ''' Visibility resolves in two stages: the UserCodeCheckVisibility hook, keyed by the literal
    ''' "Remission_ServiceType", can force Hide or Show, and only Notspecified hands the decision to
    ''' the view mode. The key is a plain string, so renaming the property does not rename the key
    ''' the hook receives.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' In View mode the field is hidden when Remission_ServiceType Is Nothing, so a
                    ' read-only screen drops an unset service type. Every other mode shows it, so
                    ' it stays available for entry.
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Remission_ServiceType Is Nothing Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select

            End Select
            ' Reached only when the hook returns a value none of the three cases match; Nothing
            ' converted to Boolean is False, so such a value hides the field.
            Return Nothing
        End Get
    End Property

#End Region

#Region "Remission_FromSchoolYear"
    ''' <summary>
    ''' At design time returns the sample 1. Otherwise reads FromSchoolYear from
    ''' Remission_RemissionLK when that lookup is set, and yields Nothing when it is not. The
    ''' VSEditor attribute tags the property with table tblRemission and column FromSchoolYear.
    ''' </summary>
    <VSEditor("tblRemission", "FromSchoolYear")>
    Public ReadOnly Property Remission_FromSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(Me.Remission_RemissionLK IsNot Nothing, Me.Remission_RemissionLK.FromSchoolYear, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' _result starts as "" and is handed to UserGetLabelDsc with the key
    ''' "Remission_FromSchoolYear". When the hook returns True, _result is returned as it stands
    ''' after the call. Otherwise the language lookup gets key "FromSchoolYear" with "From School
    ''' Year" as its text, the same pair Subsidy_FromSchoolYear_Label passes, so both labels share
    ''' that entry.
    ''' </summary>
    Public ReadOnly Property Remission_FromSchoolYear_Label As String
        Get
            Dim _result As String = ""
            If Me.UserGetLabelDsc("Remission_FromSchoolYear", _result) Then Return _result
            Return XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
        End Get
    End Property

    ''' <summary>
    ''' Unlike the service type, the Notspecified branch here has no View case. Without a user rule
    ''' the year shows in every view mode, whatever its value.
    ''' </summary>
    Public ReadOnly Property Remission_FromSchoolYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_FromSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' The inner Select holds only Case Else, so any view mode yields True; it is
                    ' the place a mode-specific rule would go.
                    Select Case Me.ViewMode

                        Case Else
                            Return True


                    End Select

            End Select
            ' Same fallback as the other visibility getters: an unmatched hook result returns
            ' Nothing, which is False.
            Return Nothing
        End Get
    End Property

#End Region

#Region "Remission_ToSchoolYear"
    ''' <summary>
    ''' Mirrors Remission_FromSchoolYear for the ToSchoolYear column: sample 1 at design time,
    ''' otherwise the lookup's ToSchoolYear or Nothing when Remission_RemissionLK is unset.
    ''' </summary>
    <VSEditor("tblRemission", "ToSchoolYear")>
    Public ReadOnly Property Remission_ToSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(Me.Remission_RemissionLK IsNot Nothing, Me.Remission_RemissionLK.ToSchoolYear, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The hook key is "Remission_ToSchoolYear", but the language key "ToSchoolYear" and text "To
    ''' School Year" are shared with Subsidy_ToSchoolYear_Label.
    ''' </summary>
    Public ReadOnly Property Remission_ToSchoolYear_Label As String
        Get
            Dim _result As String = ""
            If Me.UserGetLabelDsc("Remission_ToSchoolYear", _result) Then Return _result
            Return XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
        End Get
    End Property

    ''' <summary>
    ''' No View-mode test here, so a user rule is the only way to hide the closing year.
    ''' </summary>
    Public ReadOnly Property Remission_ToSchoolYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_ToSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode

                        Case Else
                            Return True


                    End Select

            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "Remission_Archive"
    ''' <summary>
    ''' The language key "Archive" with text "Archive" is passed by the remission, subject and
    ''' subsidy archive labels alike. They differ only in the user-hook key, so only the hook can
    ''' give one of them a different caption.
    ''' </summary>
    Public ReadOnly Property Remission_Archive_Label As String
        Get
            Dim _result As String = ""
            If Me.UserGetLabelDsc("Remission_Archive", _result) Then Return _result
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless the hook for "Remission_Archive" answers Hide or an
    ''' unrecognised value.
    ''' </summary>
    Public ReadOnly Property Remission_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode

                        Case Else
                            Return True


                    End Select

            End Select
            Return Nothing
        End Get
    End Property

#End Region
#End Region

#Region "Subject Fields"
#Region "Subject_SubjectDsc"
    ''' <summary>
    ''' Design time returns the placeholder "(SubjectDsc Value)". Otherwise it returns SubjectDsc
    ''' from Subject_SubjectLK, or a null string when that lookup is unset. VSEditor records table
    ''' tblSubject, column SubjectDsc and MaxLength 30.
    ''' </summary>
    <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
    Public ReadOnly Property Subject_SubjectDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SubjectDsc Value)"
            Else
                Return If(Me.Subject_SubjectLK IsNot Nothing, Me.Subject_SubjectLK.SubjectDsc, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The fallback text is "Subject", not "SubjectDsc"; only the language key carries the column
    ''' name.
    ''' </summary>
    Public ReadOnly Property Subject_SubjectDsc_Label As String
        Get
            Dim _result As String = ""
            If Me.UserGetLabelDsc("Subject_SubjectDsc", _result) Then Return _result
            Return XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
        End Get
    End Property

    ''' <summary>
    ''' In View mode the field hides when the description is empty. Other modes always show it
    ''' unless the hook says otherwise.
    ''' </summary>
    Public ReadOnly Property Subject_SubjectDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subject_SubjectDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' VB string equality treats Nothing as equal to "", so this test hides
                            ' the field both when the description is blank and when
                            ' Subject_SubjectLK is unset and the getter returned Nothing.
                            If Subject_SubjectDsc = "" Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select

            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "Subject_ResourceGroup"
    ''' <summary>
    ''' Returns a Guid? read from Subject_SubjectLK. At design time it parses a fixed literal as a
    ''' sample instead of touching the lookup.
    ''' </summary>
    <VSEditor("tblSubject", "ResourceGroup")>
    Public ReadOnly Property Subject_ResourceGroup As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(Me.Subject_SubjectLK IsNot Nothing, Me.Subject_SubjectLK.ResourceGroup, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook key "Subject_ResourceGroup"; the language fallback is key "ResourceGroup" with text
    ''' "Resource Group".
    ''' </summary>
    Public ReadOnly Property Subject_ResourceGroup_Label As String
        Get
            Dim _result As String = ""
            If Me.UserGetLabelDsc("Subject_ResourceGroup", _result) Then Return _result
            Return XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
        End Get
    End Property

    ''' <summary>
    ''' Uses an Is Nothing test rather than a comparison with "" because the value is a nullable
    ''' Guid.
    ''' </summary>
    Public ReadOnly Property Subject_ResourceGroup_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subject_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Only a Guid? with no value hides the field in View mode; any Guid
                            ' value, whatever it is, counts as present.
                            If Subject_ResourceGroup Is Nothing Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select

            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "Subject_Archive"
    ''' <summary>
    ''' Same shared "Archive" language entry as the other archive labels, reached only when the hook
    ''' for "Subject_Archive" returns False.
    ''' </summary>
    Public ReadOnly Property Subject_Archive_Label As String
        Get
            Dim _result As String = ""
            If Me.UserGetLabelDsc("Subject_Archive", _result) Then Return _result
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ''' <summary>
    ''' No View-mode rule, so the subject archive flag shows in every mode by default.
    ''' </summary>
    Public ReadOnly Property Subject_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subject_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode

                        Case Else
                            Return True


                    End Select

            End Select
            Return Nothing
        End Get
    End Property

#End Region
#End Region

#Region "Subsidy Fields"
#Region "Subsidy_SubsidyDsc"
    ''' <summary>
    ''' Design time gives "(SubsidyDsc Value)". At run time it reads SubsidyDsc from
    ''' Subsidy_SubsidyLK, giving a null string when no subsidy lookup is set. VSEditor records
    ''' MaxLength 50 for tblSubsidy.SubsidyDsc.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)>
    Public ReadOnly Property Subsidy_SubsidyDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SubsidyDsc Value)"
            Else
                Return If(Me.Subsidy_SubsidyLK IsNot Nothing, Me.Subsidy_SubsidyLK.SubsidyDsc, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The fallback caption is "Subsidy" under language key "SubsidyDsc".
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyDsc_Label As String
        Get
            Dim _result As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyDsc", _result) Then Return _result
            Return XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
        End Get
    End Property

    ''' <summary>
    ''' As with the subject description, View mode hides a null or empty subsidy description through
    ''' VB's Nothing = "" equality, which also covers an unset Subsidy_SubsidyLK.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Subsidy_SubsidyDsc = "" Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select

            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "Subsidy_SubsidyFullDsc"
    ''' <summary>
    ''' The long description reads SubsidyFullDsc from the same Subsidy_SubsidyLK. VSEditor records
    ''' MaxLength 500 for it, against 50 for the short SubsidyDsc.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyFullDsc", MaxLength:=500)>
    Public ReadOnly Property Subsidy_SubsidyFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SubsidyFullDsc Value)"
            Else
                Return If(Me.Subsidy_SubsidyLK IsNot Nothing, Me.Subsidy_SubsidyLK.SubsidyFullDsc, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The fallback text "Subsidy Full" drops the "Dsc" suffix that the language key keeps.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyFullDsc_Label As String
        Get
            Dim _result As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyFullDsc", _result) Then Return _result
            Return XperiosLanguage.GetLanguageString("SubsidyFullDsc", "Subsidy Full")
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when the full description is null or empty; the short description's
    ''' visibility is decided separately by Subsidy_SubsidyDsc_Visible.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyFullDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Each call re-reads Subsidy_SubsidyFullDsc through its getter, so at
                            ' design time the placeholder text keeps the field visible.
                            If Subsidy_SubsidyFullDsc = "" Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select

            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "Subsidy_SchoolID"
    ''' <summary>
    ''' Returns a non-nullable Guid from Subsidy_SubsidyLK.SchoolID. At design time it parses a
    ''' fixed literal so the designer has a value without a lookup.
    ''' </summary>
    <VSEditor("tblSubsidy", "SchoolID")>
    Public ReadOnly Property Subsidy_SchoolID As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(Me.Subsidy_SubsidyLK IsNot Nothing, Me.Subsidy_SubsidyLK.SchoolID, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook key "Subsidy_SchoolID", language key "SchoolID", fallback text "School ID".
    ''' </summary>
    Public ReadOnly Property Subsidy_SchoolID_Label As String
        Get
            Dim _result As String = ""
            If Me.UserGetLabelDsc("Subsidy_SchoolID", _result) Then Return _result
            Return XperiosLanguage.GetLanguageString("SchoolID", "School ID")
        End Get
    End Property

    ''' <summary>
    ''' There is no emptiness test for this Guid, so it shows in View mode whatever the school ID
    ''' holds.
    ''' </summary>
    Public ReadOnly Property Subsidy_SchoolID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode

                        Case Else
                            Return True


                    End Select

            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "Subsidy_SubsidyType"
    ''' <summary>
    ''' A one-character code (VSEditor MaxLength 1) read from Subsidy_SubsidyLK. At design time it
    ''' returns "P", one of the two codes Subsidy_SubsidyType_Formatted recognises, so the designer
    ''' shows a real caption.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)>
    Public ReadOnly Property Subsidy_SubsidyType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "P"
            Else
                Return If(Me.Subsidy_SubsidyLK IsNot Nothing, Me.Subsidy_SubsidyLK.SubsidyType, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the stored code into a caption unless UserGetFormattedValue returns True, in which
    ''' case _result is returned as it stands after the call. The captions are literal English and
    ''' are not passed through XperiosLanguage. For example "V" gives "Value Subsidy".
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_Formatted As String
        Get
            Dim _result As String = ""
            If Me.UserGetFormattedValue("Subsidy_SubsidyType", _result) Then Return _result
            ' A null code returns "" before the Select, so no comparison is made against Nothing.
            If Me.Subsidy_SubsidyType Is Nothing Then Return ""
            Select Case Me.Subsidy_SubsidyType
                Case "P"
                    Return "Percentage Subsidy"
                Case "V"
                    Return "Value Subsidy"
                ' Any code other than "P" or "V" gives an empty caption, so for example "X" shows
                ' as blank rather than as the raw code.
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyType_Label As String
        Get
            Dim _result As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyType", _result) Then Return _result
            Return XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
        End Get
    End Property

    ''' <summary>
    ''' Tests the raw code, not the formatted caption. A code such as "X" is therefore visible in
    ''' View mode even though its formatted text is "".
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A null or empty code equals "" in VB, so an unset Subsidy_SubsidyLK
                            ' also hides the type in View mode.
                            If Subsidy_SubsidyType = "" Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select

            End Select
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the "P" option of the subsidy type, decided under its own hook key
    ''' "Subsidy_SubsidyType_PercentageSubsidy". There is no view-mode branch, so Notspecified
    ''' always shows the option.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_PercentageSubsidy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyType_PercentageSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True

            End Select
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The "V" counterpart of the percentage option, keyed "Subsidy_SubsidyType_ValueSubsidy". It
    ''' is likewise shown unless the hook answers Hide or an unrecognised value.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_ValueSubsidy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyType_ValueSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True

            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "Subsidy_SubsidyValue"
    ''' <summary>
    ''' A Single read from Subsidy_SubsidyLK.SubsidyValue, with the sample 1 at design time. How the
    ''' number is read depends on Subsidy_SubsidyType: a percentage for "P", a value for "V".
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyValue")>
    Public ReadOnly Property Subsidy_SubsidyValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(Me.Subsidy_SubsidyLK IsNot Nothing, Me.Subsidy_SubsidyLK.SubsidyValue, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Without a hook override the number goes through String.Format with the current culture, so
    ''' 12.5 renders as "12.5" under a culture with a dot separator and as "12,5" under one with a
    ''' comma. No percent sign or currency is added for either subsidy type.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyValue_Formatted As String
        Get
            Dim _result As String = ""
            If Me.UserGetFormattedValue("Subsidy_SubsidyValue", _result) Then Return _result
            Return String.Format("{0}", Me.Subsidy_SubsidyValue)
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyValue_Label As String
        Get
            Dim _result As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyValue", _result) Then Return _result
            Return XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
        End Get
    End Property

    ''' <summary>
    ''' View mode hides the value when it equals 0 and shows it otherwise, so a zero-valued subsidy
    ''' appears only while editing.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Exact equality on a Single: 0 hides the field, while a small
                            ' non-zero result such as 0.01 still counts as a value and shows.
                            If Subsidy_SubsidyValue = 0 Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select

            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "Subsidy_SubsidyCoversOutOfSchoolActivity"
    ''' <summary>
    ''' Boolean flag from Subsidy_SubsidyLK, with False as the design-time sample. It and the
    ''' tuition and hire flags follow the same pattern.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyCoversOutOfSchoolActivity")>
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(Me.Subsidy_SubsidyLK IsNot Nothing, Me.Subsidy_SubsidyLK.SubsidyCoversOutOfSchoolActivity, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook key "Subsidy_SubsidyCoversOutOfSchoolActivity"; the fallback caption spells the column
    ''' name out as "Subsidy Covers Out Of School Activity".
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Label As String
        Get
            Dim _result As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyCoversOutOfSchoolActivity", _result) Then Return _result
            Return XperiosLanguage.GetLanguageString("SubsidyCoversOutOfSchoolActivity", "Subsidy Covers Out Of School Activity")
        End Get
    End Property

    ''' <summary>
    ''' No View-mode test, so a False flag still shows in View mode; only a user rule hides it.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyCoversOutOfSchoolActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode

                        Case Else
                            Return True


                    End Select

            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "Subsidy_SubsidyCoversTuition"
    ''' <summary>
    ''' Reads SubsidyCoversTuition from Subsidy_SubsidyLK; design time gives False.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyCoversTuition")>
    Public ReadOnly Property Subsidy_SubsidyCoversTuition As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(Me.Subsidy_SubsidyLK IsNot Nothing, Me.Subsidy_SubsidyLK.SubsidyCoversTuition, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook key "Subsidy_SubsidyCoversTuition", language key "SubsidyCoversTuition", fallback text
    ''' "Subsidy Covers Tuition".
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Label As String
        Get
            Dim _result As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyCoversTuition", _result) Then Return _result
            Return XperiosLanguage.GetLanguageString("SubsidyCoversTuition", "Subsidy Covers Tuition")
        End Get
    End Property

    ''' <summary>
    ''' Shown in every mode by default, like the other coverage flags, regardless of whether tuition
    ''' is covered.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyCoversTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode

                        Case Else
                            Return True


                    End Select

            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "Subsidy_SubsidyCoversHire"
    ''' <summary>
    ''' Reads SubsidyCoversHire from Subsidy_SubsidyLK; design time gives False.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyCoversHire")>
    Public ReadOnly Property Subsidy_SubsidyCoversHire As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(Me.Subsidy_SubsidyLK IsNot Nothing, Me.Subsidy_SubsidyLK.SubsidyCoversHire, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook key "Subsidy_SubsidyCoversHire"; language fallback "Subsidy Covers Hire".
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversHire_Label As String
        Get
            Dim _result As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyCoversHire", _result) Then Return _result
            Return XperiosLanguage.GetLanguageString("SubsidyCoversHire", "Subsidy Covers Hire")
        End Get
    End Property

    ''' <summary>
    ''' Visible in every mode unless the "Subsidy_SubsidyCoversHire" hook answers Hide or an
    ''' unrecognised value.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversHire_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyCoversHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode

                        Case Else
                            Return True


                    End Select

            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "Subsidy_FromSchoolYear"
    ''' <summary>
    ''' The subsidy's starting year: sample 1 at design time, otherwise FromSchoolYear from
    ''' Subsidy_SubsidyLK. It is independent of Remission_FromSchoolYear, which reads the remission
    ''' lookup.
    ''' </summary>
    <VSEditor("tblSubsidy", "FromSchoolYear")>
    Public ReadOnly Property Subsidy_FromSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(Me.Subsidy_SubsidyLK IsNot Nothing, Me.Subsidy_SubsidyLK.FromSchoolYear, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shares language key "FromSchoolYear" and text with the remission label, but its hook key
    ''' "Subsidy_FromSchoolYear" lets user code caption the two differently.
    ''' </summary>
    Public ReadOnly Property Subsidy_FromSchoolYear_Label As String
        Get
            Dim _result As String = ""
            If Me.UserGetLabelDsc("Subsidy_FromSchoolYear", _result) Then Return _result
            Return XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
        End Get
    End Property

    ''' <summary>
    ''' No View-mode rule, so the starting year shows in every mode by default.
    ''' </summary>
    Public ReadOnly Property Subsidy_FromSchoolYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_FromSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode

                        Case Else
                            Return True


                    End Select

            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "Subsidy_ToSchoolYear"
    ''' <summary>
    ''' The subsidy's closing year: sample 1 at design time, otherwise ToSchoolYear from
    ''' Subsidy_SubsidyLK.
    ''' </summary>
    <VSEditor("tblSubsidy", "ToSchoolYear")>
    Public ReadOnly Property Subsidy_ToSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(Me.Subsidy_SubsidyLK IsNot Nothing, Me.Subsidy_SubsidyLK.ToSchoolYear, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Language key "ToSchoolYear" is shared with Remission_ToSchoolYear_Label; the hook key is
    ''' subsidy-specific.
    ''' </summary>
    Public ReadOnly Property Subsidy_ToSchoolYear_Label As String
        Get
            Dim _result As String = ""
            If Me.UserGetLabelDsc("Subsidy_ToSchoolYear", _result) Then Return _result
            Return XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless the hook says otherwise.
    ''' </summary>
    Public ReadOnly Property Subsidy_ToSchoolYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_ToSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode

                        Case Else
                            Return True


                    End Select

            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "Subsidy_LimitToOne"
    ''' <summary>
    ''' Boolean LimitToOne from Subsidy_SubsidyLK, False at design time.
    ''' </summary>
    <VSEditor("tblSubsidy", "LimitToOne")>
    Public ReadOnly Property Subsidy_LimitToOne As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(Me.Subsidy_SubsidyLK IsNot Nothing, Me.Subsidy_SubsidyLK.LimitToOne, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook key "Subsidy_LimitToOne"; fallback caption "Limit To One" under language key
    ''' "LimitToOne".
    ''' </summary>
    Public ReadOnly Property Subsidy_LimitToOne_Label As String
        Get
            Dim _result As String = ""
            If Me.UserGetLabelDsc("Subsidy_LimitToOne", _result) Then Return _result
            Return XperiosLanguage.GetLanguageString("LimitToOne", "Limit To One")
        End Get
    End Property

    ''' <summary>
    ''' Shown in View mode even when False, since no view-mode condition is coded.
    ''' </summary>
    Public ReadOnly Property Subsidy_LimitToOne_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_LimitToOne")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode

                        Case Else
                            Return True


                    End Select

            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "Subsidy_OfferApplicants"
    ''' <summary>
    ''' Boolean OfferApplicants from Subsidy_SubsidyLK, False at design time.
    ''' </summary>
    <VSEditor("tblSubsidy", "OfferApplicants")>
    Public ReadOnly Property Subsidy_OfferApplicants As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(Me.Subsidy_SubsidyLK IsNot Nothing, Me.Subsidy_SubsidyLK.OfferApplicants, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook key "Subsidy_OfferApplicants"; fallback caption "Offer Applicants".
    ''' </summary>
    Public ReadOnly Property Subsidy_OfferApplicants_Label As String
        Get
            Dim _result As String = ""
            If Me.UserGetLabelDsc("Subsidy_OfferApplicants", _result) Then Return _result
            Return XperiosLanguage.GetLanguageString("OfferApplicants", "Offer Applicants")
        End Get
    End Property

    ''' <summary>
    ''' Shown in every mode unless the hook answers Hide or an unrecognised value.
    ''' </summary>
    Public ReadOnly Property Subsidy_OfferApplicants_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_OfferApplicants")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode

                        Case Else
                            Return True


                    End Select

            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "Subsidy_Archive"
    ''' <summary>
    ''' Third user of the shared "Archive" language entry, reached only when the "Subsidy_Archive"
    ''' hook returns False.
    ''' </summary>
    Public ReadOnly Property Subsidy_Archive_Label As String
        Get
            Dim _result As String = ""
            If Me.UserGetLabelDsc("Subsidy_Archive", _result) Then Return _result
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ''' <summary>
    ''' Shown in every mode by default.
    ''' </summary>
    Public ReadOnly Property Subsidy_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode

                        Case Else
                            Return True


                    End Select

            End Select
            Return Nothing
        End Get
    End Property

#End Region
#End Region

#Region "VATCode Fields"
#Region "VATCode_VATCodeDsc"
    ''' <summary>
    ''' Design time gives "(VATCodeDsc Value)". At run time it reads VATCodeDsc from
    ''' VATCode_VATCodeLK, giving a null string when that lookup is unset. VSEditor records
    ''' MaxLength 30.
    ''' </summary>
    <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(VATCodeDsc Value)"
            Else
                Return If(Me.VATCode_VATCodeLK IsNot Nothing, Me.VATCode_VATCodeLK.VATCodeDsc, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The fallback caption is "VATCode" with no space, under language key "VATCodeDsc".
    ''' </summary>
    Public ReadOnly Property VATCode_VATCodeDsc_Label As String
        Get
            Dim _result As String = ""
            If Me.UserGetLabelDsc("VATCode_VATCodeDsc", _result) Then Return _result
            Return XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
        End Get
    End Property

    ''' <summary>
    ''' In View mode a null or empty VAT description hides the field, which covers an unset
    ''' VATCode_VATCodeLK through VB's Nothing = "" equality.
    ''' </summary>
    Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATCode_VATCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            If VATCode_VATCodeDsc = "" Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select

            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "VATCode_VATRate"
    ''' <summary>
    ''' A Decimal rate read from VATCode_VATCodeLK.VATRate, with sample 1 at design time.
    ''' </summary>
    <VSEditor("tblVATCode", "VATRate")>
    Public ReadOnly Property VATCode_VATRate As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(Me.VATCode_VATCodeLK IsNot Nothing, Me.VATCode_VATCodeLK.VATRate, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Without a hook override the rate is formatted with String.Format and the current culture.
    ''' Decimal keeps its scale, so a stored 20.00 renders as "20.00" rather than "20", and no
    ''' percent sign is added.
    ''' </summary>
    Public ReadOnly Property VATCode_VATRate_Formatted As String
        Get
            Dim _result As String = ""
            If Me.UserGetFormattedValue("VATCode_VATRate", _result) Then Return _result
            Return String.Format("{0}", Me.VATCode_VATRate)
        End Get
    End Property

    ''' <summary>
    ''' The fallback caption is "VATRate", the same string as the language key.
    ''' </summary>
    Public ReadOnly Property VATCode_VATRate_Label As String
        Get
            Dim _result As String = ""
            If Me.UserGetLabelDsc("VATCode_VATRate", _result) Then Return _result
            Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
        End Get
    End Property

    ''' <summary>
    ''' View mode hides a zero rate, so a zero-rated VAT code shows its rate only outside View mode.
    ''' </summary>
    Public ReadOnly Property VATCode_VATRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATCode_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Decimal equality ignores scale, so 0.00 and 0 both count as zero and
                            ' hide the rate.
                            If VATCode_VATRate = 0 Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select

            End Select
            ' As elsewhere, an unmatched hook result falls through to Nothing, which hides the
            ' rate.
            Return Nothing
        End Get
    End Property

#End Region
#End Region

End Class
