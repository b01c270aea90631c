' Exposes lookup-backed, read-only fields of a group member billing item (its remission and
' package details) for binding, each paired with a label and a visibility flag, and some with a
' formatted form. The Package lookup getter starts a background load whenever the cached lookup is
' missing or its ID no longer matches Package, and the Package_* fields read through that getter.
' Labels come from UserGetLabelDsc or else from localized text. Visibility defers to
' UserCodeCheckVisibility, and under UseDefault some fields hide empty values in View mode.
' GetItem fetches the model through the proxy, then loads linked tables, runs AfterGetItem and
' refreshes every binding.
Partial Public Class GroupMemberBillingViewModel
	Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

#Region "LK Property"

	Public Property Package_PackageLK As LKPackageViewModel
		Get
			' The getter always returns the current cache at once; a lookup load is started only
			' when Package is set and the cache is empty or holds a different ID.
			If Package.HasValue Then
				If m_Package_PackageLK Is Nothing OrElse m_Package_PackageLK.ID <> Package Then
					' The task is started but never awaited, so the read that triggers it still
					' returns the old cached lookup or Nothing.
					Task.Run(Function() EnsurePackage_PackageLKLoaded())
				End If
			End If
			Return m_Package_PackageLK
		End Get
		Set(value As LKPackageViewModel)
			m_Package_PackageLK = value
			' When Package is Nothing, the comparison Package <> ID yields Nothing, and the
			' Package Is Nothing test is what lets the ID be copied in. Assigning Nothing clears
			' the cache but leaves Package as it was.
			If m_Package_PackageLK IsNot Nothing AndAlso (Package <> m_Package_PackageLK.ID OrElse Package Is Nothing) Then
				Package = m_Package_PackageLK.ID
				' An item attached to a collection flags the parent collection as modified rather
				' than itself.
				If Me.Attached Then
					ParentCollection.Modified = True
				Else
					Me.Modified = True
				End If
			End If
		End Set
	End Property

