Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy

Partial Public Class ApplicationEvidenceViewModel
	Inherits ListModifyItemBaseViewModel
#Region "View's ViewModel and Model"
	''' <summary>
	''' Links this item to the collection it belongs to. Assigning it also sets
	''' ParentListCollection, but only when the reference actually changes.
	''' </summary>
	Public Property ParentCollection As ApplicationEvidenceViewModelCollection
		Get
			Return m_ParentCollection
		End Get
		Set(value As ApplicationEvidenceViewModelCollection)
			' This Code allows the Collection View to identify the Collection which initiated the Modal Dialog from which items where selected
			If ChangePropertyValue(m_ParentCollection, value, "") Then
				' ChangePropertyValue is passed an empty name, so this explicit notification is
				' the one bindings see. Reassigning the same collection skips both the
				' notification and the ParentListCollection link.
				RaisePropertyChanged("ParentCollection")
				' Required to Support Saving from the Modal Dialog
				' Attaches the Parent Collection in the Dialog window with the root collection 
				ParentListCollection = value
			End If
		End Set
	End Property
	Dim m_ParentCollection As ApplicationEvidenceViewModelCollection

	''' <summary>
	''' This is a typed view of ItemModelBase and has no storage of its own. Replacing either one
	''' replaces the model that every field property reads and writes.
	''' </summary>
	Public Property ItemModel As ApplicationEvidenceModel
		Get
			Return ItemModelBase
		End Get
		Set(value As ApplicationEvidenceModel)
			ItemModelBase = value
		End Set
	End Property

#End Region

#Region "Class Instance Management"

