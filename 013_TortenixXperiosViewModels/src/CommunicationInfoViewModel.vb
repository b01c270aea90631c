' Wraps a CommunicationInfoModel so a view can bind to one communication recipient. Each recipient
' property reads from and writes to the wrapped model and raises a change notification only when
' ChangePropertyValue reports a change. A parent CommunicationsViewModel, held as Object, is told
' when selection changes and handles removal when no RemoveFromListAction is set. The model must
' be assigned before any recipient property is used; every constructor assigns it.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class CommunicationInfoViewModel
	Inherits BaseViewModel

	Public Property CommunicationInfoModel As CommunicationInfoModel
		Get
			Return m_CommunicationInfoModel
		End Get
		Set(ByVal Value As CommunicationInfoModel)
			If Me.ChangePropertyValue(m_CommunicationInfoModel, Value, "") Then
				RaisePropertyChanged("CommunicationInfoModel")
			End If
		End Set
	End Property
	Private m_CommunicationInfoModel As CommunicationInfoModel

	''' <summary>
	''' Like the other recipient properties below, this dereferences CommunicationInfoModel
	''' directly, so it throws NullReferenceException if the model has been set to Nothing.
	''' </summary>
	Public Property ZendevioID As Guid?
		Get
			Return CommunicationInfoModel.ZendevioID
		End Get
		Set(value As Guid?)
			If ChangePropertyValue(CommunicationInfoModel.ZendevioID, value, "") Then
				RaisePropertyChanged("ZendevioID")
			End If
		End Set
	End Property
	Public Property ContactID As Guid?
		Get
			Return CommunicationInfoModel.ContactID
		End Get
		Set(value As Guid?)
			If ChangePropertyValue(CommunicationInfoModel.ContactID, value, "") Then
				RaisePropertyChanged("ContactID")
			End If
		End Set
	End Property
	Public Property Recipient As Guid?
		Get
			Return CommunicationInfoModel.Recipient
		End Get
		Set(value As Guid?)
			If ChangePropertyValue(CommunicationInfoModel.Recipient, value, "") Then
				RaisePropertyChanged("Recipient")
			End If
		End Set
	End Property
	Public Property Individual As Boolean
		Get
			Return CommunicationInfoModel.Individual
		End Get
		Set(value As Boolean)
			If ChangePropertyValue(CommunicationInfoModel.Individual, value, "") Then
				RaisePropertyChanged("Individual")
			End If
		End Set
	End Property
	Public Property ContactName As String
		Get
			Return CommunicationInfoModel.ContactName
		End Get
		Set(value As String)
			If ChangePropertyValue(CommunicationInfoModel.ContactName, value, "") Then
				RaisePropertyChanged("ContactName")
			End If
		End Set
	End Property
	Public Property FirstName As String
		Get
			Return CommunicationInfoModel.FirstName
		End Get
		Set(value As String)
			If ChangePropertyValue(CommunicationInfoModel.FirstName, value, "") Then
				RaisePropertyChanged("FirstName")
			End If
		End Set
	End Property
	Public Property Title As String
		Get
			Return CommunicationInfoModel.Title
		End Get
		Set(value As String)
			If ChangePropertyValue(CommunicationInfoModel.Title, value, "") Then
				RaisePropertyChanged("Title")
			End If
		End Set
	End Property
	Public Property Email As String
		Get
			Return CommunicationInfoModel.Email
		End Get
		Set(value As String)
			If ChangePropertyValue(CommunicationInfoModel.Email, value, "") Then
				RaisePropertyChanged("Email")
			End If
		End Set
	End Property
	Public Property Mobile As String
		Get
			Return CommunicationInfoModel.Mobile
		End Get
		Set(value As String)
			If ChangePropertyValue(CommunicationInfoModel.Mobile, value, "") Then
				RaisePropertyChanged("Mobile")
			End If
		End Set
	End Property
	Public Property LinkType As CommunicationInfoModel.CommunicationLinkTypeEnum
		Get
			Return CommunicationInfoModel.LinkType
		End Get
		Set(value As CommunicationInfoModel.CommunicationLinkTypeEnum)
			If ChangePropertyValue(CommunicationInfoModel.LinkType, value, "") Then
				RaisePropertyChanged("LinkType")
			End If
		End Set
	End Property
	Public Property LinkID As Guid?
		Get
			Return CommunicationInfoModel.LinkID
		End Get
		Set(value As Guid?)
			If ChangePropertyValue(CommunicationInfoModel.LinkID, value, "") Then
				RaisePropertyChanged("LinkID")
			End If
		End Set
	End Property
	Public Property IsSelected As Boolean
		Get
			Return CommunicationInfoModel.IsSelected
		End Get
		Set(value As Boolean)
			If ChangePropertyValue(CommunicationInfoModel.IsSelected, value, "") Then
				RaisePropertyChanged("IsSelected")
				' A parent that is not a CommunicationsViewModel makes these casts throw
				' InvalidCastException. The toolbar is refreshed and AllItemsSelected is re-raised
				' only after an actual change, so the parent's select-all state follows each item.
				If ParentCommunicationsViewModel IsNot Nothing Then
					CType(ParentCommunicationsViewModel, CommunicationsViewModel).ToolbarCoordinator.RefreshToolbarOnce()
					CType(ParentCommunicationsViewModel, CommunicationsViewModel).RaisePropertyChanged("AllItemsSelected")
				End If
			End If
		End Set
	End Property

	''' <summary>
	''' Individuals show first name then contact name, joined by one space; other contacts show
	''' ContactName alone. For example, FirstName "Ann" and ContactName "Lee" give "Ann Lee".
	''' </summary>
	Public ReadOnly Property RecipiantName As String
		Get
			If Individual Then
				Return FirstName & " " & ContactName
			Else
				Return ContactName
			End If
		End Get
	End Property
	''' <summary>
	''' Same choice as RecipiantName, with the email in parentheses and no space before them. For
	''' example, "Ann", "Lee" and "a@b" give "Ann Lee(a@b)".
	''' </summary>
	Public ReadOnly Property RecipiantNameAndEmail As String
		Get
			If Individual Then
				Return FirstName & " " & ContactName & "(" & Email & ")"
			Else
				Return ContactName & "(" & Email & ")"
			End If
		End Get
	End Property

	''' <summary>
	''' Gets/Sets the dataobject that has called the communication.
	''' </summary>
	Public Property DataObject As Object
		Get
			Return m_DataObject
		End Get
		Set(ByVal Value As Object)
			If Me.ChangePropertyValue(m_DataObject, Value, "") Then
				RaisePropertyChanged("DataObject")
			End If
		End Set
	End Property
	Private m_DataObject As Object

	Public Property ParentCommunicationsViewModel As Object
		Get
			Return m_ParentCommunicationsViewModel
		End Get
		Set(ByVal Value As Object)
			If Me.ChangePropertyValue(m_ParentCommunicationsViewModel, Value, "") Then
				RaisePropertyChanged("ParentCommunicationsViewModel")
			End If
		End Set
	End Property
	Private m_ParentCommunicationsViewModel As Object

	Public Property RemoveButtonVisible As Boolean
		Get
			Return m_RemoveButtonVisible
		End Get
		Set(ByVal Value As Boolean)
			If Me.ChangePropertyValue(m_RemoveButtonVisible, Value, "") Then
				RaisePropertyChanged("RemoveButtonVisible")
			End If
		End Set
	End Property
	Private m_RemoveButtonVisible As Boolean

	Public Property RemoveFromListAction As Action(Of CommunicationInfoViewModel)
		Get
			Return m_RemoveFromListAction
		End Get
		Set(ByVal Value As Action(Of CommunicationInfoViewModel))
			If Me.ChangePropertyValue(m_RemoveFromListAction, Value, "") Then
				RaisePropertyChanged("RemoveFromListAction")
			End If
		End Set
	End Property
	Private m_RemoveFromListAction As Action(Of CommunicationInfoViewModel)

	Public ReadOnly Property RemoveRecipiant_ToolTip As String
		Get
			Return XperiosLanguage.GetLanguageString("RemoveRecipiant_ToolTip", "Remove Recipiant from List")
		End Get
	End Property

	''' <summary>
	''' The command is built on first read through the ICommandFactory resolved from Bootstrapper.
	''' It is then cached, so later reads return the same instance.
	''' </summary>
	Public ReadOnly Property RemoveContactCommand As Object
		Get
			If m_RemoveContactCommand Is Nothing Then
				Dim Factory As ICommandFactory = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
				m_RemoveContactCommand = Factory.CreateCommandInstance(AddressOf RemoveContactCommandExecute, AddressOf RemoveContactCommandCanExecute)
			End If
			Return m_RemoveContactCommand
		End Get
	End Property
	Private m_RemoveContactCommand As Object

	''' <summary>
	''' Removal is always allowed; what happens depends only on the parameter and on which handlers
	''' are set.
	''' </summary>
	Private Function RemoveContactCommandCanExecute(arg As Object) As Boolean
		Return True
	End Function
	''' <summary>
	''' A RemoveFromListAction, when set, takes precedence and the parent is not consulted.
	''' Otherwise the command parameter picks the parent's list: "RemoveCC" goes to RemoveCC,
	''' "RemoveBcc" goes to RemoveBCC, and any other value, including Nothing, goes to
	''' RemoveRecipiant. With neither handler set, nothing happens.
	''' </summary>
	Private Sub RemoveContactCommandExecute(Param As Object)
		'Normal operation is to remove from list all together
		If Me.RemoveFromListAction IsNot Nothing Then
			Me.RemoveFromListAction.Invoke(Me)
		Else
			'Send back through to View model to remove
			If Me.ParentCommunicationsViewModel IsNot Nothing Then
				Select Case CStr(Param)
					Case "RemoveCC"
						CType(Me.ParentCommunicationsViewModel, CommunicationsViewModel).RemoveCC(Me)
					Case "RemoveBcc"
						CType(Me.ParentCommunicationsViewModel, CommunicationsViewModel).RemoveBCC(Me)
					Case Else
						CType(Me.ParentCommunicationsViewModel, CommunicationsViewModel).RemoveRecipiant(Me)
				End Select
			End If
		End If
	End Sub

	''' <summary>
	''' Starts from an empty model so the pass-through properties can be read at once.
	''' </summary>
	Public Sub New()
		CommunicationInfoModel = New CommunicationInfoModel
	End Sub
	Public Sub New(CommunicationInfoModel As CommunicationInfoModel)
		Me.CommunicationInfoModel = CommunicationInfoModel
	End Sub
	''' <summary>
	''' Builds an individual recipient. LastName goes into ContactName, which RecipiantName places
	''' after FirstName. Recipient is kept separate from ContactID.
	''' </summary>
	Public Sub New(ContactID As Guid, Recipient As Guid, EmailAddress As String, FirstName As String, LastName As String, Optional IsSelected As Boolean = False)
		CommunicationInfoModel = New CommunicationInfoModel With {
			.ContactID = ContactID,
			.Recipient = Recipient,
			.ContactName = LastName,
			.Email = EmailAddress,
			.FirstName = FirstName,
			.Individual = True,
			.IsSelected = IsSelected
			}
	End Sub
	''' <summary>
	''' Builds a non-individual recipient, so only ContactName is used for display. Recipient is set
	''' to the same Guid as ContactID.
	''' </summary>
	Public Sub New(ContactID As Guid, EmailAddress As String, ContactName As String, Optional IsSelected As Boolean = False)
		CommunicationInfoModel = New CommunicationInfoModel With {
			.ContactID = ContactID,
			.Recipient = ContactID,
			.ContactName = ContactName,
			.Email = EmailAddress,
			.Individual = False,
			.IsSelected = IsSelected
			}
	End Sub
End Class
