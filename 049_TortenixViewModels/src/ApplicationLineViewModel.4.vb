' Exposes the fields of an application line record as bindable view-model properties, each backed
' by ItemModel and paired with Label, Visible, ToolTip and, for nullable IDs, IsChecked
' companions. Getters return fixed sample values in design mode and Nothing or 0 when no ItemModel
' is attached. Setters write through ChangePropertyValue, raise a change notification only when it
' reports a change, then flag the item model, the parent collection when attached, and this view
' model as modified, passing the prior value to PropertyModified. The long text fields load lazily
' on first read, guarded by per-field _Read and _Reading flags on the model. Visibility comes from
' UserCodeCheckVisibility, and in View mode several fields hide themselves when empty or unset.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Partial Public Class ApplicationLineViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Properties"
	''' <summary>
	''' Label text comes from UserGetLabelDsc, which fills c when it returns True; otherwise the
	''' text lookup is used with the English caption as its default.
	''' </summary>
	Public ReadOnly Property ServiceType_Label As String
		Get
			Dim c As String = ""
			If Not UserGetLabelDsc("ServiceType", c) Then c = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
			Return c
		End Get
	End Property

	''' <summary>
	''' Visible maps the user-code visibility result: NotVisible and any unlisted value hide,
	''' Visible shows, and UseDefault shows here in both View and edit modes.
	''' </summary>
	Public ReadOnly Property ServiceType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceType")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					' Both branches return True, so UseDefault always shows ServiceType whether or
					' not the view is in View mode.
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' The tooltip falls back to a fixed prompt whenever UserDefinedToolTip returns an empty
	''' string.
	''' </summary>
	Public ReadOnly Property ServiceType_ToolTip As String
		Get
			Dim c As String = UserDefinedToolTip("ServiceType")
			If c = "" Then c = "Enter ServiceType"
			Return c
		End Get
	End Property

	<VSEditor("tblApplicationLine", "ServiceTypeCategory")>
	Public Property ServiceTypeCategory As Byte
		Get
			' Design mode returns 1 so a designer shows a sample value; with no ItemModel attached
			' the getter returns 0.
			If Bootstrapper.isDesignMode Then
				Return 1
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.ServiceTypeCategory
				Else
					Return 0
				End If
			End If
		End Get
		Set(value As Byte)
			' The old value is captured before ChangePropertyValue runs so PropertyModified can
			' receive what was there before. Unlike the getter, the setter has no null check, so
			' ItemModel must be set before assigning.
			Dim c As Byte = ItemModel.ServiceTypeCategory
			If ChangePropertyValue(ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") Then RaisePropertyChanged("ServiceTypeCategory")
			' These modified flags are set on every assignment, even when ChangePropertyValue
			' reports no change and no notification is raised.
			ItemModel.MarkAsModified()
			' ParentCollection is only touched while this item is attached to it.
			If Me.Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified("ServiceTypeCategory", c, True)
		End Set
	End Property

	Public ReadOnly Property ServiceTypeCategory_Label As String
		Get
			Dim c As String = ""
			If Not UserGetLabelDsc("ServiceTypeCategory", c) Then c = EnsembleViewModel.GetTextString("ServiceTypeCategory", "Service Type Category")
			Return c
		End Get
	End Property

	Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceTypeCategory")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ServiceTypeCategory_ToolTip As String
		Get
			Dim c As String = UserDefinedToolTip("ServiceTypeCategory")
			If c = "" Then c = "Enter ServiceTypeCategory"
			Return c
		End Get
	End Property

	''' <summary>
	''' MaxLength caps the edited text at 10000 characters.
	''' </summary>
	<VSEditor("tblApplicationLine", "EvidenceDsc", MaxLength:=10000)>
	Public Property EvidenceDsc As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(EvidenceDsc Value)"
			Else
				If ItemModel IsNot Nothing Then
					' The text is fetched on first read only for rows that are not newly Added,
					' and only when it has neither been read nor is being read; the _Reading check
					' keeps a read already under way from being started again.
					If ItemModel.ObjectState <> DataEnums.ObjectStateEnum.Added AndAlso Not ItemModel.EvidenceDsc_Read AndAlso Not ItemModel.EvidenceDsc_Reading Then ReadEvidenceDsc()
					Return ItemModel.EvidenceDsc
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As String)
			' Assigning Nothing is ignored entirely: no value changes and no modified flags are
			' set, so clearing the field takes an empty string.
			If value IsNot Nothing Then
				Dim c As String = ItemModel.EvidenceDsc
				If ChangePropertyValue(ItemModel.EvidenceDsc, value, "EvidenceDsc") Then RaisePropertyChanged("EvidenceDsc")
				' The per-field _Modified flag marks this lazily loaded text as changed,
				' separately from MarkAsModified on the whole model.
				ItemModel.EvidenceDsc_Modified = True
				ItemModel.MarkAsModified()
				If Me.Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified("EvidenceDsc", c, True)
			End If
		End Set
	End Property

	Public ReadOnly Property EvidenceDsc_Label As String
		Get
			Dim c As String = ""
			If Not UserGetLabelDsc("EvidenceDsc", c) Then c = EnsembleViewModel.GetTextString("EvidenceDsc", "Evidence")
			Return c
		End Get
	End Property

	Public ReadOnly Property EvidenceDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EvidenceDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In View mode an empty field is hidden; VB string comparison treats
						' Nothing as equal to "", so an unset value hides too. Reading EvidenceDsc
						' here can trigger its lazy load.
						If EvidenceDsc = "" Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property EvidenceDsc_ToolTip As String
		Get
			Dim c As String = UserDefinedToolTip("EvidenceDsc")
			If c = "" Then c = "Enter EvidenceDsc"
			Return c
		End Get
	End Property

	<VSEditor("tblApplicationLine", "Experience", MaxLength:=10000)>
	Public Property Experience As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(Experience Value)"
			Else
				If ItemModel IsNot Nothing Then
					' Same lazy-load guard as EvidenceDsc: skipped for Added rows and once read or
					' while reading.
					If ItemModel.ObjectState <> DataEnums.ObjectStateEnum.Added AndAlso Not ItemModel.Experience_Read AndAlso Not ItemModel.Experience_Reading Then ReadExperience()
					Return ItemModel.Experience
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As String)
			' Nothing is ignored here too; only non-null strings update the model and its flags.
			If value IsNot Nothing Then
				Dim c As String = ItemModel.Experience
				If ChangePropertyValue(ItemModel.Experience, value, "Experience") Then RaisePropertyChanged("Experience")
				ItemModel.Experience_Modified = True
				ItemModel.MarkAsModified()
				If Me.Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified("Experience", c, True)
			End If
		End Set
	End Property

	Public ReadOnly Property Experience_Label As String
		Get
			Dim c As String = ""
			If Not UserGetLabelDsc("Experience", c) Then c = EnsembleViewModel.GetTextString("Experience", "Experience")
			Return c
		End Get
	End Property

	Public ReadOnly Property Experience_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Experience")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Reading Experience for this check can trigger ReadExperience if it has
						' not been loaded yet.
						If Experience = "" Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property Experience_ToolTip As String
		Get
			Dim c As String = UserDefinedToolTip("Experience")
			If c = "" Then c = "Enter Experience"
			Return c
		End Get
	End Property

	<VSEditor("tblApplicationLine", "Reason", MaxLength:=10000)>
	Public Property Reason As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(Reason Value)"
			Else
				If ItemModel IsNot Nothing Then
					' Reason loads on demand through ReadReason under the same three conditions as
					' the other long text fields.
					If ItemModel.ObjectState <> DataEnums.ObjectStateEnum.Added AndAlso Not ItemModel.Reason_Read AndAlso Not ItemModel.Reason_Reading Then ReadReason()
					Return ItemModel.Reason
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As String)
			' As with the other text setters, Nothing leaves the value and every modified flag
			' untouched.
			If value IsNot Nothing Then
				Dim c As String = ItemModel.Reason
				If ChangePropertyValue(ItemModel.Reason, value, "Reason") Then RaisePropertyChanged("Reason")
				ItemModel.Reason_Modified = True
				ItemModel.MarkAsModified()
				If Me.Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified("Reason", c, True)
			End If
		End Set
	End Property

	Public ReadOnly Property Reason_Label As String
		Get
			Dim c As String = ""
			If Not UserGetLabelDsc("Reason", c) Then c = EnsembleViewModel.GetTextString("Reason", "Reason")
			Return c
		End Get
	End Property

	Public ReadOnly Property Reason_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Reason")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In View mode Reason is hidden when empty or Nothing.
						If Reason = "" Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property Reason_ToolTip As String
		Get
			Dim c As String = UserDefinedToolTip("Reason")
			If c = "" Then c = "Enter Reason"
			Return c
		End Get
	End Property

	<VSEditor("tblApplicationLine", "Contact1ID")>
	Public Property Contact1ID As Guid?
		Get
			' The design-mode branch returns a fixed parsed Guid; otherwise the model's nullable
			' ID is copied, with Nothing when it is unset or no model is attached.
			Dim c As Guid?
			If Bootstrapper.isDesignMode Then
				c = Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If ItemModel IsNot Nothing Then
					If ItemModel.Contact1ID.HasValue Then
						c = ItemModel.Contact1ID
					Else
						c = Nothing
					End If
				Else
					c = Nothing
				End If
			End If
			Return c
		End Get
		Set(value As Guid?)
			' The setter accepts Nothing, so assigning Nothing clears the ID and still marks
			' everything modified.
			Dim c As Guid? = ItemModel.Contact1ID
			If ChangePropertyValue(ItemModel.Contact1ID, value, "Contact1ID") Then RaisePropertyChanged("Contact1ID")
			ItemModel.MarkAsModified()
			If Me.Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified("Contact1ID", c, True)
		End Set
	End Property

	Public ReadOnly Property Contact1ID_Label As String
		Get
			Dim c As String = ""
			If Not UserGetLabelDsc("Contact1ID", c) Then c = EnsembleViewModel.GetTextString("Contact1ID", "Contact 1ID")
			Return c
		End Get
	End Property

	''' <summary>
	''' IsChecked mirrors whether Contact1ID has a value. Setting it to False clears the ID through
	''' the Contact1ID setter; setting it to True changes no value, so with no ID assigned it still
	''' reads back False afterwards.
	''' </summary>
	Public Property Contact1ID_IsChecked As Boolean
		Get
			Return Contact1ID.HasValue
		End Get
		Set(value As Boolean)
			' The previous checked state is taken from HasValue before any clearing so
			' PropertyModified gets the old state.
			Dim c As Boolean = Contact1ID.HasValue
			If Not value Then
				Contact1ID = Nothing
			End If
			RaisePropertyChanged("Contact1ID_IsChecked")
			' Visible is re-raised because in View mode it depends on whether the ID has a value.
			RaisePropertyChanged("Contact1ID_Visible")
			PropertyModified("Contact1ID_IsChecked", c, True)
		End Set
	End Property

	Public ReadOnly Property Contact1ID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Contact1ID")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In View mode an unset contact ID hides the field; in other modes
						' UseDefault always shows it.
						If Not Contact1ID.HasValue Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property Contact1ID_ToolTip As String
		Get
			Dim c As String = UserDefinedToolTip("Contact1ID")
			If c = "" Then c = "Enter Contact1ID"
			Return c
		End Get
	End Property

	''' <summary>
	''' Contact2ID follows the same nullable-ID pattern as Contact1ID: design-mode sample, model
	''' value or Nothing, and a setter that accepts Nothing.
	''' </summary>
	<VSEditor("tblApplicationLine", "Contact2ID")>
	Public Property Contact2ID As Guid?
		Get
			Dim c As Guid?
			If Bootstrapper.isDesignMode Then
				c = Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If ItemModel IsNot Nothing Then
					If ItemModel.Contact2ID.HasValue Then
						c = ItemModel.Contact2ID
					Else
						c = Nothing
					End If
				Else
					c = Nothing
				End If
			End If
			Return c
		End Get
		Set(value As Guid?)
			Dim c As Guid? = ItemModel.Contact2ID
			If ChangePropertyValue(ItemModel.Contact2ID, value, "Contact2ID") Then RaisePropertyChanged("Contact2ID")
			ItemModel.MarkAsModified()
			If Me.Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified("Contact2ID", c, True)
		End Set
	End Property

	Public ReadOnly Property Contact2ID_Label As String
		Get
			Dim c As String = ""
			If Not UserGetLabelDsc("Contact2ID", c) Then c = EnsembleViewModel.GetTextString("Contact2ID", "Contact 2ID")
			Return c
		End Get
	End Property

	''' <summary>
	''' Setting False clears Contact2ID via its setter; setting True only raises notifications and
	''' records the old checked state.
	''' </summary>
	Public Property Contact2ID_IsChecked As Boolean
		Get
			Return Contact2ID.HasValue
		End Get
		Set(value As Boolean)
			Dim c As Boolean = Contact2ID.HasValue
			If Not value Then
				Contact2ID = Nothing
			End If
			RaisePropertyChanged("Contact2ID_IsChecked")
			RaisePropertyChanged("Contact2ID_Visible")
			PropertyModified("Contact2ID_IsChecked", c, True)
		End Set
	End Property

	Public ReadOnly Property Contact2ID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Contact2ID")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If Not Contact2ID.HasValue Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property Contact2ID_ToolTip As String
		Get
			Dim c As String = UserDefinedToolTip("Contact2ID")
			If c = "" Then c = "Enter Contact2ID"
			Return c
		End Get
	End Property

	''' <summary>
	''' Same nullable-ID pattern; the getter returns Nothing when the model's value is unset or no
	''' model is attached.
	''' </summary>
	<VSEditor("tblApplicationLine", "InvoiceLineTransID")>
	Public Property InvoiceLineTransID As Guid?
		Get
			Dim c As Guid?
			If Bootstrapper.isDesignMode Then
				c = Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If ItemModel IsNot Nothing Then
					If ItemModel.InvoiceLineTransID.HasValue Then
						c = ItemModel.InvoiceLineTransID
					Else
						c = Nothing
					End If
				Else
					c = Nothing
				End If
			End If
			Return c
		End Get
		Set(value As Guid?)
			Dim c As Guid? = ItemModel.InvoiceLineTransID
			If ChangePropertyValue(ItemModel.InvoiceLineTransID, value, "InvoiceLineTransID") Then RaisePropertyChanged("InvoiceLineTransID")
			ItemModel.MarkAsModified()
			If Me.Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified("InvoiceLineTransID", c, True)
		End Set
	End Property

	Public ReadOnly Property InvoiceLineTransID_Label As String
		Get
			Dim c As String = ""
			If Not UserGetLabelDsc("InvoiceLineTransID", c) Then c = EnsembleViewModel.GetTextString("InvoiceLineTransID", "Invoice Line Trans ID")
			Return c
		End Get
	End Property

	''' <summary>
	''' Unchecking clears InvoiceLineTransID, which marks the row modified; checking leaves the ID
	''' as it is.
	''' </summary>
	Public Property InvoiceLineTransID_IsChecked As Boolean
		Get
			Return InvoiceLineTransID.HasValue
		End Get
		Set(value As Boolean)
			Dim c As Boolean = InvoiceLineTransID.HasValue
			If Not value Then
				InvoiceLineTransID = Nothing
			End If
			RaisePropertyChanged("InvoiceLineTransID_IsChecked")
			RaisePropertyChanged("InvoiceLineTransID_Visible")
			PropertyModified("InvoiceLineTransID_IsChecked", c, True)
		End Set
	End Property

	Public ReadOnly Property InvoiceLineTransID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("InvoiceLineTransID")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In View mode the field is hidden until an ID is present.
						If Not InvoiceLineTransID.HasValue Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property InvoiceLineTransID_ToolTip As String
		Get
			Dim c As String = UserDefinedToolTip("InvoiceLineTransID")
			If c = "" Then c = "Enter InvoiceLineTransID"
			Return c
		End Get
	End Property

	''' <summary>
	''' MaxLength:=1 limits the status to a single character.
	''' </summary>
	<VSEditor("tblApplicationLine", "ApplicationLineStatus", MaxLength:=1)>
	Public Property ApplicationLineStatus As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(ApplicationLineStatus Value)"
			Else
				If ItemModel IsNot Nothing Then
					' The status is read straight from the model with no lazy loading, unlike the
					' long text fields.
					Return ItemModel.ApplicationLineStatus
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As String)
			' Assigning Nothing is ignored, matching the other string setters.
			If value IsNot Nothing Then
				Dim c As String = ItemModel.ApplicationLineStatus
				If ChangePropertyValue(ItemModel.ApplicationLineStatus, value, "ApplicationLineStatus") Then RaisePropertyChanged("ApplicationLineStatus")
				ItemModel.MarkAsModified()
				If Me.Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified("ApplicationLineStatus", c, True)
			End If
		End Set
	End Property

	Public ReadOnly Property ApplicationLineStatus_Label As String
		Get
			Dim c As String = ""
			If Not UserGetLabelDsc("ApplicationLineStatus", c) Then c = EnsembleViewModel.GetTextString("ApplicationLineStatus", "Application Line Status")
			Return c
		End Get
	End Property

	Public ReadOnly Property ApplicationLineStatus_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ApplicationLineStatus")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In View mode an empty or Nothing status hides the field.
						If ApplicationLineStatus = "" Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ApplicationLineStatus_ToolTip As String
		Get
			Dim c As String = UserDefinedToolTip("ApplicationLineStatus")
			If c = "" Then c = "Enter ApplicationLineStatus"
			Return c
		End Get
	End Property

	''' <summary>
	''' Bursary1 uses the same nullable-ID getter and setter shape as the contact IDs.
	''' </summary>
	<VSEditor("tblApplicationLine", "Bursary1")>
	Public Property Bursary1 As Guid?
		Get
			Dim c As Guid?
			If Bootstrapper.isDesignMode Then
				c = Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If ItemModel IsNot Nothing Then
					If ItemModel.Bursary1.HasValue Then
						c = ItemModel.Bursary1
					Else
						c = Nothing
					End If
				Else
					c = Nothing
				End If
			End If
			Return c
		End Get
		Set(value As Guid?)
			Dim c As Guid? = ItemModel.Bursary1
			If ChangePropertyValue(ItemModel.Bursary1, value, "Bursary1") Then RaisePropertyChanged("Bursary1")
			ItemModel.MarkAsModified()
			If Me.Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified("Bursary1", c, True)
		End Set
	End Property

	Public ReadOnly Property Bursary1_Label As String
		Get
			Dim c As String = ""
			If Not UserGetLabelDsc("Bursary1", c) Then c = EnsembleViewModel.GetTextString("Bursary1", "Bursary 1")
			Return c
		End Get
	End Property

	Public Property Bursary1_IsChecked As Boolean
		Get
			Return Bursary1.HasValue
		End Get
		Set(value As Boolean)
			' The old checked state is captured before any change. Unchecking clears Bursary1;
			' checking picks a default from AvailableBursaryLK.
			Dim c As Boolean = Bursary1.HasValue
			If Not value Then
				Bursary1 = Nothing
			Else
				' With an empty lookup list nothing is selected and a message is shown instead, so
				' Bursary1 stays unset and IsChecked still reads back False. For example, a Count
				' of 0 gives the message and no selection.
				If AvailableBursaryLK.Count = 0 Then
					DisplayMessage("Select " & Bursary1_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
				Else
					' Otherwise the first available entry, index 0, is assigned through
					' Bursary1_BursaryLK and that property is notified so a bound selector
					' updates.
					Bursary1_BursaryLK = AvailableBursaryLK(0)
					RaisePropertyChanged("Bursary1_BursaryLK")
				End If
			End If
			' Checked state and visibility are re-raised in every branch, including the no-lookup
			' case, so bound controls re-read the actual state.
			RaisePropertyChanged("Bursary1_IsChecked")
			RaisePropertyChanged("Bursary1_Visible")
			PropertyModified("Bursary1_IsChecked", c, True)
		End Set
	End Property

	Public ReadOnly Property Bursary1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Bursary1")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In View mode the bursary field hides when Bursary1 has no value.
						If Not Bursary1.HasValue Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property Bursary1_ToolTip As String
		Get
			Dim c As String = UserDefinedToolTip("Bursary1")
			If c = "" Then c = "Enter Bursary1"
			Return c
		End Get
	End Property

	''' <summary>
	''' Bursary2 repeats the Bursary1 pattern: design-mode sample Guid, model value or Nothing
	''' otherwise.
	''' </summary>
	<VSEditor("tblApplicationLine", "Bursary2")>
	Public Property Bursary2 As Guid?
		Get
			Dim c As Guid?
			If Bootstrapper.isDesignMode Then
				c = Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If ItemModel IsNot Nothing Then
					If ItemModel.Bursary2.HasValue Then
						c = ItemModel.Bursary2
					Else
						c = Nothing
					End If
				Else
					c = Nothing
				End If
			End If
			Return c
		End Get
		Set(value As Guid?)
			' The prior value is kept for PropertyModified; as with the other setters ItemModel
			' must be non-null here, and Nothing is a valid value that clears the ID.
			Dim c As Guid? = ItemModel.Bursary2
			If ChangePropertyValue(ItemModel.Bursary2, value, "Bursary2") Then RaisePropertyChanged("Bursary2")
			ItemModel.MarkAsModified()
			If Me.Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified("Bursary2", c, True)
		End Set
	End Property
#End Region

End Class
