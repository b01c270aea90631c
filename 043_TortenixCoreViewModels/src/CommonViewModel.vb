Imports System.Collections.ObjectModel

''' <summary>
''' A 'common' view model for providing properties to all base view and container models
''' </summary>
Public Class CommonViewModel
	Inherits BaseViewModel

	Implements ICommonViewModel

	''' <summary>
	''' Is the item being edited modified - abstracted from underlying model to allow us to use it on
	''' items that are not models
	''' </summary>
	''' <value>True if modified, False (default) if not</value>
	''' <returns>True if modified</returns>
	Public Overridable Overloads Property Modified As Boolean Implements ICommonViewModel.Modified
		Get
			Return m_Modified
		End Get
		Set(ByVal value As Boolean)
			' Setting True marks an unchanged underlying model as modified even when Modified
			' is already True, because this runs before the early exit.
			If value Then
				If ItemModelBase IsNot Nothing AndAlso ItemModelBase.IsUnchanged Then ItemModelBase.MarkAsModified()
			End If
			' Assigning the current value again raises no notification and skips the toolbar
			' refresh.
			If m_Modified = value Then Exit Property
			m_Modified = value
			ModifiedChanged()
			RaisePropertyChanged("Modified")
			'If we are a data object the we will set our modified state with the ObjectState property of the underlying model item
			If ItemModelBase Is Nothing Then
				If ItemModelBase IsNot Nothing Then
					Select Case ItemModelBase.ObjectState
						Case DataEnums.ObjectStateEnum.Added
							ObjectStateDsc = "Added"
						Case DataEnums.ObjectStateEnum.Modified
							ObjectStateDsc = "Modified"
						Case DataEnums.ObjectStateEnum.Unchanged
							ObjectStateDsc = "Unchanged"
					End Select
				End If
			Else
				' ObjectStateDsc follows the model's state. Any other state leaves the
				' previous description in place.
				Select Case ItemModelBase.ObjectState
					Case DataEnums.ObjectStateEnum.Added
						ObjectStateDsc = "Added"
					Case DataEnums.ObjectStateEnum.Modified
						ObjectStateDsc = "Modified"
					Case DataEnums.ObjectStateEnum.Unchanged
						ObjectStateDsc = "Unchanged"
				End Select
			End If
			' Toolbar visibility and tooltips may depend on Modified, so they are re-evaluated
			' after every real change.
			RefreshToolBar()
		End Set
	End Property
	Private m_Modified As Boolean

	''' <summary>
	''' Called after the new value is stored but before PropertyChanged is raised for Modified.
	''' </summary>
	Public Overridable Sub ModifiedChanged()
		'Allow derrived classes to process Modified value change
	End Sub

#Region "Object State"

	''' <summary>
	''' The Description of the current state of the object
	''' </summary>
	Public Property ObjectStateDsc() As String Implements ICommonViewModel.ObjectStateDsc
		Get
			Return m_ObjectStateDsc
		End Get
		Set(ByVal value As String)
			If MyBase.ChangePropertyValue(Of String)(m_ObjectStateDsc, value) Then
				RaisePropertyChanged("ObjectStateDsc")
			End If
		End Set
	End Property
	Private m_ObjectStateDsc As String = "Unchanged"

	''' <summary>
	''' If we are based on an underlying data model set it here
	''' </summary>
	Public Property ItemModelBase() As IBaseModel Implements ICommonViewModel.ItemModelBase
		Get
			Return m_ItemModelBase
		End Get
		Set(ByVal value As IBaseModel)
			If MyBase.ChangePropertyValue(Of IBaseModel)(m_ItemModelBase, value) Then
				RaisePropertyChanged("ItemModelBase")
			End If
		End Set
	End Property
	Private m_ItemModelBase As IBaseModel

	''' <summary>
	''' This defined if we are a data based 
	''' </summary>
	Public Property ObjectState() As DataEnums.ObjectStateEnum Implements ICommonViewModel.ObjectState
		Get
			' With no underlying model the object reports Unchanged.
			If ItemModelBase IsNot Nothing Then Return ItemModelBase.ObjectState
			Return DataEnums.ObjectStateEnum.Unchanged
		End Get
		Set(ByVal value As DataEnums.ObjectStateEnum)
			' Requires ItemModelBase to be set, because it is used without a null check.
			ItemModelBase.ObjectState = value
		End Set
	End Property
#End Region

#Region "Toolbar"

	Public Property ToolBarItems As ObservableCollection(Of ToolBarItem) Implements ICommonViewModel.ToolBarItems
		Get
			' The setter only stores this collection type, so the cast holds.
			Return DirectCast(m_ToolBarItems, ObservableCollection(Of ToolBarItem))
		End Get
		Set(ByVal value As ObservableCollection(Of ToolBarItem))
			If MyBase.ChangePropertyValue(Of Object)(m_ToolBarItems, value) Then
				RaisePropertyChanged("ToolBarItems")
			End If
		End Set
	End Property
	Private m_ToolBarItems As Object = New ObservableCollection(Of ToolBarItem)

	''' <summary>
	''' Set the visibility of all tool bar items
	''' </summary>
	Public Overridable Sub RefreshToolBar() Implements ICommonViewModel.RefreshToolBar
		' Every item updates its visibility and tooltip before the separator pass runs over
		' the whole list.
		For Each Item As ToolBarItem In ToolBarItems
			Item.SetVisibility()
			Item.SetTooltip()
		Next
		HideToolBarSeparators(ToolBarItems)
	End Sub
#End Region

End Class
