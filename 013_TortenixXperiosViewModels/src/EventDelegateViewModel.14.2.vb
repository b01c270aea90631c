Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class EventDelegateViewModel

#Region "Debtor Field"

#Region "Archive Field"
	<Core.VSEditor("tblDebtor", "Archive")>
	Public ReadOnly Property Debtor_Archive As Boolean
		Get
			' Nothing converts to False for a Boolean, so design mode reads as not archived.
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return Nothing
			Dim lkValue As LKDebtorViewModel = Me.Debtor_DebtorLK
			' No linked debtor record also reads as not archived.
			If lkValue Is Nothing Then Return Nothing
			Return lkValue.Archive
		End Get
	End Property
#End Region

#End Region

#Region "DiscountCode Field"

#Region "DiscountCodeID Field"
#Region "DiscountCodeID_DiscountCodeLK LK Field"
	''' <summary>
	''' Resolves the discount code record for DiscountCodeID. Order: no ID gives Nothing; a
	''' DiscountCodeViewModel parent supplies its own record; otherwise the record is found in a
	''' lookup list and cached in m_DiscountCodeID_DiscountCodeLK.
	''' </summary>
	Public Overloads Property DiscountCodeID_DiscountCodeLK As LKDiscountCodeViewModel
		Get
			If Me.DiscountCodeID Is Nothing Then Return Nothing
			' The type test is exact, so a parent whose type derives from
			' DiscountCodeViewModel does not take this path. This path returns the parent's
			' record without matching the ID and without touching the cache.
			If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(DiscountCodeViewModel) Then
				Return DirectCast(Me.ParentCollection.ParentUpdateableViewModel, DiscountCodeViewModel).LKDiscountCodeViewModel
			End If
			' The parent collection's list is used whenever a collection exists, even if this
			' item has its own DiscountCodeLK. With no list at all the result is Nothing, even
			' when an ID is set.
			If Me.ParentCollection IsNot Nothing Then
				If Me.ParentCollection.DiscountCodeLK Is Nothing Then Return Nothing
			ElseIf Me.DiscountCodeLK Is Nothing Then
				Return Nothing
			End If

			' The cached record is reused only while its ID still equals DiscountCodeID; a
			' changed ID forces a new search. The ID cannot be Nothing here because of the
			' check at the top.
			If Me.m_DiscountCodeID_DiscountCodeLK IsNot Nothing Then
				If Me.m_DiscountCodeID_DiscountCodeLK.ID <> Me.DiscountCodeID Then
					'Clear the cache.  this value is not what is currently kept in the m_DiscountCodeID_DiscountCodeLK
					'Therefore, it is old and need to be updated.
					Me.m_DiscountCodeID_DiscountCodeLK = Nothing
				Else
					'Return already saved value.  no need to process the looping.
					Return Me.m_DiscountCodeID_DiscountCodeLK
				End If
			End If
			If Me.ParentCollection IsNot Nothing Then
				' Linear search; the first record with a matching ID is taken, so duplicate
				' IDs resolve to the earliest one in the list.
				For Each itm In Me.ParentCollection.DiscountCodeLK
					If itm.ID = Me.DiscountCodeID Then
						Me.m_DiscountCodeID_DiscountCodeLK = itm
						Exit For
					End If
				Next
			Else
				' Same search against this item's own list, used only when it belongs to no
				' collection.
				For Each itm In Me.DiscountCodeLK
					If itm.ID = Me.DiscountCodeID Then
						Me.m_DiscountCodeID_DiscountCodeLK = itm
						Exit For
					End If
				Next
			End If
			Return Me.m_DiscountCodeID_DiscountCodeLK
		End Get
		Set(value As LKDiscountCodeViewModel)
			Me.m_DiscountCodeID_DiscountCodeLK = value
			' Assigning Nothing only clears the cache and leaves DiscountCodeID as it was, so
			' the getter looks the record up again from the ID on its next read.
			If Me.m_DiscountCodeID_DiscountCodeLK Is Nothing Then
				Exit Property
			End If
			' DiscountCodeID is nullable, so this comparison gives Nothing rather than True
			' when no ID is held yet; the next line turns that case into a change.
			Dim hasChanged As Boolean? = (Me.DiscountCodeID <> Me.m_DiscountCodeID_DiscountCodeLK.ID)
			hasChanged = If(Me.DiscountCodeID Is Nothing, True, hasChanged)

			' A Boolean? in a condition needs both parts: the first guards the Nothing case
			' and the second reads the value, so only a definite True writes the new ID.
			If hasChanged AndAlso hasChanged.Value Then
				Me.DiscountCodeID = Me.m_DiscountCodeID_DiscountCodeLK.ID
				' While attached, the modified flag is raised on the owning collection instead
				' of on this item.
				If Me.Attached Then
					Me.ParentCollection.Modified = True
				Else
					Me.Modified = True
				End If
			End If
		End Set
	End Property
#End Region
#Region "DiscountCodeID_DisplayName LK Display Field"
	''' <summary>
	''' Gets the value that you would like to display when displaying <see cref="DiscountCodeID"/> on view.
	''' </summary>
	Public ReadOnly Property DiscountCodeID_DisplayName As String
		Get
			' Design mode returns placeholder text, so the designer has something to show
			' without a record.
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(DisplayName)"
			' Nothing when no discount code record resolves.
			Return Me.DiscountCodeID_DiscountCodeLK?.DisplayName
		End Get
	End Property