#Region "Properties"
	''' <summary>
	''' When no model is attached, the getter returns Guid.Empty. The setter reads ItemModel without
	''' a null check, so a model must be attached before assigning. The bookkeeping after the If
	''' runs even when ChangePropertyValue reports no change. Assigning the current value therefore
	''' still marks the model, this viewmodel and an attached parent as modified, and records a
	''' PropertyModified entry.
	''' </summary>
	<VSEditor("tblApplicationEvidence", "ApplicationEvidence")>
	Public Property ApplicationEvidence As Guid
		Get
			If Bootstrapper.isDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.ApplicationEvidence
				Else
					' Exit Property in a Get returns the default of the property type, which for
					' Guid is Guid.Empty.
					Exit Property
				End If
			End If

			'Return the property value
		End Get

		Set(ByVal Value As Guid)
			'Save the current value
			Dim PreviousValue = ItemModel.ApplicationEvidence
			'Perform any Pre Property Changed functionality here before the value is changed
			'Change the property value only when it has been changed otherwise exit the setter
			If ChangePropertyValue(ItemModel.ApplicationEvidence, Value, "ApplicationEvidence") Then
				'Perform any functionality code here that should execute only once the value has been changed
				RaisePropertyChanged("ApplicationEvidence")
			End If
			'Perform any functionality code here. e.g. Setting DB Update Required flag.
			' Mark the model as Modified
			ItemModel.MarkAsModified()
			' Also ensure the partent collection is aware of at least one modification
			' This basically ensures that the save button in the parent collection is activated
			' It also enables the list items ability to mark the parent collection as requiring saving
			If Attached Then
				' Only attached items flag the parent, so a detached item leaves the parent's save
				' state alone. An attached item must have a non-null ParentCollection here.
				ParentCollection.Modified = True
			End If
			'Perform any additional Functionality which should be executed for all properties upon change i.e. Auditing
			' The following setting of Modified marks the viewmodel as modified in order to activate the save button
			Modified = True
			' The following command stores the property change details in memory enabling the BeforeUpdateUserCode function to identify which properties have changed.
			PropertyModified("ApplicationEvidence", PreviousValue, True)
		End Set

	End Property 'ApplicationEvidence
	Public ReadOnly Property ApplicationEvidence_Label As String
		Get
			Dim uText As String = ""
			' Check for User Defined Label Through the UserCode
			If Not UserGetLabelDsc("ApplicationEvidence", uText) Then
				Return EnsembleViewModel.GetTextString("ApplicationEvidence", "Application Evidence")
			Else
				Return uText
			End If
		End Get
	End Property

	Public ReadOnly Property ApplicationEvidence_Visible As Boolean
		Get
			' A Show or Hide result from user code always wins over the view mode.
			Select Case UserCodeCheckVisibility("ApplicationEvidence")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
					'
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
						' For this field both branches return True, so an Undefined result is
						' always visible, whatever the view mode.
						Return True
					End If
					Return True
			End Select

			' Reached only when user code returns an enum value other than Hide, Show or
			' Undefined.
			Return False
		End Get
	End Property
	Public ReadOnly Property ApplicationEvidence_ToolTip As String
		Get
			Dim uText As String = UserDefinedToolTip("ApplicationEvidence")
			' In VB a comparison with "" is also true for Nothing, so a null user tooltip falls
			' back to the default text too.
			If uText = "" Then
				uText = "Enter ApplicationEvidence"
			End If
			Return uText
		End Get
	End Property

	''' <summary>
	''' This follows the same rules as ApplicationEvidence. It returns Guid.Empty without a model,
	''' needs ItemModel for the setter, and flags modified even on an unchanged value.
	''' </summary>
	<VSEditor("tblApplicationEvidence", "ApplicationLine")>
	Public Property ApplicationLine As Guid
		Get
			If Bootstrapper.isDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.ApplicationLine
				Else
					Exit Property
				End If
			End If

			'Return the property value
		End Get

		Set(ByVal Value As Guid)
			'Save the current value
			Dim PreviousValue = ItemModel.ApplicationLine
			'Perform any Pre Property Changed functionality here before the value is changed
			'Change the property value only when it has been changed otherwise exit the setter
			If ChangePropertyValue(ItemModel.ApplicationLine, Value, "ApplicationLine") Then
				'Perform any functionality code here that should execute only once the value has been changed
				RaisePropertyChanged("ApplicationLine")
			End If
			'Perform any functionality code here. e.g. Setting DB Update Required flag.
			' Mark the model as Modified
			ItemModel.MarkAsModified()
			' Also ensure the partent collection is aware of at least one modification
			' This basically ensures that the save button in the parent collection is activated
			' It also enables the list items ability to mark the parent collection as requiring saving
			If Attached Then
				ParentCollection.Modified = True
			End If
			'Perform any additional Functionality which should be executed for all properties upon change i.e. Auditing
			' The following setting of Modified marks the viewmodel as modified in order to activate the save button
			Modified = True
			' The following command stores the property change details in memory enabling the BeforeUpdateUserCode function to identify which properties have changed.
			PropertyModified("ApplicationLine", PreviousValue, True)
		End Set

	End Property 'ApplicationLine
	Public ReadOnly Property ApplicationLine_Label As String
		Get
			Dim uText As String = ""
			' Check for User Defined Label Through the UserCode
			If Not UserGetLabelDsc("ApplicationLine", uText) Then
				Return EnsembleViewModel.GetTextString("ApplicationLine", "Application Line")
			Else
				Return uText
			End If
		End Get
	End Property

	Public ReadOnly Property ApplicationLine_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ApplicationLine")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
					'
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
						Return True
					End If
					Return True
			End Select

			Return False
		End Get
	End Property
	Public ReadOnly Property ApplicationLine_ToolTip As String
		Get
			Dim uText As String = UserDefinedToolTip("ApplicationLine")
			If uText = "" Then
				uText = "Enter ApplicationLine"
			End If
			Return uText
		End Get
	End Property

	''' <summary>
	''' The getter returns Nothing when no model is attached. The attribute declares a limit of 255
	''' characters.
	''' </summary>
	<VSEditor("tblApplicationEvidence", "ApplicationEvidenceDsc", MaxLength:=255)>
	Public Property ApplicationEvidenceDsc As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(ApplicationEvidenceDsc Value)"
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.ApplicationEvidenceDsc
				Else
					Return Nothing
				End If
			End If

			'Return the property value
		End Get

		Set(ByVal Value As String)
			' Assigning Nothing is ignored completely: nothing changes and no modified flag is
			' set. To clear the field, assign "" instead.
			If Value IsNot Nothing Then
				'Save the current value
				Dim PreviousValue = ItemModel.ApplicationEvidenceDsc
				'Perform any Pre Property Changed functionality here before the value is changed
				'Change the property value only when it has been changed otherwise exit the setter
				If ChangePropertyValue(ItemModel.ApplicationEvidenceDsc, Value, "ApplicationEvidenceDsc") Then
					'Perform any functionality code here that should execute only once the value has been changed
					RaisePropertyChanged("ApplicationEvidenceDsc")
				End If
				'Perform any functionality code here. e.g. Setting DB Update Required flag.
				' Mark the model as Modified
				ItemModel.MarkAsModified()
				' Also ensure the partent collection is aware of at least one modification
				' This basically ensures that the save button in the parent collection is activated
				' It also enables the list items ability to mark the parent collection as requiring saving
				If Attached Then
					ParentCollection.Modified = True
				End If
				'Perform any additional Functionality which should be executed for all properties upon change i.e. Auditing
				' The following setting of Modified marks the viewmodel as modified in order to activate the save button
				Modified = True
				' The following command stores the property change details in memory enabling the BeforeUpdateUserCode function to identify which properties have changed.
				PropertyModified("ApplicationEvidenceDsc", PreviousValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property ApplicationEvidenceDsc_Label As String
		Get
			Dim uText As String = ""
			' Check for User Defined Label Through the UserCode
			If Not UserGetLabelDsc("ApplicationEvidenceDsc", uText) Then
				Return EnsembleViewModel.GetTextString("ApplicationEvidenceDsc", "Application Evidence")
			Else
				Return uText
			End If
		End Get
	End Property

	Public ReadOnly Property ApplicationEvidenceDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ApplicationEvidenceDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
					'
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
						' In Browse mode an empty description is hidden. The VB = "" test is true
						' for both Nothing and "", so a missing value hides as well. In other
						' modes the field stays visible, so it can be filled in.
						If ApplicationEvidenceDsc = "" Then
							Return False
						End If
					End If
					Return True
			End Select

			Return False
		End Get
	End Property
	Public ReadOnly Property ApplicationEvidenceDsc_ToolTip As String
		Get
			Dim uText As String = UserDefinedToolTip("ApplicationEvidenceDsc")
			If uText = "" Then
				uText = "Enter ApplicationEvidenceDsc"
			End If
			Return uText
		End Get
	End Property

	''' <summary>
	''' This is a string field with the same Nothing-is-ignored setter rule as
	''' ApplicationEvidenceDsc.
	''' </summary>
	<VSEditor("tblApplicationEvidence", "MediaType", MaxLength:=255)>
	Public Property MediaType As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(MediaType Value)"
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.MediaType
				Else
					Return Nothing
				End If
			End If

			'Return the property value
		End Get

		Set(ByVal Value As String)
			If Value IsNot Nothing Then
				'Save the current value
				Dim PreviousValue = ItemModel.MediaType
				'Perform any Pre Property Changed functionality here before the value is changed
				'Change the property value only when it has been changed otherwise exit the setter
				If ChangePropertyValue(ItemModel.MediaType, Value, "MediaType") Then
					'Perform any functionality code here that should execute only once the value has been changed
					RaisePropertyChanged("MediaType")
				End If
				'Perform any functionality code here. e.g. Setting DB Update Required flag.
				' Mark the model as Modified
				ItemModel.MarkAsModified()
				' Also ensure the partent collection is aware of at least one modification
				' This basically ensures that the save button in the parent collection is activated
				' It also enables the list items ability to mark the parent collection as requiring saving
				If Attached Then
					ParentCollection.Modified = True
				End If
				'Perform any additional Functionality which should be executed for all properties upon change i.e. Auditing
				' The following setting of Modified marks the viewmodel as modified in order to activate the save button
				Modified = True
				' The following command stores the property change details in memory enabling the BeforeUpdateUserCode function to identify which properties have changed.
				PropertyModified("MediaType", PreviousValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property MediaType_Label As String
		Get
			Dim uText As String = ""
			' Check for User Defined Label Through the UserCode
			If Not UserGetLabelDsc("MediaType", uText) Then
				Return EnsembleViewModel.GetTextString("MediaType", "Media Type")
			Else
				Return uText
			End If
		End Get
	End Property

	Public ReadOnly Property MediaType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("MediaType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
					'
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
						' In Browse mode the field is hidden when it is Nothing or empty.
						If MediaType = "" Then
							Return False
						End If
					End If
					Return True
			End Select

			Return False
		End Get
	End Property
	Public ReadOnly Property MediaType_ToolTip As String
		Get
			Dim uText As String = UserDefinedToolTip("MediaType")
			If uText = "" Then
				uText = "Enter MediaType"
			End If
			Return uText
		End Get
	End Property

	''' <summary>
	''' This uses the same string rules: Nothing returned without a model, Nothing assignments
	''' ignored, and a declared limit of 255.
	''' </summary>
	<VSEditor("tblApplicationEvidence", "LinkURL", MaxLength:=255)>
	Public Property LinkURL As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(LinkURL Value)"
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.LinkURL
				Else
					Return Nothing
				End If
			End If

			'Return the property value
		End Get

		Set(ByVal Value As String)
			If Value IsNot Nothing Then
				'Save the current value
				Dim PreviousValue = ItemModel.LinkURL
				'Perform any Pre Property Changed functionality here before the value is changed
				'Change the property value only when it has been changed otherwise exit the setter
				If ChangePropertyValue(ItemModel.LinkURL, Value, "LinkURL") Then
					'Perform any functionality code here that should execute only once the value has been changed
					RaisePropertyChanged("LinkURL")
				End If
				'Perform any functionality code here. e.g. Setting DB Update Required flag.
				' Mark the model as Modified
				ItemModel.MarkAsModified()
				' Also ensure the partent collection is aware of at least one modification
				' This basically ensures that the save button in the parent collection is activated
				' It also enables the list items ability to mark the parent collection as requiring saving
				If Attached Then
					ParentCollection.Modified = True
				End If
				'Perform any additional Functionality which should be executed for all properties upon change i.e. Auditing
				' The following setting of Modified marks the viewmodel as modified in order to activate the save button
				Modified = True
				' The following command stores the property change details in memory enabling the BeforeUpdateUserCode function to identify which properties have changed.
				PropertyModified("LinkURL", PreviousValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property LinkURL_Label As String
		Get
			Dim uText As String = ""
			' Check for User Defined Label Through the UserCode
			If Not UserGetLabelDsc("LinkURL", uText) Then
				Return EnsembleViewModel.GetTextString("LinkURL", "Link URL")
			Else
				Return uText
			End If
		End Get
	End Property

	Public ReadOnly Property LinkURL_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("LinkURL")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
					'
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
						If LinkURL = "" Then
							Return False
						End If
					End If
					Return True
			End Select

			Return False
		End Get
	End Property
	Public ReadOnly Property LinkURL_ToolTip As String
		Get
			Dim uText As String = UserDefinedToolTip("LinkURL")
			If uText = "" Then
				uText = "Enter LinkURL"
			End If
			Return uText
		End Get
	End Property

	''' <summary>
	''' The attribute declares a maximum length of one character for Status.
	''' </summary>
	<VSEditor("tblApplicationEvidence", "Status", MaxLength:=1)>
	Public Property Status As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(Status Value)"
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.Status
				Else
					Return Nothing
				End If
			End If

			'Return the property value
		End Get

		Set(ByVal Value As String)
			If Value IsNot Nothing Then
				'Save the current value
				Dim PreviousValue = ItemModel.Status
				'Perform any Pre Property Changed functionality here before the value is changed
				'Change the property value only when it has been changed otherwise exit the setter
				If ChangePropertyValue(ItemModel.Status, Value, "Status") Then
					'Perform any functionality code here that should execute only once the value has been changed
					RaisePropertyChanged("Status")
				End If
				'Perform any functionality code here. e.g. Setting DB Update Required flag.
				' Mark the model as Modified
				ItemModel.MarkAsModified()
				' Also ensure the partent collection is aware of at least one modification
				' This basically ensures that the save button in the parent collection is activated
				' It also enables the list items ability to mark the parent collection as requiring saving
				If Attached Then
					ParentCollection.Modified = True
				End If
				'Perform any additional Functionality which should be executed for all properties upon change i.e. Auditing
				' The following setting of Modified marks the viewmodel as modified in order to activate the save button
				Modified = True
				' The following command stores the property change details in memory enabling the BeforeUpdateUserCode function to identify which properties have changed.
				PropertyModified("Status", PreviousValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property Status_Label As String
		Get
			Dim uText As String = ""
			' Check for User Defined Label Through the UserCode
			If Not UserGetLabelDsc("Status", uText) Then
				Return EnsembleViewModel.GetTextString("Status", "Status")
			Else
				Return uText
			End If
		End Get
	End Property

	Public ReadOnly Property Status_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Status")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
					'
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
						' In Browse mode an empty or Nothing Status hides the field.
						If Status = "" Then
							Return False
						End If
					End If
					Return True
			End Select

			Return False
		End Get
	End Property
	Public ReadOnly Property Status_ToolTip As String
		Get
			Dim uText As String = UserDefinedToolTip("Status")
			If uText = "" Then
				uText = "Enter Status"
			End If
			Return uText
		End Get
	End Property

	''' <summary>
	''' The getter returns 0 without a model and 1 in design mode. The setter needs ItemModel and
	''' flags modified even when the value is unchanged.
	''' </summary>
	<VSEditor("tblApplicationEvidence", "EvidenceRelatesTo")>
	Public Property EvidenceRelatesTo As Byte
		Get
			If Bootstrapper.isDesignMode Then
				Return 1
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.EvidenceRelatesTo
				Else
					Exit Property
				End If
			End If

			'Return the property value
		End Get

		Set(ByVal Value As Byte)
			'Save the current value
			Dim PreviousValue = ItemModel.EvidenceRelatesTo
			'Perform any Pre Property Changed functionality here before the value is changed
			'Change the property value only when it has been changed otherwise exit the setter
			If ChangePropertyValue(ItemModel.EvidenceRelatesTo, Value, "EvidenceRelatesTo") Then
				'Perform any functionality code here that should execute only once the value has been changed
				RaisePropertyChanged("EvidenceRelatesTo")
			End If
			'Perform any functionality code here. e.g. Setting DB Update Required flag.
			' Mark the model as Modified
			ItemModel.MarkAsModified()
			' Also ensure the partent collection is aware of at least one modification
			' This basically ensures that the save button in the parent collection is activated
			' It also enables the list items ability to mark the parent collection as requiring saving
			If Attached Then
				ParentCollection.Modified = True
			End If
			'Perform any additional Functionality which should be executed for all properties upon change i.e. Auditing
			' The following setting of Modified marks the viewmodel as modified in order to activate the save button
			Modified = True
			' The following command stores the property change details in memory enabling the BeforeUpdateUserCode function to identify which properties have changed.
			PropertyModified("EvidenceRelatesTo", PreviousValue, True)
		End Set

	End Property 'EvidenceRelatesTo
	Public ReadOnly Property EvidenceRelatesTo_Label As String
		Get
			Dim uText As String = ""
			' Check for User Defined Label Through the UserCode
			If Not UserGetLabelDsc("EvidenceRelatesTo", uText) Then
				Return EnsembleViewModel.GetTextString("EvidenceRelatesTo", "Evidence Relates To")
			Else
				Return uText
			End If
		End Get
	End Property

	Public ReadOnly Property EvidenceRelatesTo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EvidenceRelatesTo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
					'
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
						' As with the Guid fields, Undefined is always visible here. A Byte has no
						' empty state to test.
						Return True
					End If
					Return True
			End Select

			Return False
		End Get
	End Property
	Public ReadOnly Property EvidenceRelatesTo_ToolTip As String
		Get
			Dim uText As String = UserDefinedToolTip("EvidenceRelatesTo")
			If uText = "" Then
				uText = "Enter EvidenceRelatesTo"
			End If
			Return uText
		End Get
	End Property

	''' <summary>
	''' The attribute declares a maximum length of 10 characters for the extension.
	''' </summary>
	<VSEditor("tblApplicationEvidence", "FileExtension", MaxLength:=10)>
	Public Property FileExtension As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(FileExtension Value)"
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.FileExtension
				Else
					Return Nothing
				End If
			End If

			'Return the property value
		End Get

		Set(ByVal Value As String)
			If Value IsNot Nothing Then
				'Save the current value
				Dim PreviousValue = ItemModel.FileExtension
				'Perform any Pre Property Changed functionality here before the value is changed
				'Change the property value only when it has been changed otherwise exit the setter
				If ChangePropertyValue(ItemModel.FileExtension, Value, "FileExtension") Then
					'Perform any functionality code here that should execute only once the value has been changed
					RaisePropertyChanged("FileExtension")
				End If
				'Perform any functionality code here. e.g. Setting DB Update Required flag.
				' Mark the model as Modified
				ItemModel.MarkAsModified()
				' Also ensure the partent collection is aware of at least one modification
				' This basically ensures that the save button in the parent collection is activated
				' It also enables the list items ability to mark the parent collection as requiring saving
				If Attached Then
					ParentCollection.Modified = True
				End If
				'Perform any additional Functionality which should be executed for all properties upon change i.e. Auditing
				' The following setting of Modified marks the viewmodel as modified in order to activate the save button
				Modified = True
				' The following command stores the property change details in memory enabling the BeforeUpdateUserCode function to identify which properties have changed.
				PropertyModified("FileExtension", PreviousValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property FileExtension_Label As String
		Get
			Dim uText As String = ""
			' Check for User Defined Label Through the UserCode
			If Not UserGetLabelDsc("FileExtension", uText) Then
				Return EnsembleViewModel.GetTextString("FileExtension", "File Extension")
			Else
				Return uText
			End If
		End Get
	End Property

	Public ReadOnly Property FileExtension_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("FileExtension")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
					'
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
						If FileExtension = "" Then
							Return False
						End If
					End If
					Return True
			End Select

			Return False
		End Get
	End Property
	Public ReadOnly Property FileExtension_ToolTip As String
		Get
			Dim uText As String = UserDefinedToolTip("FileExtension")
			If uText = "" Then
				uText = "Enter FileExtension"
			End If
			Return uText
		End Get
	End Property

	''' <summary>
	''' This is display text for the date, and user code can replace it entirely.
	''' </summary>
	Public ReadOnly Property DateEvidenceProvided_Formatted As String
		Get
			Dim uText As String = ""
			' Check for User Defined FormattedValue Through the UserCode
			If Not UserGetFormattedValue("DateEvidenceProvided", uText) Then
				' The custom pattern gives a two-digit day, the month abbreviation taken from the
				' UI culture, and a two-digit year. The hyphens are literal, so they appear in
				' every culture.
				Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateEvidenceProvided)
			Else
				Return uText
			End If
		End Get
	End Property

	<VSEditor("tblApplicationEvidence", "DateEvidenceProvided")>
	Public Property DateEvidenceProvided As Date
		Get
			If Bootstrapper.isDesignMode Then
				Return "01-Jan-2000"
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.DateEvidenceProvided
				Else
					' For a Date, Exit Property returns the default value, Date.MinValue.
					Exit Property
				End If
			End If

			'Return the property value
		End Get

		Set(ByVal Value As Date)
			'Save the current value
			Dim PreviousValue = ItemModel.DateEvidenceProvided
			'Perform any Pre Property Changed functionality here before the value is changed
			'Change the property value only when it has been changed otherwise exit the setter
			If ChangePropertyValue(ItemModel.DateEvidenceProvided, Value, "DateEvidenceProvided") Then
				'Perform any functionality code here that should execute only once the value has been changed
				RaisePropertyChanged("DateEvidenceProvided")
				' This is raised alongside the raw date so that bound formatted text refreshes.
				' Any other property derived from this date needs its own notification here as
				' well.
				RaisePropertyChanged("DateEvidenceProvided_Formatted")
			End If
			'Perform any functionality code here. e.g. Setting DB Update Required flag.
			' Mark the model as Modified
			ItemModel.MarkAsModified()
			' Also ensure the partent collection is aware of at least one modification
			' This basically ensures that the save button in the parent collection is activated
			' It also enables the list items ability to mark the parent collection as requiring saving
			If Attached Then
				ParentCollection.Modified = True
			End If
			'Perform any additional Functionality which should be executed for all properties upon change i.e. Auditing
			' The following setting of Modified marks the viewmodel as modified in order to activate the save button
			Modified = True
			' The following command stores the property change details in memory enabling the BeforeUpdateUserCode function to identify which properties have changed.
			PropertyModified("DateEvidenceProvided", PreviousValue, True)
		End Set

	End Property 'DateEvidenceProvided
	Public ReadOnly Property DateEvidenceProvided_Label As String
		Get
			Dim uText As String = ""
			' Check for User Defined Label Through the UserCode
			If Not UserGetLabelDsc("DateEvidenceProvided", uText) Then
				Return EnsembleViewModel.GetTextString("DateEvidenceProvided", "Date Evidence Provided")
			Else
				Return uText
			End If
		End Get
	End Property

	Public ReadOnly Property DateEvidenceProvided_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DateEvidenceProvided")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
					'
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
						' Comparing a Date with Nothing compares it with Date.MinValue. An unset
						' date, or an item with no model, is therefore hidden in Browse mode.
						If DateEvidenceProvided = Nothing Then
							Return False
						End If
					End If
					Return True
			End Select

			Return False
		End Get
	End Property
	Public ReadOnly Property DateEvidenceProvided_ToolTip As String
		Get
			Dim uText As String = UserDefinedToolTip("DateEvidenceProvided")
			If uText = "" Then
				uText = "Enter DateEvidenceProvided"
			End If
			Return uText
		End Get
	End Property

