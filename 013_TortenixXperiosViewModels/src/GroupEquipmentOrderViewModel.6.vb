' Adds read-only display members to the group equipment order view model for fields drawn from two
' lookup records: the group member lookup (ledger code ref, area) and the VAT code lookup
' (description, rate, ref, archive). Each value getter returns a placeholder in design mode and
' otherwise reads its lookup through null-conditional access. Label getters prefer a user-supplied
' label and fall back to a language string. Visibility getters obey an explicit user Hide or Show,
' and otherwise hide empty values only in Normal view mode. GetItemAsync loads the record, then
' runs the linked-table load and the after-get step, and finally clears Modified.
#If Not NoGeneric Then

Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core

Partial Public Class GroupEquipmentOrderViewModel


	Public ReadOnly Property GroupMemberID_LedgerCodeRef_Label As String
		Get
			Dim label As String = ""
			' A user-defined label wins; the language string, with its English default, is used
			' only when UserGetLabelDsc reports that no label was found.
			If UserGetLabelDsc("GroupMemberID_LedgerCodeRef", label) = False Then
				label = XperiosLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property GroupMemberID_LedgerCodeRef_Visible() As Boolean
		Get
			' Hide and Show from user code are final. Notspecified hides an empty value in Normal
			' mode and shows it in every other view mode.
			Select Case UserCodeCheckVisibility("GroupMemberID_LedgerCodeRef")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.Normal Then
						' VB string equality treats Nothing as equal to "", so a missing lookup
						' record is hidden the same way as an empty ref.
						If GroupMemberID_LedgerCodeRef = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

			End Select

			' Reached only when UserCodeCheckVisibility returns a value outside the three handled
			' cases.
			Return False
		End Get
	End Property


	<VSEditor("tblCentre", "Area")>
	Public ReadOnly Property GroupMemberID_Area As Nullable(Of Guid)
		Get
			' In design mode a fixed placeholder is returned, so the lookup is never touched.
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			' Yields Nothing when the lookup record is absent, which the visibility check below
			' treats as empty.
			Return GroupMemberID_GroupMemberLK?.Area
		End Get


	End Property


	Public ReadOnly Property GroupMemberID_Area_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc("GroupMemberID_Area", label) = False Then
				label = XperiosLanguage.GetLanguageString("Area", "Area")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property GroupMemberID_Area_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("GroupMemberID_Area")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.Normal Then
						' An absent area, whether from no lookup or a null Area, hides the field
						' in Normal mode.
						If GroupMemberID_Area.HasValue = False Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

			End Select

			Return False
		End Get
	End Property


	<VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
	Public ReadOnly Property VATCode_VATCodeDsc As String
		Get
			If Bootstrapper.IsDesignMode Then
				' The designer shows this placeholder text in place of real data.
				Return "(VATCodeDsc Value)"
			End If
			Return VATCode_VATCodeLK?.VATCodeDsc
		End Get


	End Property


	Public ReadOnly Property VATCode_VATCodeDsc_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc("VATCode_VATCodeDsc", label) = False Then
				label = XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property VATCode_VATCodeDsc_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("VATCode_VATCodeDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.Normal Then
						If VATCode_VATCodeDsc = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

			End Select

			Return False
		End Get
	End Property


	<VSEditor("tblVATCode", "VATRate")>
	Public ReadOnly Property VATCode_VATRate As Decimal
		Get
			If Bootstrapper.IsDesignMode Then
				Return 1
			End If
			' If() turns a missing lookup into 0D, so a missing VAT code and a zero rate look the
			' same to callers.
			Return If(VATCode_VATCodeLK?.VATRate, 0D)
		End Get


	End Property

	Public ReadOnly Property VATCode_VATRate_Formatted As String
		Get
			Dim formatted As String = ""
			If UserGetFormattedValue("VATCode_VATRate", formatted) = False Then
				' Without a user format, the interpolation gives the decimal's default text, e.g.
				' a rate stored as 20.00 becomes "20.00".
				formatted = $"{VATCode_VATRate}"
			End If
			Return formatted
		End Get
	End Property


	Public ReadOnly Property VATCode_VATRate_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc("VATCode_VATRate", label) = False Then
				label = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property VATCode_VATRate_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("VATCode_VATRate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.Normal Then
						' A zero rate, including the 0 from a missing lookup, hides the field in
						' Normal mode.
						If VATCode_VATRate = 0 Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

			End Select

			Return False
		End Get
	End Property


	<VSEditor("tblVATCode", "VATCodeRef", MaxLength:=30)>
	Public ReadOnly Property VATCode_VATCodeRef As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(VATCodeRef Value)"
			End If
			Return VATCode_VATCodeLK?.VATCodeRef
		End Get


	End Property


	Public ReadOnly Property VATCode_VATCodeRef_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc("VATCode_VATCodeRef", label) = False Then
				label = XperiosLanguage.GetLanguageString("VATCodeRef", "VATCode Ref")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property VATCode_VATCodeRef_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("VATCode_VATCodeRef")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.Normal Then
						If VATCode_VATCodeRef = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

			End Select

			Return False
		End Get
	End Property


	Public ReadOnly Property VATCode_Archive_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc("VATCode_Archive", label) = False Then
				label = XperiosLanguage.GetLanguageString("Archive", "Archive")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property VATCode_Archive_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("VATCode_Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' There is no emptiness test for Archive, so both branches show it; only a
					' user Hide removes it.
					If ViewMode = ViewModeEnum.Normal Then

						Return True
					Else
						Return True
					End If

			End Select

			Return False
		End Get
	End Property


	''' <summary>
	''' Populates the ItemModel with values from the database
	''' </summary>
	Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		' Stored first so the steps below can read the requested dependants mask.
		Me.IncludeDependantsMask = IncludeDependantsMask

		' When no update is required, a default reply is returned and ItemModel is left as it was.
		If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext()

		' Lookups load only when this item has no parent collection.
		If ParentCollection Is Nothing Then LookupsLoaded = Await LoadLookupsAsync()

		BeforeGetItem()

		' UseMaster is passed through to the proxy, which fetches the model by ID.
		Dim reply = Await (New DataProxy.GroupEquipmentOrderProxy(UseMaster, False)).GetGroupEquipmentOrderModelAsync(ID)

		If reply.Success Then
			' A successful call that returns no model is turned into a failure carrying a
			' not-found error.
			If reply.Model Is Nothing Then

				reply.ResultInformation = ""
				reply.Success = False
				reply.ErrorContext = New ErrorContext($"GroupEquipmentOrder with ID {ID} not found")
				Return reply.ToServerReplyContext()
			End If
			ItemModel = reply.Model


			' Linked tables load only after ItemModel is set, and the after-get step runs after
			' them.
			Dim laresult = Await LoadLinkedTablesAsync()

			Dim afterresult = Await AfterGetItemAsync()

			' Cleared last, so values set while loading do not leave the item marked as modified.
			Modified = False

		End If

		' A failed proxy reply is converted and returned as is, without touching ItemModel.
		Return reply.ToServerReplyContext()
	End Function

	Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

		' Completes at once with an empty reply.
		Return Await Task.FromResult(New ServerReplyContext())
	End Function


	''' <summary>
	''' Returns an empty reply, so the linked-table step in GetItemAsync does no work for this type.
	''' </summary>
	Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
		Return Await Task.FromResult(New ServerReplyContext())

	End Function

End Class

#End If
