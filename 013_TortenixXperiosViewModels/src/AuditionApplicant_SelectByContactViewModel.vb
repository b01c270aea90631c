' Wraps one AuditionApplicant_SelectByContactModel row as a bindable list item, exposing each
' field plus companion _Label, _Visible, _ToolTip and, where relevant, _Formatted or _IsChecked
' properties for UI controls. Every editable property reads from and writes to ItemModel, whose
' storage is the base-class itemModelBase field. Each accepted write raises change notifications,
' marks the model and this item modified, flags the parent collection when the item is attached,
' and reports the old value through PropertyModified. The parent collection is set by the
' constructor, which can also register the item in the collection's VmList. Hierarchy lookups go
' through that collection.
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Zendevio.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.ComponentModel
Imports System.Threading

''' <summary>
''' One row of the select-by-contact list, combining audition, applicant, booker, debtor and pupil
''' fields. Most behaviour comes from ListItemBaseViewModel hooks such as UserGetLabelDsc,
''' UserCodeCheckVisibility, UserDefinedToolTip and UserGetFormattedValue, which can override the
''' defaults computed here.
''' </summary>
Public Class AuditionApplicant_SelectByContactViewModel
	Inherits ListItemBaseViewModel

#Region "Parent Objects"

#Region "Properties"
	''' <summary>
	''' Shadows the base property to give it the concrete collection type. It casts
	''' ParentListCollection with CType, so a Nothing parent yields Nothing, while a parent of a
	''' different reference type throws InvalidCastException rather than returning Nothing.
	''' </summary>
	Public Shadows ReadOnly Property ParentCollection() As AuditionApplicant_SelectByContactViewModelCollection
		Get
			Return CType(Me.ParentListCollection, AuditionApplicant_SelectByContactViewModelCollection)
		End Get
	End Property

#End Region

#Region "Methods"


#End Region

#Region "Constructor"
	''' <summary>
	''' Attach decides whether the item joins the collection's VmList and whether later edits mark
	''' the collection as modified; a detached item can be edited without affecting the collection's
	''' Modified flag.
	''' </summary>
	Public Sub New (ParentCollection as AuditionApplicant_SelectByContactViewModelCollection, Attach As Boolean)
		' In design mode the parent link and attachment are skipped, so ParentCollection and the
		' hierarchy properties below depend on whatever the base class holds by default.
		If IsDesignMode = False Then
			ParentListCollection = ParentCollection
			Attached = Attach
			If Attach Then
				' This works only because ParentListCollection was assigned two lines earlier;
				' ParentCollection is a cast of that field, so moving this line up would
				' dereference a missing parent.
				Me.ParentCollection.VmList.Add(Me)
			End If
		End If
		' These three steps run in every mode, including design mode. ItemTypeDsc is set before
		' InitialiseViewModel and DefineMenuToolBar, so any base logic in those calls that reads
		' the item type sees this value.
		ItemTypeDsc = "AuditionApplicant_SelectByContacts"
		InitialiseViewModel()
		DefineMenuToolBar()
	End Sub
#End Region

#Region "Commands"

#End Region

#End Region

