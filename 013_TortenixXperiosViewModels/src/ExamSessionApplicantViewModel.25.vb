' Exposes display-ready values for the subsidy and VAT code linked to an exam session applicant,
' along with status-driven date, icon colour and tooltip properties. Each field comes as a group
' of properties: a value read from the matching lookup view model, a _Label that uses a user
' override before falling back to a language string, and a _Visible that lets
' UserCodeCheckVisibility force the answer before the default rule applies. The VAT lookup is
' resolved in VATCode_VATCodeLK and cached in a private field, and each VATCode_ value property
' reads through it. As a result, those properties fall back to Nothing or a default whenever
' VATCode is empty or no lookup entry matches. TabIndexChanged reacts to tab switches and then
' refreshes the toolbar of the parent view model.
Imports Microsoft.VisualStudio.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.DataProxy.TortenixXperiosViewEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ExamSessionApplicantViewModel


#Region "Control Properties"
	
	#Region "tblSubsidy"
	
	''' <summary>
	''' Label lookup used by every _Label property in this class: a user-defined description from
	''' UserGetLabelDsc takes priority, otherwise the language string for the key is used with the
	''' English text as default.
	''' </summary>
	Public ReadOnly Property Subsidy_SubsidyValue_Label As String
	Get
		
		Dim sLabelDsc As String
		sLabelDsc = ""
		' When the override call returns True, sLabelDsc becomes the label, and Exit Property
		' returns the value already assigned to the property name.
		If Me.UserGetLabelDsc("Subsidy_SubsidyValue", sLabelDsc) Then
			Subsidy_SubsidyValue_Label = sLabelDsc
			Exit Property
		End If
		
		
        Subsidy_SubsidyValue_Label = XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
		
	End Get
	End Property
	
	''' <summary>
	''' Visibility rule shared in shape by every _Visible property: AlwaysInvisible and
	''' AlwaysVisible from UserCodeCheckVisibility decide outright, and any other result falls
	''' through to the field's own default.
	''' </summary>
	Public ReadOnly Property Subsidy_SubsidyValue_Visible As Boolean
	Get
	
		
		Dim eVisible As TortenixCoreEnums.CheckVisibilityEnum
		eVisible = Me.UserCodeCheckVisibility("Subsidy_SubsidyValue")
		If eVisible = TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible Then
			Return False
		ElseIf eVisible = TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible Then
			Return True
		End If
		' Outside edit mode a zero subsidy value is hidden: with a value of 0.0 this returns False
		' in view mode but True in edit mode, so the user can still enter a value.
		If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.EditMode Then
			If Not (Subsidy_SubsidyValue <> 0.0) Then
				Return False
			End If
		End If
		Return True
		
		
		
	End Get
	End Property
	
	''' <summary>
	''' Value properties for the subsidy read straight from Subsidy_SubsidyLK. In the designer they
	''' return a fixed placeholder, and at runtime they return False when no lookup is linked.
	''' </summary>
	<VSEditor("tblSubsidy", "SubsidyCoversOutOfSchoolActivity")> _
	Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity As Boolean
    Get
        If Bootstrapper.IsDesignMode Then
            Return False
        End If
        Dim oLK As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
        If oLK Is Nothing Then
            Return False
        End If
        Return oLK.SubsidyCoversOutOfSchoolActivity
    End Get
	End Property
	
	Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Label As String
    Get
        Dim sLabelDsc As String
        sLabelDsc = ""
        If Me.UserGetLabelDsc("Subsidy_SubsidyCoversOutOfSchoolActivity", sLabelDsc) = True Then
            Return sLabelDsc
        End If

        Return XperiosLanguage.GetLanguageString("SubsidyCoversOutOfSchoolActivity", "Subsidy Covers Out Of School Activity")
    End Get
	End Property
	
	''' <summary>
	''' After the override check this flag is always shown, whatever the view mode or value; the
	''' same applies to the other subsidy flag and school-year visibility properties below.
	''' </summary>
	Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Visible As Boolean
	Get
		
        Dim eVisible As TortenixCoreEnums.CheckVisibilityEnum
        eVisible = Me.UserCodeCheckVisibility("Subsidy_SubsidyCoversOutOfSchoolActivity")
        If eVisible = TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible Then
            Return False
        ElseIf eVisible = TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible Then
            Return True
        End If
        Dim eMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
        Return True
        
	End Get
	End Property
	
	'Subsidy covers Tuition? 
	<VSEditor("tblSubsidy", "SubsidyCoversTuition")> _
	Public ReadOnly Property Subsidy_SubsidyCoversTuition As Boolean
    Get
        If Bootstrapper.IsDesignMode Then
            Return False
        End If
        Dim oLK As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
        If oLK Is Nothing Then
            Return False
        End If
        Return oLK.SubsidyCoversTuition
    End Get
	End Property
	
	Public ReadOnly Property Subsidy_SubsidyCoversTuition_Label As String
    Get
        Dim sLabelDsc As String
        sLabelDsc = ""
        If Me.UserGetLabelDsc("Subsidy_SubsidyCoversTuition", sLabelDsc) = True Then
            Return sLabelDsc
        End If

        Return XperiosLanguage.GetLanguageString("SubsidyCoversTuition", "Subsidy Covers Tuition")
    End Get
	End Property
	
	Public ReadOnly Property Subsidy_SubsidyCoversTuition_Visible As Boolean
	Get
		
        Dim eVisible As TortenixCoreEnums.CheckVisibilityEnum
        eVisible = Me.UserCodeCheckVisibility("Subsidy_SubsidyCoversTuition")
        If eVisible = TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible Then
            Return False
        ElseIf eVisible = TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible Then
            Return True
        End If
        Dim eMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
        Return True
        
	End Get
	End Property
	
	<VSEditor("tblSubsidy", "SubsidyCoversHire")> _
	Public ReadOnly Property Subsidy_SubsidyCoversHire As Boolean
    Get
        If Bootstrapper.IsDesignMode Then
            Return False
        End If
        Dim oLK As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
        If oLK Is Nothing Then
            Return False
        End If
        Return oLK.SubsidyCoversHire
    End Get
	End Property
	
	Public ReadOnly Property Subsidy_SubsidyCoversHire_Label As String
    Get
        Dim sLabelDsc As String
        sLabelDsc = ""
        If Me.UserGetLabelDsc("Subsidy_SubsidyCoversHire", sLabelDsc) = True Then
            Return sLabelDsc
        End If

        Return XperiosLanguage.GetLanguageString("SubsidyCoversHire", "Subsidy Covers Hire")
    End Get
	End Property
	
	Public ReadOnly Property Subsidy_SubsidyCoversHire_Visible As Boolean
	Get
		
        Dim eVisible As TortenixCoreEnums.CheckVisibilityEnum
        eVisible = Me.UserCodeCheckVisibility("Subsidy_SubsidyCoversHire")
        If eVisible = TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible Then
            Return False
        ElseIf eVisible = TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible Then
            Return True
        End If
        Dim eMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
        Return True
        
	End Get
	End Property
	
	'From School Year Number 
	<VSEditor("tblSubsidy", "FromSchoolYear")> _
	Public ReadOnly Property Subsidy_FromSchoolYear As Byte
    Get
        ' The designer shows 1, while at runtime a missing lookup yields 0, so a bound control
        ' shows 0 when no subsidy is linked.
        If Bootstrapper.IsDesignMode Then
            Return 1
        End If
        Dim oLK As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
        If oLK Is Nothing Then
            Return 0
        End If
        Return oLK.FromSchoolYear
    End Get
	End Property
	
	Public ReadOnly Property Subsidy_FromSchoolYear_Label As String
    Get
        Dim sLabelDsc As String
        sLabelDsc = ""
        If Me.UserGetLabelDsc("Subsidy_FromSchoolYear", sLabelDsc) = True Then
            Return sLabelDsc
        End If

        Return XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
    End Get
	End Property
	
	Public ReadOnly Property Subsidy_FromSchoolYear_Visible As Boolean
	Get
		
        Dim eVisible As TortenixCoreEnums.CheckVisibilityEnum
        eVisible = Me.UserCodeCheckVisibility("Subsidy_FromSchoolYear")
        If eVisible = TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible Then
            Return False
        ElseIf eVisible = TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible Then
            Return True
        End If
        Dim eMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
        Return True
        
	End Get
	End Property
	
	'To School Year Number 
	<VSEditor("tblSubsidy", "ToSchoolYear")> _
	Public ReadOnly Property Subsidy_ToSchoolYear As Byte
    Get
        ' Same placeholder and fallback split as Subsidy_FromSchoolYear: 1 in the designer, 0 when
        ' no subsidy lookup is linked.
        If Bootstrapper.IsDesignMode Then
            Return 1
        End If
        Dim oLK As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
        If oLK Is Nothing Then
            Return 0
        End If
        Return oLK.ToSchoolYear
    End Get
	End Property
	
	Public ReadOnly Property Subsidy_ToSchoolYear_Label As String
    Get
        Dim sLabelDsc As String
        sLabelDsc = ""
        If Me.UserGetLabelDsc("Subsidy_ToSchoolYear", sLabelDsc) = True Then
            Return sLabelDsc
        End If

        Return XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
    End Get
	End Property
	
	Public ReadOnly Property Subsidy_ToSchoolYear_Visible As Boolean
	Get
		
        Dim eVisible As TortenixCoreEnums.CheckVisibilityEnum
        eVisible = Me.UserCodeCheckVisibility("Subsidy_ToSchoolYear")
        If eVisible = TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible Then
            Return False
        ElseIf eVisible = TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible Then
            Return True
        End If
        Dim eMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
        Return True
        
	End Get
	End Property
	
	''' <summary>
	''' Must Select One subsidy from the available subsidies 
	''' </summary>
	<VSEditor("tblSubsidy", "LimitToOne")> _
	Public ReadOnly Property Subsidy_LimitToOne As Boolean
    Get
        ' Reads LimitToOne from the linked subsidy lookup; without a lookup the answer is False,
        ' not an error.
        If Bootstrapper.IsDesignMode Then
            Return False
        End If
        Dim oLK As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
        If oLK Is Nothing Then
            Return False
        End If
        Return oLK.LimitToOne
    End Get
	End Property
	
	Public ReadOnly Property Subsidy_LimitToOne_Label As String
    Get
        Dim sLabelDsc As String
        sLabelDsc = ""
        If Me.UserGetLabelDsc("Subsidy_LimitToOne", sLabelDsc) = True Then
            Return sLabelDsc
        End If

        Return XperiosLanguage.GetLanguageString("LimitToOne", "Limit To One")
    End Get
	End Property
	
	Public ReadOnly Property Subsidy_LimitToOne_Visible As Boolean
	Get
		
        Dim eVisible As TortenixCoreEnums.CheckVisibilityEnum
        eVisible = Me.UserCodeCheckVisibility("Subsidy_LimitToOne")
        If eVisible = TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible Then
            Return False
        ElseIf eVisible = TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible Then
            Return True
        End If
        Dim eMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
        Return True
        
	End Get
	End Property
	
	<VSEditor("tblSubsidy", "OfferApplicants")> _
	Public ReadOnly Property Subsidy_OfferApplicants As Boolean
    Get
        If Bootstrapper.IsDesignMode Then
            Return False
        End If
        Dim oLK As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
        If oLK Is Nothing Then
            Return False
        End If
        Return oLK.OfferApplicants
    End Get
	End Property
	
	Public ReadOnly Property Subsidy_OfferApplicants_Label As String
    Get
        Dim sLabelDsc As String
        sLabelDsc = ""
        If Me.UserGetLabelDsc("Subsidy_OfferApplicants", sLabelDsc) Then
            Return sLabelDsc
        End If

        Return XperiosLanguage.GetLanguageString("OfferApplicants", "Offer Applicants")
    End Get
	End Property
	
	Public ReadOnly Property Subsidy_OfferApplicants_Visible As Boolean
	Get
		
        Dim eVisible As TortenixCoreEnums.CheckVisibilityEnum
        eVisible = Me.UserCodeCheckVisibility("Subsidy_OfferApplicants")
        If eVisible = TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible Then
            Return False
        ElseIf eVisible = TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible Then
            Return True
        End If
        Dim eMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
        Return True
        
	End Get
	End Property
	
	''' <summary>
	''' Archive flag of the linked subsidy; False both in the designer and when the lookup is
	''' missing.
	''' </summary>
	<VSEditor("tblSubsidy", "Archive")> _
	Public ReadOnly Property Subsidy_Archive As Boolean
    Get
        If Bootstrapper.IsDesignMode Then
            Return False
        End If
        Dim oLK As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
        If oLK Is Nothing Then
            Return False
        End If
        Return oLK.Archive
    End Get
	End Property
	
	Public ReadOnly Property Subsidy_Archive_Label As String
    Get
        Dim sLabelDsc As String
        sLabelDsc = ""
        If Me.UserGetLabelDsc("Subsidy_Archive", sLabelDsc) Then
            Return sLabelDsc
        End If

        Return XperiosLanguage.GetLanguageString("Archive", "Archive")
    End Get
	End Property
	
	Public ReadOnly Property Subsidy_Archive_Visible As Boolean
	Get
		
        Dim eVisible As TortenixCoreEnums.CheckVisibilityEnum
        eVisible = Me.UserCodeCheckVisibility("Subsidy_Archive")
        If eVisible = TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible Then
            Return False
        ElseIf eVisible = TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible Then
            Return True
        End If
        Dim eMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
        Return True
        
	End Get
	End Property
	
	#End Region
	
	#Region "tblVATCode"
	
	''' <summary>
	''' Cache of the last resolved VAT code lookup entry, reused by the getter below while its ID
	''' still matches VATCode.
	''' </summary>
	Private m_VATCode_VATCodeLK As LKVATCodeViewModel
	#Region "Parent: VATCode"
	''' <summary>
	''' Resolves the lookup entry for VATCode. Parent data is preferred: an owning VATCodeViewModel
	''' supplies its own lookup directly, otherwise the entry is searched by ID in the parent
	''' collection's VATCodeLK list or, with no parent collection, in this object's VATCodeLK list.
	''' </summary>
	Public Property VATCode_VATCodeLK As LKVATCodeViewModel
	Get
		
		If Me.VATCode IsNot Nothing Then
			
			' GetType Is GetType compares exact types, so this shortcut applies only when the
			' owner is a VATCodeViewModel itself, not a derived type.
			If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing _
						AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(VATCodeViewModel) Then
				m_VATCode_VATCodeLK = DirectCast(Me.ParentCollection.ParentUpdateableViewModel, VATCodeViewModel).LKVATCodeViewModel
			Else
				' When the list that would be searched is Nothing, the cache is cleared, so the
				' getter returns Nothing.
				If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.VATCodeLK Is Nothing Then
					m_VATCode_VATCodeLK = Nothing
				ElseIf Me.ParentCollection Is Nothing AndAlso Me.VATCodeLK Is Nothing Then
					m_VATCode_VATCodeLK = Nothing
				Else
					If m_VATCode_VATCodeLK IsNot Nothing Then
						' The cached entry is kept without searching while its ID equals VATCode.
						' A search happens only after VATCode has changed to a different ID.
						If m_VATCode_VATCodeLK.ID <> Me.VATCode Then
							If Me.ParentCollection IsNot Nothing Then
								' Linear search that stops at the first entry whose ID equals
								' VATCode; for example, with VATCode 3 and list IDs 1, 3, 5, the
								' second entry is cached.
								For Each oLK As LKVATCodeViewModel In Me.ParentCollection.VATCodeLK
									If oLK.ID = Me.VATCode Then
										m_VATCode_VATCodeLK = oLK
										Exit For
									End If
								Next
							Else
								For Each oLK As LKVATCodeViewModel In Me.VATCodeLK
									If oLK.ID = Me.VATCode Then
										m_VATCode_VATCodeLK = oLK
										Exit For
									End If
								Next
							End If
						End If
					Else
						' First resolution after the cache is empty, using the same list
						' preference as the re-search above.
						If Me.ParentCollection IsNot Nothing Then
							For Each oLK As LKVATCodeViewModel In Me.ParentCollection.VATCodeLK
								If oLK.ID = Me.VATCode Then
									m_VATCode_VATCodeLK = oLK
									Exit For
								End If
							Next
						Else
							For Each oLK As LKVATCodeViewModel In Me.VATCodeLK
								If oLK.ID = Me.VATCode Then
									m_VATCode_VATCodeLK = oLK
									Exit For
								End If
							Next
						End If
					End If
				End If
			End If
			
			Return m_VATCode_VATCodeLK
			
		End If
		
		' When VATCode is Nothing the getter returns Nothing and leaves the cache untouched.
		Return Nothing
		
	End Get
	Set(value As LKVATCodeViewModel)
		' Setting an entry stores it and copies its ID into VATCode when VATCode is empty or
		' differs. Setting Nothing only clears the cache and leaves VATCode as it is.
		m_VATCode_VATCodeLK = value
		If m_VATCode_VATCodeLK IsNot Nothing Then
			If Me.VATCode <> m_VATCode_VATCodeLK.ID Or Me.VATCode Is Nothing Then
				Me.VATCode = m_VATCode_VATCodeLK.ID
            ' The change is flagged on the parent collection when this item is attached, and on
            ' the item itself otherwise, so the Modified flag lands where the save logic will see
            ' it.
            If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
			End If
		End If
	End Set
	End Property
	#End Region
	
	''' <summary>
	''' Display name of the resolved VAT code, a placeholder in the designer, and Nothing when no
	''' entry resolves.
	''' </summary>
	Public ReadOnly Property VATCode_DisplayName As String
	Get
		If Bootstrapper.IsDesignMode Then
            Return "(DisplayName)"
        End If
        Dim olk As LkVATCodeViewModel = Me.VATCode_VATCodeLK
        If olk Is Nothing Then
            Return Nothing
        End If
        Return olk.DisplayName
	End Get
	End Property
	
	'VAT Code Desc (Name) 
	<VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)> _
	Public ReadOnly Property VATCode_VATCodeDsc As String
	Get
		' Designer placeholder; at runtime the description comes from the resolved lookup, or
		' Nothing when none resolves.
		If Bootstrapper.IsDesignMode Then
			Return "(VATCodeDsc Value)"
		End If
		Dim oLK As LKVATCodeViewModel = Me.VATCode_VATCodeLK
		If oLK Is Nothing Then
			Return Nothing
		End If
		Return oLK.VATCodeDsc
	End Get
	End Property
	
	Public ReadOnly Property VATCode_VATCodeDsc_Label As String
	Get
		
		Dim sLabelDsc As String
		sLabelDsc = ""
		If Me.UserGetLabelDsc("VATCode_VATCodeDsc", sLabelDsc) Then
			VATCode_VATCodeDsc_Label = sLabelDsc
			Exit Property
		End If
		
        ' Falls back to the language string for key VATCodeDsc, with "VATCode" as the default
        ' text.
        VATCode_VATCodeDsc_Label = XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
		
	End Get
	End Property
	
	Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
	Get
		
        Dim eVisible As TortenixCoreEnums.CheckVisibilityEnum
        eVisible = Me.UserCodeCheckVisibility("VATCode_VATCodeDsc")
        If eVisible = TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible Then
            Return False
        ElseIf eVisible = TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible Then
            Return True
        End If
        ' Edit mode always shows the description. Otherwise an empty description hides it, and
        ' because VB compares Nothing equal to "", a missing lookup hides it too.
        If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
            Return True
        End If
        If VATCode_VATCodeDsc = "" Then
            Return False
        End If
        Return True
        
	End Get
	End Property
	
	'VAT Rate (%) 
	<VSEditor("tblVATCode", "VATRate")> _
	Public ReadOnly Property VATCode_VATRate As Single
	Get
		' The designer shows a rate of 1.0.
		If Bootstrapper.IsDesignMode Then
			Return 1.0
		End If
		Dim oLK As LKVATCodeViewModel = Me.VATCode_VATCodeLK
		If oLK Is Nothing Then
			' Returning Nothing from a Single property yields 0, so a missing lookup reads as a
			' zero rate.
			Return Nothing
		End If
		Return oLK.VATRate
	End Get
	End Property
	
	''' <summary>
	''' Uses a user-formatted value when UserGetFormattedValue returns True. Otherwise the rate is
	''' formatted with "{0}", the default culture-dependent ToString, so 20 gives "20" and 7.5 gives
	''' "7.5" under an invariant-style culture.
	''' </summary>
	Public ReadOnly Property VATCode_VATRate_Formatted As String
	Get
		Dim sFormatted As String
		sFormatted = ""
		If Me.UserGetFormattedValue("VATCode_VATRate", sFormatted) Then
            Return sFormatted
        Else
            Return String.Format("{0}", VATCode_VATRate)
		End If
	End Get
	End Property
	
	Public ReadOnly Property VATCode_VATRate_Label As String
	Get
		
		Dim sLabelDsc As String
		sLabelDsc = ""
        If Me.UserGetLabelDsc("VATCode_VATRate", sLabelDsc) Then
            Return sLabelDsc
        End If
		
        ' Assigning to the property name makes End Get return this value.
        VATCode_VATRate_Label = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
		
	End Get
	End Property
	
	Public ReadOnly Property VATCode_VATRate_Visible As Boolean
	Get
		
        Dim eVisible As TortenixCoreEnums.CheckVisibilityEnum
        eVisible = Me.UserCodeCheckVisibility("VATCode_VATRate")
        If eVisible = TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible Then
            Return False
        ElseIf eVisible = TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible Then
            Return True
        End If
        If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
            Return True
        End If
        ' Outside edit mode a 0 rate is hidden; this includes the missing-lookup case, since
        ' VATCode_VATRate then yields 0.
        If VATCode_VATRate = 0.0 Then
            Return False
        End If
        Return True
        
	End Get
	End Property
	
	''' <summary>
	''' Archive flag of the resolved VAT code; False in the designer and when nothing resolves.
	''' </summary>
	<VSEditor("tblVATCode", "Archive")> _
	Public ReadOnly Property VATCode_Archive As Boolean
	Get
		If Bootstrapper.IsDesignMode Then
            Return False
        End If
        Dim oLK As LKVATCodeViewModel = Me.VATCode_VATCodeLK
        If oLK Is Nothing Then
            Return False
        End If
        Return oLK.Archive
	End Get
	End Property
	
	
	
	#End Region
	
