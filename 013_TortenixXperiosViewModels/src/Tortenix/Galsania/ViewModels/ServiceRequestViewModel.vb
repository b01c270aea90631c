' Read-only view-model properties expose columns of the prospectus item reached through
' ProspectusItem_ProspectusItemLK, so a service request screen can show them. Most columns get
' three members: a value getter marked with VSEditor for its table and column, a label getter and
' a visibility getter. Labels take a per-user description first and fall back to a language
' string. Visibility takes a per-user override first, and only when none is given does it look at
' ViewMode and, for existing records, whether the value getter returned something. The visibility
' getters call the value getters, so their result follows the current lookup object and mode.
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Galsania.Core
Imports Tortenix.Galsania.Models
Imports System.ComponentModel

Namespace Global.Tortenix.Xperios.ViewModels

    Partial Public Class ServiceRequestViewModel
        Inherits ListModifyItemBaseViewModel

#Region "Service Request Properties"

#Region "Resource Groups"

#Region "Prospectus Item Activity"

        ''' <summary>
        ''' Same three-step visibility rule as the other members, but it checks
        ''' ProspectusItem_Activity, not a column value. With ViewMode Existing and no activity it
        ''' returns False; in any other mode it returns True even when the activity is Nothing.
        ''' </summary>
        Public ReadOnly Property ProspectusItem_Activity_Visible As Boolean
            Get
                ' A Hide or Show from UserCodeCheckVisibility always wins over the mode and data
                ' checks below, so a per-user setting can force this field on or off.
                Select Case UserCodeCheckVisibility("ProspectusItem_Activity")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        ' Only Notspecified reaches this mode check. Existing hides the field when
                        ' it has no data, and every other mode shows it so the field can still be
                        ' filled in.
                        Select Case ViewMode
                            Case DataModeEnum.Existing
                                ' For example, when an existing record has no activity the field
                                ' is hidden; when the activity is set, it is shown.
                                If ProspectusItem_Activity Is Nothing Then Return False Else Return True
                            Case Else : Return True
                        End Select
                End Select
                ' This is reached only when UserCodeCheckVisibility returns a value that no Case
                ' above handles, and the field then stays hidden.
                Return False
            End Get
        End Property

#End Region

#Region "Prospectus Item"

        ''' <summary>
        ''' VSEditor links this getter to the ResourceGroup column of tblProspectusItem. The result
        ''' is nullable, so a missing lookup and an unset column look the same to callers.
        ''' </summary>
        <VSEditor("tblProspectusItem", "ResourceGroup")>
        ReadOnly Property ProspectusItem_ResourceGroup As Guid?
            Get
                ' In design mode the getter returns a constant Guid at once and never reads the
                ' lookup property.
                If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                ' The null-conditional gives Nothing when ProspectusItem_ProspectusItemLK is
                ' Nothing, so the visibility check below treats "no prospectus item" as "no
                ' resource group".
                Return ProspectusItem_ProspectusItemLK?.ResourceGroup
            End Get
        End Property

        ''' <summary>
        ''' UserGetLabelDsc fills val through its ByRef argument and returns True when a per-user
        ''' description exists. Only on False is the language lookup used, with the bare column name
        ''' as key and an English default.
        ''' </summary>
        ReadOnly Property ProspectusItem_ResourceGroup_Label As String
            Get
                Dim val As String = ""
                If Not UserGetLabelDsc("ProspectusItem_ResourceGroup", val) Then
                    ' The key drops the ProspectusItem_ prefix while the user lookup keeps it. As
                    ' a result, user descriptions are specific to this field, but language strings
                    ' can be shared by any field with the same column name.
                    val = GalsaniaLanguage.GetLanguageString("ResourceGroup", "Resource Group")
                End If
                Return val
            End Get
        End Property

        ''' <summary>
        ''' Hidden for an existing record only when ProspectusItem_ResourceGroup is Nothing, which
        ''' includes the case where the lookup object is missing.
        ''' </summary>
        ReadOnly Property ProspectusItem_ResourceGroup_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProspectusItem_ResourceGroup")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case DataModeEnum.Existing
                                ' Is Nothing works here because the property is Guid?. A
                                ' non-nullable Guid could not be Nothing in this test.
                                If ProspectusItem_ResourceGroup Is Nothing Then Return False Else Return True
                            Case Else : Return True
                        End Select
                End Select
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Same pattern as ResourceGroup. Each of the four ActivityRate getters reads its own
        ''' numbered column, and all of them are Guid? values.
        ''' </summary>
        <VSEditor("tblProspectusItem", "ActivityRate1")>
        ReadOnly Property ProspectusItem_ActivityRate1 As Guid?
            Get
                If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                ' Gives Nothing when either the lookup or its ActivityRate1 column is empty.
                Return ProspectusItem_ProspectusItemLK?.ActivityRate1
            End Get
        End Property

        ''' <summary>
        ''' The user key is ProspectusItem_ActivityRate1 and the language key is ActivityRate1, with
        ''' "Activity Rate 1" as the English default.
        ''' </summary>
        ReadOnly Property ProspectusItem_ActivityRate1_Label As String
            Get
                Dim val As String = ""
                If Not UserGetLabelDsc("ProspectusItem_ActivityRate1", val) Then
                    val = GalsaniaLanguage.GetLanguageString("ActivityRate1", "Activity Rate 1")
                End If
                Return val
            End Get
        End Property

        ''' <summary>
        ''' For example, an existing record with ActivityRate1 set shows the field, and one with
        ''' ActivityRate1 empty hides it, unless a user override says otherwise.
        ''' </summary>
        ReadOnly Property ProspectusItem_ActivityRate1_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProspectusItem_ActivityRate1")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case DataModeEnum.Existing
                                ' This calls the value getter again, so in design mode the field
                                ' counts as having a value and stays visible.
                                If ProspectusItem_ActivityRate1 Is Nothing Then Return False Else Return True
                            Case Else : Return True
                        End Select
                End Select
                Return False
            End Get
        End Property

        ''' <summary>
        ''' The second rate column. It follows ActivityRate1 exactly, apart from the column name in
        ''' VSEditor and the lookup member it reads.
        ''' </summary>
        <VSEditor("tblProspectusItem", "ActivityRate2")>
        ReadOnly Property ProspectusItem_ActivityRate2 As Guid?
            Get
                If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Return ProspectusItem_ProspectusItemLK?.ActivityRate2
            End Get
        End Property

        ''' <summary>
        ''' The language key ActivityRate2 falls back to "Activity Rate 2" when no user description
        ''' exists.
        ''' </summary>
        ReadOnly Property ProspectusItem_ActivityRate2_Label As String
            Get
                Dim val As String = ""
                If Not UserGetLabelDsc("ProspectusItem_ActivityRate2", val) Then
                    val = GalsaniaLanguage.GetLanguageString("ActivityRate2", "Activity Rate 2")
                End If
                Return val
            End Get
        End Property

        ''' <summary>
        ''' Existing records hide this field only when ActivityRate2 is Nothing; new or other modes
        ''' always show it under Notspecified.
        ''' </summary>
        ReadOnly Property ProspectusItem_ActivityRate2_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProspectusItem_ActivityRate2")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case DataModeEnum.Existing
                                If ProspectusItem_ActivityRate2 Is Nothing Then Return False Else Return True
                            Case Else : Return True
                        End Select
                End Select
                Return False
            End Get
        End Property

        ''' <summary>
        ''' The third rate column, read from the lookup with the same null handling as the other
        ''' rates.
        ''' </summary>
        <VSEditor("tblProspectusItem", "ActivityRate3")>
        ReadOnly Property ProspectusItem_ActivityRate3 As Guid?
            Get
                If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Return ProspectusItem_ProspectusItemLK?.ActivityRate3
            End Get
        End Property

        ''' <summary>
        ''' A user description under ProspectusItem_ActivityRate3 takes priority over the
        ''' ActivityRate3 language string.
        ''' </summary>
        ReadOnly Property ProspectusItem_ActivityRate3_Label As String
            Get
                Dim val As String = ""
                If Not UserGetLabelDsc("ProspectusItem_ActivityRate3", val) Then
                    val = GalsaniaLanguage.GetLanguageString("ActivityRate3", "Activity Rate 3")
                End If
                Return val
            End Get
        End Property

        ''' <summary>
        ''' Same override, then mode, then Nothing test as the other rate fields, using
        ''' ActivityRate3.
        ''' </summary>
        ReadOnly Property ProspectusItem_ActivityRate3_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProspectusItem_ActivityRate3")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case DataModeEnum.Existing
                                If ProspectusItem_ActivityRate3 Is Nothing Then Return False Else Return True
                            Case Else : Return True
                        End Select
                End Select
                Return False
            End Get
        End Property

        ''' <summary>
        ''' The fourth and last rate column in this group.
        ''' </summary>
        <VSEditor("tblProspectusItem", "ActivityRate4")>
        ReadOnly Property ProspectusItem_ActivityRate4 As Guid?
            Get
                If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Return ProspectusItem_ProspectusItemLK?.ActivityRate4
            End Get
        End Property

        ''' <summary>
        ''' Falls back to the ActivityRate4 language key with the default "Activity Rate 4".
        ''' </summary>
        ReadOnly Property ProspectusItem_ActivityRate4_Label As String
            Get
                Dim val As String = ""
                If Not UserGetLabelDsc("ProspectusItem_ActivityRate4", val) Then
                    val = GalsaniaLanguage.GetLanguageString("ActivityRate4", "Activity Rate 4")
                End If
                Return val
            End Get
        End Property

        ''' <summary>
        ''' An existing record with no ActivityRate4 hides the field; Show from the user check
        ''' displays it anyway.
        ''' </summary>
        ReadOnly Property ProspectusItem_ActivityRate4_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProspectusItem_ActivityRate4")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case DataModeEnum.Existing
                                If ProspectusItem_ActivityRate4 Is Nothing Then Return False Else Return True
                            Case Else : Return True
                        End Select
                End Select
                Return False
            End Get
        End Property

