' Wraps one teacher contract agreement model as a list item with three bound fields:
' AgreementDate, TeacherContract and TeacherContractAgreement. Each field has a value, a label, a
' visibility rule and a tooltip, and AgreementDate also has a formatted string. Getters read from
' ItemModel, and setters write through ChangePropertyValue before raising change notifications.
' Outside design mode, the constructor links the item to its owning collection and can add it to
' that collection's VmList. The collection's LoadListAsync builds each item this way and then
' assigns ItemModel, so field getters return defaults until the model is set.
Imports System.Runtime.InteropServices
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class TeacherContract_SelectTeacherContractsByTeacher_TeacherContractAgreementViewModel
Inherits ListItemBaseViewModel

Public Sub New(ParentCollection As TeacherContract_SelectTeacherContractsByTeacher_TeacherContractAgreementViewModelCollection, Attach As Boolean)
	' Required to support base class functionality
	MyBase.New()
	' In design mode no parent wiring happens, so ParentCollection stays Nothing and both parent
	' view model properties below return Nothing.
	If Not Bootstrapper.IsDesignMode Then
 ParentListCollection = ParentCollection
 Attached = Attach
		' With Attach False the item knows its collection but is not in VmList; LoadListAsync
		' passes True, so each loaded model shows up once in the list.
		If Attach Then
			Me.ParentCollection.VmList.Add(Me)
		End If
	End If

ItemTypeDsc = "TeacherContract_SelectTeacherContractsByTeacher_TeacherContractAgreements"
	InitialiseViewModel()
DefineMenuToolBar()

End Sub

Public ReadOnly Property ParentCollection As TeacherContract_SelectTeacherContractsByTeacher_TeacherContractAgreementViewModelCollection
	Get
		' Returns Nothing while ParentListCollection is unset; a collection of any other type
		' makes DirectCast throw InvalidCastException.
		Return DirectCast(ParentListCollection, TeacherContract_SelectTeacherContractsByTeacher_TeacherContractAgreementViewModelCollection)
	End Get
End Property

''' <summary>
''' Shadows hides the base member, but the value lives in ItemModelBase, so base class code works on
''' the same model object; a different model type there makes the getter throw.
''' </summary>
Public Shadows Property ItemModel As TeacherContract_SelectTeacherContractsByTeacher_TeacherContractAgreementModel
	Get
		Return DirectCast(ItemModelBase, TeacherContract_SelectTeacherContractsByTeacher_TeacherContractAgreementModel)
	End Get
	Set
		ItemModelBase = Value
	End Set
End Property

Public ReadOnly Property AgreementDate_Formatted As String
  Get
    Dim FormattedString = ""
    ' A user-defined format wins; otherwise the date shows as a two-digit day, abbreviated month
    ' name and two-digit year, joined by hyphens, in the current UI culture.
    If Not UserGetFormattedValue("AgreementDate", FormattedString) Then
    FormattedString = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AgreementDate)
    End If
    Return FormattedString
  End Get
End Property

<VSEditor("tblTeacherContractAgreement", "AgreementDate")>
Public Property AgreementDate As DateTime
  Get
    If Bootstrapper.IsDesignMode Then
    Return CDate("01-Jan-2000")
    End If
    ' Return the value of the model data property
    If ItemModel IsNot Nothing Then
    Return ItemModel.AgreementDate
    Else
    ' Nothing for a DateTime is DateTime.MinValue, which the Auto visibility rule treats as no
    ' date.
    Return Nothing
    End If
  End Get
  Set(value As DateTime)
    ' Without a model the assignment is silently dropped, and no notification is raised.
    If ItemModel Is Nothing Then Return

    ' Only perform save/change processing when the value to set matches the model currently held
    Dim currentValue = ItemModel.AgreementDate
    ' Notifications are raised only when ChangePropertyValue reports a change;
    ' AgreementDate_Formatted is raised as well because its text is derived from AgreementDate.
    If ChangePropertyValue(ItemModel.AgreementDate, value, "AgreementDate") Then
    RaisePropertyChanged("AgreementDate")
    RaisePropertyChanged("AgreementDate_Formatted")
    End If
  End Set
End Property

Public ReadOnly Property AgreementDate_Label As String
  Get
    Dim dsc = ""
    If Not UserGetLabelDsc("AgreementDate", dsc) Then
    dsc = XperiosLanguage.GetLanguageString("AgreementDate", "Agreement Date")
    End If

    Return dsc
  End Get
End Property

Public ReadOnly Property AgreementDate_Visible As Boolean
  Get
    ' Hide and Show from user code override everything, while Auto hides the field only in Read
    ' mode when the date equals Nothing (DateTime.MinValue). Any other result falls through to
    ' False below.
    Select Case UserCodeCheckVisibility("AgreementDate")
    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
      Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.Show
      Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.Auto
      If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
      If AgreementDate = Nothing Then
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