#End Region

	Public ReadOnly Property Remission_RemissionType_Label As String
		Get
			Dim label As String = ""
			' When no user label is supplied, the localized text for key "RemissionType" is used,
			' falling back to "Remission Type".
			If Not Me.UserGetLabelDsc("Remission_RemissionType", label) Then label = EnsembleViewModel.GetTextString("RemissionType", "Remission Type")
			Return label
		End Get
	End Property

	Public ReadOnly Property Remission_RemissionType_Visible As Boolean
		Get
			' Hidden and Visible overrides win outright. Any enum value other than the three
			' handled falls to Case Else and hides the field.
			Select Case Me.UserCodeCheckVisibility("Remission_RemissionType")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
						' In View mode an empty remission type is hidden; in every other mode the
						' field is shown even when empty.
						If Remission_RemissionType = "" Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<Tortenix.Core.VSEditor("tblRemission", "RemissionValue")>
	Public ReadOnly Property Remission_RemissionValue As Decimal
		Get
			' In the designer a fixed sample value of 1 stands in for lookup data.
			If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
				Return 1D
			End If
			' Yields 0 when the remission lookup is not set, so a missing lookup and a genuine
			' zero cannot be told apart here.
			Return If(Me.Remission_RemissionLK Is Nothing, 0, Me.Remission_RemissionLK.RemissionValue)
		End Get
	End Property

	Public ReadOnly Property Remission_RemissionValue_Formatted As String
		Get
			Dim formatted As String = ""
			' The "{0:c}" format uses the current culture's currency pattern, e.g. 12.5 becomes
			' "$12.50" under en-US.
			If Not Me.UserGetFormattedValue("Remission_RemissionValue", formatted) Then formatted = String.Format("{0:c}", Remission_RemissionValue)
			Return formatted
		End Get
	End Property

	Public ReadOnly Property Remission_RemissionValue_Label As String
		Get
			Dim label As String = ""
			If Not Me.UserGetLabelDsc("Remission_RemissionValue", label) Then label = EnsembleViewModel.GetTextString("RemissionValue", "Remission Value")
			Return label
		End Get
	End Property

	Public ReadOnly Property Remission_RemissionValue_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Remission_RemissionValue")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
						' Because a missing lookup also yields 0, View mode hides the value both
						' when there is no remission and when it is zero.
						If Remission_RemissionValue = 0D Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<Tortenix.Core.VSEditor("tblRemission", "Archive")>
	Public ReadOnly Property Remission_Archive As Boolean
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
				Return False
			End If
			Return If(Me.Remission_RemissionLK Is Nothing, False, Me.Remission_RemissionLK.Archive)
		End Get
	End Property

	Public ReadOnly Property Remission_Archive_Label As String
		Get
			Dim label As String = ""
			If Not Me.UserGetLabelDsc("Remission_Archive", label) Then label = EnsembleViewModel.GetTextString("Archive", "Archive")
			Return label
		End Get
	End Property

	Public ReadOnly Property Remission_Archive_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Remission_Archive")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					' Both branches return True, so under UseDefault the archive flag is shown in
					' every mode, even when it is False.
					If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then Return True
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property Package_DisplayName As String
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
				Return "(DisplayName)"
			End If
			' Reading Package_PackageLK may start the background lookup load; until the cache
			' holds a lookup this returns Nothing.
			Return Me.Package_PackageLK?.DisplayName
		End Get
	End Property

	<Tortenix.Core.VSEditor("tblPackage", "PackageDsc", MaxLength:=100)>
	Public ReadOnly Property Package_PackageDsc As String
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
				Return "(PackageDsc Value)"
			End If
			Return Me.Package_PackageLK?.PackageDsc
		End Get
	End Property

	Public ReadOnly Property Package_PackageDsc_Label As String
		Get
			Dim label As String = ""
			If Not Me.UserGetLabelDsc("Package_PackageDsc", label) Then label = EnsembleViewModel.GetTextString("PackageDsc", "Package")
			Return label
		End Get
	End Property

	Public ReadOnly Property Package_PackageDsc_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Package_PackageDsc")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
						' An empty or Nothing description hides the field in View mode; VB's
						' string "=" treats Nothing as equal to "".
						If Package_PackageDsc = "" Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<Tortenix.Core.VSEditor("tblPackage", "Debtor")>
	Public ReadOnly Property Package_Debtor As System.Guid
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
				Return New Guid("00000000-0000-0000-0000-000000000000")
			End If
			' The ?. operator lifts Debtor to a nullable Guid, and If coalesces a missing lookup
			' to Guid.Empty.
			Return If(Me.Package_PackageLK?.Debtor, System.Guid.Empty)
		End Get
	End Property

	Public ReadOnly Property Package_Debtor_Label As String
		Get
			Dim label As String = ""
			If Not Me.UserGetLabelDsc("Package_Debtor", label) Then label = EnsembleViewModel.GetTextString("Debtor", "Debtor")
			Return label
		End Get
	End Property

	Public ReadOnly Property Package_Debtor_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Package_Debtor")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then Return True
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<Tortenix.Core.VSEditor("tblPackage", "PupilID")>
	Public ReadOnly Property Package_PupilID As System.Guid
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
				Return New Guid("00000000-0000-0000-0000-000000000000")
			End If
			' As with Debtor, a missing package lookup gives Guid.Empty rather than Nothing.
			Return If(Me.Package_PackageLK?.PupilID, System.Guid.Empty)
		End Get
	End Property

	Public ReadOnly Property Package_PupilID_Label As String
		Get
			Dim label As String = ""
			If Not Me.UserGetLabelDsc("Package_PupilID", label) Then label = EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
			Return label
		End Get
	End Property

	Public ReadOnly Property Package_PupilID_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Package_PupilID")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then Return True
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<Tortenix.Core.VSEditor("tblPackage", "AcademicYear")>
	Public ReadOnly Property Package_AcademicYear As System.Guid
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
				Return New Guid("00000000-0000-0000-0000-000000000000")
			End If
			' As with Debtor, a missing package lookup gives Guid.Empty.
			Return If(Me.Package_PackageLK?.AcademicYear, System.Guid.Empty)
		End Get
	End Property

	Public ReadOnly Property Package_AcademicYear_Label As String
		Get
			Dim label As String = ""
			If Not Me.UserGetLabelDsc("Package_AcademicYear", label) Then label = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
			Return label
		End Get
	End Property

	Public ReadOnly Property Package_AcademicYear_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Package_AcademicYear")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then Return True
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<Tortenix.Core.VSEditor("tblPackage", "InvoiceTransID")>
	Public ReadOnly Property Package_InvoiceTransID As System.Nullable(Of System.Guid)
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
				Return New Guid("00000000-0000-0000-0000-000000000000")
			End If
			' Stays nullable, so this is Nothing both when the lookup is absent and when the
			' package has no invoice transaction.
			Return Me.Package_PackageLK?.InvoiceTransID
		End Get
	End Property

	Public ReadOnly Property Package_InvoiceTransID_Label As String
		Get
			Dim label As String = ""
			If Not Me.UserGetLabelDsc("Package_InvoiceTransID", label) Then label = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
			Return label
		End Get
	End Property

	Public ReadOnly Property Package_InvoiceTransID_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Package_InvoiceTransID")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
						' In View mode the field is hidden when there is no invoice transaction
						' ID.
						If Not Package_InvoiceTransID.HasValue Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public Shared ReadOnly Property GroupMemberBillingViewModel_DesignMode As GroupMemberBillingViewModel
		Get
			' Builds a standalone item over an empty collection with a blank model, so designer
			' bindings have an object to read from.
			Dim item As New GroupMemberBillingViewModel(New GroupMemberBillingViewModelCollection(), True)
			Dim model As New Tortenix.Models.GroupMemberBillingModel()
			item.ItemModelBase = model
			Return item
		End Get
	End Property

	Public ReadOnly Property PeriodDsc As String
		Get
			Return Me.LKGroupMemberBillingViewModel.AcademicYearDsc
		End Get
	End Property

