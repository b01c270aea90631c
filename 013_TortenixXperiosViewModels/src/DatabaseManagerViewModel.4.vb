' Dispatches the string commands raised by the database manager's menu bar, account panel and
' registration wizard. Two Select blocks run one after the other for every call. The first handles
' MS365 sign-in, refresh and sign-out for the selected user account, and closing the accounts
' panel. The second moves the wizard between display modes, exports templates, adds schools and
' teachers, and opens, creates or cancels databases. Account commands such as "Login" also reach
' the second block, but they fail the integer parse in its Case Else and so do nothing there.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DatabaseManagerViewModel
	Inherits BaseViewModel
	Implements IHelpPopup

	''' <summary>
	''' As an Async Sub it cannot be awaited, so the caller resumes at the first Await while the
	''' rest of the command finishes later.
	''' </summary>
	Protected Async Sub MenuBarButtonCommandExecute(Param As String)

		Select Case Param
			Case "Login"
				' Only an AccountType of 1 takes the MS365 path; any other type leaves the account
				' unchanged.
				If SelectedUserAccount.AccountType = 1 Then
					Dim oauth As IOAuthentication
					' A new IOAuthentication is resolved for each command, and its provider is set
					' before any sign-in call is made.
					oauth = Bootstrapper.Resolve(Of IOAuthentication)
					oauth.OAuthProvider = OAuthProviderEnum.MS365
					Dim ctx As ServerReplyContext = Await oauth.SignInAsync
					If ctx.Success Then
						' On success the expiry is set to 90 days from now, so a sign-in at day 0
						' expires at day 90. The provider's encrypted refresh token then replaces
						' the stored one before the details are refreshed and saved.
						SelectedUserAccount.Expires = Now.AddDays(90)
						SelectedUserAccount.LastLogin = Now
						SelectedUserAccount.RefreshToken = oauth.RefreshTokenEncrypted
						RefreshUserAccountDetails()
						' The save's reply is assigned but not inspected.
						Dim msg As ServerReplyContext = Await SaveUserAccountAsync(SelectedUserAccount.ItemModel)
					Else
						DisplayErrorMessage("MS365 Sign In Failed", ctx.ErrorContext.Message, True)
					End If
				End If
			Case "Refresh"
				If SelectedUserAccount.AccountType = 1 Then
					Dim oauth As IOAuthentication
					oauth = Bootstrapper.Resolve(Of IOAuthentication)
					oauth.OAuthProvider = OAuthProviderEnum.MS365
					' Uses the stored refresh token instead of an interactive sign-in, then
					' applies the same updates as Login.
					Dim ctx As ServerReplyContext = Await oauth.RefreshAsync(SelectedUserAccount.RefreshToken)
					If ctx.Success Then
						SelectedUserAccount.Expires = Now.AddDays(90)
						SelectedUserAccount.LastLogin = Now
						SelectedUserAccount.RefreshToken = oauth.RefreshTokenEncrypted
						RefreshUserAccountDetails()
						Dim msg As ServerReplyContext = Await SaveUserAccountAsync(SelectedUserAccount.ItemModel)
					Else
						DisplayErrorMessage("MS365 Sign In Failed", ctx.ErrorContext.Message, True)
					End If
				End If
			Case "Logout"
				If SelectedUserAccount.AccountType = 1 Then
					Dim oauth As IOAuthentication
					oauth = Bootstrapper.Resolve(Of IOAuthentication)
					oauth.OAuthProvider = OAuthProviderEnum.MS365
					' On success the expiry is cleared and the token emptied, so the saved account
					' no longer holds a token.
					Dim ctx As ServerReplyContext = oauth.SignOut
					If ctx.Success Then
						SelectedUserAccount.Expires = Nothing
						SelectedUserAccount.RefreshToken = ""
						RefreshUserAccountDetails()
						Dim msg As ServerReplyContext = Await SaveUserAccountAsync(SelectedUserAccount.ItemModel)
					Else
						DisplayErrorMessage("MS365 Sign Out Failed", ctx.ErrorContext.Message, True)
					End If
				End If
			Case "Close"
				XperiosViewModel.ConsoleViewModel.ShowAccountsPanel = False
		End Select

		Select Case Param
			Case "RegisterCancel"
				' With a customer number above zero the console returns to Home; otherwise the
				' whole window closes through CloseAction.
				If ProxyHelper.CustomerNo > 0 Then
					XperiosViewModel.ConsoleViewModel.DisplayMode = ConsoleViewDisplayModeEnum.Home
				Else
					XperiosViewModel.CloseAction.Invoke()
				End If
			Case "RegisterIndividual"
				Individual = True
				InitialiseRegistration()
				DisplayMode = DisplayModeEnum.RegisterContact
			Case "RegisterOrganisation"
				Individual = False
				InitialiseRegistration()
				DisplayMode = DisplayModeEnum.RegisterContact
			Case "RegisterBack"
				' Back reverses Next, except that both RegisterImport and RegisterServiceType
				' return to RegisterTeachers. RegisterLanguage has no case, so Back leaves it in
				' place.
				Select Case DisplayMode
					Case DisplayModeEnum.RegisterOptionDatabase
						DisplayMode = DisplayModeEnum.RegisterLanguage
					Case DisplayModeEnum.RegisterContact
						DisplayMode = DisplayModeEnum.RegisterOptionDatabase
					Case DisplayModeEnum.RegisterParameters
						DisplayMode = DisplayModeEnum.RegisterContact
					Case DisplayModeEnum.RegisterSchools
						DisplayMode = DisplayModeEnum.RegisterParameters
					Case DisplayModeEnum.RegisterTeachers
						DisplayMode = DisplayModeEnum.RegisterSchools
					Case DisplayModeEnum.RegisterImport
						DisplayMode = DisplayModeEnum.RegisterTeachers
					Case DisplayModeEnum.RegisterServiceType
						DisplayMode = DisplayModeEnum.RegisterTeachers
					Case DisplayModeEnum.RegisterFinish
						DisplayMode = DisplayModeEnum.RegisterServiceType
				End Select
			Case "RegisterNext"
				' The forward order runs Language, OptionDatabase, Contact, Parameters, Schools,
				' Teachers, ServiceType, Finish. Finish has no case, so Next stays there.
				Select Case DisplayMode
					Case DisplayModeEnum.RegisterLanguage
						DisplayMode = DisplayModeEnum.RegisterOptionDatabase
					Case DisplayModeEnum.RegisterOptionDatabase
						DisplayMode = DisplayModeEnum.RegisterContact
					Case DisplayModeEnum.RegisterContact
						DisplayMode = DisplayModeEnum.RegisterParameters
					Case DisplayModeEnum.RegisterParameters
						DisplayMode = DisplayModeEnum.RegisterSchools
					Case DisplayModeEnum.RegisterSchools
						DisplayMode = DisplayModeEnum.RegisterTeachers
					Case DisplayModeEnum.RegisterTeachers
						DisplayMode = DisplayModeEnum.RegisterServiceType
					Case DisplayModeEnum.RegisterImport
						DisplayMode = DisplayModeEnum.RegisterServiceType
					Case DisplayModeEnum.RegisterServiceType
						DisplayMode = DisplayModeEnum.RegisterFinish
				End Select
			Case "RegisterCreate"
				' Service types are registered before the database creation is awaited.
				RegisterServiceTypes()
				Await RegisterCreateAsync()
			Case "TeacherImport"
				If SaveTemplateFile("TeacherTemplate.xlsx") Then
					' The second argument to ApplicationDataFolder is True only when
					' DataMgrInstance is XperiosClient.
					TeacherTemplateExported = "Exported to " & Bootstrapper.PlatformHelper.ApplicationDataFolder("Xperios", ProxyHelper.DataMgrInstance = Core.DataEnums.DataMgrInstanceEnum.XperiosClient)
				End If
			Case "PupilImport"
				If SaveTemplateFile("PupilTemplate.xlsx") Then
					PupilTemplateExported = "Exported to " & Bootstrapper.PlatformHelper.ApplicationDataFolder("Xperios", ProxyHelper.DataMgrInstance = Core.DataEnums.DataMgrInstanceEnum.XperiosClient)
				End If
			Case "AddSchool"
				Try
					' The inputs are reset only when RegisterSchool returns True. A False result
					' or an exception keeps the entries so they can be corrected. PropertyChanged
					' is raised so that bound views show the new blank instances.
					If RegisterSchool(SchoolModel, SchoolContactModel, SchoolType) Then
						SchoolContactModel = New ContactModel
						SchoolModel = New SchoolModel
						SchoolType = ""
						RaisePropertyChanged(NameOf(SchoolContactModel))
						RaisePropertyChanged(NameOf(SchoolModel))
						RaisePropertyChanged(NameOf(SchoolType))
					End If
				Catch ex As Exception
					DisplayErrorMessage("Error adding School", ex.Message, True)
				End Try
			Case "AddTeacher"
				Try
					If RegisterTeacher(TeacherContactModel, TeacherModel) Then
						TeacherContactModel = New ContactModel
						TeacherModel = New TeacherModel
						RaisePropertyChanged(NameOf(TeacherContactModel))
						RaisePropertyChanged(NameOf(TeacherModel))
					End If
				Catch ex As Exception
					DisplayErrorMessage("Error adding Teacher", ex.Message, True)
				End Try
			Case "CloseSupportOptions"
				CloseAction.Invoke
			Case "QuitSupportOptions"
				CloseAction.Invoke
				' Unlike CloseSupportOptions, this also sets QuitStartup after closing.
				XperiosViewModel.QuitStartup = True
			Case "Open"
				Await OpenDatabaseAsync
			Case "New"
				DisplayMode = DisplayModeEnum.RegisterLanguage
			Case "Cancel"
				Await CancelDatabaseAsync
			Case Else
				' Any other non-numeric Param falls through with no effect.
				Dim dstr As Integer = 0
				' A numeric Param is matched against favourite connections' customer numbers. With no match,
				' SelectedDataConnection becomes Nothing before the open is tried.
				If Integer.TryParse(Param, dstr) Then
					SelectedDataConnection = FavoriteDatabaseConnections.Where(Function(itm) itm.CustomerNo = dstr).FirstOrDefault
					Await OpenDatabaseAsync
				End If
		End Select

	End Sub

End Class