#End Region 'Properties

#Region "View Related Properties"
	Public ReadOnly Property FormWidth As Integer
		Get
			' UserGetFormWidth is called twice. A zero or negative result falls back to 800.
			If UserGetFormWidth() > 0 Then
				Return UserGetFormWidth()
			Else
				Return 800
			End If
		End Get
	End Property
	Public ReadOnly Property FormHeight As Integer
		Get
			' A zero or negative user height falls back to 300.
			If UserGetFormHeight() > 0 Then
				Return UserGetFormHeight()
			Else
				Return 300
			End If
		End Get
	End Property


#End Region

#Region "Related Properties"

	'This property is used by views to display dependent recordcard information as required.
	Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
		Get
			' This returns Nothing for an item that has no parent collection.
			If ParentCollection Is Nothing Then
				Return Nothing
			End If
			Return ParentCollection.ParentRecordCardViewModel
		End Get

	End Property

	' This property provides access to the parent collection for the record cards parent listmodifycollection viewmodel
	' This should only apply in the record card when establishing relationships between resources and struture classes
	Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
		Get
			If ParentCollection Is Nothing Then
				Return Nothing
			End If
			Return ParentCollection.ParentContainerViewModel
		End Get
	End Property

#End Region 'Related Properties

#Region "Menu Functions"

