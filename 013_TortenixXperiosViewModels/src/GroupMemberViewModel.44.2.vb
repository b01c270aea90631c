Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region "ConsentGiven2"

    ''' <summary>
    ''' Each field in this class follows one pattern: a value read through a lookup view model,
    ''' a label and a visibility flag, with some fields adding formatted text.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven2")>
    Public ReadOnly Property PupilID_ConsentGiven2 As Boolean
        Get
            ' Consent flags read false both in design mode and when no pupil lookup is loaded.
            ' A missing pupil therefore cannot be told apart from consent not given.
            If Bootstrapper.IsDesignMode Then Return False
            Dim mvm = PupilID_PupilLK
            If mvm Is Nothing Then Return False
            Return mvm.ConsentGiven2
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven2_Label As String
        Get
            Dim DefaultVal As String = ""
            ' A user-defined label stored under the property name wins over the language
            ' string. The override key carries the PupilID_ prefix, while the language key is
            ' the bare field name followed by the English fallback.
            If UserGetLabelDsc("PupilID_ConsentGiven2", DefaultVal) = True Then Return DefaultVal
            Return XperiosLanguage.GetLanguageString("ConsentGiven2", "Consent Given 2")
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven2_Visible As Boolean
        Get
            ' Explicit No and Yes settings override everything else. CheckVM falls back to the
            ' view's own rule, which for consent flags always shows the field. Any other
            ' setting hides it.
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven2")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVM
                    Dim vm = ViewMode
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "ConsentGiven3"

    <VSEditor("tblPupil", "ConsentGiven3")>
    Public ReadOnly Property PupilID_ConsentGiven3 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim mvm = PupilID_PupilLK
            If mvm Is Nothing Then Return False
            Return mvm.ConsentGiven3
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven3_Label As String
        Get
            Dim DefaultVal As String = ""
            If UserGetLabelDsc("PupilID_ConsentGiven3", DefaultVal) = True Then Return DefaultVal
            Return XperiosLanguage.GetLanguageString("ConsentGiven3", "Consent Given 3")
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven3")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVM
                    Dim vm = ViewMode
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "ConsentGiven4"

    <VSEditor("tblPupil", "ConsentGiven4")>
    Public ReadOnly Property PupilID_ConsentGiven4 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim mvm = PupilID_PupilLK
            If mvm Is Nothing Then Return False
            Return mvm.ConsentGiven4
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven4_Label As String
        Get
            Dim DefaultVal As String = ""
            If UserGetLabelDsc("PupilID_ConsentGiven4", DefaultVal) = True Then Return DefaultVal
            Return XperiosLanguage.GetLanguageString("ConsentGiven4", "Consent Given 4")
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven4")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVM
                    Dim vm = ViewMode
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "ConsentGiven5"

    <VSEditor("tblPupil", "ConsentGiven5")>
    Public ReadOnly Property PupilID_ConsentGiven5 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim mvm = PupilID_PupilLK
            If mvm Is Nothing Then Return False
            Return mvm.ConsentGiven5
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven5_Label As String
        Get
            Dim DefaultVal As String = ""
            If UserGetLabelDsc("PupilID_ConsentGiven5", DefaultVal) = True Then Return DefaultVal
            Return XperiosLanguage.GetLanguageString("ConsentGiven5", "Consent Given 5")
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven5")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVM
                    Dim vm = ViewMode
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "ConsentGiven6"

    <VSEditor("tblPupil", "ConsentGiven6")>
    Public ReadOnly Property PupilID_ConsentGiven6 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim mvm = PupilID_PupilLK
            If mvm Is Nothing Then Return False
            Return mvm.ConsentGiven6
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven6_Label As String
        Get
            Dim DefaultVal As String = ""
            If UserGetLabelDsc("PupilID_ConsentGiven6", DefaultVal) = True Then Return DefaultVal
            Return XperiosLanguage.GetLanguageString("ConsentGiven6", "Consent Given 6")
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven6")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVM
                    Dim vm = ViewMode
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Remission_RemissionLK"

    Public Property Remission_RemissionLK As LKRemissionViewModel
        Get
            ' An empty Remission returns Nothing before anything below runs. The cache and the
            ' lookup lists are not consulted, even if the cache still holds an entry.
            If Remission Is Nothing Then Return Nothing
            ' When this member sits under a remission screen, the parent's own lookup is
            ' returned directly and takes precedence over the cache and the lookup lists. The
            ' test compares exact types, so a class derived from RemissionViewModel falls
            ' through to the list search.
            If Not ParentCollection Is Nothing AndAlso
                Not ParentCollection.ParentUpdateableViewModel Is Nothing AndAlso
                ParentCollection.ParentUpdateableViewModel.GetType Is GetType(RemissionViewModel) Then Return CType(ParentCollection.ParentUpdateableViewModel, RemissionViewModel).LKRemissionViewModel
            ' Attached members search the collection's shared lookup list and detached members
            ' search their own. A missing list in whichever case applies yields Nothing.
            If Not ParentCollection Is Nothing AndAlso ParentCollection.RemissionLK Is Nothing Then Return Nothing
            If ParentCollection Is Nothing AndAlso RemissionLK Is Nothing Then Return Nothing
            ' The cached entry is reused only while its ID still equals Remission, so changing
            ' Remission forces a fresh search on the next read.
            If Not m_Remission_RemissionLK Is Nothing AndAlso m_Remission_RemissionLK.ID = Remission Then GoTo ReadMVM
            If Not ParentCollection Is Nothing Then
                ' The first entry whose ID matches is kept and later duplicates are ignored.
                For Each MVM In ParentCollection.RemissionLK
                    If MVM.ID = Remission Then
                        m_Remission_RemissionLK = MVM
                        Exit For
                    End If
                Next
            Else
                For Each MVM In Me.RemissionLK
                    If MVM.ID = Remission Then
                        m_Remission_RemissionLK = MVM
                        Exit For
                    End If
                Next
            End If
ReadMVM:
            Return m_Remission_RemissionLK
        End Get
        Set(value As LKRemissionViewModel)
            ' Setting Nothing clears only the cached entry. Remission keeps its value and
            ' nothing is marked modified.
            m_Remission_RemissionLK = value
            If m_Remission_RemissionLK Is Nothing Then Return
            ' Comparing an empty Remission with an ID yields no result rather than True, and
            ' If treats that as false. The HasValue test is therefore what makes a first
            ' assignment count as a change. Assigning the entry that is already selected
            ' changes nothing and marks nothing modified.
            If Remission <> m_Remission_RemissionLK.ID OrElse Not Remission.HasValue Then
                ' Remission takes the entry's ID, so the next read finds this entry in the
                ' cache without searching.
                Remission = m_Remission_RemissionLK.ID
                ' An attached member reports its change through the parent collection; a
                ' detached one marks itself modified.
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Remission_DisplayName As String
        Get
            ' Design mode returns placeholder text so forms show something without loading
            ' data.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Dim mvm = Remission_RemissionLK
            ' Nothing when no remission is selected or no lookup entry matches.
            If mvm Is Nothing Then Return Nothing
            Return mvm.DisplayName
        End Get
    End Property

#End Region

#Region "Remission_RemissionDsc"

    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
    Public ReadOnly Property Remission_RemissionDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(RemissionDsc Value)"
            Dim mvm = Remission_RemissionLK
            If mvm Is Nothing Then Return Nothing
            Return mvm.RemissionDsc
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionDsc_Label As String
        Get
            Dim DefaultVal As String = ""
            ' The override key keeps the Remission_ prefix, while the language lookup uses the
            ' bare field name.
            If UserGetLabelDsc("Remission_RemissionDsc", DefaultVal) = True Then Return DefaultVal
            Return XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionDsc_Visible As Boolean
        Get
            ' For these fields CheckVM shows the field in every view mode except a part-filled
            ' template, where it appears only when it holds a value.
            Select Case UserCodeCheckVisibility("Remission_RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVM
                    Select Case ViewMode
                        ' Visual Basic string equality treats Nothing as equal to "". A
                        ' missing lookup and an empty description therefore both hide the
                        ' field in a part-filled template.
                        Case TortenixCoreEnums.ViewModeEnum.Template_Part_Filled : Return If(Me.Remission_RemissionDsc = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Remission_RemissionFullDsc"

    <VSEditor("tblRemission", "RemissionFullDsc", MaxLength:=500)>
    Public ReadOnly Property Remission_RemissionFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(RemissionFullDsc Value)"
            Dim mvm = Remission_RemissionLK
            If mvm Is Nothing Then Return Nothing
            Return mvm.RemissionFullDsc
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionFullDsc_Label As String
        Get
            Dim DefaultVal As String = ""
            If UserGetLabelDsc("Remission_RemissionFullDsc", DefaultVal) = True Then Return DefaultVal
            Return XperiosLanguage.GetLanguageString("RemissionFullDsc", "Remission Full")
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVM
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Template_Part_Filled : Return If(Me.Remission_RemissionFullDsc = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Remission_RemissionType"

    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
    Public ReadOnly Property Remission_RemissionType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "P"
            Dim mvm = Remission_RemissionLK
            If mvm Is Nothing Then Return Nothing
            Return mvm.RemissionType
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_Formatted As String
        Get
            Dim DefaultVal As String = ""
            ' A user-defined format for the property takes precedence over the built-in type
            ' names.
            If UserGetFormattedValue("Remission_RemissionType", DefaultVal) = True Then Return DefaultVal
            ' With no lookup the type is Nothing, which formats as an empty string.
            If Remission_RemissionType Is Nothing Then Return ""
            ' Only "P" and "V" have text; any other code formats as an empty string.
            Select Case Remission_RemissionType
                Case "P" : Return "Percentage Remission"
                Case "V" : Return "Value Remission"
            End Select
            Return ""
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_Label As String
        Get
            Dim DefaultVal As String = ""
            If UserGetLabelDsc("Remission_RemissionType", DefaultVal) = True Then Return DefaultVal
            Return XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVM
                    Select Case ViewMode
                        ' As with the descriptions, a missing lookup and an empty type code
                        ' both hide the field in a part-filled template.
                        Case TortenixCoreEnums.ViewModeEnum.Template_Part_Filled : Return If(Me.Remission_RemissionType = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_PercentageRemission_Visible As Boolean
        Get
            ' Each remission type option has its own visibility key, so the percentage and
            ' value options can be hidden independently of the type field itself.
            Select Case UserCodeCheckVisibility("Remission_RemissionType_PercentageRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVM : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_ValueRemission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionType_ValueRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVM : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Remission_RemissionValue"

    <VSEditor("tblRemission", "RemissionValue")>
    Public ReadOnly Property Remission_RemissionValue As Single
        Get
            ' Design mode shows 1. Outside it, a missing lookup reads as 0 rather than
            ' Nothing, since Single cannot be empty.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim mvm = Remission_RemissionLK
            If mvm Is Nothing Then Return 0
            Return mvm.RemissionValue
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Formatted As String
        Get
            Dim DefaultVal As String = ""
            ' A user-defined format takes precedence over the default conversion of the
            ' number.
            If UserGetFormattedValue("Remission_RemissionValue", DefaultVal) = True Then Return DefaultVal
            Return String.Format("{0:}", Remission_RemissionValue)
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Label As String
        Get
            Dim DefaultVal As String = ""
            If UserGetLabelDsc("Remission_RemissionValue", DefaultVal) = True Then Return DefaultVal
            Return XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVM
                    Select Case ViewMode
                        ' A missing lookup reads as 0, so a remission whose value really is 0
                        ' is also hidden in a part-filled template.
                        Case TortenixCoreEnums.ViewModeEnum.Template_Part_Filled : Return If(Me.Remission_RemissionValue = 0, False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Remission_AvailableOnline"

    <VSEditor("tblRemission", "AvailableOnline")>
    Public ReadOnly Property Remission_AvailableOnline As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim mvm = Remission_RemissionLK
            ' A missing lookup reads as false, the same as a remission that is not available
            ' online.
            If mvm Is Nothing Then Return False
            Return mvm.AvailableOnline
        End Get
    End Property

    Public ReadOnly Property Remission_AvailableOnline_Label As String
        Get
            Dim DefaultVal As String = ""
            If UserGetLabelDsc("Remission_AvailableOnline", DefaultVal) = True Then Return DefaultVal
            Return XperiosLanguage.GetLanguageString("AvailableOnline", "Available Online")
        End Get
    End Property

    Public ReadOnly Property Remission_AvailableOnline_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_AvailableOnline")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVM
                    Dim vm = ViewMode
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Remission_AvailableForSchoolsPortal"

    <VSEditor("tblRemission", "AvailableForSchoolsPortal")>
    Public ReadOnly Property Remission_AvailableForSchoolsPortal As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim mvm = Remission_RemissionLK
            If mvm Is Nothing Then Return False
            Return mvm.AvailableForSchoolsPortal
        End Get
    End Property

    Public ReadOnly Property Remission_AvailableForSchoolsPortal_Label As String
        Get
            Dim DefaultVal As String = ""
            If UserGetLabelDsc("Remission_AvailableForSchoolsPortal", DefaultVal) = True Then Return DefaultVal
            Return XperiosLanguage.GetLanguageString("AvailableForSchoolsPortal", "Available For Schools Portal")
        End Get
    End Property

    Public ReadOnly Property Remission_AvailableForSchoolsPortal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_AvailableForSchoolsPortal")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVM
                    Dim vm = ViewMode
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Remission_RequestEvidence"

    <VSEditor("tblRemission", "RequestEvidence")>
    Public ReadOnly Property Remission_RequestEvidence As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim mvm = Remission_RemissionLK
            If mvm Is Nothing Then Return False
            Return mvm.RequestEvidence
        End Get
    End Property

    Public ReadOnly Property Remission_RequestEvidence_Label As String
        Get
            Dim DefaultVal As String = ""
            If UserGetLabelDsc("Remission_RequestEvidence", DefaultVal) = True Then Return DefaultVal
            Return XperiosLanguage.GetLanguageString("RequestEvidence", "Request Evidence")
        End Get
    End Property

    Public ReadOnly Property Remission_RequestEvidence_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RequestEvidence")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVM
                    Dim vm = ViewMode
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Remission_Funding"

    <VSEditor("tblRemission", "Funding")>
    Public ReadOnly Property Remission_Funding As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim mvm = Remission_RemissionLK
            ' Nothing both when no remission is selected and when the remission has no
            ' funding.
            If mvm Is Nothing Then Return Nothing
            Return mvm.Funding
        End Get
    End Property

    Public ReadOnly Property Remission_Funding_Label As String
        Get
            Dim DefaultVal As String = ""
            If UserGetLabelDsc("Remission_Funding", DefaultVal) = True Then Return DefaultVal
            Return XperiosLanguage.GetLanguageString("Funding", "Funding")
        End Get
    End Property

    Public ReadOnly Property Remission_Funding_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_Funding")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVM
                    Select Case ViewMode
                        ' In a part-filled template the field is hidden only when there is no
                        ' funding value.
                        Case TortenixCoreEnums.ViewModeEnum.Template_Part_Filled : Return If(Me.Remission_Funding Is Nothing, False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Remission_ServiceTypeCategoryGroup"

    <VSEditor("tblRemission", "ServiceTypeCategoryGroup")>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup As Integer
        Get
            ' Design mode shows 1. Outside it, a missing lookup reads as 0, which sets no bits
            ' and so formats as an empty string.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim mvm = Remission_RemissionLK
            If mvm Is Nothing Then Return 0
            Return mvm.ServiceTypeCategoryGroup
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Formatted As String
        Get
            Dim DefaultVal As String = ""
            ' The names below are appended to DefaultVal, so this relies on it still being
            ' empty when no user format applies.
            If UserGetFormattedValue("Remission_ServiceTypeCategoryGroup", DefaultVal) = True Then Return DefaultVal
            ' Each bit adds one name, joined by " And " in the order of these checks rather
            ' than in bit order. For example, 137 (1 + 8 + 128) gives "Centre Tuition And
            ' Exams And Group Membership". Bits other than these nine add nothing, and 0 gives
            ' an empty string.
            If (Remission_ServiceTypeCategoryGroup And 1) <> 0 Then
                If DefaultVal <> "" Then DefaultVal &= " And "
                DefaultVal &= "Centre Tuition"
            End If
            If (Remission_ServiceTypeCategoryGroup And 128) <> 0 Then
                If DefaultVal <> "" Then DefaultVal &= " And "
                DefaultVal &= "Exams"
            End If
            If (Remission_ServiceTypeCategoryGroup And 16) <> 0 Then
                If DefaultVal <> "" Then DefaultVal &= " And "
                DefaultVal &= "Resource Hire"
            End If
            If (Remission_ServiceTypeCategoryGroup And 2) <> 0 Then
                If DefaultVal <> "" Then DefaultVal &= " And "
                DefaultVal &= "School Tuition"
            End If
            If (Remission_ServiceTypeCategoryGroup And 256) <> 0 Then
                If DefaultVal <> "" Then DefaultVal &= " And "
                DefaultVal &= "Studies"
            End If
            If (Remission_ServiceTypeCategoryGroup And 32) <> 0 Then
                If DefaultVal <> "" Then DefaultVal &= " And "
                DefaultVal &= "Auditions"
            End If
            If (Remission_ServiceTypeCategoryGroup And 4) <> 0 Then
                If DefaultVal <> "" Then DefaultVal &= " And "
                DefaultVal &= "HomeTuition"
            End If
            If (Remission_ServiceTypeCategoryGroup And 64) <> 0 Then
                If DefaultVal <> "" Then DefaultVal &= " And "
                DefaultVal &= "Events"
            End If
            If (Remission_ServiceTypeCategoryGroup And 8) <> 0 Then
                If DefaultVal <> "" Then DefaultVal &= " And "
                DefaultVal &= "Group Membership"
            End If
            Return DefaultVal
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Label As String
        Get
            Dim DefaultVal As String = ""
            If UserGetLabelDsc("Remission_ServiceTypeCategoryGroup", DefaultVal) = True Then Return DefaultVal
            Return XperiosLanguage.GetLanguageString("ServiceTypeCategoryGroup", "Service Type Category Group")
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVM
                    Select Case ViewMode
                        ' A missing lookup and a group of 0 both read as 0 here, so either one
                        ' hides the field in a part-filled template.
                        Case TortenixCoreEnums.ViewModeEnum.Template_Part_Filled : Return If(Me.Remission_ServiceTypeCategoryGroup = 0, False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

End Class