Public ReadOnly Property AgreementDate_ToolTip As String
  Get
    ' In VB a Nothing string also compares equal to "", so a missing user tooltip gets the default
    ' text too.
    Dim tt = UserDefinedToolTip("AgreementDate")
    If tt = "" Then
    tt = "Enter AgreementDate"
    End If
    Return tt
  End Get
End Property

<VSEditor("tblTeacherContractAgreement", "TeacherContract")>
Public Property TeacherContract As System.Guid
  Get
    If Bootstrapper.IsDesignMode Then
    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
    End If
    ' Return the value of the model data property
    If ItemModel IsNot Nothing Then
    Return ItemModel.TeacherContract
    Else
    Return Nothing
    End If
  End Get
  Set(value As System.Guid)
    If ItemModel Is Nothing Then Return

    ' Only perform save/change processing when the value to set matches the model currently held
    Dim currentValue = ItemModel.TeacherContract
    If ChangePropertyValue(ItemModel.TeacherContract, value, "TeacherContract") Then
    RaisePropertyChanged("TeacherContract")
    End If
  End Set
End Property

Public ReadOnly Property TeacherContract_Label As String
  Get
    Dim dsc = ""

    ' A user-supplied label takes precedence; otherwise the language lookup is used, with "Teacher
    ' Contract" passed as the fallback text.
    If Not UserGetLabelDsc("TeacherContract", dsc) Then
    dsc = XperiosLanguage.GetLanguageString("TeacherContract", "Teacher Contract")
    End If
    Return dsc
  End Get
End Property

Public ReadOnly Property TeacherContract_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("TeacherContract")
    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
      Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.Show
      Return True
    ' Under Auto this field is shown in every view mode, because the Read-mode branch returns
    ' nothing of its own.
    Case TortenixCoreEnums.CheckVisibilityEnum.Auto
      If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
      End If
      Return True
    End Select
    Return False
  End Get
End Property

Public ReadOnly Property TeacherContract_ToolTip As String
  Get
    Dim tt = UserDefinedToolTip("TeacherContract")
    If tt = "" Then
    tt = "Enter TeacherContract"
    End If
    Return tt
  End Get
End Property

<VSEditor("tblTeacherContractAgreement", "TeacherContractAgreement")>
Public Property TeacherContractAgreement As System.Guid
  Get
    If Bootstrapper.IsDesignMode Then
    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
    End If
    ' Return the value of the model data property
    If ItemModel IsNot Nothing Then
    Return ItemModel.TeacherContractAgreement
    Else
    Return Nothing
    End If
  End Get
  Set(value As System.Guid)
    If ItemModel Is Nothing Then Return

    ' Only perform save/change processing when the value to set matches the model currently held
    Dim currentValue = ItemModel.TeacherContractAgreement
    If ChangePropertyValue(ItemModel.TeacherContractAgreement, value, "TeacherContractAgreement") Then
    RaisePropertyChanged("TeacherContractAgreement")
    End If
  End Set
End Property

Public ReadOnly Property TeacherContractAgreement_Label As String
  Get
    Dim dsc = ""
    If Not UserGetLabelDsc("TeacherContractAgreement", dsc) Then
    dsc = XperiosLanguage.GetLanguageString("TeacherContractAgreement", "Teacher Contract Agreement")
    End If
    Return dsc
  End Get
End Property

Public ReadOnly Property TeacherContractAgreement_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("TeacherContractAgreement")
    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
      Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.Show
      Return True
    ' As with TeacherContract, Auto always shows the field, whatever the view mode.
    Case TortenixCoreEnums.CheckVisibilityEnum.Auto
      If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
      End If
      Return True
    End Select
    Return False
  End Get
End Property

Public ReadOnly Property TeacherContractAgreement_ToolTip As String
  Get
    Dim tt = UserDefinedToolTip("TeacherContractAgreement")
    If tt = "" Then
    tt = "Enter TeacherContractAgreement"
    End If
    Return tt
  End Get
End Property

' Defines the parent viewmodel as the parent of the parent collection of this object
Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
Get
    ' Delegates to the collection; a collection built through its container-only constructor sets
    ' this to Nothing, so callers must handle Nothing even when a collection exists.
    If ParentCollection Is Nothing Then
        Return Nothing
    Else
    Return ParentCollection.ParentUpdateableViewModel
		End If
End Get
End Property

' Defines the parent viewmodel as the parent of the parent collection of this object
Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
    ' Returns Nothing when the item has no collection, such as in design mode; otherwise it
    ' returns whatever container the collection was constructed with.
    If ParentCollection Is Nothing Then
    Return Nothing
    Else
    Return ParentCollection.ParentContainerViewModel
    End If

        End Get
End Property

End Class