#Region "Item Instance"
	''' <summary>
	''' Typed view of the shared itemModelBase field. Because VB names are case-insensitive, this is
	''' the same member the design-time factory assigns as ItemModelBase. The getter casts with
	''' CType, so a model of another type stored there throws InvalidCastException.
	''' </summary>
	Public Property ItemModel As AuditionApplicant_SelectByContactModel
		Get
			Return CType(itemModelBase, AuditionApplicant_SelectByContactModel)
		End Get
		Set(value As AuditionApplicant_SelectByContactModel)
			itemModelBase = value
		End Set
	End Property
#End Region

#Region "Item Properties"

	' Item properties for UI control binding
	Public ReadOnly property ApplicationDateTime_Formatted As String
		Get
			Dim DscValue As String = ""
			' A user-code formatter gets the first chance; only when UserGetFormattedValue returns
			' False is the date formatted as a two-digit day, the UI culture's abbreviated month
			' name and a two-digit year, all joined by hyphens. With no model the getter yields
			' the default Date, and that default value is what gets formatted.
			If UserGetFormattedValue("ApplicationDateTime", dscValue) = False Then
				Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDateTime)
			Else
				Return dscValue
			End If
		End Get
	End Property

	''' <summary>
	''' The VSEditor attribute names the source table and column this property maps to; string
	''' properties also pass a MaxLength to it.
	''' </summary>
	<VSEditor("tblAuditionApplicant", "ApplicationDateTime")>
	Public Property ApplicationDateTime As Date
		Get
			' Design mode returns a fixed string that VB implicitly converts to Date so designers
			' show a sample value without a model.
			If IsDesignMode
				Return "01-Jan-2000"
			ElseIf Not ItemModel Is Nothing Then
				Return ItemModel.ApplicationDateTime
			Else
				' Nothing for a Date is its default value, midnight on the first day of year 1,
				' which is the same value the #00:00# literal in ApplicationDateTime_Visible
				' represents.
				Return  Nothing
			End If
		End Get

		Set (value As Date)
			If Not ItemModel is Nothing then
				' The prior value is captured before ChangePropertyValue runs so PropertyModified
				' can report what the field held before this write.
				Dim oldValue As Date = ItemModel.ApplicationDateTime
				' ChangePropertyValue's Boolean result controls only the change notifications. The
				' modified marking and PropertyModified below run after every assignment made
				' while a model exists, even one that did not count as a change.
				If ChangePropertyValue(ItemModel.ApplicationDateTime, value, NameOf(ApplicationDateTime)) then
						RaisePropertyChanged(NameOf(ApplicationDateTime))
						' ApplicationDateTime_Formatted is computed from this property, so
						' bindings to the formatted text need their own notification to refresh.
						RaisePropertyChanged(NameOf(ApplicationDateTime_Formatted))
				End if
				' Marking happens on three levels in turn: the model, the parent collection when
				' attached, then this item. Skipping the collection step for detached items keeps
				' their edits out of the collection's Modified flag.
				ItemModel.MarkAsModified
				if attached Then
					ParentCollection.Modified = true
				End If
				me.Modified = True
				' Called last so any handler sees the model already holding the new value, with
				' oldValue supplied separately. The final True argument is passed the same way by
				' every setter in this class.
				PropertyModified(NameOf(ApplicationDateTime), oldValue, True)
			
			End if
		End Set
	End Property

	Public ReadOnly Property ApplicationDateTime_Label As String
		Get
			Dim DscValue As String = ""
			' A user-defined label wins when UserGetLabelDsc returns True. Otherwise the label
			' comes from XperiosLanguage, keyed by the property name with an English default. For
			' example, the key ApplicationDateTime falls back to "Application Date Time".
			If UserGetLabelDsc(NameOf(ApplicationDateTime), dscValue)  = False Then
				Return XperiosLanguage.GetLanguageString(NameOf(ApplicationDateTime) ,"Application Date Time")
			else
				Return DscValue
			End If
		End Get
	End Property

	Public ReadOnly Property ApplicationDateTime_Visible As Boolean
		Get
			Dim RetVal As Boolean
			' User code picks the visibility mode. Hide and Show map straight to False and True.
			' ViewOnlyAtCurrentState shows the field in every non-Browse mode, but in Browse mode
			' only when it holds a value, so empty fields vanish from read-only views.
			Select Case UserCodeCheckVisibility(NameOf(ApplicationDateTime))
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				RetVal = False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				RetVal = True
			Case TortenixCoreEnums.CheckVisibilityEnum.ViewOnlyAtCurrentState
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
					' In Browse mode a date equal to the default Date counts as empty and is
					' hidden. This includes the no-model case, because the getter then returns
					' Nothing, which converts to that same default.
					If ApplicationDateTime = #00:00# Then
						RetVal = False
					Else
						RetVal = True
					End If
				Else 
				    RetVal = True
				End If
			' Any visibility result other than the three handled cases hides the field.
			Case Else
				RetVal = False
			End Select
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property ApplicationDateTime_ToolTip As String
		Get
			' UserDefinedToolTip is consulted first. An empty result, or Nothing, which VB's =
			' treats as equal to "", falls back to the generic "Enter" text built from the
			' property name.
			Dim RetVal As String = UserDefinedToolTip(NameOf(ApplicationDateTime))
			If RetVal = "" Then
				Return "Enter ApplicationDateTime"
			Else
				Return RetVal
			End If
		End Get
	End Property

	<VSEditor("tblAuditionApplicant", "ApplicationRef", MaxLength:=20)>
	Public Property ApplicationRef As String
		Get
			If IsDesignMode
				Return "(ApplicationRef Value)"
			ElseIf Not ItemModel Is Nothing then
				Return ItemModel.ApplicationRef
			Else
				Return Nothing
			End If
		End Get

		Set (value As String)
			' String setters add a Nothing guard, so assigning Nothing is ignored completely: no
			' change, no notifications, no modified flags. An empty string passes the guard, so it
			' is the only way to blank a text field through this property.
			If Not ItemModel is Nothing AndAlso Not Value is Nothing Then
				Dim oldValue As String = ItemModel.ApplicationRef
				If ChangePropertyValue(ItemModel.ApplicationRef, value, NameOf(ApplicationRef)) then
						RaisePropertyChanged(NameOf(ApplicationRef))
				End if
				ItemModel.MarkAsModified
				if attached Then
					ParentCollection.Modified = true
				End If
				me.Modified = True
				PropertyModified(NameOf(ApplicationRef), oldValue, True)
			
			End if
		End Set
	End Property

	Public ReadOnly Property ApplicationRef_Label As String
		Get
			Dim DscValue As String = ""
			If UserGetLabelDsc(NameOf(ApplicationRef), dscValue)  = False Then
				Return XperiosLanguage.GetLanguageString(NameOf(ApplicationRef) ,"Application Ref")
			else
				Return DscValue
			End If
		End Get
	End Property

	Public ReadOnly Property ApplicationRef_Visible As Boolean
		Get
			Dim RetVal As Boolean
			Select Case UserCodeCheckVisibility(NameOf(ApplicationRef))
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				RetVal = False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				RetVal = True
			Case TortenixCoreEnums.CheckVisibilityEnum.ViewOnlyAtCurrentState
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
					' VB's = operator treats a Nothing string as equal to "", so a missing model
					' or a Nothing value in the model hides the field in Browse just as an empty
					' string does.
					If ApplicationRef = "" Then
						RetVal = False
					Else
						RetVal = True
					End If
				Else 
				    RetVal = True
				End If
			Case Else
				RetVal = False
			End Select
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property ApplicationRef_ToolTip As String
		Get
			Dim RetVal As String = UserDefinedToolTip(NameOf(ApplicationRef))
			If RetVal = "" Then
				Return "Enter ApplicationRef"
			Else
				Return RetVal
			End If
		End Get
	End Property

	''' <summary>
	''' Unlike the ApplicationRef column, this property is tagged with the tblAudition table, as are
	''' AuditionDsc, AuditionStatus, StartDate and EndDate. The setter still writes straight into
	''' this row's model.
	''' </summary>
	<VSEditor("tblAudition", "Audition")>
	Public Property Audition As Guid
		Get
			If IsDesignMode
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf Not ItemModel Is Nothing then
				Return ItemModel.Audition
			Else
				Return  Nothing
			End If
		End Get

		Set (value As Guid)
			If Not ItemModel is Nothing then
				Dim oldValue As Guid = ItemModel.Audition
				If ChangePropertyValue(ItemModel.Audition, value, NameOf(Audition)) then
						RaisePropertyChanged(NameOf(Audition))
				End if
				ItemModel.MarkAsModified
				if attached Then
					ParentCollection.Modified = true
				End If
				me.Modified = True
				PropertyModified(NameOf(Audition), oldValue, True)
			
			End if
		End Set
	End Property

	Public ReadOnly Property Audition_Label As String
		Get
			Dim DscValue As String = ""
			If UserGetLabelDsc(NameOf(Audition), dscValue)  = False Then
				Return XperiosLanguage.GetLanguageString(NameOf(Audition) ,"Audition")
			else
				Return DscValue
			End If
		End Get
	End Property

	Public ReadOnly Property Audition_Visible As Boolean
		Get
			Dim RetVal As Boolean
			Select Case UserCodeCheckVisibility(NameOf(Audition))
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				RetVal = False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				RetVal = True
			Case TortenixCoreEnums.CheckVisibilityEnum.ViewOnlyAtCurrentState
				' Both branches of this inner Select yield True, so for a Guid that cannot be
				' empty-tested this way, ViewOnlyAtCurrentState always shows the field, whatever
				' the view mode.
				Select Case ViewMode
					Case TortenixCoreEnums.ViewModeEnum.Browse
				    RetVal = True
					Case Else
						RetVal = True
				End Select
			Case Else
				RetVal = False
			End Select
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property Audition_ToolTip As String
		Get
			Dim RetVal As String = UserDefinedToolTip(NameOf(Audition))
			If RetVal = "" Then
				Return "Enter Audition"
			Else
				Return RetVal
			End If
		End Get
	End Property

	<VSEditor("tblAuditionApplicant", "AuditionApplicant")>
	Public Property AuditionApplicant As Guid
		Get
			If IsDesignMode
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf Not ItemModel Is Nothing then
				Return ItemModel.AuditionApplicant
			Else
				Return  Nothing
			End If
		End Get

		Set (value As Guid)
			If Not ItemModel is Nothing then
				Dim oldValue As Guid = ItemModel.AuditionApplicant
				' The same notify-and-mark sequence as ApplicationDateTime, but with no derived
				' property to refresh. Guid is a value type, so no Nothing guard is applied here.
				If ChangePropertyValue(ItemModel.AuditionApplicant, value, NameOf(AuditionApplicant)) then
						RaisePropertyChanged(NameOf(AuditionApplicant))
				End if
				ItemModel.MarkAsModified
				if attached Then
					ParentCollection.Modified = true
				End If
				me.Modified = True
				PropertyModified(NameOf(AuditionApplicant), oldValue, True)
			
			End if
		End Set
	End Property

	Public ReadOnly Property AuditionApplicant_Label As String
		Get
			Dim DscValue As String = ""
			If UserGetLabelDsc(NameOf(AuditionApplicant), dscValue)  = False Then
				Return XperiosLanguage.GetLanguageString(NameOf(AuditionApplicant) ,"Audition Applicant")
			else
				Return DscValue
			End If
		End Get
	End Property

	Public ReadOnly Property AuditionApplicant_Visible As Boolean
		Get
			Dim RetVal As Boolean
			Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant))
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				RetVal = False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				RetVal = True
			Case TortenixCoreEnums.CheckVisibilityEnum.ViewOnlyAtCurrentState
				Select Case ViewMode
					Case TortenixCoreEnums.ViewModeEnum.Browse
				    RetVal = True
					Case Else
						RetVal = True
				End Select
			Case Else
				RetVal = False
			End Select
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property AuditionApplicant_ToolTip As String
		Get
			Dim RetVal As String = UserDefinedToolTip(NameOf(AuditionApplicant))
			If RetVal = "" Then
				Return "Enter AuditionApplicant"
			Else
				Return RetVal
			End If
		End Get
	End Property

	<VSEditor("tblAudition", "AuditionDsc", MaxLength:=100)>
	Public Property AuditionDsc As String
		Get
			If IsDesignMode
				Return "(AuditionDsc Value)"
			ElseIf Not ItemModel Is Nothing then
				Return ItemModel.AuditionDsc
			Else
				Return Nothing
			End If
		End Get

		Set (value As String)
			If Not ItemModel is Nothing AndAlso Not Value is Nothing Then
				Dim oldValue As String = ItemModel.AuditionDsc
				If ChangePropertyValue(ItemModel.AuditionDsc, value, NameOf(AuditionDsc)) then
						RaisePropertyChanged(NameOf(AuditionDsc))
				End if
				ItemModel.MarkAsModified
				if attached Then
					ParentCollection.Modified = true
				End If
				me.Modified = True
				PropertyModified(NameOf(AuditionDsc), oldValue, True)
			
			End if
		End Set
	End Property

	Public ReadOnly Property AuditionDsc_Label As String
		Get
			Dim DscValue As String = ""
			If UserGetLabelDsc(NameOf(AuditionDsc), dscValue)  = False Then
				' The fallback label text is "Audition", the same default used by Audition_Label,
				' so without a language entry or user label both fields show identical captions.
				' Only the lookup key differs.
				Return XperiosLanguage.GetLanguageString(NameOf(AuditionDsc) ,"Audition")
			else
				Return DscValue
			End If
		End Get
	End Property

	Public ReadOnly Property AuditionDsc_Visible As Boolean
		Get
			Dim RetVal As Boolean
			Select Case UserCodeCheckVisibility(NameOf(AuditionDsc))
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				RetVal = False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				RetVal = True
			Case TortenixCoreEnums.CheckVisibilityEnum.ViewOnlyAtCurrentState
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
					If AuditionDsc = "" Then
						RetVal = False
					Else
						RetVal = True
					End If
				Else 
				    RetVal = True
				End If
			Case Else
				RetVal = False
			End Select
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property AuditionDsc_ToolTip As String
		Get
			Dim RetVal As String = UserDefinedToolTip(NameOf(AuditionDsc))
			If RetVal = "" Then
				Return "Enter AuditionDsc"
			Else
				Return RetVal
			End If
		End Get
	End Property

	<VSEditor("tblAudition", "AuditionStatus", MaxLength:=1)>
	Public Property AuditionStatus As String
		Get
			If IsDesignMode
				Return "(AuditionStatus Value)"
			ElseIf Not ItemModel Is Nothing then
				Return ItemModel.AuditionStatus
			Else
				Return Nothing
			End If
		End Get

		Set (value As String)
			If Not ItemModel is Nothing AndAlso Not Value is Nothing Then
				Dim oldValue As String = ItemModel.AuditionStatus
				If ChangePropertyValue(ItemModel.AuditionStatus, value, NameOf(AuditionStatus)) then
						RaisePropertyChanged(NameOf(AuditionStatus))
				End if
				ItemModel.MarkAsModified
				if attached Then
					ParentCollection.Modified = true
				End If
				me.Modified = True
				PropertyModified(NameOf(AuditionStatus), oldValue, True)
			
			End if
		End Set
	End Property

	Public ReadOnly Property AuditionStatus_Label As String
		Get
			Dim DscValue As String = ""
			If UserGetLabelDsc(NameOf(AuditionStatus), dscValue)  = False Then
				Return XperiosLanguage.GetLanguageString(NameOf(AuditionStatus) ,"Audition Status")
			else
				Return DscValue
			End If
		End Get
	End Property

	Public ReadOnly Property AuditionStatus_Visible As Boolean
		Get
			Dim RetVal As Boolean
			Select Case UserCodeCheckVisibility(NameOf(AuditionStatus))
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				RetVal = False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				RetVal = True
			Case TortenixCoreEnums.CheckVisibilityEnum.ViewOnlyAtCurrentState
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
					If AuditionStatus = "" Then
						' A status field with MaxLength 1 is hidden in Browse when empty or
						' Nothing, following the same rule as the other string fields.
						RetVal = False
					Else
						RetVal = True
					End If
				Else 
				    RetVal = True
				End If
			Case Else
				RetVal = False
			End Select
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property AuditionStatus_ToolTip As String
		Get
			Dim RetVal As String = UserDefinedToolTip(NameOf(AuditionStatus))
			If RetVal = "" Then
				Return "Enter AuditionStatus"
			Else
				Return RetVal
			End If
		End Get
	End Property

	<VSEditor("tblAuditionApplicant", "Booker")>
	Public Property Booker As Guid?
		Get
			If IsDesignMode
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf Not ItemModel Is Nothing then
				' Booker is nullable, so the getter passes through Nothing explicitly. A missing
				' model also yields Nothing, and Booker_IsChecked and Booker_Visible both treat
				' that as having no booker.
				If ItemModel.Booker Is Nothing Then
					Return Nothing
				Else
					Return ItemModel.Booker
				End If
			Else
				Return  Nothing
			End If
		End Get

		Set (value As Guid?)
			If Not ItemModel is Nothing then
				Dim oldValue As Guid? = ItemModel.Booker
				If ChangePropertyValue(ItemModel.Booker, value, NameOf(Booker)) then
						RaisePropertyChanged(NameOf(Booker))
						' Booker_Visible depends on whether Booker is Nothing in Browse mode, so
						' it is re-announced whenever the value changes. Clearing the booker can
						' therefore hide its control straight away.
						RaisePropertyChanged(NameOf(Booker_Visible))
				End if
				ItemModel.MarkAsModified
				if attached Then
					ParentCollection.Modified = true
				End If
				me.Modified = True
				PropertyModified(NameOf(Booker), oldValue, True)
			
			End if
		End Set
	End Property

	Public ReadOnly Property Booker_Label As String
		Get
			Dim DscValue As String = ""
			If UserGetLabelDsc(NameOf(Booker), dscValue)  = False Then
				Return XperiosLanguage.GetLanguageString(NameOf(Booker) ,"Booker")
			else
				Return DscValue
			End If
		End Get
	End Property

	Public Property Booker_IsChecked As Boolean
		Get
			' The check box reflects only whether a booker value is present; it has no stored
			' state of its own.
			Return Not Booker Is Nothing
		End Get
		Set (value As Boolean)
		Dim oldValue As Boolean = Not Booker Is Nothing
		' Unchecking clears Booker through its own setter, so that setter's notifications and
		' modified flags also fire. Checking does nothing to Booker, so the getter keeps returning
		' False until a booker value is actually assigned.
		If Value = False Then
			Booker = Nothing
		End If
			' These notifications and PropertyModified run on every assignment, including True and
			' repeated False. PropertyModified receives a Boolean old value under the _IsChecked
			' name, separate from the Guid? change Booker's own setter reports.
			RaisePropertyChanged(NameOf(Booker_IsChecked))
			RaisePropertyChanged(NameOf(Booker_Visible))
			PropertyModified(NameOf(Booker_IsChecked), oldValue, True)
		End Set
	End Property

	Public ReadOnly Property Booker_Visible As Boolean
		Get
			Dim RetVal As Boolean
			Select Case UserCodeCheckVisibility(NameOf(Booker))
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				RetVal = False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				RetVal = True
			Case TortenixCoreEnums.CheckVisibilityEnum.ViewOnlyAtCurrentState
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
					' The Browse-mode emptiness test for a nullable Guid is Nothing, not a
					' comparison with a sentinel value.
					If Booker Is Nothing Then
						RetVal = False
					Else
						RetVal = True
					End If
				Else 
				    RetVal = True
				End If
			Case Else
				RetVal = False
			End Select
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property Booker_ToolTip As String
		Get
			Dim RetVal As String = UserDefinedToolTip(NameOf(Booker))
			If RetVal = "" Then
				Return "Enter Booker"
			Else
				Return RetVal
			End If
		End Get
	End Property

	<VSEditor("tblContact", "BookerFirstName", MaxLength:=30)>
	Public Property BookerFirstName As String
		Get
			If IsDesignMode
				' Design mode shows "(FirstName Value)", the same placeholder used by
				' DebtorFirstName and PupilFirstName, so all three look alike in the designer.
				Return "(FirstName Value)"
			ElseIf Not ItemModel Is Nothing then
				Return ItemModel.BookerFirstName
			Else
				Return Nothing
			End If
		End Get

		Set (value As String)
			If Not ItemModel is Nothing AndAlso Not Value is Nothing Then
				Dim oldValue As String = ItemModel.BookerFirstName
				If ChangePropertyValue(ItemModel.BookerFirstName, value, NameOf(BookerFirstName)) then
						RaisePropertyChanged(NameOf(BookerFirstName))
				End if
				ItemModel.MarkAsModified
				if attached Then
					ParentCollection.Modified = true
				End If
				me.Modified = True
				PropertyModified(NameOf(BookerFirstName), oldValue, True)
			
			End if
		End Set
	End Property

	Public ReadOnly Property BookerFirstName_Label As String
		Get
			Dim DscValue As String = ""
			If UserGetLabelDsc(NameOf(BookerFirstName), dscValue)  = False Then
				Return XperiosLanguage.GetLanguageString(NameOf(BookerFirstName) ,"Booker First Name")
			else
				Return DscValue
			End If
		End Get
	End Property

	Public ReadOnly Property BookerFirstName_Visible As Boolean
		Get
			Dim RetVal As Boolean
			Select Case UserCodeCheckVisibility(NameOf(BookerFirstName))
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				RetVal = False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				RetVal = True
			Case TortenixCoreEnums.CheckVisibilityEnum.ViewOnlyAtCurrentState
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
					If BookerFirstName = "" Then
						RetVal = False
					Else
						RetVal = True
					End If
				Else 
				    RetVal = True
				End If
			Case Else
				RetVal = False
			End Select
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property BookerFirstName_ToolTip As String
		Get
			' The tooltip key is the shared name "FirstName", not this property's name. A
			' user-defined tooltip for FirstName therefore also applies to DebtorFirstName and
			' PupilFirstName, and the fallback reads "Enter FirstName" for all three.
			Dim RetVal As String = UserDefinedToolTip("FirstName")
			If RetVal = "" Then
				Return "Enter FirstName"
			Else
				Return RetVal
			End If
		End Get
	End Property

	<VSEditor("tblContact", "BookerLastName", MaxLength:=30)>
	Public Property BookerLastName As String
		Get
			If IsDesignMode
				Return "(LastName Value)"
			ElseIf Not ItemModel Is Nothing then
				Return ItemModel.BookerLastName
			Else
				Return Nothing
			End If
		End Get

		Set (value As String)
			If Not ItemModel is Nothing AndAlso Not Value is Nothing Then
				Dim oldValue As String = ItemModel.BookerLastName
				If ChangePropertyValue(ItemModel.BookerLastName, value, NameOf(BookerLastName)) then
						RaisePropertyChanged(NameOf(BookerLastName))
				End if
				ItemModel.MarkAsModified
				if attached Then
					ParentCollection.Modified = true
				End If
				me.Modified = True
				PropertyModified(NameOf(BookerLastName), oldValue, True)
			
			End if
		End Set
	End Property

	Public ReadOnly Property BookerLastName_Label As String
		Get
			Dim DscValue As String = ""
			If UserGetLabelDsc(NameOf(BookerLastName), dscValue)  = False Then
				Return XperiosLanguage.GetLanguageString(NameOf(BookerLastName) ,"Booker Last Name")
			else
				Return DscValue
			End If
		End Get
	End Property

	Public ReadOnly Property BookerLastName_Visible As Boolean
		Get
			Dim RetVal As Boolean
			Select Case UserCodeCheckVisibility(NameOf(BookerLastName))
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				RetVal = False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				RetVal = True
			Case TortenixCoreEnums.CheckVisibilityEnum.ViewOnlyAtCurrentState
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
					If BookerLastName = "" Then
						RetVal = False
					Else
						RetVal = True
					End If
				Else 
				    RetVal = True
				End If
			Case Else
				RetVal = False
			End Select
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property BookerLastName_ToolTip As String
		Get
			' The shared key "LastName" is also used by DebtorLastName and PupilLastName, so one
			' user tooltip covers every last-name field in this row.
			Dim RetVal As String = UserDefinedToolTip("LastName")
			If RetVal = "" Then
				Return "Enter LastName"
			Else
				Return RetVal
			End If
		End Get
	End Property

	<VSEditor("tblContact", "BookerTitle", MaxLength:=10)>
	Public Property BookerTitle As String
		Get
			If IsDesignMode
				Return "(Title Value)"
			ElseIf Not ItemModel Is Nothing then
				Return ItemModel.BookerTitle
			Else
				Return Nothing
			End If
		End Get

		Set (value As String)
			If Not ItemModel is Nothing AndAlso Not Value is Nothing Then
				Dim oldValue As String = ItemModel.BookerTitle
				If ChangePropertyValue(ItemModel.BookerTitle, value, NameOf(BookerTitle)) then
						RaisePropertyChanged(NameOf(BookerTitle))
				End if
				ItemModel.MarkAsModified
				if attached Then
					ParentCollection.Modified = true
				End If
				me.Modified = True
				PropertyModified(NameOf(BookerTitle), oldValue, True)
			
			End if
		End Set
	End Property

	Public ReadOnly Property BookerTitle_Label As String
		Get
			Dim DscValue As String = ""
			If UserGetLabelDsc(NameOf(BookerTitle), dscValue)  = False Then
				Return XperiosLanguage.GetLanguageString(NameOf(BookerTitle) ,"Booker Title")
			else
				Return DscValue
			End If
		End Get
	End Property

	Public ReadOnly Property BookerTitle_Visible As Boolean
		Get
			Dim RetVal As Boolean
			Select Case UserCodeCheckVisibility(NameOf(BookerTitle))
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				RetVal = False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				RetVal = True
			Case TortenixCoreEnums.CheckVisibilityEnum.ViewOnlyAtCurrentState
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
					If BookerTitle = "" Then
						RetVal = False
					Else
						RetVal = True
					End If
				Else 
				    RetVal = True
				End If
			Case Else
				RetVal = False
			End Select
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property BookerTitle_ToolTip As String
		Get
			' The tooltip is keyed "Title" and shared with DebtorTitle, while the label still uses
			' the specific key BookerTitle.
			Dim RetVal As String = UserDefinedToolTip("Title")
			If RetVal = "" Then
				Return "Enter Title"
			Else
				Return RetVal
			End If
		End Get
	End Property

	<VSEditor("tblAuditionApplicant", "Debtor")>
	Public Property Debtor As Guid?
		Get
			If IsDesignMode
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf Not ItemModel Is Nothing then
				If ItemModel.Debtor Is Nothing Then
					Return Nothing
				Else
					Return ItemModel.Debtor
				End If
			Else
				Return  Nothing
			End If
		End Get

		Set (value As Guid?)
			If Not ItemModel is Nothing then
				Dim oldValue As Guid? = ItemModel.Debtor
				If ChangePropertyValue(ItemModel.Debtor, value, NameOf(Debtor)) then
						RaisePropertyChanged(NameOf(Debtor))
						' As with Booker, the visibility binding is refreshed together with the
						' value because Browse-mode visibility depends on whether Debtor is
						' Nothing.
						RaisePropertyChanged(NameOf(Debtor_Visible))
				End if
				ItemModel.MarkAsModified
				if attached Then
					ParentCollection.Modified = true
				End If
				me.Modified = True
				PropertyModified(NameOf(Debtor), oldValue, True)
			
			End if
		End Set
	End Property

	Public ReadOnly Property Debtor_Label As String
		Get
			Dim DscValue As String = ""
			If UserGetLabelDsc(NameOf(Debtor), dscValue)  = False Then
				Return XperiosLanguage.GetLanguageString(NameOf(Debtor) ,"Debtor")
			else
				Return DscValue
			End If
		End Get
	End Property

	Public Property Debtor_IsChecked As Boolean
		Get
			Return Not Debtor Is Nothing
		End Get
		Set (value As Boolean)
		Dim oldValue As Boolean = Not Debtor Is Nothing
		' Same rule as Booker_IsChecked. Only False acts, by clearing Debtor through its setter.
		' Setting True leaves Debtor unchanged, so the check box stays unchecked until a debtor
		' value exists.
		If Value = False Then
			Debtor = Nothing
		End If
			RaisePropertyChanged(NameOf(Debtor_IsChecked))
			RaisePropertyChanged(NameOf(Debtor_Visible))
			PropertyModified(NameOf(Debtor_IsChecked), oldValue, True)
		End Set
	End Property

	Public ReadOnly Property Debtor_Visible As Boolean
		Get
			Dim RetVal As Boolean
			Select Case UserCodeCheckVisibility(NameOf(Debtor))
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				RetVal = False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				RetVal = True
			Case TortenixCoreEnums.CheckVisibilityEnum.ViewOnlyAtCurrentState
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
					' In Browse mode an unset debtor hides the field. Editing modes show it so a
					' debtor can be entered.
					If Debtor Is Nothing Then
						RetVal = False
					Else
						RetVal = True
					End If
				Else 
				    RetVal = True
				End If
			Case Else
				RetVal = False
			End Select
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property Debtor_ToolTip As String
		Get
			Dim RetVal As String = UserDefinedToolTip(NameOf(Debtor))
			If RetVal = "" Then
				Return "Enter Debtor"
			Else
				Return RetVal
			End If
		End Get
	End Property

	<VSEditor("tblContact", "DebtorContactName", MaxLength:=100)>
	Public Property DebtorContactName As String
		Get
			If IsDesignMode
				Return "(ContactName Value)"
			ElseIf Not ItemModel Is Nothing then
				Return ItemModel.DebtorContactName
			Else
				Return Nothing
			End If
		End Get

		Set (value As String)
			If Not ItemModel is Nothing AndAlso Not Value is Nothing Then
				Dim oldValue As String = ItemModel.DebtorContactName
				If ChangePropertyValue(ItemModel.DebtorContactName, value, NameOf(DebtorContactName)) then
						RaisePropertyChanged(NameOf(DebtorContactName))
				End if
				ItemModel.MarkAsModified
				if attached Then
					ParentCollection.Modified = true
				End If
				me.Modified = True
				PropertyModified(NameOf(DebtorContactName), oldValue, True)
			
			End if
		End Set
	End Property

	Public ReadOnly Property DebtorContactName_Label As String
		Get
			Dim DscValue As String = ""
			If UserGetLabelDsc(NameOf(DebtorContactName), dscValue)  = False Then
				Return XperiosLanguage.GetLanguageString(NameOf(DebtorContactName) ,"Debtor Contact Name")
			else
				Return DscValue
			End If
		End Get
	End Property

	Public ReadOnly Property DebtorContactName_Visible As Boolean
		Get
			Dim RetVal As Boolean
			Select Case UserCodeCheckVisibility(NameOf(DebtorContactName))
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				RetVal = False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				RetVal = True
			Case TortenixCoreEnums.CheckVisibilityEnum.ViewOnlyAtCurrentState
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
					If DebtorContactName = "" Then
						RetVal = False
					Else
						RetVal = True
					End If
				Else 
				    RetVal = True
				End If
			Case Else
				RetVal = False
			End Select
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property DebtorContactName_ToolTip As String
		Get
			' The tooltip key is "ContactName" rather than the property name, so it is looked up
			' under the same name as any other ContactName field.
			Dim RetVal As String = UserDefinedToolTip("ContactName")
			If RetVal = "" Then
				Return "Enter ContactName"
			Else
				Return RetVal
			End If
		End Get
	End Property

	<VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
	Public Property DebtorFirstName As String
		Get
			If IsDesignMode
				Return "(FirstName Value)"
			ElseIf Not ItemModel Is Nothing then
				Return ItemModel.DebtorFirstName
			Else
				Return Nothing
			End If
		End Get

		Set (value As String)
			If Not ItemModel is Nothing AndAlso Not Value is Nothing Then
				Dim oldValue As String = ItemModel.DebtorFirstName
				If ChangePropertyValue(ItemModel.DebtorFirstName, value, NameOf(DebtorFirstName)) then
						RaisePropertyChanged(NameOf(DebtorFirstName))
				End if
				ItemModel.MarkAsModified
				if attached Then
					ParentCollection.Modified = true
				End If
				me.Modified = True
				PropertyModified(NameOf(DebtorFirstName), oldValue, True)
			
			End if
		End Set
	End Property

	Public ReadOnly Property DebtorFirstName_Label As String
		Get
			Dim DscValue As String = ""
			If UserGetLabelDsc(NameOf(DebtorFirstName), dscValue)  = False Then
				Return XperiosLanguage.GetLanguageString(NameOf(DebtorFirstName) ,"Debtor First Name")
			else
				Return DscValue
			End If
		End Get
	End Property

	Public ReadOnly Property DebtorFirstName_Visible As Boolean
		Get
			Dim RetVal As Boolean
			Select Case UserCodeCheckVisibility(NameOf(DebtorFirstName))
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				RetVal = False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				RetVal = True
			Case TortenixCoreEnums.CheckVisibilityEnum.ViewOnlyAtCurrentState
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
					If DebtorFirstName = "" Then
						RetVal = False
					Else
						RetVal = True
					End If
				Else 
				    RetVal = True
				End If
			Case Else
				RetVal = False
			End Select
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property DebtorFirstName_ToolTip As String
		Get
			Dim RetVal As String = UserDefinedToolTip("FirstName")
			If RetVal = "" Then
				Return "Enter FirstName"
			Else
				Return RetVal
			End If
		End Get
	End Property

	<VSEditor("tblContact", "DebtorIndividual")>
	Public Property DebtorIndividual As Boolean
		Get
			' Boolean properties return False both in design mode and when no model is set, so an
			' unloaded row reads as not an individual rather than as missing.
			If IsDesignMode
				Return False
			ElseIf Not ItemModel Is Nothing then
				Return ItemModel.DebtorIndividual
			Else
				Return  False
			End If
		End Get

		Set (value As Boolean)
			' No Nothing guard is needed for a Boolean. Any assignment with a model present marks
			' the item modified, even when the value is unchanged.
			If Not ItemModel is Nothing then
				Dim oldValue As Boolean = ItemModel.DebtorIndividual
				If ChangePropertyValue(ItemModel.DebtorIndividual, value, NameOf(DebtorIndividual)) then
						RaisePropertyChanged(NameOf(DebtorIndividual))
				End if
				ItemModel.MarkAsModified
				if attached Then
					ParentCollection.Modified = true
				End If
				me.Modified = True
				PropertyModified(NameOf(DebtorIndividual), oldValue, True)
			
			End if
		End Set
	End Property

	Public ReadOnly Property DebtorIndividual_Label As String
		Get
			Dim DscValue As String = ""
			If UserGetLabelDsc(NameOf(DebtorIndividual), dscValue)  = False Then
				Return XperiosLanguage.GetLanguageString(NameOf(DebtorIndividual) ,"Debtor Individual")
			else
				Return DscValue
			End If
		End Get
	End Property

	Public ReadOnly Property DebtorIndividual_Visible As Boolean
		Get
			Dim RetVal As Boolean
			Select Case UserCodeCheckVisibility(NameOf(DebtorIndividual))
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				RetVal = False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				RetVal = True
			Case TortenixCoreEnums.CheckVisibilityEnum.ViewOnlyAtCurrentState
				' As with the Guid keys, a Boolean has no empty state to test, so
				' ViewOnlyAtCurrentState shows this field in every view mode.
				Select Case ViewMode
					Case TortenixCoreEnums.ViewModeEnum.Browse
				    RetVal = True
					Case Else
						RetVal = True
				End Select
			Case Else
				RetVal = False
			End Select
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property DebtorIndividual_ToolTip As String
		Get
			' The tooltip key is "Individual", so a user tooltip defined under that name serves
			' this field.
			Dim RetVal As String = UserDefinedToolTip("Individual")
			If RetVal = "" Then
				Return "Enter Individual"
			Else
				Return RetVal
			End If
		End Get
	End Property

	<VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
	Public Property DebtorLastName As String
		Get
			If IsDesignMode
				Return "(LastName Value)"
			ElseIf Not ItemModel Is Nothing then
				Return ItemModel.DebtorLastName
			Else
				Return Nothing
			End If
		End Get

		Set (value As String)
			If Not ItemModel is Nothing AndAlso Not Value is Nothing Then
				Dim oldValue As String = ItemModel.DebtorLastName
				If ChangePropertyValue(ItemModel.DebtorLastName, value, NameOf(DebtorLastName)) then
						RaisePropertyChanged(NameOf(DebtorLastName))
				End if
				ItemModel.MarkAsModified
				if attached Then
					ParentCollection.Modified = true
				End If
				me.Modified = True
				PropertyModified(NameOf(DebtorLastName), oldValue, True)
			
			End if
		End Set
	End Property

	Public ReadOnly Property DebtorLastName_Label As String
		Get
			Dim DscValue As String = ""
			If UserGetLabelDsc(NameOf(DebtorLastName), dscValue)  = False Then
				Return XperiosLanguage.GetLanguageString(NameOf(DebtorLastName) ,"Debtor Last Name")
			else
				Return DscValue
			End If
		End Get
	End Property

	Public ReadOnly Property DebtorLastName_Visible As Boolean
		Get
			Dim RetVal As Boolean
			Select Case UserCodeCheckVisibility(NameOf(DebtorLastName))
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				RetVal = False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				RetVal = True
			Case TortenixCoreEnums.CheckVisibilityEnum.ViewOnlyAtCurrentState
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
					If DebtorLastName = "" Then
						RetVal = False
					Else
						RetVal = True
					End If
				Else 
				    RetVal = True
				End If
			Case Else
				RetVal = False
			End Select
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property DebtorLastName_ToolTip As String
		Get
			Dim RetVal As String = UserDefinedToolTip("LastName")
			If RetVal = "" Then
				Return "Enter LastName"
			Else
				Return RetVal
			End If
		End Get
	End Property

	<VSEditor("tblContact", "DebtorTitle", MaxLength:=10)>
	Public Property DebtorTitle As String
		Get
			If IsDesignMode
				Return "(Title Value)"
			ElseIf Not ItemModel Is Nothing then
				Return ItemModel.DebtorTitle
			Else
				Return Nothing
			End If
		End Get

		Set (value As String)
			If Not ItemModel is Nothing AndAlso Not Value is Nothing Then
				Dim oldValue As String = ItemModel.DebtorTitle
				If ChangePropertyValue(ItemModel.DebtorTitle, value, NameOf(DebtorTitle)) then
						RaisePropertyChanged(NameOf(DebtorTitle))
				End if
				ItemModel.MarkAsModified
				if attached Then
					ParentCollection.Modified = true
				End If
				me.Modified = True
				PropertyModified(NameOf(DebtorTitle), oldValue, True)
			
			End if
		End Set
	End Property

	Public ReadOnly Property DebtorTitle_Label As String
		Get
			Dim DscValue As String = ""
			If UserGetLabelDsc(NameOf(DebtorTitle), dscValue)  = False Then
				Return XperiosLanguage.GetLanguageString(NameOf(DebtorTitle) ,"Debtor Title")
			else
				Return DscValue
			End If
		End Get
	End Property

	Public ReadOnly Property DebtorTitle_Visible As Boolean
		Get
			Dim RetVal As Boolean
			Select Case UserCodeCheckVisibility(NameOf(DebtorTitle))
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				RetVal = False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				RetVal = True
			Case TortenixCoreEnums.CheckVisibilityEnum.ViewOnlyAtCurrentState
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
					If DebtorTitle = "" Then
						RetVal = False
					Else
						RetVal = True
					End If
				Else 
				    RetVal = True
				End If
			Case Else
				RetVal = False
			End Select
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property DebtorTitle_ToolTip As String
		Get
			Dim RetVal As String = UserDefinedToolTip("Title")
			If RetVal = "" Then
				Return "Enter Title"
			Else
				Return RetVal
			End If
		End Get
	End Property

	Public ReadOnly property EndDate_Formatted As String
		Get
			Dim DscValue As String = ""
			If UserGetFormattedValue("EndDate", dscValue) = False Then
				' Follows the same path as ApplicationDateTime_Formatted: the user formatter
				' first, then the culture-aware day-month-year pattern. The default Date is also
				' formatted when no model is present.
				Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
			Else
				Return dscValue
			End If
		End Get
	End Property

	<VSEditor("tblAudition", "EndDate")>
	Public Property EndDate As Date
		Get
			If IsDesignMode
				Return "01-Jan-2000"
			ElseIf Not ItemModel Is Nothing then
				Return ItemModel.EndDate
			Else
				Return  Nothing
			End If
		End Get

		Set (value As Date)
			If Not ItemModel is Nothing then
				Dim oldValue As Date = ItemModel.EndDate
				If ChangePropertyValue(ItemModel.EndDate, value, NameOf(EndDate)) then
						' Raises EndDate_Formatted as well so text bindings refresh together with
						' the raw date.
						RaisePropertyChanged(NameOf(EndDate))
						RaisePropertyChanged(NameOf(EndDate_Formatted))
				End if
				ItemModel.MarkAsModified
				if attached Then
					ParentCollection.Modified = true
				End If
				me.Modified = True
				PropertyModified(NameOf(EndDate), oldValue, True)
			
			End if
		End Set
	End Property

	Public ReadOnly Property EndDate_Label As String
		Get
			Dim DscValue As String = ""
			If UserGetLabelDsc(NameOf(EndDate), dscValue)  = False Then
				Return XperiosLanguage.GetLanguageString(NameOf(EndDate) ,"End Date")
			else
				Return DscValue
			End If
		End Get
	End Property

	Public ReadOnly Property EndDate_Visible As Boolean
		Get
			Dim RetVal As Boolean
			Select Case UserCodeCheckVisibility(NameOf(EndDate))
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				RetVal = False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				RetVal = True
			Case TortenixCoreEnums.CheckVisibilityEnum.ViewOnlyAtCurrentState
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
					' An end date equal to the default Date, which includes the no-model case,
					' hides the field in Browse mode.
					If EndDate = #00:00# Then
						RetVal = False
					Else
						RetVal = True
					End If
				Else 
				    RetVal = True
				End If
			Case Else
				RetVal = False
			End Select
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property EndDate_ToolTip As String
		Get
			Dim RetVal As String = UserDefinedToolTip(NameOf(EndDate))
			If RetVal = "" Then
				Return "Enter EndDate"
			Else
				Return RetVal
			End If
		End Get
	End Property

	<VSEditor("tblContact", "PupilFirstName", MaxLength:=30)>
	Public Property PupilFirstName As String
		Get
			If IsDesignMode
				Return "(FirstName Value)"
			ElseIf Not ItemModel Is Nothing then
				Return ItemModel.PupilFirstName
			Else
				Return Nothing
			End If
		End Get

		Set (value As String)
			If Not ItemModel is Nothing AndAlso Not Value is Nothing Then
				Dim oldValue As String = ItemModel.PupilFirstName
				If ChangePropertyValue(ItemModel.PupilFirstName, value, NameOf(PupilFirstName)) then
						RaisePropertyChanged(NameOf(PupilFirstName))
				End if
				ItemModel.MarkAsModified
				if attached Then
					ParentCollection.Modified = true
				End If
				me.Modified = True
				PropertyModified(NameOf(PupilFirstName), oldValue, True)
			
			End if
		End Set
	End Property

	Public ReadOnly Property PupilFirstName_Label As String
		Get
			Dim DscValue As String = ""
			If UserGetLabelDsc(NameOf(PupilFirstName), dscValue)  = False Then
				Return XperiosLanguage.GetLanguageString(NameOf(PupilFirstName) ,"Pupil First Name")
			else
				Return DscValue
			End If
		End Get
	End Property

	Public ReadOnly Property PupilFirstName_Visible As Boolean
		Get
			Dim RetVal As Boolean
			Select Case UserCodeCheckVisibility(NameOf(PupilFirstName))
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				RetVal = False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				RetVal = True
			Case TortenixCoreEnums.CheckVisibilityEnum.ViewOnlyAtCurrentState
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
					If PupilFirstName = "" Then
						RetVal = False
					Else
						RetVal = True
					End If
				Else 
				    RetVal = True
				End If
			Case Else
				RetVal = False
			End Select
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property PupilFirstName_ToolTip As String
		Get
			' The third property sharing the "FirstName" tooltip key, alongside BookerFirstName
			' and DebtorFirstName.
			Dim RetVal As String = UserDefinedToolTip("FirstName")
			If RetVal = "" Then
				Return "Enter FirstName"
			Else
				Return RetVal
			End If
		End Get
	End Property

	<VSEditor("tblAuditionApplicant", "PupilID")>
	Public Property PupilID As Guid?
		Get
			If IsDesignMode
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf Not ItemModel Is Nothing then
				' Nullable like Booker and Debtor. Nothing means no pupil is linked, which
				' PupilID_IsChecked reports as unchecked.
				If ItemModel.PupilID Is Nothing Then
					Return Nothing
				Else
					Return ItemModel.PupilID
				End If
			Else
				Return  Nothing
			End If
		End Get

		Set (value As Guid?)
			If Not ItemModel is Nothing then
				Dim oldValue As Guid? = ItemModel.PupilID
				If ChangePropertyValue(ItemModel.PupilID, value, NameOf(PupilID)) then
						RaisePropertyChanged(NameOf(PupilID))
						' Refreshes PupilID_Visible together with the value because Browse-mode
						' visibility depends on PupilID being non-Nothing.
						RaisePropertyChanged(NameOf(PupilID_Visible))
				End if
				ItemModel.MarkAsModified
				if attached Then
					ParentCollection.Modified = true
				End If
				me.Modified = True
				PropertyModified(NameOf(PupilID), oldValue, True)
			
			End if
		End Set
	End Property

	Public ReadOnly Property PupilID_Label As String
		Get
			Dim DscValue As String = ""
			If UserGetLabelDsc(NameOf(PupilID), dscValue)  = False Then
				Return XperiosLanguage.GetLanguageString(NameOf(PupilID) ,"Pupil ID")
			else
				Return DscValue
			End If
		End Get
	End Property

	Public Property PupilID_IsChecked As Boolean
		Get
			Return Not PupilID Is Nothing
		End Get
		Set (value As Boolean)
		Dim oldValue As Boolean = Not PupilID Is Nothing
		' Unchecking routes through the PupilID setter, so the model is changed and marked
		' modified there. Checking leaves PupilID as Nothing until a value is assigned, so the
		' getter stays False.
		If Value = False Then
			PupilID = Nothing
		End If
			RaisePropertyChanged(NameOf(PupilID_IsChecked))
			RaisePropertyChanged(NameOf(PupilID_Visible))
			PropertyModified(NameOf(PupilID_IsChecked), oldValue, True)
		End Set
	End Property

	Public ReadOnly Property PupilID_Visible As Boolean
		Get
			Dim RetVal As Boolean
			Select Case UserCodeCheckVisibility(NameOf(PupilID))
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				RetVal = False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				RetVal = True
			Case TortenixCoreEnums.CheckVisibilityEnum.ViewOnlyAtCurrentState
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
					If PupilID Is Nothing Then
						RetVal = False
					Else
						RetVal = True
					End If
				Else 
				    RetVal = True
				End If
			Case Else
				RetVal = False
			End Select
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property PupilID_ToolTip As String
		Get
			Dim RetVal As String = UserDefinedToolTip(NameOf(PupilID))
			If RetVal = "" Then
				Return "Enter PupilID"
			Else
				Return RetVal
			End If
		End Get
	End Property

	<VSEditor("tblContact", "PupilLastName", MaxLength:=30)>
	Public Property PupilLastName As String
		Get
			If IsDesignMode
				Return "(LastName Value)"
			ElseIf Not ItemModel Is Nothing then
				Return ItemModel.PupilLastName
			Else
				Return Nothing
			End If
		End Get

		Set (value As String)
			If Not ItemModel is Nothing AndAlso Not Value is Nothing Then
				Dim oldValue As String = ItemModel.PupilLastName
				If ChangePropertyValue(ItemModel.PupilLastName, value, NameOf(PupilLastName)) then
						RaisePropertyChanged(NameOf(PupilLastName))
				End if
				ItemModel.MarkAsModified
				if attached Then
					ParentCollection.Modified = true
				End If
				me.Modified = True
				PropertyModified(NameOf(PupilLastName), oldValue, True)
			
			End if
		End Set
	End Property

	Public ReadOnly Property PupilLastName_Label As String
		Get
			Dim DscValue As String = ""
			If UserGetLabelDsc(NameOf(PupilLastName), dscValue)  = False Then
				Return XperiosLanguage.GetLanguageString(NameOf(PupilLastName) ,"Pupil Last Name")
			else
				Return DscValue
			End If
		End Get
	End Property

	Public ReadOnly Property PupilLastName_Visible As Boolean
		Get
			Dim RetVal As Boolean
			Select Case UserCodeCheckVisibility(NameOf(PupilLastName))
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				RetVal = False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				RetVal = True
			Case TortenixCoreEnums.CheckVisibilityEnum.ViewOnlyAtCurrentState
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
					If PupilLastName = "" Then
						RetVal = False
					Else
						RetVal = True
					End If
				Else 
				    RetVal = True
				End If
			Case Else
				RetVal = False
			End Select
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property PupilLastName_ToolTip As String
		Get
			' The shared "LastName" tooltip key again, the same one BookerLastName and
			' DebtorLastName use.
			Dim RetVal As String = UserDefinedToolTip("LastName")
			If RetVal = "" Then
				Return "Enter LastName"
			Else
				Return RetVal
			End If
		End Get
	End Property

	Public ReadOnly property StartDate_Formatted As String
		Get
			Dim DscValue As String = ""
			If UserGetFormattedValue("StartDate", dscValue) = False Then
				' The same formatting rule as the other dates, applied to StartDate.
				Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
			Else
				Return dscValue
			End If
		End Get
	End Property

	<VSEditor("tblAudition", "StartDate")>
	Public Property StartDate As Date
		Get
			If IsDesignMode
				Return "01-Jan-2000"
			ElseIf Not ItemModel Is Nothing then
				Return ItemModel.StartDate
			Else
				Return  Nothing
			End If
		End Get

		Set (value As Date)
			If Not ItemModel is Nothing then
				Dim oldValue As Date = ItemModel.StartDate
				If ChangePropertyValue(ItemModel.StartDate, value, NameOf(StartDate)) then
						' Raises StartDate_Formatted along with StartDate so both bindings stay in
						' step.
						RaisePropertyChanged(NameOf(StartDate))
						RaisePropertyChanged(NameOf(StartDate_Formatted))
				End if
				ItemModel.MarkAsModified
				if attached Then
					ParentCollection.Modified = true
				End If
				me.Modified = True
				PropertyModified(NameOf(StartDate), oldValue, True)
			
			End if
		End Set
	End Property

	Public ReadOnly Property StartDate_Label As String
		Get
			Dim DscValue As String = ""
			If UserGetLabelDsc(NameOf(StartDate), dscValue)  = False Then
				Return XperiosLanguage.GetLanguageString(NameOf(StartDate) ,"Start Date")
			else
				Return DscValue
			End If
		End Get
	End Property

	Public ReadOnly Property StartDate_Visible As Boolean
		Get
			Dim RetVal As Boolean
			Select Case UserCodeCheckVisibility(NameOf(StartDate))
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				RetVal = False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				RetVal = True
			Case TortenixCoreEnums.CheckVisibilityEnum.ViewOnlyAtCurrentState
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
					' A start date equal to the default Date, including the no-model case, is
					' hidden in Browse mode.
					If StartDate = #00:00# Then
						RetVal = False
					Else
						RetVal = True
					End If
				Else 
				    RetVal = True
				End If
			Case Else
				RetVal = False
			End Select
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property StartDate_ToolTip As String
		Get
			Dim RetVal As String = UserDefinedToolTip(NameOf(StartDate))
			If RetVal = "" Then
				Return "Enter StartDate"
			Else
				Return RetVal
			End If
		End Get
	End Property

	<VSEditor("tblAuditionApplicant", "Status", MaxLength:=1)>
	Public Property Status As String
		Get
			If IsDesignMode
				Return "(Status Value)"
			ElseIf Not ItemModel Is Nothing then
				Return ItemModel.Status
			Else
				Return Nothing
			End If
		End Get

		Set (value As String)
			' Assigning Nothing is ignored, as for every other string property. Use an empty
			' string to blank the status.
			If Not ItemModel is Nothing AndAlso Not Value is Nothing Then
				Dim oldValue As String = ItemModel.Status
				If ChangePropertyValue(ItemModel.Status, value, NameOf(Status)) then
						RaisePropertyChanged(NameOf(Status))
				End if
				ItemModel.MarkAsModified
				if attached Then
					ParentCollection.Modified = true
				End If
				me.Modified = True
				PropertyModified(NameOf(Status), oldValue, True)
			
			End if
		End Set
	End Property

	Public ReadOnly Property Status_Label As String
		Get
			Dim DscValue As String = ""
			If UserGetLabelDsc(NameOf(Status), dscValue)  = False Then
				Return XperiosLanguage.GetLanguageString(NameOf(Status) ,"Status")
			else
				Return DscValue
			End If
		End Get
	End Property

	Public ReadOnly Property Status_Visible As Boolean
		Get
			Dim RetVal As Boolean
			Select Case UserCodeCheckVisibility(NameOf(Status))
			Case TortenixCoreEnums.CheckVisibilityEnum.Hide
				RetVal = False
			Case TortenixCoreEnums.CheckVisibilityEnum.Show
				RetVal = True
			Case TortenixCoreEnums.CheckVisibilityEnum.ViewOnlyAtCurrentState
				If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
					If Status = "" Then
						RetVal = False
					Else
						RetVal = True
					End If
				Else 
				    RetVal = True
				End If
			Case Else
				RetVal = False
			End Select
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property Status_ToolTip As String
		Get
			' The literal key "Status" matches the property name, so this lookup behaves exactly
			' like the NameOf-based tooltips.
			Dim RetVal As String = UserDefinedToolTip("Status")
			If RetVal = "" Then
				Return "Enter Status"
			Else
				Return RetVal
			End If
		End Get
	End Property

