Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel
	<VSEditor("tblGroup", "ImageExists")> Public ReadOnly Property GroupID_ImageExists As Boolean
		Get
			If Bootstrapper.IsDesignMode = True Then Return False
			Return Me.GroupID_GroupLK?.ImageExists

		End Get
	End Property

	Public ReadOnly Property GroupID_ImageExists_Label As String
		Get
			Dim Output As String = ""
			If UserGetLabelDsc("GroupID_ImageExists", Output) = False Then Return XperiosLanguage.GetLanguageString("ImageExists", "Image Exists")
			Return Output
		End Get
	End Property
	Public ReadOnly Property GroupID_ImageExists_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("GroupID_ImageExists")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Override : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Check
					' ImageExists is a Boolean and is never hidden for being empty. Under Check it
					' shows even when the value is False.
					Select Case Me.ViewMode
						Case Else : Return True

					End Select
				Case Else : Return False
			End Select

		End Get
	End Property
End Class
