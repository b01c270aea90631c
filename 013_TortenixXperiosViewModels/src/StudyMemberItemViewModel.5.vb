' Turns fields of linked remission, study item and study member records into read-only,
' display-ready values for one study member row, for binding in list or details views. Most fields
' come as a set of properties: the raw value, a _Label, a _Visible flag and sometimes a _Formatted
' text. The raw value reads through the lookup objects Remission_RemissionLK,
' StudyItem_StudyItemLK or StudyMember_StudyMemberLK, or returns a fixed sample value in design
' mode. Labels, formatting and visibility each ask the user hook first (UserGetLabelDsc,
' UserGetFormattedValue, UserCodeCheckVisibility) and use built-in defaults only when it gives no
' answer. Nothing is cached, so every get reads the current lookup object and ViewMode again.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class StudyMemberItemViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Builds a readable list of the category flags set in Remission_ServiceTypeCategoryGroup,
    ''' joined with " And ". If UserGetFormattedValue returns True, whatever is in s after that call
    ''' is returned unchanged and no flags are tested.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Formatted As String
        Get
            ' Starts empty so that a mask of 0, with no flags set, gives an empty string rather
            ' than Nothing.
            Dim s As String = ""

            ' The built-in text is produced only when the user hook declines, so custom formatting
            ' fully replaces the flag list.
            If Not UserGetFormattedValue("Remission_ServiceTypeCategoryGroup", s) Then

                ' Each test ANDs the mask with one bit; any nonzero result counts as True. The
                ' blocks run in the order 1, 128, 16, 2, 256, 32, 4, 64, 8, not in bit order, so
                ' the text follows that order. For example, 130 (128 + 2) gives "Exams And School
                ' Tuition", and 129 (128 + 1) gives "Centre Tuition And Exams".
                If Me.Remission_ServiceTypeCategoryGroup And 1 Then
                    ' The separator is added only when a name is already present, so one set flag
                    ' gives a name alone with no leading " And ".
                    If s <> "" Then s = s & " And "
                    s = s & "Centre Tuition"
                End If
                ' Bit 128 is tested second, so "Exams" follows "Centre Tuition" whenever both are
                ' set.
                If Me.Remission_ServiceTypeCategoryGroup And 128 Then
                    If s <> "" Then s = s & " And "
                    s = s & "Exams"
                End If
                If Me.Remission_ServiceTypeCategoryGroup And 16 Then
                    If s <> "" Then s = s & " And "
                    s = s & "Resource Hire"
                End If
                If Me.Remission_ServiceTypeCategoryGroup And 2 Then
                    If s <> "" Then s = s & " And "
                    s = s & "School Tuition"
                End If
                ' Bit 256 lies outside a single byte, so the mask must be wider than a byte to
                ' carry "Studies".
                If Me.Remission_ServiceTypeCategoryGroup And 256 Then
                    If s <> "" Then s = s & " And "
                    s = s & "Studies"
                End If
                If Me.Remission_ServiceTypeCategoryGroup And 32 Then
                    If s <> "" Then s = s & " And "
                    s = s & "Auditions"
                End If
                If Me.Remission_ServiceTypeCategoryGroup And 4 Then
                    If s <> "" Then s = s & " And "
                    s = s & "HomeTuition"
                End If
                If Me.Remission_ServiceTypeCategoryGroup And 64 Then
                    If s <> "" Then s = s & " And "
                    s = s & "Events"
                End If
                ' Bit 8 is tested last, so "Group Membership" always ends the text when it is set
                ' together with other flags.
                If Me.Remission_ServiceTypeCategoryGroup And 8 Then
                    If s <> "" Then s = s & " And "
                    s = s & "Group Membership"
                End If
            End If

            ' Bits outside the nine tested values add nothing, so a mask of 512 alone returns an
            ' empty string.
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Returns the user-defined label text when UserGetLabelDsc gives one, otherwise the language
    ''' string for "ServiceTypeCategoryGroup" with the English default.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Label As String
        Get
            Dim s As String = ""
            ' The language key drops the "Remission_" prefix used by the hook key, so the same
            ' translated caption can serve any table that has this field.
            If Not UserGetLabelDsc("Remission_ServiceTypeCategoryGroup", s) Then s = XperiosLanguage.GetLanguageString("ServiceTypeCategoryGroup", "Service Type Category Group")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Decides whether the category group field is shown: the user check wins when it says Hide or
    ''' Show; otherwise the field shows, except in Details mode when the mask is 0.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Details mode an unset mask would show only an empty value, so the field
                    ' is hidden; list modes still show it so the columns stay aligned.
                    If Me.ViewMode = ViewModeEnum.Details Then
                        If Me.Remission_ServiceTypeCategoryGroup = 0 Then Return False
                    End If

                    Return True
            End Select

            ' Reached only when the user check returns a value other than the three handled cases;
            ' the field is then hidden.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the single "Centre Tuition" flag. Unlike the group field it has no empty-value
    ''' rule, so it is hidden only when the user check explicitly says Hide.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_CentreTuition_Visible As Boolean
        Get
            ' The hook key adds the flag name to the group key, so each flag can be shown or
            ' hidden on its own.
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_CentreTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "Exams" flag (bit 128), with the same rule: shown unless the user check
    ''' says Hide.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Exams_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Exams")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "Resource Hire" flag (bit 16); shown unless the user check returns Hide or
    ''' an unhandled value.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_ResourceHire_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_ResourceHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "School Tuition" flag (bit 2); it follows the same user-check-only rule.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_SchoolTuition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_SchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "Studies" flag (bit 256); shown unless the user check hides it.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Studies_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Studies")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "Auditions" flag (bit 32); shown unless the user check hides it.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Auditions_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Auditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "HomeTuition" flag (bit 4); the key spells it without a space, matching
    ''' the property name rather than the displayed text.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_HomeTuition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_HomeTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "Events" flag (bit 64); shown unless the user check hides it.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Events_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Events")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "Group Membership" flag (bit 8); shown unless the user check hides it.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_GroupMembership_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' The service type key of the linked remission. It is Nothing when Remission_RemissionLK is
    ''' Nothing, because the null-conditional read stops there.
    ''' </summary>
    <VSEditor("tblRemission", "ServiceType")> Public ReadOnly Property Remission_ServiceType As Guid?
        Get
            ' Design mode returns Guid.Empty as a sample value so the designer can render the
            ' field without loaded data.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.Remission_RemissionLK?.ServiceType
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceType_Label As String
        Get
            Dim s As String = ""
            ' The language key is "ServiceType" and the English fallback is "Service Type".
            If Not UserGetLabelDsc("Remission_ServiceType", s) Then s = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Shown unless the user check hides it; in Details mode it is also hidden when no service type
    ''' is set, including when the remission lookup is missing.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceType_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Remission_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Details Then
                        ' HasValue is False both when the stored key is null and when
                        ' Remission_RemissionLK is Nothing, so either case hides the field in
                        ' Details mode.
                        If Not Me.Remission_ServiceType.HasValue Then Return False
                    End If

                    Return True
            End Select

            ' Any user check result other than Hide, Show or Notspecified hides the field.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The first school year covered by the remission, read from the remission lookup; design mode
    ''' returns 1.
    ''' </summary>
    <VSEditor("tblRemission", "FromSchoolYear")> Public ReadOnly Property Remission_FromSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.Remission_RemissionLK?.FromSchoolYear
        End Get
    End Property
    Public ReadOnly Property Remission_FromSchoolYear_Label As String
        Get
            Dim s As String = ""
            ' The language key is "FromSchoolYear" and the English default is "From School Year".
            If Not UserGetLabelDsc("Remission_FromSchoolYear", s) Then s = XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' With no user decision this field always shows, in Details mode as well, because no
    ''' empty-value test applies to it.
    ''' </summary>
    Public ReadOnly Property Remission_FromSchoolYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_FromSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Details Then
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' The last school year covered by the remission, read the same way as
    ''' Remission_FromSchoolYear; design mode returns 1.
    ''' </summary>
    <VSEditor("tblRemission", "ToSchoolYear")> Public ReadOnly Property Remission_ToSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.Remission_RemissionLK?.ToSchoolYear
        End Get
    End Property
    Public ReadOnly Property Remission_ToSchoolYear_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("Remission_ToSchoolYear", s) Then s = XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Shown in every view mode unless the user check hides it; no value test applies.
    ''' </summary>
    Public ReadOnly Property Remission_ToSchoolYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_ToSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Details Then
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' The Archive field has only a label and a visibility rule here, with no value property; its
    ''' label falls back to the language string "Archive".
    ''' </summary>
    Public ReadOnly Property Remission_Archive_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("Remission_Archive", s) Then s = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Shown unless the user check hides it, with no Details-mode value test.
    ''' </summary>
    Public ReadOnly Property Remission_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Details Then
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' The description of the linked study item, limited to 100 characters by its editor attribute;
    ''' it is Nothing when StudyItem_StudyItemLK is Nothing.
    ''' </summary>
    <VSEditor("tblStudyItem", "StudyItemDsc", MaxLength:=100)> Public ReadOnly Property StudyItem_StudyItemDsc As String
        Get
            ' Design mode returns a bracketed placeholder so the designer shows which field it is.
            If Bootstrapper.IsDesignMode Then Return "(StudyItemDsc Value)"
            Return Me.StudyItem_StudyItemLK?.StudyItemDsc
        End Get
    End Property
    Public ReadOnly Property StudyItem_StudyItemDsc_Label As String
        Get
            Dim s As String = ""
            ' The hook key is "StudyItem_StudyItemDsc", but the fallback caption is "Study Item"
            ' rather than the field name.
            If Not UserGetLabelDsc("StudyItem_StudyItemDsc", s) Then s = XperiosLanguage.GetLanguageString("StudyItemDsc", "Study Item")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' In Details mode an empty description hides the field; the user check still takes priority.
    ''' </summary>
    Public ReadOnly Property StudyItem_StudyItemDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("StudyItem_StudyItemDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Details Then
                        ' VB string equality treats Nothing as equal to "", so a missing lookup or
                        ' a null description also hides the field here.
                        If Me.StudyItem_StudyItemDsc = "" Then Return False
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' The study key of the linked study item; design mode returns Guid.Empty.
    ''' </summary>
    <VSEditor("tblStudyItem", "Study")> Public ReadOnly Property StudyItem_Study As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.StudyItem_StudyItemLK?.Study
        End Get
    End Property
    Public ReadOnly Property StudyItem_Study_Label As String
        Get
            Dim s As String = ""
            ' Uses the same "Study" language key as StudyMember_Study_Label, so both fields get
            ' the same translated caption unless the user hook tells them apart.
            If Not UserGetLabelDsc("StudyItem_Study", s) Then s = XperiosLanguage.GetLanguageString("Study", "Study")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Shown in every view mode unless the user check hides it.
    ''' </summary>
    Public ReadOnly Property StudyItem_Study_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("StudyItem_Study")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Details Then
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' The cost of the linked study item; design mode returns 1.
    ''' </summary>
    <VSEditor("tblStudyItem", "Cost")> Public ReadOnly Property StudyItem_Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1D
            Return Me.StudyItem_StudyItemLK?.Cost
        End Get
    End Property
    ''' <summary>
    ''' Formats the cost as currency unless the user hook supplies text.
    ''' </summary>
    Public ReadOnly Property StudyItem_Cost_Formatted As String
        Get
            Dim s As String = ""
            ' "{0:c}" uses the current culture's currency format; under en-GB, for example, 12.5
            ' becomes "£12.50".
            If Not UserGetFormattedValue("StudyItem_Cost", s) Then s = String.Format("{0:c}", Me.StudyItem_Cost)
            Return s
        End Get
    End Property
    Public ReadOnly Property StudyItem_Cost_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("StudyItem_Cost", s) Then s = XperiosLanguage.GetLanguageString("Cost", "Cost")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' In Details mode a zero cost hides the field, so a free item shows no cost row; the user
    ''' check can still force it on.
    ''' </summary>
    Public ReadOnly Property StudyItem_Cost_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("StudyItem_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Details Then
                        ' Compares with 0D, so only an exact zero hides the field; negative or
                        ' fractional amounts still show.
                        If Me.StudyItem_Cost = 0D Then Return False
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' One-character type code of the linked study item; design mode returns "C" so the formatted
    ''' text shows a real label.
    ''' </summary>
    <VSEditor("tblStudyItem", "StudyItemType", MaxLength:=1)> Public ReadOnly Property StudyItem_StudyItemType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "C"
            Return Me.StudyItem_StudyItemLK?.StudyItemType
        End Get
    End Property
    ''' <summary>
    ''' Maps the one-character type code to display text unless the user hook supplies it.
    ''' </summary>
    Public ReadOnly Property StudyItem_StudyItemType_Formatted As String
        Get
            Dim s As String = ""
            If Not UserGetFormattedValue("StudyItem_StudyItemType", s) Then
                ' A missing code returns an empty string at once, before the Select is reached.
                If Me.StudyItem_StudyItemType Is Nothing Then Return ""
                ' "C" becomes "Core Subject" and "E" becomes "Elective"; the code is matched as
                ' given, with no trimming.
                Select Case Me.StudyItem_StudyItemType
                    Case "C"
                        s = "Core Subject"
                    Case "E"
                        s = "Elective"
                    ' Any other code gives an empty string rather than the raw letter, so a new
                    ' code shows blank until it is added here.
                    Case Else
                        s = ""
                End Select
            End If

            Return s
        End Get
    End Property
    Public ReadOnly Property StudyItem_StudyItemType_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("StudyItem_StudyItemType", s) Then s = XperiosLanguage.GetLanguageString("StudyItemType", "Study Item Type")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' In Details mode an empty or missing type code hides the field; the user check still takes
    ''' priority.
    ''' </summary>
    Public ReadOnly Property StudyItem_StudyItemType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("StudyItem_StudyItemType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Details Then
                        If Me.StudyItem_StudyItemType = "" Then Return False
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "Core" choice of the type field, keyed separately so it can be hidden
    ''' alone; shown unless the user check says Hide.
    ''' </summary>
    Public ReadOnly Property StudyItem_StudyItemType_Core_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("StudyItem_StudyItemType_Core")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "Elective" choice, with the same user-check-only rule as the "Core"
    ''' choice.
    ''' </summary>
    Public ReadOnly Property StudyItem_StudyItemType_Elective_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("StudyItem_StudyItemType_Elective")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' The ledger code key of the linked study item; design mode returns Guid.Empty.
    ''' </summary>
    <VSEditor("tblStudyItem", "LedgerCode")> Public ReadOnly Property StudyItem_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.StudyItem_StudyItemLK?.LedgerCode
        End Get
    End Property
    Public ReadOnly Property StudyItem_LedgerCode_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("StudyItem_LedgerCode", s) Then s = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Shown in every view mode unless the user check hides it; no empty-value test applies.
    ''' </summary>
    Public ReadOnly Property StudyItem_LedgerCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("StudyItem_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Details Then
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' The study key stored on the study member record itself, read from StudyMember_StudyMemberLK,
    ''' as opposed to StudyItem_Study from the study item.
    ''' </summary>
    <VSEditor("tblStudyMember", "Study")> Public ReadOnly Property StudyMember_Study As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.StudyMember_StudyMemberLK?.Study
        End Get
    End Property
    Public ReadOnly Property StudyMember_Study_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("StudyMember_Study", s) Then s = XperiosLanguage.GetLanguageString("Study", "Study")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Shown in every view mode unless the user check hides it.
    ''' </summary>
    Public ReadOnly Property StudyMember_Study_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("StudyMember_Study")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Details Then
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' The pupil key of the study member; it is Nothing when the record has no pupil or the lookup
    ''' is missing.
    ''' </summary>
    <VSEditor("tblStudyMember", "PupilID")> Public ReadOnly Property StudyMember_PupilID As Guid?
        Get
            ' Design mode returns Guid.Empty, which has a value, so the field stays visible in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.StudyMember_StudyMemberLK?.PupilID
        End Get
    End Property
    Public ReadOnly Property StudyMember_PupilID_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("StudyMember_PupilID", s) Then s = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' In Details mode the field is hidden when no pupil key is present; the user check still takes
    ''' priority.
    ''' </summary>
    Public ReadOnly Property StudyMember_PupilID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("StudyMember_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Details Then
                        If Not Me.StudyMember_PupilID.HasValue Then Return False
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' The debtor key of the study member; it is Nothing when none is set or the lookup is missing.
    ''' </summary>
    <VSEditor("tblStudyMember", "Debtor")> Public ReadOnly Property StudyMember_Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.StudyMember_StudyMemberLK?.Debtor
        End Get
    End Property
    Public ReadOnly Property StudyMember_Debtor_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("StudyMember_Debtor", s) Then s = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Follows the same rule as the pupil field: in Details mode it is hidden when no debtor key is
    ''' present.
    ''' </summary>
    Public ReadOnly Property StudyMember_Debtor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("StudyMember_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Details Then
                        If Not Me.StudyMember_Debtor.HasValue Then Return False
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' The application reference, limited to 20 characters by its editor attribute; design mode
    ''' returns a bracketed placeholder.
    ''' </summary>
    <VSEditor("tblStudyMember", "ApplicationRef", MaxLength:=20)> Public ReadOnly Property StudyMember_ApplicationRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ApplicationRef Value)"
            Return Me.StudyMember_StudyMemberLK?.ApplicationRef
        End Get
    End Property
    Public ReadOnly Property StudyMember_ApplicationRef_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("StudyMember_ApplicationRef", s) Then s = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' In Details mode an empty or missing reference hides the field, since "" also matches Nothing
    ''' in VB string comparison.
    ''' </summary>
    Public ReadOnly Property StudyMember_ApplicationRef_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("StudyMember_ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Details Then
                        If Me.StudyMember_ApplicationRef = "" Then Return False
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' One-character status code of the study member; design mode returns "A" as its sample value.
    ''' </summary>
    <VSEditor("tblStudyMember", "Status", MaxLength:=1)> Public ReadOnly Property StudyMember_Status As String
        Get
            ' It is Nothing when StudyMember_StudyMemberLK is Nothing, because the
            ' null-conditional read stops before reading Status.
            If Bootstrapper.IsDesignMode Then Return "A"
            Return Me.StudyMember_StudyMemberLK?.Status
        End Get
    End Property
End Class