#End Region
#Region "DiscountCodeID_DiscountCode LK Field"
#End Region
#Region "DiscountCodeID_DiscountCodeDsc LK Field"
#End Region
#Region "DiscountCodeID_DiscountCodeType LK Field"
#Region "Percentage Field"
#End Region
#Region "Value Field"
	''' <summary>
	''' Checks visiblity of <see cref="DiscountCodeID_DiscountCodeType_Value"/>
	''' </summary>
	Public ReadOnly Property DiscountCodeID_DiscountCodeType_Value_Visible As Boolean
		Get
			' Same rule as the Percentage entry: NotDefined always shows.
			Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType_Value")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
					Return True
				Case Else
					Return False 'Default.  False.  thus Hide.
			End Select
		End Get
	End Property
#End Region
#End Region
#Region "DiscountCodeID_DiscountCodeValue LK Field"
	''' <summary>
	''' Gets DiscountCodeValue value of <see cref="DiscountCodeID_DiscountCodeLK"/>
	''' </summary>
	<Core.VSEditor("tblDiscountCode", "DiscountCodeValue")>
	Public ReadOnly Property DiscountCodeID_DiscountCodeValue As Single
		Get
			' The design-time sample is 1, which is non-zero, so the field stays visible under
			' the default view-mode rule.
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1
			Return If(Me.DiscountCodeID_DiscountCodeLK?.DiscountCodeValue, 0)
		End Get
	End Property
	''' <summary>
	''' Gets formatted value of <see cref="DiscountCodeID_DiscountCodeValue"/>
	''' </summary>
	Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Formatted As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("DiscountCodeID_DiscountCodeValue", value) Then
				Return value
			Else
				' Interpolation formats the Single with the current culture, so 12.5 shows as
				' "12.5" or "12,5" depending on the culture.
				Return $"{Me.DiscountCodeID_DiscountCodeValue}" 'Default
			End If
		End Get
	End Property
	''' <summary>
	''' Gets Label of <see cref="DiscountCodeID_DiscountCodeValue"/>
	''' </summary>
	Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Label As String
		Get
			Dim lang As String = ""
			If Me.UserGetLabelDsc("DiscountCodeID_DiscountCodeValue", lang) Then
				Return lang
			Else
				Return XperiosLanguage.GetLanguageString("DiscountCodeValue", "Discount Code Value")
			End If
		End Get
	End Property
	''' <summary>
	''' Checks visiblity of <see cref="DiscountCodeID_DiscountCodeValue"/>
	''' </summary>
	Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCodeValue")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
					If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
						' A value of 0 counts as empty and is hidden in view mode; edit mode
						' still shows it.
						If Me.DiscountCodeID_DiscountCodeValue = 0 Then Return False 'Empty, so do not display.
						Return True 'Show the code
					Else
						Return True 'Show the code.  Edit mode and based on visiblity of others.
					End If
				Case Else
					Return False 'Default.  False.  thus Hide.
			End Select
		End Get
	End Property
#End Region
#Region "DiscountCodeID_NoOfUses LK Field"
	''' <summary>
	''' Gets NoOfUses value of <see cref="DiscountCodeID_DiscountCodeLK"/>
	''' </summary>
	<Core.VSEditor("tblDiscountCode", "NoOfUses")>
	Public ReadOnly Property DiscountCodeID_NoOfUses As Integer
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1
			Return If(Me.DiscountCodeID_DiscountCodeLK?.NoOfUses, 0)
		End Get
	End Property
	''' <summary>
	''' Gets Label of <see cref="DiscountCodeID_NoOfUses"/>
	''' </summary>
	Public ReadOnly Property DiscountCodeID_NoOfUses_Label As String
		Get
			Dim lang As String = ""
			If Me.UserGetLabelDsc("DiscountCodeID_NoOfUses", lang) Then
				Return lang
			Else
				Return XperiosLanguage.GetLanguageString("NoOfUses", "No Of Uses")
			End If
		End Get
	End Property
	''' <summary>
	''' Checks visiblity of <see cref="DiscountCodeID_NoOfUses"/>
	''' </summary>
	Public ReadOnly Property DiscountCodeID_NoOfUses_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("DiscountCodeID_NoOfUses")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
					If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
						' A count of 0 counts as empty and is hidden in view mode; edit mode
						' still shows it.
						If Me.DiscountCodeID_NoOfUses = 0 Then Return False 'Empty, so do not display.
						Return True 'Show the code
					Else
						Return True 'Show the code.  Edit mode and based on visiblity of others.
					End If
				Case Else
					Return False 'Default.  False.  thus Hide.
			End Select
		End Get
	End Property
