' Wraps one activity group model record for display in lookups. It exposes the record's ID,
' description and archive flag, plus a label and a visibility flag for each field, resolved from
' user settings with language-string fallbacks. In design mode the model getters return fixed
' placeholder values, and with no model loaded they return empty defaults instead of failing.
' GetItem fills the model from the data proxy by ID, while the collection class assigns the model
' directly. AbbrvDsc falls back to DisplayName, which falls back to ActivityGroupDsc, so the three
' resolve in that chain.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Public Class LKActivityGroupViewModel
	Inherits Tortenix.Core.ViewModels.LKBaseViewModel
	Implements Tortenix.ViewModels.ILKActivityGroupViewModel

	Public Property LKActivityGroupModel As Tortenix.Models.LKActivityGroupModel Implements ILKActivityGroupViewModel.LKActivityGroupModel
	Public Overrides ReadOnly Property ID As Guid
		Get
			' Design mode returns a fixed ID so a designer can render the item with no model
			' behind it.
			If Bootstrapper.isDesignMode Then
				Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			' Nothing converted to a Guid gives the type's default value, not a null reference.
			If Me.LKActivityGroupModel Is Nothing Then
				Return Nothing
			End If
			Return Me.LKActivityGroupModel.ID
		End Get
	End Property

	Public ReadOnly Property ActivityGroup_Label As String
		Get
			Dim l As String = ""
			' UserGetLabelDsc fills l by reference and returns False when the user has no label,
			' so the language string with its English fallback is used.
			If Me.UserGetLabelDsc("ActivityGroup", l) = False Then
				l = Language.GetLanguageString("ActivityGroup", "Activity Group")
			End If
			Return l
		End Get
	End Property

	Public ReadOnly Property ActivityGroup_Visible As Boolean
		Get
			Dim UserVisible As Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum =
		   Me.UserCodeCheckVisibility("ActivityGroup")
			' The user's visibility setting is mapped here, and show_if_not_empty counts as shown
			' without looking at any content. Any other enum value falls through and hides the
			' field.
			Select Case UserVisible
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.hide_always : Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.show_always : Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.show_if_not_empty : Return True
			End Select

			Return False
		End Get
	End Property

	Public ReadOnly Property ActivityGroupDsc As String Implements ILKActivityGroupViewModel.ActivityGroupDsc
		Get
			If Bootstrapper.isDesignMode Then
				Return "(ActivityGroupDsc Value)"
			End If
			If Me.LKActivityGroupModel Is Nothing Then
				Return Nothing
			End If
			Return Me.LKActivityGroupModel.ActivityGroupDsc
		End Get
	End Property

	Public ReadOnly Property ActivityGroupDsc_Label As String
		Get
			Dim l As String = ""
			If Me.UserGetLabelDsc("ActivityGroupDsc", l) = False Then
				l = Language.GetLanguageString("ActivityGroupDsc", "Activity Group")
			End If
			Return l
		End Get
	End Property

	Public ReadOnly Property ActivityGroupDsc_Visible As Boolean
		Get
			Dim UserVisible As Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityGroupDsc")
			Select Case UserVisible
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.hide_always : Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.show_always : Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.show_if_not_empty
					' In VB a Nothing string compares equal to "", so a missing model or an empty
					' description hides the field under show_if_not_empty.
					If ActivityGroupDsc = "" Then
						Return False
					Else
						Return True
					End If
			End Select

			Return False
		End Get
	End Property

	Public Overrides ReadOnly Property Archive() As Boolean
		Get
			If Bootstrapper.isDesignMode Then
				Return False
			End If
			' With no model, the item counts as not archived, so it passes the collection's
			' non-archive filters.
			If Me.LKActivityGroupModel Is Nothing Then
				Return False
			End If
			Return Me.LKActivityGroupModel.Archive
		End Get
	End Property

	Public ReadOnly Property Archive_Label As String
		Get
			Dim l As String = ""
			If Me.UserGetLabelDsc("Archive", l) = False Then
				l = Language.GetLanguageString("Archive", "Archive")
			End If
			Return l
		End Get
	End Property

	Public ReadOnly Property Archive_Visible As Boolean
		Get
			Dim UserVisible As Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Archive")
			Select Case UserVisible
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.hide_always : Return False
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.show_always : Return True
				Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.show_if_not_empty
					Return True
			End Select

			Return False
		End Get
	End Property


	Public Overrides ReadOnly Property AbbrvDsc() As String
		Get
			' For example, if no abbreviation is configured and DisplayName resolves to the
			' description, the abbreviation is derived from that description.
			Dim s As String = Me.GetAbbrv
			If s = "" Then
				s = Tortenix.Core.CoreFunctions.GetAbbreviation(Me.DisplayName)
			End If
			Return s
		End Get
	End Property

	Public Overrides ReadOnly Property DisplayName() As String
		Get
			Dim s As String = Me.GetDisplayName
			' With no configured display name, the description becomes the display text, and
			' AbbrvDsc then uses it.
			If s = "" Then s = Me.ActivityGroupDsc
			Return s
		End Get
	End Property

	Public Async Function GetItem(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

		' Each call creates its own proxy and looks up the single item by ID.
		Dim proxy As New DataProxy.ActivityGroupProxy
		Dim reply = Await proxy.ActivityGroupLookupItemAsync(ID, False)

		' On failure the current model is kept, and the proxy's reply is converted and returned.
		If reply.Success = False Then
			Return reply.ToServerReplyContext
		End If

		Me.LKActivityGroupModel = reply.Model

		' On success the caller gets a new, default context instead of the proxy's reply.
		Return New Tortenix.Xperios.Core.ServerReplyContext

	End Function

End Class
