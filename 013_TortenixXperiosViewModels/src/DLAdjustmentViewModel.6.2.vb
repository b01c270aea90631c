' Builds the DL adjustment view model and exposes VAT rate and VAT value for binding. The
' constructor resets flags, links the parent collection, item model and lookup view model,
' optionally joins the collection, then runs base initialisation. Each VAT field reads from the
' item model if present, else from the lookup view model. Writes go only through the item model,
' raising notifications and marking modification. Companion properties give formatted text, label,
' visibility and tooltip.
#Region "Imports statements"

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Imports DP = Tortenix.Xperios.DataProxy
Imports BM = Tortenix.Xperios.Models
Imports DBC = Tortenix.Xperios.DataProxy.XperiosDatabaseConstants(Of Microsoft.Data.Sqlite.SqliteConnection, Microsoft.Data.Sqlite.SqliteTransaction)

#End Region

Partial Public Class DLAdjustmentViewModel : Inherits ContactLedgerViewModel
#Region "Define Class variables"

#End Region

#Region "Constructors"
	''' <summary>
	''' Defaults are assigned before the model and collection are linked, and InitialiseViewModel
	''' runs last so it sees every field already set.
	''' </summary>
	Public Sub New(ParentCollection As ContactLedgerViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = True)
		m_UseAs = UseAsEnum.None
		CommonTaskViewModel = Nothing
		ApplySiblingDiscount = False
		PerformCalculation = True
		m_RemissionAllow = False

		MyBase.ParentListCollection = ParentCollection

		Me.ItemModelBase = ItemModel
		Me.LKViewModel = LKViewModel

		Me.Attached = Attach
		Me.ComplexViewModel = ComplexViewModel

		' Me.ParentCollection must resolve to a collection when Attach is True; only attached
		' instances join its VmList.
		If Attach Then Me.ParentCollection.VmList.Add(Me)

		ItemTypeDsc = "DLAdjustments"

		MyBase.InitialiseViewModel()
	End Sub

#End Region

#Region "Xperios class properties"

#Region "DLAdjustment_VATCode"
	Public ReadOnly Property VATCode_ToolTip As String
		Get
			Dim Tmp As String = UserDefinedToolTip("VATCode")

			' VB's = treats Nothing as equal to an empty string, so a Nothing tooltip comes back
			' as an empty string rather than Nothing.
			If Tmp = "" Then Tmp = ""

			Return Tmp
		End Get
	End Property
#End Region

#Region "DLAdjustment_VATRate"
	Public ReadOnly Property VATRate_Formatted As String
		Get
			Dim Tmp As String = ""

			' Without a user-supplied format the rate prints with plain {0}, so 17.5 shows as 17.5
			' under an English culture, with no percent sign.
			If UserGetFormattedValue("VATRate", Tmp) = False Then Tmp = String.Format("{0}", VATRate)

			Return Tmp
		End Get
	End Property
	<VSEditor("tblDLAdjustment", "VATRate")> Public Property VATRate As Single
		Get
			' Design mode returns 1, which is non-zero and so stays visible under the default
			' rule; otherwise the item model wins over the lookup view model, and 0 is returned
			' when neither exists.
			If Bootstrapper.IsDesignMode Then
				Return 1
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.VATRate
			ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
				Return LKDLAdjustmentViewModel.GetValue(Of Single)("VATRate")
			Else
				Return 0
			End If
		End Get
		Set(value As Single)
			' With no item model the assignment is dropped, even if a lookup view model supplied
			' the displayed value.
			If ItemModel IsNot Nothing Then
				Dim OldValue As Single = ItemModel.VATRate

				If ChangePropertyValue(Of Single)(ItemModel.VATRate, value, "VATRate") Then
					RaisePropertyChanged("VATRate")
					RaisePropertyChanged("VATRate_Formatted")
				End If

				' The model, this view model and, when attached, the parent collection are marked
				' modified whatever ChangePropertyValue returned.
				ItemModel.MarkAsModified()

				If Attached Then ParentCollection.Modified = True
				Modified = True

				PropertyModified(Of Single)("VATRate", OldValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property VATRate_Label As String
		Get
			Dim Lbl As String = ""

			If UserGetLabelDsc("VATRate", Lbl) = False Then Lbl = XperiosLanguage.GetLanguageString("VATRate", "VATRate")

			Return Lbl
		End Get
	End Property
	Public ReadOnly Property VATRate_Visible As Boolean
		Get
			' User code can force the field shown or hidden; under UseDefault a rate of 0 is
			' hidden in ViewOnly but stays visible while editing, and any other result hides it.
			Select Case UserCodeCheckVisibility("VATRate")
				Case TortenixCoreEnums.CheckVisibilityEnum.IsNotVisible : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
						If VATRate = 0 Then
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
	Public ReadOnly Property VATRate_ToolTip As String
		Get
			Dim Tmp As String = UserDefinedToolTip("VATRate")

			If Tmp = "" Then Tmp = ""

			Return Tmp
		End Get
	End Property
#End Region

#Region "DLAdjustment_VATValue"
	Public ReadOnly Property VATValue_Formatted As String
		Get
			Dim Tmp As String = ""

			' The c format uses the current culture's currency pattern, so 12.5 renders as £12.50
			' under en-GB.
			If UserGetFormattedValue("VATValue", Tmp) = False Then Tmp = String.Format("{0:c}", VATValue)

			Return Tmp
		End Get
	End Property
	<VSEditor("tblDLAdjustment", "VATValue")> Public Property VATValue As Decimal
		Get
			If Bootstrapper.IsDesignMode Then
				Return 1D
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.VATValue
			ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
				Return LKDLAdjustmentViewModel.GetValue(Of Decimal)("VATValue")
			Else
				Return 0D
			End If
		End Get
		Set(value As Decimal)
			' Same flow as VATRate: writes need an item model, and the old value is captured
			' before ChangePropertyValue updates it so PropertyModified receives it.
			If ItemModel IsNot Nothing Then
				Dim OldValue As Decimal = ItemModel.VATValue

				If ChangePropertyValue(Of Decimal)(ItemModel.VATValue, value, "VATValue") Then
					RaisePropertyChanged("VATValue")
					RaisePropertyChanged("VATValue_Formatted")
				End If

				ItemModel.MarkAsModified()

				If Attached Then ParentCollection.Modified = True
				Modified = True

				PropertyModified(Of Decimal)("VATValue", OldValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property VATValue_Label As String
		Get
			Dim Lbl As String = ""

			If UserGetLabelDsc("VATValue", Lbl) = False Then Lbl = XperiosLanguage.GetLanguageString("VATValue", "VATValue")

			Return Lbl
		End Get
	End Property
	Public ReadOnly Property VATValue_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("VATValue")
				Case TortenixCoreEnums.CheckVisibilityEnum.IsNotVisible : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
						If VATValue = 0 Then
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
	Public ReadOnly Property VATValue_ToolTip As String
		Get
			Dim Tmp As String = UserDefinedToolTip("VATValue")

			If Tmp = "" Then Tmp = ""

			Return Tmp
		End Get
	End Property
#End Region

#End Region

#Region "View events"

#End Region

#Region "Overrides"

#End Region

#Region "Controller functions"

#End Region

#Region "Convenience functions"


#End Region

#Region "*delegateCommand definitions"

#End Region
End Class
