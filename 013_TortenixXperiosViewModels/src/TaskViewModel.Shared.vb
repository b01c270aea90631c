Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Zendevio.Models
Imports System.ComponentModel

''' <summary>
'''   Base class for the view model class holding task data.
'''   This class provides to basis for the higher level view model class
'''   which represents a task e.g. PatientCareSummaryTaskViewModel
'''   The TaskObject property returns the content of the task in a format
'''   specific to the task type.
'''   LabCollection, for example, returns the contents of the task payload
'''   in XLabResults view model class.
''' </summary>
''' <remarks>Only applicable to the Xperios applications.</remarks>
Public Class TaskViewModel
	Inherits BaseViewModel
	Implements ITaskViewModel

	''' <summary>
	'''   Parent task view-model collection holding me.
	''' </summary>
	Public Property ParentCollection() As TaskViewModelCollection

	''' <summary>
	''' Label is the sort key for the parent's TaskList. Changing it raises notifications on this
	''' item only, so the parent's order updates only when TaskList is read again, for example after
	''' RefreshList.
	''' </summary>
	Public Overloads Property Label As String
		Get
			Return m_Label
		End Get
		Set
			If ChangePropertyValue(m_Label, Value) Then RaisePropertyChanged()
		End Set
	End Property

	Private m_Label As String

	''' <summary>
	''' Description plays no part in the parent's filtering or sorting. Changing it notifies
	''' bindings on this item only.
	''' </summary>
	Public Overloads Property Description As String
		Get
			Return m_Description
		End Get
		Set
			If ChangePropertyValue(m_Description, Value) Then
				RaisePropertyChanged()
			End If
		End Set
	End Property

	Private m_Description As String

	''' <summary>
	'''   The guid assigned to this task.  This can be used to find it in a parent list.
	''' </summary>
	Public Overloads Property ID() As Guid Implements ITaskViewModel.ID

	''' <summary>
	'''   Flag that indicates whether the menu item is visible.
	'''   This can be used to filter the list displayed on the menu.
	''' </summary>
	Public Overloads Property Visible() As Boolean Implements ITaskViewModel.Visible

	''' <summary>
	'''   Task Data object (Payload) unpacked the required format
	''' </summary>
	Public Overloads Property TaskObject() As Object Implements ITaskViewModel.TaskObject

	''' <summary>
	'''   Flag indicating that the item should be refreshed (for example the item has been updated)
	'''   If this flag is set then the containing class takes appropriate action to re-show the item
	'''   on the screen.
	''' </summary>
	Public Overloads Property RefreshRequired() As Boolean Implements ITaskViewModel.RefreshRequired

	''' <summary>
	'''   Item clicked.  Informs the parent collection that the item has been selected.
	''' </summary>
	Public Sub ItemClicked()

		'Tell the parent 
		If ParentCollection IsNot Nothing Then ParentCollection.SelectedItem = Me

	End Sub

End Class
