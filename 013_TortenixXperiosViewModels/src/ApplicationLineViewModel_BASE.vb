Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel


	''' <summary>[TRUE]: Code forces Visible to be True, [FALSE]: Visible is False, else this Property is used.</summary>
	Public ReadOnly Property DelegateType4Qty_Visible As Boolean
		Get
               ' The user code decides first. Only UseDefault hands the choice to the rules
               ' below.
               Select Case UserCodeCheckVisibility("DelegateType4Qty")
                   Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                           ' In View mode a quantity of zero hides the field. In any other mode
                           ' it shows even at zero.
                           If DelegateType4Qty = 0 Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
                   ' Any other result from UserCodeCheckVisibility hides the field rather than
                   ' showing it.
                   Case Else
                       Return False
               End Select

           End Get
	End Property


	''' <summary>This routine returns the correct code for the LABEL. It mainly checks the top level code behind class</summary>
	Public ReadOnly Property DelegateType4Qty_ToolTip As String
		Get
			Dim ToolTipDsc As String = UserDefinedToolTip("DelegateType4Qty")
			' VB string comparison treats Nothing as equal to "", so a Nothing from
			' UserDefinedToolTip comes back as an empty string.
			If ToolTipDsc = "" Then
				ToolTipDsc = ""
			End If
			Return ToolTipDsc
		End Get
	End Property


	''' <summary>Storage location  Derived from : tblApplicationLine.DietaryNeeds</summary>
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
	<VSEditor("tblApplicationLine", "DietaryNeeds", MaxLength:=10000)>
	Public Property DietaryNeeds As String
		Get
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
			' In design mode a fixed text is returned, so no ItemModel is needed.
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
				Return "(DietaryNeeds Value)"
			Else
				' With no ItemModel the getter falls through and returns Nothing, the default
				' for String. The warning directives around this property cover that path.
				If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.DietaryNeeds
			End If
		End Get
		Set(ByVal Value As String)
			' A Nothing value is ignored: the stored text stays as it is and no modified flag
			' is set. Assigning an empty string is the way to clear the field.
			If Value IsNot Nothing Then
				If Me.ItemModel IsNot Nothing Then
                       ' Read before ChangePropertyValue so that PropertyModified gets the value
                       ' from before this assignment.
                       Dim OldValue = Me.ItemModel.DietaryNeeds
                       Dim changed As Boolean = ChangePropertyValue(Me.ItemModel.DietaryNeeds, Value, "DietaryNeeds")
                       ' Change notification goes out only when ChangePropertyValue reports a
                       ' real change.
                       If changed = True Then RaisePropertyChanged("DietaryNeeds")
                       ' The modified flags below are set on every assignment, even when the
                       ' value is the same. Rewriting an unchanged value still marks the item,
                       ' this row and the parent list as modified.
                       ItemModel.MarkAsModified()
					' ParentCollection is touched only while the row is attached.
					If Me.Attached Then Me.ParentCollection.Modified = True
					Me.Modified = True
                       PropertyModified("DietaryNeeds", OldValue, True)
				End If
			End If
		End Set
	End Property


	''' <summary>This routine returns the correct code for the LABEL. It mainly checks the top level code behind class</summary>
	Public ReadOnly Property DietaryNeeds_Label As String
		Get
			Dim LabelDsc As String = ""

               'First check the top level VM
               If Me.UserGetLabelDsc("DietaryNeeds", LabelDsc) = False Then
				' Reached only when UserGetLabelDsc reports False. Otherwise LabelDsc keeps
				' the text the user code supplied.
				LabelDsc = XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
			End If
			Return LabelDsc
		End Get
	End Property


	''' <summary>[TRUE]: Code forces Visible to be True, [FALSE]: Visible is False, else this Property is used.</summary>
	Public ReadOnly Property DietaryNeeds_Visible As Boolean
		Get
               Select Case UserCodeCheckVisibility("DietaryNeeds")
                   Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                           ' The "" test also matches Nothing, so both a missing and an empty
                           ' text hide the field in View mode.
                           If DietaryNeeds = "" Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
                   Case Else
                       Return False
               End Select

           End Get
	End Property


	''' <summary>This routine returns the correct code for the LABEL. It mainly checks the top level code behind class</summary>
	Public ReadOnly Property DietaryNeeds_ToolTip As String
		Get
			Dim ToolTipDsc As String = UserDefinedToolTip("DietaryNeeds")
			' A Nothing from UserDefinedToolTip compares equal to "" and is returned as an
			' empty string.
			If ToolTipDsc = "" Then
				ToolTipDsc = ""
			End If
			Return ToolTipDsc
		End Get
	End Property


	''' <summary>Storage location  Derived from : tblApplicationLine.Disability1</summary>
	<VSEditor("tblApplicationLine", "Disability1")>
	Public Property Disability1 As Nullable(Of Guid)
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
				' In design mode a fixed Guid is returned. Disability1_IsChecked therefore
				' reads True, and the View-mode rule shows the field.
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' With no ItemModel the getter returns Nothing, so the entry reads as
				' unchecked and is hidden in View mode.
				If Me.ItemModel IsNot Nothing Then
					If Me.ItemModel.Disability1 IsNot Nothing Then
						Return Me.ItemModel.Disability1
					Else
						Return Nothing
					End If
				End If
			End If
		End Get
		Set(ByVal Value As Nullable(Of Guid))
			' Unlike DietaryNeeds, Nothing is accepted here and clears the selection.
			If Me.ItemModel IsNot Nothing Then
                   Dim OldValue = Me.ItemModel.Disability1
                   Dim changed As Boolean = ChangePropertyValue(Me.ItemModel.Disability1, Value, "Disability1")
                   If changed = True Then
                       RaisePropertyChanged("Disability1")
                       ' Disability1_Visible depends on whether the value is Nothing, so it is
                       ' refreshed together with the value.
                       RaisePropertyChanged("Disability1_Visible")
                   End If
                   ' As with DietaryNeeds, the item and the parent list are marked modified even
                   ' when the value did not change.
                   ItemModel.MarkAsModified()
				If Me.Attached Then Me.ParentCollection.Modified = True
				Me.Modified = True
                   PropertyModified("Disability1", OldValue, True)
			End If
		End Set
	End Property


	''' <summary>This routine returns the correct code for the LABEL. It mainly checks the top level code behind class</summary>
	Public ReadOnly Property Disability1_Label As String
		Get
			Dim LabelDsc As String = ""

               'First check the top level VM
               If Me.UserGetLabelDsc("Disability1", LabelDsc) = False Then
				LabelDsc = XperiosLanguage.GetLanguageString("Disability1", "Disability 1")
			End If
			Return LabelDsc
		End Get
	End Property


	''' <summary>Returns True if the Disability1 value is anything other than NULL</summary>
	Public Property Disability1_IsChecked As Boolean
		Get
			' Only presence counts. The Guid itself is not examined.
			If Me.Disability1 Is Nothing Then Return False Else Return True
		End Get
		Set(ByVal Value As Boolean)
               ' Taken from Disability1 before it is changed, so PropertyModified records the
               ' prior checked state.
               Dim OldValue As Boolean = Me.Disability1.HasValue
               If Value = False Then
				Me.Disability1 = Nothing
			End If
			' Raised on every call, because the Disability1 setter raises only Disability1 and
			' Disability1_Visible, not this property.
			RaisePropertyChanged("Disability1_IsChecked")
			RaisePropertyChanged("Disability1_Visible")
               PropertyModified("Disability1_IsChecked", OldValue, True)
           End Set
	End Property


	''' <summary>[TRUE]: Code forces Visible to be True, [FALSE]: Visible is False, else this Property is used.</summary>
	Public ReadOnly Property Disability1_Visible As Boolean
		Get
               Select Case UserCodeCheckVisibility("Disability1")
                   Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                           ' In View mode an unselected entry is hidden. In any other mode every
                           ' entry shows, selected or not.
                           If Disability1 Is Nothing Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
                   ' Any other result hides the field.
                   Case Else
                       Return False
               End Select

           End Get
	End Property


	''' <summary>This routine returns the correct code for the LABEL. It mainly checks the top level code behind class</summary>
	Public ReadOnly Property Disability1_ToolTip As String
		Get
			Dim ToolTipDsc As String = UserDefinedToolTip("Disability1")
			' A Nothing from UserDefinedToolTip compares equal to "" and is returned as an
			' empty string.
			If ToolTipDsc = "" Then
				ToolTipDsc = ""
			End If
			Return ToolTipDsc
		End Get
	End Property


	''' <summary>Storage location  Derived from : tblApplicationLine.Disability2</summary>
	<VSEditor("tblApplicationLine", "Disability2")>
	Public Property Disability2 As Nullable(Of Guid)
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
				' A fixed Guid in design mode makes Disability2_IsChecked read True.
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If Me.ItemModel IsNot Nothing Then
					If Me.ItemModel.Disability2 IsNot Nothing Then
						Return Me.ItemModel.Disability2
					Else
						Return Nothing
					End If
				End If
			End If
		End Get
		Set(ByVal Value As Nullable(Of Guid))
			' Nothing is accepted and clears the selection.
			If Me.ItemModel IsNot Nothing Then
                   Dim OldValue = Me.ItemModel.Disability2
                   Dim changed As Boolean = ChangePropertyValue(Me.ItemModel.Disability2, Value, "Disability2")
                   If changed = True Then
                       RaisePropertyChanged("Disability2")
                       ' Disability2_Visible depends on whether the value is Nothing, so it is
                       ' refreshed with it.
                       RaisePropertyChanged("Disability2_Visible")
                   End If
                   ' Flags are set even when the value did not change.
                   ItemModel.MarkAsModified()
				If Me.Attached Then Me.ParentCollection.Modified = True
				Me.Modified = True
                   PropertyModified("Disability2", OldValue, True)
			End If
		End Set
	End Property


	''' <summary>This routine returns the correct code for the LABEL. It mainly checks the top level code behind class</summary>
	Public ReadOnly Property Disability2_Label As String
		Get
			Dim LabelDsc As String = ""

               'First check the top level VM
               If Me.UserGetLabelDsc("Disability2", LabelDsc) = False Then
				LabelDsc = XperiosLanguage.GetLanguageString("Disability2", "Disability 2")
			End If
			Return LabelDsc
		End Get
	End Property


	''' <summary>Returns True if the Disability2 value is anything other than NULL</summary>
	Public Property Disability2_IsChecked As Boolean
		Get
			If Me.Disability2 Is Nothing Then Return False Else Return True
		End Get
		Set(ByVal Value As Boolean)
               ' Prior checked state, read before Disability2 is assigned.
               Dim OldValue As Boolean = Me.Disability2.HasValue
               If Value = False Then
				Me.Disability2 = Nothing
			End If
			' The Disability2 setter does not raise this property, so it is raised here.
			RaisePropertyChanged("Disability2_IsChecked")
			RaisePropertyChanged("Disability2_Visible")
               PropertyModified("Disability2_IsChecked", OldValue, True)
           End Set
	End Property


	''' <summary>[TRUE]: Code forces Visible to be True, [FALSE]: Visible is False, else this Property is used.</summary>
	Public ReadOnly Property Disability2_Visible As Boolean
		Get
               Select Case UserCodeCheckVisibility("Disability2")
                   Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                           ' In View mode an unselected entry is hidden. In other modes it shows.
                           If Disability2 Is Nothing Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
                   Case Else
                       Return False
               End Select

           End Get
	End Property


	''' <summary>This routine returns the correct code for the LABEL. It mainly checks the top level code behind class</summary>
	Public ReadOnly Property Disability2_ToolTip As String
		Get
			Dim ToolTipDsc As String = UserDefinedToolTip("Disability2")
			If ToolTipDsc = "" Then
				ToolTipDsc = ""
			End If
			Return ToolTipDsc
		End Get
	End Property


	''' <summary>Storage location  Derived from : tblApplicationLine.Disability3</summary>
	<VSEditor("tblApplicationLine", "Disability3")>
	Public Property Disability3 As Nullable(Of Guid)
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
				' A fixed Guid in design mode makes Disability3_IsChecked read True.
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If Me.ItemModel IsNot Nothing Then
					If Me.ItemModel.Disability3 IsNot Nothing Then
						Return Me.ItemModel.Disability3
					Else
						Return Nothing
					End If
				End If
			End If
		End Get
		Set(ByVal Value As Nullable(Of Guid))
			' Nothing is accepted and clears the selection.
			If Me.ItemModel IsNot Nothing Then
                   Dim OldValue = Me.ItemModel.Disability3
                   Dim changed As Boolean = ChangePropertyValue(Me.ItemModel.Disability3, Value, "Disability3")
                   If changed = True Then
                       RaisePropertyChanged("Disability3")
                       ' Disability3_Visible depends on whether the value is Nothing, so it is
                       ' refreshed with it.
                       RaisePropertyChanged("Disability3_Visible")
                   End If
                   ' Flags are set even when the value did not change.
                   ItemModel.MarkAsModified()
				If Me.Attached Then Me.ParentCollection.Modified = True
				Me.Modified = True
                   PropertyModified("Disability3", OldValue, True)
			End If
		End Set
	End Property


	''' <summary>This routine returns the correct code for the LABEL. It mainly checks the top level code behind class</summary>
	Public ReadOnly Property Disability3_Label As String
		Get
			Dim LabelDsc As String = ""

               'First check the top level VM
               If Me.UserGetLabelDsc("Disability3", LabelDsc) = False Then
				LabelDsc = XperiosLanguage.GetLanguageString("Disability3", "Disability 3")
			End If
			Return LabelDsc
		End Get
	End Property


	''' <summary>Returns True if the Disability3 value is anything other than NULL</summary>
	Public Property Disability3_IsChecked As Boolean
		Get
			If Me.Disability3 Is Nothing Then Return False Else Return True
		End Get
		Set(ByVal Value As Boolean)
               ' Prior checked state, read before Disability3 is assigned.
               Dim OldValue As Boolean = Me.Disability3.HasValue
               If Value = False Then
				Me.Disability3 = Nothing
			End If
			' The Disability3 setter does not raise this property, so it is raised here.
			RaisePropertyChanged("Disability3_IsChecked")
			RaisePropertyChanged("Disability3_Visible")
               PropertyModified("Disability3_IsChecked", OldValue, True)
           End Set
	End Property


	''' <summary>[TRUE]: Code forces Visible to be True, [FALSE]: Visible is False, else this Property is used.</summary>
	Public ReadOnly Property Disability3_Visible As Boolean
		Get
               Select Case UserCodeCheckVisibility("Disability3")
                   Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                           ' In View mode an unselected entry is hidden. In other modes it shows.
                           If Disability3 Is Nothing Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
                   Case Else
                       Return False
               End Select

           End Get
	End Property


	''' <summary>This routine returns the correct code for the LABEL. It mainly checks the top level code behind class</summary>
	Public ReadOnly Property Disability3_ToolTip As String
		Get
			Dim ToolTipDsc As String = UserDefinedToolTip("Disability3")
			If ToolTipDsc = "" Then
				ToolTipDsc = ""
			End If
			Return ToolTipDsc
		End Get
	End Property


	''' <summary>Storage location  Derived from : tblApplicationLine.Disability4</summary>
	<VSEditor("tblApplicationLine", "Disability4")>
	Public Property Disability4 As Nullable(Of Guid)
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
				' A fixed Guid in design mode makes Disability4_IsChecked read True.
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If Me.ItemModel IsNot Nothing Then
					If Me.ItemModel.Disability4 IsNot Nothing Then
						Return Me.ItemModel.Disability4
					Else
						Return Nothing
					End If
				End If
			End If
		End Get
		Set(ByVal Value As Nullable(Of Guid))
			' Nothing is accepted and clears the selection.
			If Me.ItemModel IsNot Nothing Then
                   Dim OldValue = Me.ItemModel.Disability4
                   Dim changed As Boolean = ChangePropertyValue(Me.ItemModel.Disability4, Value, "Disability4")
                   If changed = True Then
                       RaisePropertyChanged("Disability4")
                       ' Disability4_Visible depends on whether the value is Nothing, so it is
                       ' refreshed with it.
                       RaisePropertyChanged("Disability4_Visible")
                   End If
                   ' Flags are set even when the value did not change.
                   ItemModel.MarkAsModified()
				If Me.Attached Then Me.ParentCollection.Modified = True
				Me.Modified = True
                   PropertyModified("Disability4", OldValue, True)
			End If
		End Set
	End Property


	''' <summary>This routine returns the correct code for the LABEL. It mainly checks the top level code behind class</summary>
	Public ReadOnly Property Disability4_Label As String
		Get
			Dim LabelDsc As String = ""

               'First check the top level VM
               If Me.UserGetLabelDsc("Disability4", LabelDsc) = False Then
				LabelDsc = XperiosLanguage.GetLanguageString("Disability4", "Disability 4")
			End If
			Return LabelDsc
		End Get
	End Property


	''' <summary>Returns True if the Disability4 value is anything other than NULL</summary>
	Public Property Disability4_IsChecked As Boolean
		Get
			If Me.Disability4 Is Nothing Then Return False Else Return True
		End Get
		Set(ByVal Value As Boolean)
               ' Prior checked state, read before Disability4 is assigned.
               Dim OldValue As Boolean = Me.Disability4.HasValue
               If Value = False Then
				Me.Disability4 = Nothing
			End If
			' The Disability4 setter does not raise this property, so it is raised here.
			RaisePropertyChanged("Disability4_IsChecked")
			RaisePropertyChanged("Disability4_Visible")
               PropertyModified("Disability4_IsChecked", OldValue, True)
           End Set
	End Property


	''' <summary>[TRUE]: Code forces Visible to be True, [FALSE]: Visible is False, else this Property is used.</summary>
	Public ReadOnly Property Disability4_Visible As Boolean
		Get
               Select Case UserCodeCheckVisibility("Disability4")
                   Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                           ' In View mode an unselected entry is hidden. In other modes it shows.
                           If Disability4 Is Nothing Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
                   Case Else
                       Return False
               End Select

           End Get
	End Property


	''' <summary>This routine returns the correct code for the LABEL. It mainly checks the top level code behind class</summary>
	Public ReadOnly Property Disability4_ToolTip As String
		Get
			Dim ToolTipDsc As String = UserDefinedToolTip("Disability4")
			If ToolTipDsc = "" Then
				ToolTipDsc = ""
			End If
			Return ToolTipDsc
		End Get
	End Property


	''' <summary>Storage location  Derived from : tblApplicationLine.Disability5</summary>
	<VSEditor("tblApplicationLine", "Disability5")>
	Public Property Disability5 As Nullable(Of Guid)
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
				' A fixed Guid in design mode makes Disability5_IsChecked read True.
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If Me.ItemModel IsNot Nothing Then
					If Me.ItemModel.Disability5 IsNot Nothing Then
						Return Me.ItemModel.Disability5
					Else
						Return Nothing
					End If
				End If
			End If
		End Get
		Set(ByVal Value As Nullable(Of Guid))
			' Nothing is accepted and clears the selection.
			If Me.ItemModel IsNot Nothing Then
                   Dim OldValue = Me.ItemModel.Disability5
                   Dim changed As Boolean = ChangePropertyValue(Me.ItemModel.Disability5, Value, "Disability5")
                   If changed = True Then
                       RaisePropertyChanged("Disability5")
                       ' Disability5_Visible depends on whether the value is Nothing, so it is
                       ' refreshed with it.
                       RaisePropertyChanged("Disability5_Visible")
                   End If
                   ' Flags are set even when the value did not change.
                   ItemModel.MarkAsModified()
				If Me.Attached Then Me.ParentCollection.Modified = True
				Me.Modified = True
                   PropertyModified("Disability5", OldValue, True)
			End If
		End Set
	End Property


	''' <summary>This routine returns the correct code for the LABEL. It mainly checks the top level code behind class</summary>
	Public ReadOnly Property Disability5_Label As String
		Get
			Dim LabelDsc As String = ""

               'First check the top level VM
               If Me.UserGetLabelDsc("Disability5", LabelDsc) = False Then
				LabelDsc = XperiosLanguage.GetLanguageString("Disability5", "Disability 5")
			End If
			Return LabelDsc
		End Get
	End Property


	''' <summary>Returns True if the Disability5 value is anything other than NULL</summary>
	Public Property Disability5_IsChecked As Boolean
		Get
			If Me.Disability5 Is Nothing Then Return False Else Return True
		End Get
		Set(ByVal Value As Boolean)
               ' Prior checked state, read before Disability5 is assigned.
               Dim OldValue As Boolean = Me.Disability5.HasValue
               If Value = False Then
				Me.Disability5 = Nothing
			End If
			' The Disability5 setter does not raise this property, so it is raised here.
			RaisePropertyChanged("Disability5_IsChecked")
			RaisePropertyChanged("Disability5_Visible")
               PropertyModified("Disability5_IsChecked", OldValue, True)
           End Set
	End Property


	''' <summary>[TRUE]: Code forces Visible to be True, [FALSE]: Visible is False, else this Property is used.</summary>
	Public ReadOnly Property Disability5_Visible As Boolean
		Get
               Select Case UserCodeCheckVisibility("Disability5")
                   Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                           ' In View mode an unselected entry is hidden. In other modes it shows.
                           If Disability5 Is Nothing Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
                   Case Else
                       Return False
               End Select

           End Get
	End Property


	''' <summary>This routine returns the correct code for the LABEL. It mainly checks the top level code behind class</summary>
	Public ReadOnly Property Disability5_ToolTip As String
		Get
			Dim ToolTipDsc As String = UserDefinedToolTip("Disability5")
			If ToolTipDsc = "" Then
				ToolTipDsc = ""
			End If
			Return ToolTipDsc
		End Get
	End Property


	''' <summary>Storage location  Derived from : tblApplicationLine.Disability6</summary>
	<VSEditor("tblApplicationLine", "Disability6")>
	Public Property Disability6 As Nullable(Of Guid)
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
				' A fixed Guid in design mode makes Disability6_IsChecked read True.
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If Me.ItemModel IsNot Nothing Then
					If Me.ItemModel.Disability6 IsNot Nothing Then
						Return Me.ItemModel.Disability6
					Else
						Return Nothing
					End If
				End If
			End If
		End Get
		Set(ByVal Value As Nullable(Of Guid))
			' Nothing is accepted and clears the selection.
			If Me.ItemModel IsNot Nothing Then
                   Dim OldValue = Me.ItemModel.Disability6
                   Dim changed As Boolean = ChangePropertyValue(Me.ItemModel.Disability6, Value, "Disability6")
                   If changed = True Then
                       RaisePropertyChanged("Disability6")
                       ' Disability6_Visible depends on whether the value is Nothing, so it is
                       ' refreshed with it.
                       RaisePropertyChanged("Disability6_Visible")
                   End If
                   ' Flags are set even when the value did not change.
                   ItemModel.MarkAsModified()
				If Me.Attached Then Me.ParentCollection.Modified = True
				Me.Modified = True
                   PropertyModified("Disability6", OldValue, True)
			End If
		End Set
	End Property


	''' <summary>This routine returns the correct code for the LABEL. It mainly checks the top level code behind class</summary>
	Public ReadOnly Property Disability6_Label As String
		Get
			Dim LabelDsc As String = ""

               'First check the top level VM
               If Me.UserGetLabelDsc("Disability6", LabelDsc) = False Then
				LabelDsc = XperiosLanguage.GetLanguageString("Disability6", "Disability 6")
			End If
			Return LabelDsc
		End Get
	End Property


	''' <summary>Returns True if the Disability6 value is anything other than NULL</summary>
	Public Property Disability6_IsChecked As Boolean
		Get
			If Me.Disability6 Is Nothing Then Return False Else Return True
		End Get
		Set(ByVal Value As Boolean)
               ' Prior checked state, read before Disability6 is assigned.
               Dim OldValue As Boolean = Me.Disability6.HasValue
               If Value = False Then
				Me.Disability6 = Nothing
			End If
			' The Disability6 setter does not raise this property, so it is raised here.
			RaisePropertyChanged("Disability6_IsChecked")
			RaisePropertyChanged("Disability6_Visible")
               PropertyModified("Disability6_IsChecked", OldValue, True)
           End Set
	End Property


	''' <summary>[TRUE]: Code forces Visible to be True, [FALSE]: Visible is False, else this Property is used.</summary>
	Public ReadOnly Property Disability6_Visible As Boolean
		Get
               Select Case UserCodeCheckVisibility("Disability6")
                   Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                           ' In View mode an unselected entry is hidden. In other modes it shows.
                           If Disability6 Is Nothing Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
                   Case Else
                       Return False
               End Select

           End Get
	End Property


	''' <summary>This routine returns the correct code for the LABEL. It mainly checks the top level code behind class</summary>
	Public ReadOnly Property Disability6_ToolTip As String
		Get
			Dim ToolTipDsc As String = UserDefinedToolTip("Disability6")
			If ToolTipDsc = "" Then
				ToolTipDsc = ""
			End If
			Return ToolTipDsc
		End Get
	End Property


	''' <summary>Storage location  Derived from : tblApplicationLine.Disability7</summary>
	<VSEditor("tblApplicationLine", "Disability7")>
	Public Property Disability7 As Nullable(Of Guid)
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
				' A fixed Guid in design mode makes Disability7_IsChecked read True.
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If Me.ItemModel IsNot Nothing Then
					If Me.ItemModel.Disability7 IsNot Nothing Then
						Return Me.ItemModel.Disability7
					Else
						Return Nothing
					End If
				End If
			End If
		End Get
		Set(ByVal Value As Nullable(Of Guid))
			' Nothing is accepted and clears the selection.
			If Me.ItemModel IsNot Nothing Then
                   Dim OldValue = Me.ItemModel.Disability7
                   Dim changed As Boolean = ChangePropertyValue(Me.ItemModel.Disability7, Value, "Disability7")
                   If changed = True Then
                       RaisePropertyChanged("Disability7")
                       ' Disability7_Visible depends on whether the value is Nothing, so it is
                       ' refreshed with it.
                       RaisePropertyChanged("Disability7_Visible")
                   End If
                   ' Flags are set even when the value did not change.
                   ItemModel.MarkAsModified()
				If Me.Attached Then Me.ParentCollection.Modified = True
				Me.Modified = True
                   PropertyModified("Disability7", OldValue, True)
			End If
		End Set
	End Property


	''' <summary>This routine returns the correct code for the LABEL. It mainly checks the top level code behind class</summary>
	Public ReadOnly Property Disability7_Label As String
		Get
			Dim LabelDsc As String = ""

               'First check the top level VM
               If Me.UserGetLabelDsc("Disability7", LabelDsc) = False Then
				LabelDsc = XperiosLanguage.GetLanguageString("Disability7", "Disability 7")
			End If
			Return LabelDsc
		End Get
	End Property


	''' <summary>Returns True if the Disability7 value is anything other than NULL</summary>
	Public Property Disability7_IsChecked As Boolean
		Get
			If Me.Disability7 Is Nothing Then Return False Else Return True
		End Get
		Set(ByVal Value As Boolean)
               ' Prior checked state, read before Disability7 is assigned.
               Dim OldValue As Boolean = Me.Disability7.HasValue
               If Value = False Then
				Me.Disability7 = Nothing
			End If
			' The Disability7 setter does not raise this property, so it is raised here.
			RaisePropertyChanged("Disability7_IsChecked")
			RaisePropertyChanged("Disability7_Visible")
               PropertyModified("Disability7_IsChecked", OldValue, True)
           End Set
	End Property


	''' <summary>[TRUE]: Code forces Visible to be True, [FALSE]: Visible is False, else this Property is used.</summary>
	Public ReadOnly Property Disability7_Visible As Boolean
		Get
               Select Case UserCodeCheckVisibility("Disability7")
                   Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                           ' In View mode an unselected entry is hidden. In other modes it shows.
                           If Disability7 Is Nothing Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
                   Case Else
                       Return False
               End Select

           End Get
	End Property


End Class