#Region "Child Collection property"
	Public Property DLInvoiceViewModelCollection As DLInvoiceViewModelCollection
		Get
			Return m_DLInvoiceViewModelCollection
		End Get
		Set(value As DLInvoiceViewModelCollection)
			' PropertyChanged is raised by name only when ChangePropertyValue reports that the
			' reference actually changed.
			If ChangePropertyValue(Of DLInvoiceViewModelCollection)(Me.m_DLInvoiceViewModelCollection, value, "") Then
				RaisePropertyChanged("DLInvoiceViewModelCollection")
			End If
		End Set
	End Property


	Public ReadOnly Property InvoiceDetailVisible() As Boolean
		Get
			' True once any invoice collection has been assigned, even an empty one.
			Return Me.DLInvoiceViewModelCollection IsNot Nothing
		End Get
	End Property

	Public ReadOnly Property TransNo As Integer
		Get
			' Falls back to 0 when the billing lookup is absent.
			Return If(Me.LKGroupMemberBillingViewModel Is Nothing, 0, Me.LKGroupMemberBillingViewModel.TransNo)
		End Get
	End Property

	Public ReadOnly Property TransID() As System.Nullable(Of System.Guid)
		Get
			' The Guid is wrapped in a Nullable so that an absent lookup yields Nothing rather
			' than Guid.Empty.
			Return If(Me.LKGroupMemberBillingViewModel Is Nothing, Nothing, New System.Nullable(Of System.Guid)(Me.LKGroupMemberBillingViewModel.TransID))
		End Get
	End Property

#End Region

	Public Overrides Async Function GetItem(ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
		' Sets the target ID first, because the parameterless overload fetches by Me.ID.
		Me.ID = ID
		Return Await Me.GetItem(IncludeDependantsMask)
	End Function

	Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
		' The mask is stored even when UpdateRequired later stops the fetch.
		Me.IncludeDependantsMask = IncludeDependantsMask
		' When no update is needed, a fresh reply context is returned without calling the server.
		If Not Me.UpdateRequired() Then
			Return New Tortenix.Xperios.Core.ServerReplyContext()
		End If
		' Only a standalone item loads its own lookups; items inside a collection skip this step.
		If Me.ParentCollection Is Nothing Then
			Me.LookupsLoaded = Await Me.LoadLookups()
		End If
		Me.BeforeGetItem()
		Dim proxy As New Tortenix.DataProxy.GroupMemberBillingProxy()
		Dim reply As Tortenix.Xperios.Core.ServerModelReplyContext(Of Tortenix.Models.GroupMemberBillingModel) = Await proxy.GetGroupMemberBillingAsync(Me.ID, False)
		If reply.Success Then
			' A successful call that returns no model is turned into a failed reply with a
			' not-found error that carries the requested ID.
			If reply.Model Is Nothing Then
				reply.ResultInformation = ""
				reply.Success = False
				reply.ErrorContext = New Tortenix.Xperios.Core.ErrorContext(String.Format("GroupMemberBilling with ID {0} not found", Me.ID), "", "")
				Return reply.ToServerReplyContext()
			End If
			' The model must be in place before LoadLinkedTables and AfterGetItem run, since both
			' follow the assignment. On a failed reply none of these steps run and the existing
			' model is kept.
			Me.ItemModel = reply.Model
			Me.LoadLinkedTables()
			Me.AfterGetItem()
			' An empty property name refreshes all bindings at once, covering every derived label,
			' visibility and lookup field.
			RaisePropertyChanged("")
			' Modified is cleared last, so that loading data is not counted as a user edit.
			Me.Modified = False
		End If
		Return reply.ToServerReplyContext()
	End Function

End Class