#End Region
#Region "DiscountCodeID_NoUsed LK Field"
	''' <summary>
	''' Gets NoUsed value of <see cref="DiscountCodeID_DiscountCodeLK"/>
	''' </summary>
	<Core.VSEditor("tblDiscountCode", "NoUsed")>
	Public ReadOnly Property DiscountCodeID_NoUsed As Integer
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1
			Return If(Me.DiscountCodeID_DiscountCodeLK?.NoUsed, 0)
		End Get
	End Property
	''' <summary>
	''' Gets Label of <see cref="DiscountCodeID_NoUsed"/>
	''' </summary>
	Public ReadOnly Property DiscountCodeID_NoUsed_Label As String
		Get
			Dim lang As String = ""
			If Me.UserGetLabelDsc("DiscountCodeID_NoUsed", lang) Then
				Return lang
			Else
				Return XperiosLanguage.GetLanguageString("NoUsed", "No Used")
			End If
		End Get
	End Property
	''' <summary>
	''' Checks visiblity of <see cref="DiscountCodeID_NoUsed"/>
	''' </summary>
	Public ReadOnly Property DiscountCodeID_NoUsed_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("DiscountCodeID_NoUsed")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
					If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
						' A count of 0 counts as empty and is hidden in view mode; edit mode
						' still shows it.
						If Me.DiscountCodeID_NoUsed = 0 Then Return False 'Empty, so do not display.
						Return True 'Show the code
					Else
						Return True 'Show the code.  Edit mode and based on visiblity of others.
					End If
				Case Else
					Return False 'Default.  False.  thus Hide.
			End Select
		End Get
	End Property
#End Region
#Region "DiscountCodeID_Email LK Field"
	''' <summary>
	''' Gets Email value of <see cref="DiscountCodeID_DiscountCodeLK"/>
	''' </summary>
	<Core.VSEditor("tblDiscountCode", "Email", MaxLength:=100)>
	Public ReadOnly Property DiscountCodeID_Email As String
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(Email Value)"
			Return Me.DiscountCodeID_DiscountCodeLK?.Email
		End Get
	End Property
	''' <summary>
	''' Gets Label of <see cref="DiscountCodeID_Email"/>
	''' </summary>
	Public ReadOnly Property DiscountCodeID_Email_Label As String
		Get
			Dim lang As String = ""
			If Me.UserGetLabelDsc("DiscountCodeID_Email", lang) Then
				Return lang
			Else
				Return XperiosLanguage.GetLanguageString("Email", "Email")
			End If
		End Get
	End Property
	''' <summary>
	''' Checks visiblity of <see cref="DiscountCodeID_Email"/>
	''' </summary>
	Public ReadOnly Property DiscountCodeID_Email_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("DiscountCodeID_Email")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
					If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
						If Me.DiscountCodeID_Email = "" Then Return False 'Empty, so do not display.
						Return True 'Show the code
					Else
						Return True 'Show the code.  Edit mode and based on visiblity of others.
					End If
				Case Else
					Return False 'Default.  False.  thus Hide.
			End Select
		End Get
	End Property