#End Region 'Menu Functions

#End Region

#Region "ViewModel Initialiser"
	''' <summary>
	''' The order here matters. The ParentCollection setter also links ParentListCollection.
	''' Attached is set before anything else reads it, because every field setter checks it.
	''' </summary>
	Public Sub New(ByVal ParentCollection As ApplicationEvidenceViewModelCollection, Attach As Boolean)
		Me.ParentCollection = ParentCollection
		Me.Attached = Attach
		' Only add the item to the list model if the attach flag is set
		If Attach Then
			' Only attached items join vmList. Passing True with a Nothing collection fails at
			' this line.
			Me.ParentCollection.vmList.Add(Me)
		End If

		' Execute the common initialisation tasks for the viewmodel
		ViewModelInitialisation()
	End Sub
	Private Sub ViewModelInitialisation()
		SelectedTabIndex = 0 ' Ensure that when ever the form loads it starts on the first tab
		ItemTypeDsc = "ApplicationEvidences"

		'Setup the CRUD to menu / toolbar option (all child viewmodels should set this)
		If Not Bootstrapper.isDesignMode Then
			' Menu and toolbar setup is skipped in the designer.
			DefineMenuToolBar()
		End If
	End Sub

#End Region ' ViewModelInitialisation

#Region "Lookup Functions"