#End Region

#End Region

#Region "VAT Code"

#Region "Prospectus Item"

        ''' <summary>
        ''' Unlike the resource group fields, this getter is typed as a non-nullable Guid while the
        ''' lookup expression on its return line is nullable, so it relies on VB's conversion from
        ''' Guid? to Guid.
        ''' </summary>
        <VSEditor("tblProspectusItem", "VATCode")>
        ReadOnly Property ProspectusItem_VATCode As Guid
            Get
                If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                ' The null-conditional result is Guid?, and it becomes the declared Guid return
                ' type on the way out.
                Return ProspectusItem_ProspectusItemLK?.VATCode
            End Get
        End Property

        ''' <summary>
        ''' The English default here is "VATCode" with no space, unlike the spaced defaults of the
        ''' other labels.
        ''' </summary>
        ReadOnly Property ProspectusItem_VATCode_Label As String
            Get
                Dim val As String = ""
                If Not UserGetLabelDsc("ProspectusItem_VATCode", val) Then
                    ' Used only when UserGetLabelDsc returns False. A user description that is an
                    ' empty string still replaces this text, because the return flag decides, not
                    ' the content.
                    val = GalsaniaLanguage.GetLanguageString("VATCode", "VATCode")
                End If
                Return val
            End Get
        End Property

        ''' <summary>
        ''' There is no data test: under Notspecified the VAT code is shown in every view mode,
        ''' including for existing records.
        ''' </summary>
        ReadOnly Property ProspectusItem_VATCode_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProspectusItem_VATCode")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        ' The Select Case has only Case Else, so ViewMode has no effect on the
                        ' result here.
                        Select Case ViewMode
                            Case Else : Return True
                        End Select
                End Select
                Return False
            End Get
        End Property

#End Region

#End Region

#Region "Frequency"

#Region "Prospectus Item"

        ''' <summary>
        ''' The column is stored as a Byte. ProspectusItem_Frequency_Formatted turns it into text
        ''' and the per-option visibility properties below go with it.
        ''' </summary>
        <VSEditor("tblProspectusItem", "Frequency")>
        ReadOnly Property ProspectusItem_Frequency As Byte
            Get
                ' Design mode gives 0, which the formatter shows as "None".
                If Bootstrapper.IsDesignMode Then Return 0
                Return ProspectusItem_ProspectusItemLK?.Frequency
            End Get
        End Property

        ''' <summary>
        ''' A per-user formatter gets the first chance to supply the text. Otherwise the byte is
        ''' mapped to fixed English words, which are not sent through GalsaniaLanguage the way
        ''' labels are.
        ''' </summary>
        ReadOnly Property ProspectusItem_Frequency_Formatted As String
            Get
                Dim val As String = ""
                ' When UserGetFormattedValue returns True, val already holds the user's text and
                ' the built-in mapping is skipped.
                If Not UserGetFormattedValue("ProspectusItem_Frequency", val) Then
                    ' Reading ProspectusItem_Frequency here goes back to the lookup, so this
                    ' depends on the same lookup state as the value getter.
                    Select Case ProspectusItem_Frequency
                        Case 0 : val = "None"
                        Case 1 : val = "Daily"
                        Case 2 : val = "Termly"
                        ' Any value other than 0, 1 or 2 is shown as an empty string. For example,
                        ' 2 gives "Termly" and 5 gives "".
                        Case Else : val = ""
                    End Select
                End If
                Return val
            End Get
        End Property

        ''' <summary>
        ''' Falls back to the Frequency language key, and the default text is the same word.
        ''' </summary>
        ReadOnly Property ProspectusItem_Frequency_Label As String
            Get
                Dim val As String = ""
                If Not UserGetLabelDsc("ProspectusItem_Frequency", val) Then
                    val = GalsaniaLanguage.GetLanguageString("Frequency", "Frequency")
                End If
                Return val
            End Get
        End Property

        ''' <summary>
        ''' Frequency has no empty-value test, so even a stored 0 ("None") is shown for existing
        ''' records under Notspecified.
        ''' </summary>
        ReadOnly Property ProspectusItem_Frequency_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProspectusItem_Frequency")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case Else : Return True
                        End Select
                End Select
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Controls whether the "None" option (frequency 0) is offered. It ignores ViewMode
        ''' entirely and is shown unless the user check returns Hide.
        ''' </summary>
        ReadOnly Property ProspectusItem_Frequency_None_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProspectusItem_Frequency_None")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    ' When nothing is specified, the option is shown.
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                End Select
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Controls the "Daily" option (frequency 1). It uses the same override-only rule as the
        ''' None option.
        ''' </summary>
        ReadOnly Property ProspectusItem_Frequency_Daily_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProspectusItem_Frequency_Daily")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                End Select
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Controls the "Termly" option (frequency 2). Hiding it through the user check does not
        ''' change how a stored 2 is formatted above.
        ''' </summary>
        ReadOnly Property ProspectusItem_Frequency_Termly_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProspectusItem_Frequency_Termly")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                End Select
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Integer column. In the visibility getter below, 0 is treated as "not set".
        ''' </summary>
        <VSEditor("tblProspectusItem", "MinimumFrequencyUnit")>
        ReadOnly Property ProspectusItem_MinimumFrequencyUnit As Integer
            Get
                ' Design mode returns 1, so the visibility test, which treats 0 as empty, shows
                ' the field.
                If Bootstrapper.IsDesignMode Then Return 1
                Return ProspectusItem_ProspectusItemLK?.MinimumFrequencyUnit
            End Get
        End Property

        ''' <summary>
        ''' Falls back to the MinimumFrequencyUnit language key with a spaced English default.
        ''' </summary>
        ReadOnly Property ProspectusItem_MinimumFrequencyUnit_Label As String
            Get
                Dim val As String = ""
                If Not UserGetLabelDsc("ProspectusItem_MinimumFrequencyUnit", val) Then
                    val = GalsaniaLanguage.GetLanguageString("MinimumFrequencyUnit", "Minimum Frequency Unit")
                End If
                Return val
            End Get
        End Property

        ''' <summary>
        ''' For an existing record, a stored minimum of 0 hides the field. So does a missing lookup,
        ''' if that reaches this getter as 0.
        ''' </summary>
        ReadOnly Property ProspectusItem_MinimumFrequencyUnit_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProspectusItem_MinimumFrequencyUnit")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case DataModeEnum.Existing
                                ' Zero is the "empty" value for this Integer field, playing the
                                ' role that Nothing plays for the Guid? fields.
                                If ProspectusItem_MinimumFrequencyUnit = 0 Then Return False Else Return True
                            Case Else : Return True
                        End Select
                End Select
                Return False
            End Get
        End Property

        ''' <summary>
        ''' The upper bound paired with MinimumFrequencyUnit. The code does not check that it is at
        ''' least the minimum.
        ''' </summary>
        <VSEditor("tblProspectusItem", "MaximumFrequencyUnit")>
        ReadOnly Property ProspectusItem_MaximumFrequencyUnit As Integer
            Get
                If Bootstrapper.IsDesignMode Then Return 1
                Return ProspectusItem_ProspectusItemLK?.MaximumFrequencyUnit
            End Get
        End Property

        ''' <summary>
        ''' A user description under ProspectusItem_MaximumFrequencyUnit overrides the language
        ''' string.
        ''' </summary>
        ReadOnly Property ProspectusItem_MaximumFrequencyUnit_Label As String
            Get
                Dim val As String = ""
                If Not UserGetLabelDsc("ProspectusItem_MaximumFrequencyUnit", val) Then
                    val = GalsaniaLanguage.GetLanguageString("MaximumFrequencyUnit", "Maximum Frequency Unit")
                End If
                Return val
            End Get
        End Property

        ''' <summary>
        ''' For example, an existing record with a maximum of 0 hides the field, and one with 4
        ''' shows it.
        ''' </summary>
        ReadOnly Property ProspectusItem_MaximumFrequencyUnit_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProspectusItem_MaximumFrequencyUnit")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case DataModeEnum.Existing
                                If ProspectusItem_MaximumFrequencyUnit = 0 Then Return False Else Return True
                            Case Else : Return True
                        End Select
                End Select
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Nullable Guid, so "no activity plan" is Nothing, not a zero value.
        ''' </summary>
        <VSEditor("tblProspectusItem", "ActivityPlan")>
        ReadOnly Property ProspectusItem_ActivityPlan As Guid?
            Get
                If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Return ProspectusItem_ProspectusItemLK?.ActivityPlan
            End Get
        End Property

        ''' <summary>
        ''' Falls back to the ActivityPlan language key with the default "Activity Plan".
        ''' </summary>
        ReadOnly Property ProspectusItem_ActivityPlan_Label As String
            Get
                Dim val As String = ""
                If Not UserGetLabelDsc("ProspectusItem_ActivityPlan", val) Then
                    val = GalsaniaLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
                End If
                Return val
            End Get
        End Property

        ''' <summary>
        ''' Hidden for an existing record when ProspectusItem_ActivityPlan is Nothing; shown in
        ''' other modes under Notspecified.
        ''' </summary>
        ReadOnly Property ProspectusItem_ActivityPlan_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProspectusItem_ActivityPlan")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case DataModeEnum.Existing
                                If ProspectusItem_ActivityPlan Is Nothing Then Return False Else Return True
                            Case Else : Return True
                        End Select
                End Select
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Boolean flag read from the lookup. Its visibility does not depend on whether it is True
        ''' or False.
        ''' </summary>
        <VSEditor("tblProspectusItem", "TeacherApprovalRequired")>
        ReadOnly Property ProspectusItem_TeacherApprovalRequired As Boolean
            Get
                ' Design mode returns False without reading the lookup.
                If Bootstrapper.IsDesignMode Then Return False
                Return ProspectusItem_ProspectusItemLK?.TeacherApprovalRequired
            End Get
        End Property

        ''' <summary>
        ''' Label for the approval flag. It falls back to the TeacherApprovalRequired language key.
        ''' </summary>
        ReadOnly Property ProspectusItem_TeacherApprovalRequired_Label As String
            Get
                Dim val As String = ""
                If Not UserGetLabelDsc("ProspectusItem_TeacherApprovalRequired", val) Then
                    val = GalsaniaLanguage.GetLanguageString("TeacherApprovalRequired", "Teacher Approval Required")
                End If
                Return val
            End Get
        End Property

        ''' <summary>
        ''' A False value is still shown for existing records; only a user Hide removes the field.
        ''' </summary>
        ReadOnly Property ProspectusItem_TeacherApprovalRequired_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProspectusItem_TeacherApprovalRequired")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case Else : Return True
                        End Select
                End Select
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Boolean flag. The Term1 to Term6 session counts that follow are separate columns, and
        ''' this getter does not read them.
        ''' </summary>
        <VSEditor("tblProspectusItem", "LinkedToTerms")>
        ReadOnly Property ProspectusItem_LinkedToTerms As Boolean
            Get
                If Bootstrapper.IsDesignMode Then Return False
                Return ProspectusItem_ProspectusItemLK?.LinkedToTerms
            End Get
        End Property

        ''' <summary>
        ''' A user description under ProspectusItem_LinkedToTerms overrides the LinkedToTerms
        ''' language string.
        ''' </summary>
        ReadOnly Property ProspectusItem_LinkedToTerms_Label As String
            Get
                Dim val As String = ""
                If Not UserGetLabelDsc("ProspectusItem_LinkedToTerms", val) Then
                    val = GalsaniaLanguage.GetLanguageString("LinkedToTerms", "Linked To Terms")
                End If
                Return val
            End Get
        End Property

        ''' <summary>
        ''' Like the approval flag, this ignores both the value and the mode unless a user override
        ''' is set.
        ''' </summary>
        ReadOnly Property ProspectusItem_LinkedToTerms_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProspectusItem_LinkedToTerms")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case Else : Return True
                        End Select
                End Select
                Return False
            End Get
        End Property

        ''' <summary>
        ''' The first of six per-term session counts. Each is an Integer column, and 0 hides it for
        ''' existing records.
        ''' </summary>
        <VSEditor("tblProspectusItem", "Term1Sessions")>
        ReadOnly Property ProspectusItem_Term1Sessions As Integer
            Get
                ' Design mode returns 1 for every session count, so all six fields count as set in
                ' the designer.
                If Bootstrapper.IsDesignMode Then Return 1
                Return ProspectusItem_ProspectusItemLK?.Term1Sessions
            End Get
        End Property

        ''' <summary>
        ''' Falls back to the Term1Sessions language key with the default "Term 1 Sessions".
        ''' </summary>
        ReadOnly Property ProspectusItem_Term1Sessions_Label As String
            Get
                Dim val As String = ""
                If Not UserGetLabelDsc("ProspectusItem_Term1Sessions", val) Then
                    val = GalsaniaLanguage.GetLanguageString("Term1Sessions", "Term 1 Sessions")
                End If
                Return val
            End Get
        End Property

        ''' <summary>
        ''' For example, an existing record with Term1Sessions 0 hides the field, and one with 3
        ''' shows it. In any other view mode it is shown under Notspecified.
        ''' </summary>
        ReadOnly Property ProspectusItem_Term1Sessions_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProspectusItem_Term1Sessions")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case DataModeEnum.Existing
                                ' This check does not look at LinkedToTerms; it tests only the
                                ' count itself.
                                If ProspectusItem_Term1Sessions = 0 Then Return False Else Return True
                            Case Else : Return True
                        End Select
                End Select
                Return False
            End Get
        End Property

        ''' <summary>
        ''' The second term count, read the same way as Term1Sessions.
        ''' </summary>
        <VSEditor("tblProspectusItem", "Term2Sessions")>
        ReadOnly Property ProspectusItem_Term2Sessions As Integer
            Get
                If Bootstrapper.IsDesignMode Then Return 1
                Return ProspectusItem_ProspectusItemLK?.Term2Sessions
            End Get
        End Property

        ''' <summary>
        ''' Falls back to the Term2Sessions language key with the default "Term 2 Sessions".
        ''' </summary>
        ReadOnly Property ProspectusItem_Term2Sessions_Label As String
            Get
                Dim val As String = ""
                If Not UserGetLabelDsc("ProspectusItem_Term2Sessions", val) Then
                    val = GalsaniaLanguage.GetLanguageString("Term2Sessions", "Term 2 Sessions")
                End If
                Return val
            End Get
        End Property

        ''' <summary>
        ''' Shown or hidden independently of the other terms. Hiding Term 1 for a zero count does
        ''' not affect Term 2.
        ''' </summary>
        ReadOnly Property ProspectusItem_Term2Sessions_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProspectusItem_Term2Sessions")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case DataModeEnum.Existing
                                If ProspectusItem_Term2Sessions = 0 Then Return False Else Return True
                            Case Else : Return True
                        End Select
                End Select
                Return False
            End Get
        End Property

        ''' <summary>
        ''' The third term count.
        ''' </summary>
        <VSEditor("tblProspectusItem", "Term3Sessions")>
        ReadOnly Property ProspectusItem_Term3Sessions As Integer
            Get
                If Bootstrapper.IsDesignMode Then Return 1
                Return ProspectusItem_ProspectusItemLK?.Term3Sessions
            End Get
        End Property

        ''' <summary>
        ''' A user description under ProspectusItem_Term3Sessions overrides the Term3Sessions
        ''' language string.
        ''' </summary>
        ReadOnly Property ProspectusItem_Term3Sessions_Label As String
            Get
                Dim val As String = ""
                If Not UserGetLabelDsc("ProspectusItem_Term3Sessions", val) Then
                    val = GalsaniaLanguage.GetLanguageString("Term3Sessions", "Term 3 Sessions")
                End If
                Return val
            End Get
        End Property

        ''' <summary>
        ''' Existing records with a zero Term3Sessions hide this field.
        ''' </summary>
        ReadOnly Property ProspectusItem_Term3Sessions_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProspectusItem_Term3Sessions")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case DataModeEnum.Existing
                                If ProspectusItem_Term3Sessions = 0 Then Return False Else Return True
                            Case Else : Return True
                        End Select
                End Select
                Return False
            End Get
        End Property

        ''' <summary>
        ''' The fourth term count.
        ''' </summary>
        <VSEditor("tblProspectusItem", "Term4Sessions")>
        ReadOnly Property ProspectusItem_Term4Sessions As Integer
            Get
                If Bootstrapper.IsDesignMode Then Return 1
                Return ProspectusItem_ProspectusItemLK?.Term4Sessions
            End Get
        End Property

        ''' <summary>
        ''' Falls back to the Term4Sessions language key with the default "Term 4 Sessions".
        ''' </summary>
        ReadOnly Property ProspectusItem_Term4Sessions_Label As String
            Get
                Dim val As String = ""
                If Not UserGetLabelDsc("ProspectusItem_Term4Sessions", val) Then
                    val = GalsaniaLanguage.GetLanguageString("Term4Sessions", "Term 4 Sessions")
                End If
                Return val
            End Get
        End Property

        ''' <summary>
        ''' Existing records with a zero Term4Sessions hide this field unless the user check returns
        ''' Show.
        ''' </summary>
        ReadOnly Property ProspectusItem_Term4Sessions_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProspectusItem_Term4Sessions")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case DataModeEnum.Existing
                                If ProspectusItem_Term4Sessions = 0 Then Return False Else Return True
                            Case Else : Return True
                        End Select
                End Select
                Return False
            End Get
        End Property

        ''' <summary>
        ''' The fifth term count.
        ''' </summary>
        <VSEditor("tblProspectusItem", "Term5Sessions")>
        ReadOnly Property ProspectusItem_Term5Sessions As Integer
            Get
                If Bootstrapper.IsDesignMode Then Return 1
                Return ProspectusItem_ProspectusItemLK?.Term5Sessions
            End Get
        End Property

        ''' <summary>
        ''' A user description under ProspectusItem_Term5Sessions overrides the Term5Sessions
        ''' language string.
        ''' </summary>
        ReadOnly Property ProspectusItem_Term5Sessions_Label As String
            Get
                Dim val As String = ""
                If Not UserGetLabelDsc("ProspectusItem_Term5Sessions", val) Then
                    val = GalsaniaLanguage.GetLanguageString("Term5Sessions", "Term 5 Sessions")
                End If
                Return val
            End Get
        End Property

        ''' <summary>
        ''' Existing records with a zero Term5Sessions hide this field.
        ''' </summary>
        ReadOnly Property ProspectusItem_Term5Sessions_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProspectusItem_Term5Sessions")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case DataModeEnum.Existing
                                If ProspectusItem_Term5Sessions = 0 Then Return False Else Return True
                            Case Else : Return True
                        End Select
                End Select
                Return False
            End Get
        End Property

        ''' <summary>
        ''' The sixth and last term count in this group.
        ''' </summary>
        <VSEditor("tblProspectusItem", "Term6Sessions")>
        ReadOnly Property ProspectusItem_Term6Sessions As Integer
            Get
                If Bootstrapper.IsDesignMode Then Return 1
                Return ProspectusItem_ProspectusItemLK?.Term6Sessions
            End Get
        End Property

        ''' <summary>
        ''' Falls back to the Term6Sessions language key with the default "Term 6 Sessions".
        ''' </summary>
        ReadOnly Property ProspectusItem_Term6Sessions_Label As String
            Get
                Dim val As String = ""
                If Not UserGetLabelDsc("ProspectusItem_Term6Sessions", val) Then
                    val = GalsaniaLanguage.GetLanguageString("Term6Sessions", "Term 6 Sessions")
                End If
                Return val
            End Get
        End Property

        ''' <summary>
        ''' Existing records with a zero Term6Sessions hide this field; other modes show it under
        ''' Notspecified.
        ''' </summary>
        ReadOnly Property ProspectusItem_Term6Sessions_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProspectusItem_Term6Sessions")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case DataModeEnum.Existing
                                If ProspectusItem_Term6Sessions = 0 Then Return False Else Return True
                            Case Else : Return True
                        End Select
                End Select
                Return False
            End Get
        End Property

        ''' <summary>
        ''' The VSEditor attribute gives this column a MaxLength of 250. The getter itself passes
        ''' the lookup's text through without trimming or checking length.
        ''' </summary>
        <VSEditor("tblProspectusItem", "MoreInfoURL", MaxLength:=250)>
        ReadOnly Property ProspectusItem_MoreInfoURL As String
            Get
                ' In design mode the getter returns a fixed literal so the field shows readable
                ' text.
                If Bootstrapper.IsDesignMode Then Return "(MoreInfoURL Value)"
                Return ProspectusItem_ProspectusItemLK?.MoreInfoURL
            End Get
        End Property

        ''' <summary>
        ''' Falls back to the MoreInfoURL language key with the default "More Info URL".
        ''' </summary>
        ReadOnly Property ProspectusItem_MoreInfoURL_Label As String
            Get
                Dim val As String = ""
                If Not UserGetLabelDsc("ProspectusItem_MoreInfoURL", val) Then
                    val = GalsaniaLanguage.GetLanguageString("MoreInfoURL", "More Info URL")
                End If
                Return val
            End Get
        End Property

#End Region

#End Region

#End Region

    End Class

End Namespace