#End Region
#Region "DiscountCodeID_ServiceType LK Field"
	''' <summary>
	''' Gets ServiceType value of <see cref="DiscountCodeID_DiscountCodeLK"/>
	''' </summary>
	<Core.VSEditor("tblDiscountCode", "ServiceType")>
	Public ReadOnly Property DiscountCodeID_ServiceType As Guid?
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'Default Design-Time ID
			Return Me.DiscountCodeID_DiscountCodeLK?.ServiceType
		End Get
	End Property
	''' <summary>
	''' Gets Label of <see cref="DiscountCodeID_ServiceType"/>
	''' </summary>
	Public ReadOnly Property DiscountCodeID_ServiceType_Label As String
		Get
			Dim lang As String = ""
			If Me.UserGetLabelDsc("DiscountCodeID_ServiceType", lang) Then
				Return lang
			Else
				Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
			End If
		End Get
	End Property
	''' <summary>
	''' Checks visiblity of <see cref="DiscountCodeID_ServiceType"/>
	''' </summary>
	Public ReadOnly Property DiscountCodeID_ServiceType_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("DiscountCodeID_ServiceType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
					If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
						' For the Guid? fields only Nothing counts as empty; any ID keeps the
						' field visible in view mode.
						If Me.DiscountCodeID_ServiceType Is Nothing Then Return False 'Empty, so do not display.
						Return True 'Show the code
					Else
						Return True 'Show the code.  Edit mode and based on visiblity of others.
					End If
				Case Else
					Return False 'Default.  False.  thus Hide.
			End Select
		End Get
	End Property
#End Region
#Region "DiscountCodeID_ActivitySection LK Field"
	''' <summary>
	''' Gets ActivitySection value of <see cref="DiscountCodeID_DiscountCodeLK"/>
	''' </summary>
	<Core.VSEditor("tblDiscountCode", "ActivitySection")>
	Public ReadOnly Property DiscountCodeID_ActivitySection As Guid?
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'Default Design-Time ID
			Return Me.DiscountCodeID_DiscountCodeLK?.ActivitySection
		End Get
	End Property
	''' <summary>
	''' Gets Label of <see cref="DiscountCodeID_ActivitySection"/>
	''' </summary>
	Public ReadOnly Property DiscountCodeID_ActivitySection_Label As String
		Get
			Dim lang As String = ""
			If Me.UserGetLabelDsc("DiscountCodeID_ActivitySection", lang) Then
				Return lang
			Else
				Return XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
			End If
		End Get
	End Property
	''' <summary>
	''' Checks visiblity of <see cref="DiscountCodeID_ActivitySection"/>
	''' </summary>
	Public ReadOnly Property DiscountCodeID_ActivitySection_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("DiscountCodeID_ActivitySection")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
					If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
						If Me.DiscountCodeID_ActivitySection Is Nothing Then Return False 'Empty, so do not display.
						Return True 'Show the code
					Else
						Return True 'Show the code.  Edit mode and based on visiblity of others.
					End If
				Case Else
					Return False 'Default.  False.  thus Hide.
			End Select
		End Get
	End Property