#End Region
	
	''' <summary>
	''' Runs per-tab background work through Task.Run for tabs 1 and 2, and for tab 6 only while the
	''' contact activity journal is not yet loaded. It then refreshes the parent's toolbar for every
	''' tab, which requires ParentCollection and its ParentUpdateableViewModel to be set.
	''' </summary>
	Public Overrides Sub TabIndexChanged(ByVal NewTabIndex As Integer)
		
		Select Case NewTabIndex
			Case 1
				Task.Run( _
					Async Function() As Task
						
					End Function _
					)
			Case 2
				Task.Run( _
					Async Function() As Task
						
					End Function _
					)
			Case 6
				If Me.Contact_ActivityJournalLoaded = False Then
					' Raising the change notification before the task starts makes bindings
					' re-read the activity journal collection for the newly shown tab.
					Me.RaisePropertyChanged("Contact_ActivityJournalViewModelCollection")
					Task.Run( _
						Async Function() As Task
							
						End Function _
						)
				End If
		End Select
		
		Me.ParentCollection.ParentUpdateableViewModel.RefreshToolBar(True)
		
	End Sub
	
	
	
	
	
	
	''' <summary>
	''' Picks the date that matches the lookup's status: "A" and unknown codes give
	''' ApplicationDateTime, "C" gives FinishDate, "R" gives LeaveRequestDate and "M" gives
	''' ChangeRequestDate. Without a lookup it falls back to this object's ApplicationDateTime
	''' whatever its status.
	''' </summary>
	Public Overrides ReadOnly Property ActivityDate As Date
	Get
		If Me.LKExamSessionApplicantViewModel IsNot Nothing Then
			Select Case Me.LKExamSessionApplicantViewModel.Status
				Case "A"
					Return Me.LKExamSessionApplicantViewModel.ApplicationDateTime
				Case "C"
					' Nullable.Value throws when empty, so the "C", "R" and "M" branches need the
					' matching date to be set on the lookup.
					Return Me.LKExamSessionApplicantViewModel.FinishDate.Value
				Case "R"
					Return Me.LKExamSessionApplicantViewModel.LeaveRequestDate.Value
				Case "M"
					Return Me.LKExamSessionApplicantViewModel.ChangeRequestDate.Value
				Case Else
					Return Me.LKExamSessionApplicantViewModel.ApplicationDateTime
			End Select
		Else
			Return Me.ApplicationDateTime
		End If
	End Get
	End Property
	
	
	''' <summary>
	''' Colour grouping by status: "A" with a FinishDate and "C" both give Cyan; "A" without a
	''' FinishDate and unknown codes give Blue; "M" and "R" give Yellow. For example, Status "A"
	''' with FinishDate set gives Cyan.
	''' </summary>
	Public Overrides ReadOnly Property StatusIconColor As TortenixCoreEnums.StandardColoursEnum
	Get
		Select Case Me.Status
			Case "A"
				If Me.FinishDate.HasValue Then
					Return TortenixCoreEnums.StandardColoursEnum.Cyan
				Else
					Return TortenixCoreEnums.StandardColoursEnum.Blue
				End If
			Case "C"
				Return TortenixCoreEnums.StandardColoursEnum.Cyan
			Case "M"
				Return TortenixCoreEnums.StandardColoursEnum.Yellow
			Case "R"
				Return TortenixCoreEnums.StandardColoursEnum.Yellow
			Case Else
				Return TortenixCoreEnums.StandardColoursEnum.Blue
		End Select
	End Get
	End Property
	
	
	''' <summary>
	''' Tooltip text follows the same status cases as StatusIconColor, so "A" with a FinishDate
	''' reads "Withdrawn" next to a Cyan icon. An unknown status gives an empty tooltip while its
	''' colour is Blue.
	''' </summary>
	Public Overrides ReadOnly Property StatusIconToolTip As String
	Get
		Select Case Me.Status
			Case "A"
				If Me.FinishDate.HasValue Then
					Return "Withdrawn"
				Else
					Return "Active"
				End If
			Case "C"
				Return "Cancelled"
			Case "M"
				Return "Modification Requested"
			Case "R"
				Return "Requested Cancellation"
			Case Else
				Return String.Empty
		End Select
	End Get
	End Property
	
	
End Class
