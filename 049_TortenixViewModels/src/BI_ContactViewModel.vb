' Exposes each column of one contact record, held in a BI_ContactModel, as bindable properties.
' Each column also has label, visibility and tooltip properties that first consult user settings
' from the base class and then fall back to fixed text. Reads return the model's value at run
' time, or fixed sample values in design mode so a form designer can render without data. Writes
' go through ChangePropertyValue, then flag the model, this item and, when attached, the parent
' collection as modified, and report the earlier value through PropertyModified. ItemModel must be
' assigned before any setter runs, because every setter reads it without a null check.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>
''' View model for one contact row. The base class ListItemBaseViewModel supplies ItemModelBase,
''' Attached, Modified, ViewMode, PropertyModified and the UserGet*, UserDefinedToolTip and
''' UserCodeCheckVisibility hooks used throughout.
''' </summary>
Public Class BI_ContactViewModel
	Inherits ListItemBaseViewModel

	''' <summary>
	''' The BI_ContactViewModel Collection parent object.
	''' </summary>
	Public Property ParentCollection As BI_ContactViewModelCollection

	''' <summary>
	''' The BI_ContactModel item for this BI_ContactViewModel.
	''' </summary>
	Public Shadows Property ItemModel() As BI_ContactModel
		Get
			' CType yields Nothing when ItemModelBase is Nothing, which is what every getter below
			' tests for. It throws InvalidCastException if ItemModelBase holds an object of some
			' other type.
			Return CType(ItemModelBase, BI_ContactModel)
		End Get
		Set(value As BI_ContactModel)
			' Storing into the base member means the base class and this typed accessor always
			' refer to the same model instance.
			ItemModelBase = value
		End Set
	End Property

	''' <summary>
	''' The VSEditor attribute ties this property to the ContactID column of tblContact. With no
	''' model assigned, the getter's Nothing converts to the default value of Guid.
	''' </summary>
	<VSEditor("tblContact", "ContactID")>
	Public Property [ContactID]() As Guid
		Get
			' Design mode is tested before the model, so design-time values win even when a model
			' has been assigned.
			If Bootstrapper.isDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.[ContactID]
				End If
			End If
			' This is reached only at run time with no model assigned.
			Return Nothing
		End Get
		Set(value As Guid)
			' The old value is captured before ChangePropertyValue can write the new one, so
			' PropertyModified receives the value as it was. A call made before ItemModel is
			' assigned throws NullReferenceException here.
			Dim oldValue = ItemModel.[ContactID]
			' ChangePropertyValue receives the model property itself and is the only step that
			' writes it; PropertyChanged for the field is raised only when it returns True.
			If ChangePropertyValue(ItemModel.[ContactID], value, "ContactID") Then
				RaisePropertyChanged("ContactID")
			End If
			' These flags are set whether or not the value differed, so assigning the same value
			' still marks the model, this item and an attached parent collection as modified.
			ItemModel.MarkAsModified()
			' ParentCollection is stored only outside design mode, so this step relies on the
			' constructor having stored a collection whenever Attached is True.
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			' Every setter in this class passes True as the last argument; what it controls is
			' decided in the base class.
			PropertyModified(Of Guid)("ContactID", oldValue, True)
		End Set
	End Property

	''' <summary>
	''' A label set by the user wins when UserGetLabelDsc returns True and fills _newName. Otherwise
	''' the text comes from Language.GetLanguageString, which is given the field key and a readable
	''' name.
	''' </summary>
	Public ReadOnly Property [ContactID_Label]() As String
		Get
			Dim _newName As String = ""
			If Not UserGetLabelDsc("ContactID", _newName) Then
				_newName = Language.GetLanguageString("ContactID", "Contact ID")
			End If
			Return _newName
		End Get
	End Property

	Public ReadOnly Property [ContactID_Visible]() As Boolean
		Get
			' Visibility is resolved in order: an explicit user choice to hide or show, then the
			' NotSet default. Any other enum value falls through to False.
			Select Case UserCodeCheckVisibility("ContactID")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					' For ContactID both branches return True, so the field shows in grid and
					' other views alike unless a user setting hides it.
					If ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property [ContactID_ToolTip]() As String
		Get
			' The user's tooltip is used when it is non-empty. VB string equality treats Nothing
			' as equal to "", so a Nothing result also falls back to the "Enter ..." text.
			Dim _newName As String = Me.UserDefinedToolTip("ContactID")
			If _newName = "" Then
				_newName = "Enter ContactID"
			End If
			Return _newName
		End Get
	End Property

	''' <summary>
	''' Maps to ContactName in tblContact and passes a MaxLength of 100 to the editor; this setter
	''' does not enforce that length itself.
	''' </summary>
	<VSEditor("tblContact", "ContactName", MaxLength:=100)>
	Public Property [ContactName]() As String
		Get
			If Bootstrapper.isDesignMode Then
				' Design mode shows the field name in parentheses so each bound box in the
				' designer is identifiable.
				Return "(ContactName Value)"
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.[ContactName]
				End If
			End If
			Return Nothing
		End Get
		Set(value As String)
			' Assigning Nothing returns before any flag is set, so it neither clears the name nor
			' marks anything modified. An empty string, by contrast, is written like any other
			' value.
			If value Is Nothing Then
				Return
			End If

			Dim oldValue = ItemModel.[ContactName]
			If ChangePropertyValue(ItemModel.[ContactName], value, "ContactName") Then
				RaisePropertyChanged("ContactName")
			End If
			ItemModel.MarkAsModified()
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of String)("ContactName", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property [ContactName_Label]() As String
		Get
			Dim _newName As String = ""
			If Not UserGetLabelDsc("ContactName", _newName) Then
				_newName = Language.GetLanguageString("ContactName", "Contact Name")
			End If
			Return _newName
		End Get
	End Property

	Public ReadOnly Property [ContactName_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ContactName")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
						' In grid view an empty name hides the cell. Because VB compares Nothing
						' and "" as equal, a model holding Nothing also gives False here, while
						' "Ann" gives True.
						If ContactName = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property [ContactName_ToolTip]() As String
		Get
			Dim _newName As String = Me.UserDefinedToolTip("ContactName")
			If _newName = "" Then
				_newName = "Enter ContactName"
			End If
			Return _newName
		End Get
	End Property

	''' <summary>
	''' Boolean column. With no model the getter's Nothing becomes False, which is the same value it
	''' returns in design mode.
	''' </summary>
	<VSEditor("tblContact", "Individual")>
	Public Property [Individual]() As Boolean
		Get
			If Bootstrapper.isDesignMode Then
				Return False
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.[Individual]
				End If
			End If
			Return Nothing
		End Get
		Set(value As Boolean)
			' The same sequence as ContactID applies: capture the old value, write through
			' ChangePropertyValue, then set the modified flags unconditionally.
			Dim oldValue = ItemModel.[Individual]
			If ChangePropertyValue(ItemModel.[Individual], value, "Individual") Then
				RaisePropertyChanged("Individual")
			End If
			ItemModel.MarkAsModified()
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of Boolean)("Individual", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property [Individual_Label]() As String
		Get
			Dim _newName As String = ""
			If Not UserGetLabelDsc("Individual", _newName) Then
				_newName = Language.GetLanguageString("Individual", "Individual")
			End If
			Return _newName
		End Get
	End Property

	Public ReadOnly Property [Individual_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Individual")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					' Unlike the text fields, Individual stays visible in grid view even when it
					' is False.
					If ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property [Individual_ToolTip]() As String
		Get
			Dim _newName As String = Me.UserDefinedToolTip("Individual")
			If _newName = "" Then
				_newName = "Enter Individual"
			End If
			Return _newName
		End Get
	End Property

	''' <summary>
	''' Title passes a MaxLength of 10 to the editor; the getter and setter follow the ContactName
	''' pattern.
	''' </summary>
	<VSEditor("tblContact", "Title", MaxLength:=10)>
	Public Property [Title]() As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(Title Value)"
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.[Title]
				End If
			End If
			Return Nothing
		End Get
		Set(value As String)
			' The same null guard as ContactName applies: Nothing leaves the stored title and the
			' modified flags untouched.
			If value Is Nothing Then
				Return
			End If

			Dim oldValue = ItemModel.[Title]
			If ChangePropertyValue(ItemModel.[Title], value, "Title") Then
				RaisePropertyChanged("Title")
			End If
			ItemModel.MarkAsModified()
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of String)("Title", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property [Title_Label]() As String
		Get
			Dim _newName As String = ""
			If Not UserGetLabelDsc("Title", _newName) Then
				_newName = Language.GetLanguageString("Title", "Title")
			End If
			Return _newName
		End Get
	End Property

	Public ReadOnly Property [Title_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Title")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
						' In grid view the title cell is hidden when Title is empty or Nothing.
						If Title = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property [Title_ToolTip]() As String
		Get
			Dim _newName As String = Me.UserDefinedToolTip("Title")
			If _newName = "" Then
				_newName = "Enter Title"
			End If
			Return _newName
		End Get
	End Property

	''' <summary>
	''' FirstName, MiddleName and LastName each pass a MaxLength of 30 to the editor and share the
	''' ContactName getter, setter and visibility pattern.
	''' </summary>
	<VSEditor("tblContact", "FirstName", MaxLength:=30)>
	Public Property [FirstName]() As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(FirstName Value)"
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.[FirstName]
				End If
			End If
			Return Nothing
		End Get
		Set(value As String)
			If value Is Nothing Then
				Return
			End If

			Dim oldValue = ItemModel.[FirstName]
			If ChangePropertyValue(ItemModel.[FirstName], value, "FirstName") Then
				RaisePropertyChanged("FirstName")
			End If
			ItemModel.MarkAsModified()
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of String)("FirstName", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property [FirstName_Label]() As String
		Get
			Dim _newName As String = ""
			If Not UserGetLabelDsc("FirstName", _newName) Then
				_newName = Language.GetLanguageString("FirstName", "First Name")
			End If
			Return _newName
		End Get
	End Property

	Public ReadOnly Property [FirstName_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility("FirstName")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
						' The cell is hidden in grid view when the first name is empty. It is
						' shown in every other view mode regardless of content.
						If FirstName = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property [FirstName_ToolTip]() As String
		Get
			Dim _newName As String = Me.UserDefinedToolTip("FirstName")
			If _newName = "" Then
				_newName = "Enter FirstName"
			End If
			Return _newName
		End Get
	End Property

	<VSEditor("tblContact", "MiddleName", MaxLength:=30)>
	Public Property [MiddleName]() As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(MiddleName Value)"
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.[MiddleName]
				End If
			End If
			Return Nothing
		End Get
		Set(value As String)
			If value Is Nothing Then
				Return
			End If

			Dim oldValue = ItemModel.[MiddleName]
			If ChangePropertyValue(ItemModel.[MiddleName], value, "MiddleName") Then
				RaisePropertyChanged("MiddleName")
			End If
			ItemModel.MarkAsModified()
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of String)("MiddleName", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property [MiddleName_Label]() As String
		Get
			Dim _newName As String = ""
			If Not UserGetLabelDsc("MiddleName", _newName) Then
				_newName = Language.GetLanguageString("MiddleName", "Middle Name")
			End If
			Return _newName
		End Get
	End Property

	Public ReadOnly Property [MiddleName_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility("MiddleName")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
						' The middle-name cell is hidden in grid view when empty, so a contact
						' with only first and last names shows no middle-name cell there.
						If MiddleName = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property [MiddleName_ToolTip]() As String
		Get
			Dim _newName As String = Me.UserDefinedToolTip("MiddleName")
			If _newName = "" Then
				_newName = "Enter MiddleName"
			End If
			Return _newName
		End Get
	End Property

	<VSEditor("tblContact", "LastName", MaxLength:=30)>
	Public Property [LastName]() As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(LastName Value)"
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.[LastName]
				End If
			End If
			Return Nothing
		End Get
		Set(value As String)
			If value Is Nothing Then
				Return
			End If

			Dim oldValue = ItemModel.[LastName]
			If ChangePropertyValue(ItemModel.[LastName], value, "LastName") Then
				RaisePropertyChanged("LastName")
			End If
			ItemModel.MarkAsModified()
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of String)("LastName", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property [LastName_Label]() As String
		Get
			Dim _newName As String = ""
			If Not UserGetLabelDsc("LastName", _newName) Then
				_newName = Language.GetLanguageString("LastName", "Last Name")
			End If
			Return _newName
		End Get
	End Property

	Public ReadOnly Property [LastName_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility("LastName")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
						' The last-name cell is hidden in grid view when empty or Nothing.
						If LastName = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property [LastName_ToolTip]() As String
		Get
			Dim _newName As String = Me.UserDefinedToolTip("LastName")
			If _newName = "" Then
				_newName = "Enter LastName"
			End If
			Return _newName
		End Get
	End Property

	''' <summary>
	''' KnownAs passes a MaxLength of 100 to the editor.
	''' </summary>
	<VSEditor("tblContact", "KnownAs", MaxLength:=100)>
	Public Property [KnownAs]() As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(KnownAs Value)"
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.[KnownAs]
				End If
			End If
			Return Nothing
		End Get
		Set(value As String)
			If value Is Nothing Then
				Return
			End If

			Dim oldValue = ItemModel.[KnownAs]
			If ChangePropertyValue(ItemModel.[KnownAs], value, "KnownAs") Then
				RaisePropertyChanged("KnownAs")
			End If
			ItemModel.MarkAsModified()
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of String)("KnownAs", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property [KnownAs_Label]() As String
		Get
			Dim _newName As String = ""
			If Not UserGetLabelDsc("KnownAs", _newName) Then
				_newName = Language.GetLanguageString("KnownAs", "Known As")
			End If
			Return _newName
		End Get
	End Property

	Public ReadOnly Property [KnownAs_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility("KnownAs")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
						' The known-as cell is hidden in grid view when KnownAs is empty.
						If KnownAs = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property [KnownAs_ToolTip]() As String
		Get
			Dim _newName As String = Me.UserDefinedToolTip("KnownAs")
			If _newName = "" Then
				_newName = "Enter KnownAs"
			End If
			Return _newName
		End Get
	End Property

	''' <summary>
	''' Email passes a MaxLength of 100 to the editor; no format check is made by this property.
	''' </summary>
	<VSEditor("tblContact", "Email", MaxLength:=100)>
	Public Property [Email]() As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(Email Value)"
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.[Email]
				End If
			End If
			Return Nothing
		End Get
		Set(value As String)
			If value Is Nothing Then
				Return
			End If

			Dim oldValue = ItemModel.[Email]
			If ChangePropertyValue(ItemModel.[Email], value, "Email") Then
				RaisePropertyChanged("Email")
			End If
			ItemModel.MarkAsModified()
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of String)("Email", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property [Email_Label]() As String
		Get
			Dim _newName As String = ""
			If Not UserGetLabelDsc("Email", _newName) Then
				_newName = Language.GetLanguageString("Email", "Email")
			End If
			Return _newName
		End Get
	End Property

	Public ReadOnly Property [Email_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Email")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
						' The email cell is hidden in grid view when no address is stored.
						If Email = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property [Email_ToolTip]() As String
		Get
			Dim _newName As String = Me.UserDefinedToolTip("Email")
			If _newName = "" Then
				_newName = "Enter Email"
			End If
			Return _newName
		End Get
	End Property

	''' <summary>
	''' WorkEmail also passes a MaxLength of 100 and is handled independently of Email.
	''' </summary>
	<VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
	Public Property [WorkEmail]() As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(WorkEmail Value)"
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.[WorkEmail]
				End If
			End If
			Return Nothing
		End Get
		Set(value As String)
			If value Is Nothing Then
				Return
			End If

			Dim oldValue = ItemModel.[WorkEmail]
			If ChangePropertyValue(ItemModel.[WorkEmail], value, "WorkEmail") Then
				RaisePropertyChanged("WorkEmail")
			End If
			ItemModel.MarkAsModified()
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of String)("WorkEmail", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property [WorkEmail_Label]() As String
		Get
			Dim _newName As String = ""
			If Not UserGetLabelDsc("WorkEmail", _newName) Then
				_newName = Language.GetLanguageString("WorkEmail", "Work Email")
			End If
			Return _newName
		End Get
	End Property

	Public ReadOnly Property [WorkEmail_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility("WorkEmail")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
						If WorkEmail = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property [WorkEmail_ToolTip]() As String
		Get
			Dim _newName As String = Me.UserDefinedToolTip("WorkEmail")
			If _newName = "" Then
				_newName = "Enter WorkEmail"
			End If
			Return _newName
		End Get
	End Property

	''' <summary>
	''' Town passes a MaxLength of 50 to the editor.
	''' </summary>
	<VSEditor("tblContact", "Town", MaxLength:=50)>
	Public Property [Town]() As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(Town Value)"
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.[Town]
				End If
			End If
			Return Nothing
		End Get
		Set(value As String)
			If value Is Nothing Then
				Return
			End If

			Dim oldValue = ItemModel.[Town]
			If ChangePropertyValue(ItemModel.[Town], value, "Town") Then
				RaisePropertyChanged("Town")
			End If
			ItemModel.MarkAsModified()
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of String)("Town", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property [Town_Label]() As String
		Get
			Dim _newName As String = ""
			If Not UserGetLabelDsc("Town", _newName) Then
				_newName = Language.GetLanguageString("Town", "Town")
			End If
			Return _newName
		End Get
	End Property

	Public ReadOnly Property [Town_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Town")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
						If Town = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property [Town_ToolTip]() As String
		Get
			Dim _newName As String = Me.UserDefinedToolTip("Town")
			If _newName = "" Then
				_newName = "Enter Town"
			End If
			Return _newName
		End Get
	End Property

	''' <summary>
	''' PostCode passes a MaxLength of 10 to the editor; the text is stored as given.
	''' </summary>
	<VSEditor("tblContact", "PostCode", MaxLength:=10)>
	Public Property [PostCode]() As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(PostCode Value)"
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.[PostCode]
				End If
			End If
			Return Nothing
		End Get
		Set(value As String)
			If value Is Nothing Then
				Return
			End If

			Dim oldValue = ItemModel.[PostCode]
			If ChangePropertyValue(ItemModel.[PostCode], value, "PostCode") Then
				RaisePropertyChanged("PostCode")
			End If
			ItemModel.MarkAsModified()
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of String)("PostCode", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property [PostCode_Label]() As String
		Get
			Dim _newName As String = ""
			If Not UserGetLabelDsc("PostCode", _newName) Then
				_newName = Language.GetLanguageString("PostCode", "Post Code")
			End If
			Return _newName
		End Get
	End Property

	Public ReadOnly Property [PostCode_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility("PostCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
						' The post-code cell is hidden in grid view when PostCode is empty.
						If PostCode = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property [PostCode_ToolTip]() As String
		Get
			Dim _newName As String = Me.UserDefinedToolTip("PostCode")
			If _newName = "" Then
				_newName = "Enter PostCode"
			End If
			Return _newName
		End Get
	End Property

	''' <summary>
	''' BusinessType is a nullable Guid, so with no model, or no value in the model, the getter
	''' yields an empty Guid? rather than a Guid default.
	''' </summary>
	<VSEditor("tblContact", "BusinessType")>
	Public Property [BusinessType]() As Guid?
		Get
			If Bootstrapper.isDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If ItemModel IsNot Nothing Then
					' An empty value here is what BusinessType_IsChecked and BusinessType_Visible
					' read as HasValue False.
					If ItemModel.[BusinessType].HasValue Then
						Return ItemModel.[BusinessType]
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As Guid?)
			' Unlike the string setters, this setter has no null guard, so assigning Nothing
			' writes an empty value and sets the modified flags.
			Dim oldValue = ItemModel.[BusinessType]
			If ChangePropertyValue(ItemModel.[BusinessType], value, "BusinessType") Then
				RaisePropertyChanged("BusinessType")
			End If
			ItemModel.MarkAsModified()
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of Guid?)("BusinessType", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property [BusinessType_Label]() As String
		Get
			Dim _newName As String = ""
			If Not UserGetLabelDsc("BusinessType", _newName) Then
				_newName = Language.GetLanguageString("BusinessType", "Business Type")
			End If
			Return _newName
		End Get
	End Property

	''' <summary>
	''' Checkbox companion to BusinessType: it reads as checked exactly when BusinessType has a
	''' value.
	''' </summary>
	Public Property [BusinessType_IsChecked]() As Boolean
		Get
			Return [BusinessType].HasValue
		End Get
		Set(value As Boolean)
			Dim oldValue = [BusinessType].HasValue
			' Setting False clears BusinessType through its own setter, which also sets the
			' modified flags. Setting True changes nothing, so the getter stays False until a Guid
			' is assigned. For example, if BusinessType is empty and this is set to True, the
			' getter still returns False.
			If value = False Then
				[BusinessType] = Nothing
			End If
			RaisePropertyChanged("BusinessType_IsChecked")
			' BusinessType_Visible depends on HasValue in grid view, so it is raised here so that
			' bindings re-read it.
			RaisePropertyChanged("BusinessType_Visible")
			' oldValue is the HasValue from before the change. This setter does not set Modified
			' itself; only the unchecking path reaches the BusinessType setter, which does.
			PropertyModified(Of Boolean)("BusinessType_IsChecked", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property [BusinessType_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility("BusinessType")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
						' In grid view the field is hidden when no business type is set.
						If [BusinessType].HasValue = False Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property [BusinessType_ToolTip]() As String
		Get
			Dim _newName As String = Me.UserDefinedToolTip("BusinessType")
			If _newName = "" Then
				_newName = "Enter BusinessType"
			End If
			Return _newName
		End Get
	End Property

	''' <summary>
	''' Longitude is a Single with no MaxLength. Design mode returns 1, and with no model assigned
	''' the getter's Nothing converts to 0.
	''' </summary>
	<VSEditor("tblContact", "Longitude")>
	Public Property [Longitude]() As Single
		Get
			If Bootstrapper.isDesignMode Then
				Return 1
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.[Longitude]
				End If
			End If
			Return Nothing
		End Get
		Set(value As Single)
			' The old value is read from the model before the write, as in the other setters, so a
			' missing model throws here.
			Dim oldValue = ItemModel.[Longitude]
			If ChangePropertyValue(ItemModel.[Longitude], value, "Longitude") Then
				RaisePropertyChanged("Longitude")
			End If
			ItemModel.MarkAsModified()
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of Single)("Longitude", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property [Longitude_Label]() As String
		Get
			Dim _newName As String = ""
			If Not UserGetLabelDsc("Longitude", _newName) Then
				_newName = Language.GetLanguageString("Longitude", "Longitude")
			End If
			Return _newName
		End Get
	End Property

	Public ReadOnly Property [Longitude_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Longitude")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
						' Nothing compared with a Single means 0, so a longitude of exactly 0
						' hides the cell in grid view, while 0.5 or -0.5 shows it.
						If Longitude = Nothing Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property [Longitude_ToolTip]() As String
		Get
			Dim _newName As String = Me.UserDefinedToolTip("Longitude")
			If _newName = "" Then
				_newName = "Enter Longitude"
			End If
			Return _newName
		End Get
	End Property

	''' <summary>
	''' Latitude follows the Longitude pattern: 1 in design mode, and 0 when no model is assigned.
	''' </summary>
	<VSEditor("tblContact", "Latitude")>
	Public Property [Latitude]() As Single
		Get
			If Bootstrapper.isDesignMode Then
				Return 1
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.[Latitude]
				End If
			End If
			Return Nothing
		End Get
		Set(value As Single)
			Dim oldValue = ItemModel.[Latitude]
			If ChangePropertyValue(ItemModel.[Latitude], value, "Latitude") Then
				RaisePropertyChanged("Latitude")
			End If
			ItemModel.MarkAsModified()
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of Single)("Latitude", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property [Latitude_Label]() As String
		Get
			Dim _newName As String = ""
			If Not UserGetLabelDsc("Latitude", _newName) Then
				_newName = Language.GetLanguageString("Latitude", "Latitude")
			End If
			Return _newName
		End Get
	End Property

	Public ReadOnly Property [Latitude_Visible]() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Latitude")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
						' The same zero rule applies: a latitude of exactly 0 hides the cell in
						' grid view, and any other value shows it.
						If Latitude = Nothing Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property [Latitude_ToolTip]() As String
		Get
			Dim _newName As String = Me.UserDefinedToolTip("Latitude")
			If _newName = "" Then
				_newName = "Enter Latitude"
			End If
			Return _newName
		End Get
	End Property

	''' <summary>
	''' Form width comes from the user setting when one is given, otherwise a fixed default.
	''' </summary>
	Public ReadOnly Property FormWidth As Integer
		Get
			' The user width is used only when it is positive, so 0 or a negative value gives the
			' default of 800. When it is positive, UserGetFormWidth is called a second time and
			' that second result is returned.
			If UserGetFormWidth() > 0 Then
				Return UserGetFormWidth()
			End If
			Return 800
		End Get
	End Property

	Public ReadOnly Property FormHeight As Integer
		Get
			' The same rule applies to height with a default of 300: a user height of 450 returns
			' 450, and -1 returns 300.
			If UserGetFormHeight() > 0 Then
				Return UserGetFormHeight()
			End If
			Return 300
		End Get
	End Property

	Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
		Get
			' Both parent accessors return Nothing for an item built in design mode, because the
			' constructor leaves ParentCollection unset there.
			If ParentCollection Is Nothing Then
				Return Nothing
			End If
			Return ParentCollection.ParentRecordCardViewModel
		End Get
	End Property

	Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
		Get
			If ParentCollection Is Nothing Then
				Return Nothing
			End If
			Return ParentCollection.ParentContainerViewModel
		End Get
	End Property

	''' <summary>
	''' Constructor
	''' </summary>
	''' <param name="ParentCollection">The BI_ContactViewModel Collection parent object</param>
	''' <param name="Attach">Flag to indicate if the BI_ContactViewModel is to be attached to the parent collection object</param>
	Public Sub New(ParentCollection As BI_ContactViewModelCollection, Attach As Boolean)
		' Set the parent collection to nothing when in design mode.
		If Not Bootstrapper.isDesignMode Then
			' ParentCollection and Attached are stored before the item is added, so later setters
			' can reach the collection. In design mode neither is set and Attached keeps whatever
			' the base class gives it.
			Me.ParentCollection = ParentCollection
			Attached = Attach
			If Attach Then
				' Attaching appends to the collection's vmList without looking for an existing
				' entry, so each construction with Attach True adds one more item.
				Me.ParentCollection.vmList.Add(Me)
			End If
		End If
		' Initialise the BI_ContactViewModel.
		ViewModelInitialisation()
	End Sub

	Private Sub ViewModelInitialisation()
		' Each new item starts on the first tab.
		SelectedTabIndex = 0
		' ItemTypeDsc is set to a fixed type description for use by the base class.
		ItemTypeDsc = "BI_Contacts"
		' Initialise the menu and toolbar options
		If Not Bootstrapper.isDesignMode Then
			' Menu and toolbar definition runs only at run time, and DefineMenuToolBar is not
			' reached in design mode.
			DefineMenuToolBar()
		End If
	End Sub

	''' <summary>
	''' Designer factory: each read builds a new collection, a new view model and an empty model, so
	''' no two reads share an instance. At run time the Attach True argument also adds the view
	''' model to that new collection's vmList.
	''' </summary>
	Public Shared ReadOnly Property BI_ContactViewModel_DesignMode() As BI_ContactViewModel
		Get
			Dim vm As New BI_ContactViewModel(New BI_ContactViewModelCollection(), True)
			Dim m As New BI_ContactModel()
			' The model is assigned after construction, so the getters have a model to read from
			' that point on. Setters called before this line would throw.
			vm.ItemModel = m
			Return vm
		End Get
	End Property

End Class