#End Region
#Region "DiscountCodeID_ActivityLevel LK Field"
	''' <summary>
	''' Gets ActivityLevel value of <see cref="DiscountCodeID_DiscountCodeLK"/>
	''' </summary>
	<Core.VSEditor("tblDiscountCode", "ActivityLevel")>
	Public ReadOnly Property DiscountCodeID_ActivityLevel As Guid?
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'Default Design-Time ID
			Return Me.DiscountCodeID_DiscountCodeLK?.ActivityLevel
		End Get
	End Property
	''' <summary>
	''' Gets Label of <see cref="DiscountCodeID_ActivityLevel"/>
	''' </summary>
	Public ReadOnly Property DiscountCodeID_ActivityLevel_Label As String
		Get
			Dim lang As String = ""
			If Me.UserGetLabelDsc("DiscountCodeID_ActivityLevel", lang) Then
				Return lang
			Else
				Return XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
			End If
		End Get
	End Property
	''' <summary>
	''' Checks visiblity of <see cref="DiscountCodeID_ActivityLevel"/>
	''' </summary>
	Public ReadOnly Property DiscountCodeID_ActivityLevel_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("DiscountCodeID_ActivityLevel")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
					If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
						If Me.DiscountCodeID_ActivityLevel Is Nothing Then Return False 'Empty, so do not display.
						Return True 'Show the code
					Else
						Return True 'Show the code.  Edit mode and based on visiblity of others.
					End If
				Case Else
					Return False 'Default.  False.  thus Hide.
			End Select
		End Get
	End Property
#End Region
#Region "DiscountCodeID_Audition LK Field"
	''' <summary>
	''' Gets Audition value of <see cref="DiscountCodeID_DiscountCodeLK"/>
	''' </summary>
	<Core.VSEditor("tblDiscountCode", "Audition")>
	Public ReadOnly Property DiscountCodeID_Audition As Guid?
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'Default Design-Time ID
			Return Me.DiscountCodeID_DiscountCodeLK?.Audition
		End Get
	End Property
	''' <summary>
	''' Gets Label of <see cref="DiscountCodeID_Audition"/>
	''' </summary>
	Public ReadOnly Property DiscountCodeID_Audition_Label As String
		Get
			Dim lang As String = ""
			If Me.UserGetLabelDsc("DiscountCodeID_Audition", lang) Then
				Return lang
			Else
				Return XperiosLanguage.GetLanguageString("Audition", "Audition")
			End If
		End Get
	End Property
	''' <summary>
	''' Checks visiblity of <see cref="DiscountCodeID_Audition"/>
	''' </summary>
	Public ReadOnly Property DiscountCodeID_Audition_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("DiscountCodeID_Audition")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
					If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
						If Me.DiscountCodeID_Audition Is Nothing Then Return False 'Empty, so do not display.
						Return True 'Show the code
					Else
						Return True 'Show the code.  Edit mode and based on visiblity of others.
					End If
				Case Else
					Return False 'Default.  False.  thus Hide.
			End Select
		End Get
	End Property
#End Region
#Region "DiscountCodeID_ExamSession LK Field"
	''' <summary>
	''' Gets ExamSession value of <see cref="DiscountCodeID_DiscountCodeLK"/>
	''' </summary>
	<Core.VSEditor("tblDiscountCode", "ExamSession")>
	Public ReadOnly Property DiscountCodeID_ExamSession As Guid?
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'Default Design-Time ID
			Return Me.DiscountCodeID_DiscountCodeLK?.ExamSession
		End Get
	End Property
	''' <summary>
	''' Gets Label of <see cref="DiscountCodeID_ExamSession"/>
	''' </summary>
	Public ReadOnly Property DiscountCodeID_ExamSession_Label As String
		Get
			Dim lang As String = ""
			If Me.UserGetLabelDsc("DiscountCodeID_ExamSession", lang) Then
				Return lang
			Else
				Return XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
			End If
		End Get
	End Property
	''' <summary>
	''' Checks visiblity of <see cref="DiscountCodeID_ExamSession"/>
	''' </summary>
	Public ReadOnly Property DiscountCodeID_ExamSession_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("DiscountCodeID_ExamSession")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
					If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
						If Me.DiscountCodeID_ExamSession Is Nothing Then Return False 'Empty, so do not display.
						Return True 'Show the code
					Else
						Return True 'Show the code.  Edit mode and based on visiblity of others.
					End If
				Case Else
					Return False 'Default.  False.  thus Hide.
			End Select
		End Get
	End Property
#End Region
#Region "DiscountCodeID_EventID LK Field"
	''' <summary>
	''' Gets EventID value of <see cref="DiscountCodeID_DiscountCodeLK"/>
	''' </summary>
	<Core.VSEditor("tblDiscountCode", "EventID")>
	Public ReadOnly Property DiscountCodeID_EventID As Guid?
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'Default Design-Time ID
			Return Me.DiscountCodeID_DiscountCodeLK?.EventID
		End Get
	End Property
	''' <summary>
	''' Gets Label of <see cref="DiscountCodeID_EventID"/>
	''' </summary>
	Public ReadOnly Property DiscountCodeID_EventID_Label As String
		Get
			Dim lang As String = ""
			If Me.UserGetLabelDsc("DiscountCodeID_EventID", lang) Then
				Return lang
			Else
				Return XperiosLanguage.GetLanguageString("EventID", "Event ID")
			End If
		End Get
	End Property
#End Region
#End Region

#End Region

End Class
