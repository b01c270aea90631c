Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class UserRightViewModel
    Inherits ListModifyItemBaseViewModel
    '- View Model properties for UserRightModel
<VSEditor("tblUserRight", "UserGroup")>
Public Property UserGroup As Guid
Set(Value As Guid)
If ItemModel IsNot Nothing Then
	Dim PriorValue As Guid = ItemModel.UserGroup
	If ChangePropertyValue(ItemModel.UserGroup, Value, "UserGroup") Then
		RaisePropertyChanged("UserGroup")
		RaisePropertyChanged("UserGroup_UserGroupLK")
	End If
	ItemModel.MarkAsModified()
	If Attached Then ParentCollection.Modified = True
	Modified = True
	PropertyModified("UserGroup", PriorValue, True)
End If
End Set
Get
If Bootstrapper.IsDesignMode Then
	Return Guid.Parse("00000000-0000-0000-0000-000000000000")
ElseIf ItemModel IsNot Nothing Then
	Return ItemModel.UserGroup
ElseIf (LKUserRightViewModel IsNot Nothing) Then
	Return LKUserRightViewModel.GetValue(Of Guid)("UserGroup")
Else
	Return New Guid
End If
End Get
End Property
Public ReadOnly Property UserGroup_Label As String
Get
Dim Result As String = ""
If UserGetLabelDsc("UserGroup", Result) = False Then
	Result = XperiosLanguage.GetLanguageString("UserGroup", "User Group")
End If
Return Result
End Get
End Property
Public ReadOnly Property UserGroup_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("UserGroup")
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return False
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return True
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		' Default, Not Specified
		Dim CurrentViewMode As Byte = ViewMode
		Return True
	Case Else
		Return False
End Select
End Get
End Property
Public ReadOnly Property UserGroup_ToolTip As String
Get
Dim Result As String = UserDefinedToolTip("UserGroup")
If Result = "" Then
	Result = XperiosLanguage.GetLanguageString("UserGroup_ToolTip", "Enter User Group")
End If
Return Result
End Get
End Property
<VSEditor("tblUserRight", "UserID")>
Public Property UserID As Guid
Set(Value As Guid)
If ItemModel IsNot Nothing Then
	Dim PriorValue As Guid = ItemModel.UserID
	If ChangePropertyValue(ItemModel.UserID, Value, "UserID") Then
		RaisePropertyChanged("UserID")
		RaisePropertyChanged("UserID_UserIDLK")
	End If
	ItemModel.MarkAsModified()
	If Attached Then ParentCollection.Modified = True
	Modified = True
	PropertyModified("UserID", PriorValue, True)
End If
End Set
Get
If Bootstrapper.IsDesignMode Then
	Return Guid.Parse("00000000-0000-0000-0000-000000000000")
ElseIf ItemModel IsNot Nothing Then
	Return ItemModel.UserID
ElseIf (LKUserRightViewModel IsNot Nothing) Then
	Return LKUserRightViewModel.GetValue(Of Guid)("UserID")
Else
	Return New Guid
End If
End Get
End Property
Public ReadOnly Property UserID_Label As String
Get
Dim Result As String = ""
If UserGetLabelDsc("UserID", Result) = False Then
	Result = XperiosLanguage.GetLanguageString("UserID", "User ID")
End If
Return Result
End Get
End Property
Public ReadOnly Property UserID_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("UserID")
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return False
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return True
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		' Default, Not Specified
		Dim CurrentViewMode As Byte = ViewMode
		Return True
	Case Else
		Return False
End Select
End Get
End Property
Public ReadOnly Property UserID_ToolTip As String
Get
Dim Result As String = UserDefinedToolTip("UserID")
If Result = "" Then
	Result = XperiosLanguage.GetLanguageString("UserID_ToolTip", "Enter User ID")
End If
Return Result
End Get
End Property
<VSEditor("tblUserRight", "UserRight")>
Public Property UserRight As Guid
Set(Value As Guid)
If ItemModel IsNot Nothing Then
	Dim PriorValue As Guid = ItemModel.UserRight
	If ChangePropertyValue(ItemModel.UserRight, Value, "UserRight") Then
		RaisePropertyChanged("UserRight")
	End If
	ItemModel.MarkAsModified()
	If Attached Then ParentCollection.Modified = True
	Modified = True
	PropertyModified("UserRight", PriorValue, True)
End If
End Set
Get
If Bootstrapper.IsDesignMode Then
	Return Guid.Parse("00000000-0000-0000-0000-000000000000")
ElseIf ItemModel IsNot Nothing Then
	Return ItemModel.UserRight
ElseIf (LKUserRightViewModel IsNot Nothing) Then
	Return LKUserRightViewModel.GetValue(Of Guid)("ID")
Else
	Return New Guid
End If
End Get
End Property
Public ReadOnly Property UserRight_Label As String
Get
Dim Result As String = ""
If UserGetLabelDsc("UserRight", Result) = False Then
	Result = XperiosLanguage.GetLanguageString("UserRight", "User Right")
End If
Return Result
End Get
End Property
Public ReadOnly Property UserRight_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("UserRight")
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return False
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return True
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		' Default, Not Specified
		Dim CurrentViewMode As Byte = ViewMode
		Return True
	Case Else
		Return False
End Select
End Get
End Property
Public ReadOnly Property UserRight_ToolTip As String
Get
Dim Result As String = UserDefinedToolTip("UserRight")
If Result = "" Then
	Result = XperiosLanguage.GetLanguageString("UserRight_ToolTip", "Enter User Right")
End If
Return Result
End Get
End Property
End Class