#End Region 'Lookup Functions

#Region "Update Methods"
	Protected Overrides Sub LoadLinkedTables()

	End Sub

#End Region 'Update Methods

#Region "DesignMode Property"
	''' <summary>
	''' This is the designer instance. It is attached to a new empty collection and given an empty
	''' model, so ItemModel is not Nothing.
	''' </summary>
	Public Shared ReadOnly Property ApplicationEvidenceViewModel_DesignMode As ApplicationEvidenceViewModel
		Get
			Dim DesignModeViewModel As New ApplicationEvidenceViewModel(New ApplicationEvidenceViewModelCollection, True)
			Dim DumModel As New ApplicationEvidenceModel
			DesignModeViewModel.ItemModelBase = DumModel
			Return DesignModeViewModel
		End Get
	End Property
#End Region 'DesignMode Property ApplicationEvidenceViewModel_DesignMode

#Region "GetItem Methods"
	Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		' The ID is stored on the instance because the parameterless overload reads Me.ID to fetch
		' the record.
		Me.ID = ID
		Return Await GetItem(IncludeDependantsMask)
	End Function
	Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		' If this is not the root item then there is no need to check for an Update Required.
		' it is assumed that the object is up to date because it has been retrieved from the server database
		' Also new items added set the update required flag. So new items should not execute LoadItem
		Me.IncludeDependantsMask = IncludeDependantsMask
		' When no update is required, this returns a successful reply without calling the server.
		' ItemModel and Modified are left as they are.
		If Not UpdateRequired() Then
			Return New ServerReplyContext ' Return a succesful reply
		End If
		' Lookups are loaded only for a root item, meaning one without a parent collection. They
		' are loaded at most once, because LookupsLoaded is kept afterwards.
		If ParentCollection Is Nothing Then ' Only exectute the following if the parent collection is not defined 
			' If LookupsLoaded is not set then load these first
			If Not LookupsLoaded Then
				LookupsLoaded = Await LoadLookups()
			End If
		End If

		'  'Perform any pre getitem code here
		BeforeGetItem()

		' Execute the code to load the selected item
		Dim AEProxy As New ApplicationEvidenceProxy
		' Get the data from the database
		Dim rc As ServerModelReplyContext(Of ApplicationEvidenceModel) = Await AEProxy.GetApplicationEvidenceAsync(ID, False)

		' Check for Errors 
		If rc.Success Then
			' A successful call that returns no record is turned into a failure with a not-found
			' message. The current ItemModel is kept. If the server call itself fails, its reply
			' is passed back unchanged and the model is not replaced either.
			If rc.Model Is Nothing Then
				rc.ResultInformation = ""
				rc.Success = False
				rc.ErrorContext = New ErrorContext(String.Format("ApplicationEvidence with ID {0} not found", ID), "", "")
				Return rc.ToServerReplyContext
			End If
			' Set the Model 
			ItemModel = rc.Model

			' 30/05/2017
			' Ensure that the Linked Tables are executed after the model has been populated
			LoadLinkedTables()

			'Perfom any Post Get Functionality
			AfterGetItem()

			' Ensure the user interface has been refreshed
			RaisePropertyChanged("")

			' Modified is cleared last, after LoadLinkedTables and AfterGetItem. Any flag those
			' steps set during loading therefore does not leave a freshly loaded item marked as
			' changed.
			Modified = False ' Reset the Modified indicator
		End If

		' Return the reply Content
		Return rc.ToServerReplyContext
	End Function 'GetApplicationEvidence