#End Region

#Region "Hierarchy Property"
	Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
		Get
			' Both hierarchy lookups delegate to the parent collection and return Nothing when
			' there is no collection, so callers must handle a Nothing parent.
			If me.ParentCollection Is Nothing Then
				Return Nothing
			Else
				Return Me.ParentCollection.ParentUpdateableViewModel
			End If
		End Get
	End Property

	''' <summary>
	''' Mirrors ParentUpdateableViewModel but returns the collection's container view model instead.
	''' </summary>
	Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
		Get
			If me.ParentCollection Is Nothing Then
				Return Nothing
			Else
				Return Me.ParentCollection.ParentContainerViewModel
			End If
		End Get
	End Property
#End Region

#Region "Design Time Support"
	Public Shared ReadOnly Property AuditionApplicant_SelectByContactViewModel_DesignMode() As AuditionApplicant_SelectByContactViewModel
		Get
			' Each read of this shared property builds a new item inside a new, separate
			' collection, with Attach set to True. No instance is cached between reads.
			Dim RetVal As AuditionApplicant_SelectByContactViewModel = New AuditionApplicant_SelectByContactViewModel(New AuditionApplicant_SelectByContactViewModelCollection, True)
			Dim m As New AuditionApplicant_SelectByContactModel
			' The new item is given an empty model so getters that check ItemModel find one
			' instead of falling back to their no-model defaults.
			RetVal.ItemModelBase = m
			Return RetVal
		End Get
	End Property
#End Region

End Class