#End Region

#Region "Save Methods"
	''' <summary>
	''' Each step runs only if the previous one succeeded: OKToSave, then BeforeUpdateUserCode, then
	''' the server update, then AfterUpdateUserCode. The first failing reply is the one returned.
	''' </summary>
	Public Overrides Async Function Save() As Task(Of ServerReplyContext)
		Dim rc As ServerReplyContext

		rc = OKToSave()

		If rc.Success Then ' Perform any pre Update Processing
			rc = Await BeforeUpdateUserCode()
		Else
			' When validation fails, this returns before any user code or server call runs.
			Return rc
		End If

		If rc.Success Then
			Dim AEProxy As New ApplicationEvidenceProxy
			' The model is sent after BeforeUpdateUserCode has run, so any changes it makes to
			' ItemModel are included in the update.
			rc = Await AEProxy.UpdateApplicationEvidenceAsync(ItemModel, False)
		End If

		If rc.Success Then ' Perform any post update processing
			rc = Await AfterUpdateUserCode()
		End If

		If rc.Success Then
			' Modified is cleared only when every step succeeds. After a failure at any step it
			' stays set, so saving is still offered. ParentCollection.Modified is not reset here.
			Modified = False ' Clear the modified Flag
		End If

		Return rc
	End Function
#End Region 'Save Methods

#Region "LookupLoading Functions Executed upon initialisation of the viewmodel"
	''' <summary>
	''' This loads nothing. It sets LookupsLoaded and reports success, so GetItem's lookup step only
	''' marks lookups as loaded.
	''' </summary>
	Public Overrides Async Function LoadLookups() As Task(Of Boolean)
		' The Base Viewmodel Defines this function so the following call MUST be made.
		LookupsLoaded = True
		' Return completion
		Return Await Task.FromResult(True)
	End Function
#End Region 'LookupLoading Functions Executed upon initialisation of the viewmodel

End Class
