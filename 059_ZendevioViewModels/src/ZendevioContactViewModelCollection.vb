' Manages a list of contact view models behind a user-management screen, where a single
' DisplayMode value decides which grid, fields and action icons are visible. The DisplayMode
' setter re-raises change notifications for every property computed from it. One command routes
' string parameters either to mode changes or to async server calls, which are started with Forget
' and not awaited. Contacts are loaded by search, ID, paged list, name or a dependant list, and
' each becomes a ZendevioContactViewModel parented to this collection. Saves pass through
' ValidateUserAsync before SaveDataAsync, while UpdateListAsync sends pending models in one batch
' and then runs each item's after-update hooks.
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.Models.ZendevioEnums
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Microsoft.VisualStudio.Threading
Imports System.Text.RegularExpressions

''' <summary>
''' VmList, CurrentListViewModel, Modified, the parent properties and the message helpers are not
''' declared in this class; it reads and sets them as members of ListBaseViewModelCollection.
''' </summary>
Public Class ZendevioContactViewModelCollection
   Inherits ListBaseViewModelCollection(Of ZendevioContactViewModel)
#Region " Constructors "
   ''' <summary>
   ''' Sets no parent and no proxy, so ZendevioADProxy stays Nothing and GetThumbnailAsync does
   ''' nothing on an instance built this way.
   ''' </summary>
   Public Sub New()
      MyBase.New()
   End Sub

   ''' <summary>
   ''' ParentViewModel falls back to ParentUpdateableViewModel when omitted. IsDependancyViewModel
   ''' defaults to True, which makes GetItemAsync and GetItemsByZendevioNameAsync skip
   ''' LoadLookupsAsync. The parents are assigned before InitialiseViewModel and DefineMenuToolBar
   ''' run, so both calls can already see them.
   ''' </summary>
   Public Sub New(
         ByVal ParentUpdateableViewModel As IUpdateableViewModel,
         ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing, Optional ByVal IsDependancyViewModel As Boolean = True)
      MyBase.New()

      Me.ParentUpdateableViewModel = ParentUpdateableViewModel
      If ParentViewModel Is Nothing Then
         Me.ParentViewModel = CType(ParentUpdateableViewModel, IUpdateableViewModel)
      Else
         Me.ParentViewModel = ParentViewModel
      End If
      Me.IsDependancyViewModel = IsDependancyViewModel
      Me.ParentContainerViewModel = ParentContainerViewModel
      InitialiseViewModel()
      DefineMenuToolBar()
   End Sub

   ''' <summary>
   ''' Adds exactly one stage, however many items are pending. For example, three modified contacts
   ''' raise UpdateStages by 1, not by 3. Nothing changes when there is no parent, when nothing is
   ''' pending, or when an item has no ItemModelBase.
   ''' </summary>
   Public Sub IncrementUpdateStages()
      If ParentUpdateableViewModel IsNot Nothing Then
         If (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count > 0 Then
            ParentUpdateableViewModel.UpdateStages += 1
         End If
      End If
   End Sub

#End Region

#Region " Designer DataSource "
   ''' <summary>
   ''' Built through the parameterless constructor, so the design instance holds one design-mode
   ''' contact and has no proxy or parents.
   ''' </summary>
   Public Shared ReadOnly Property ZendevioContactViewModelCollection_DesignMode() As ZendevioContactViewModelCollection
      Get
         Dim DesignCollection As New ZendevioContactViewModelCollection
         DesignCollection.VmList.Add(ZendevioContactViewModel.ZendevioContactViewModel_DesignMode)
         Return DesignCollection
      End Get
   End Property

#End Region

   ''' <summary>
   ''' Only stores the proxy. Unlike the parent-aware constructor, it calls neither
   ''' InitialiseViewModel nor DefineMenuToolBar and sets no parent.
   ''' </summary>
   Sub New(ZendevioADProxy As IZendevioADProxy)

      Me.ZendevioADProxy = ZendevioADProxy

   End Sub

   ''' <summary>
   ''' Sets only the updateable parent and the proxy. ParentViewModel and ParentContainerViewModel
   ''' stay unset, and no initialisation or toolbar setup runs.
   ''' </summary>
   Public Sub New(ParentRecordCard As IRecordCardBaseViewModel, ZendevioADProxy As IZendevioADProxy)
      Me.ParentUpdateableViewModel = ParentRecordCard
      Me.ZendevioADProxy = ZendevioADProxy
   End Sub

   ''' <summary>
   ''' Each value selects at most one grid: EditRecord and AddRecord show the edit grid, ViewRecord
   ''' the view grid, ResetPassword the password grid, ChangeSignIn the sign-in grid and EditPicture
   ''' the picture grid. EmptyRecord matches none of the grid properties, so every grid is False in
   ''' that mode.
   ''' </summary>
   Enum DisplayModeEnum
      EmptyRecord
      ViewRecord
      EditRecord
      AddRecord
      ResetPassword
      ChangeSignIn
      EditPicture
   End Enum

#Region " Public Variables "
   Public Property ZendevioADProxy As IZendevioADProxy
   ''' <summary>
   ''' Invoked only after UpdateContactAsync has validated and saved an edit successfully. AddAsync
   ''' does not invoke it.
   ''' </summary>
   Public Property ZendevioContactChangedAction As Action
   ''' <summary>
   ''' Invoked by the "Home" command. The null-conditional call means an unset action makes that
   ''' command do nothing.
   ''' </summary>
   Public Property ZendevioContactHomeAction As Action
   ''' <summary>
   ''' Read only by ShowReadOnlyFields. When it is False, the read-only fields stay hidden in every
   ''' mode.
   ''' </summary>
   Public Property IsZendevioManager As Boolean = False
   ''' <summary>
   ''' Starting in ViewRecord means the Add and Edit paths are reached only through commands.
   ''' </summary>
   Private m_DisplayMode As DisplayModeEnum = DisplayModeEnum.ViewRecord
#End Region

#Region " Page Properties "
   ''' <summary>
   ''' Fixed menu key and description for this page. Both are read-only auto-properties, so they
   ''' cannot change after construction.
   ''' </summary>
   Public ReadOnly Property MenuKey As String = "ManageUsers"
   Public ReadOnly Property MenuDsc As String = "Manage Users"

#End Region
#Region " Grid Visibility Properties "
   ''' <summary>
   ''' The visibility getters below are computed and raise no events of their own, so this setter
   ''' announces each one after changing the mode. A new property that reads DisplayMode must be
   ''' added to this list, or the view will not refresh it. The names are raised on every set, even
   ''' when ChangePropertyValue sees no change. ShowSaveIcon is not in the list, because
   ''' ModifiedChanged raises it.
   ''' </summary>
   Public Property DisplayMode As DisplayModeEnum
      Get
         Return m_DisplayMode
      End Get
      Set(value As DisplayModeEnum)
         ChangePropertyValue(m_DisplayMode, value, "DisplayMode")
         RaisePropertyChanged("ShowViewIcon")
         RaisePropertyChanged("ShowEditIcon")
         RaisePropertyChanged("ShowResetPasswordIcon")
         RaisePropertyChanged("ShowChangeSigninIcon")
         RaisePropertyChanged("ShowEditPictureIcon")
         RaisePropertyChanged("ShowDeleteIcon")
         RaisePropertyChanged("ShowDisableIcon")
         RaisePropertyChanged("ShowEnableIcon")
         RaisePropertyChanged("ShowAddIcon")

         RaisePropertyChanged("ShowEditGrid")
         RaisePropertyChanged("ShowViewGrid")
         RaisePropertyChanged("ShowEditPictureGrid")
         RaisePropertyChanged("ShowPasswordGrid")
         RaisePropertyChanged("ShowSignInGrid")
         RaisePropertyChanged("Thumbnail")
         RaisePropertyChanged("ShowReadOnlyFields")
         RaisePropertyChanged("ShowAddFields")
         RaisePropertyChanged("ShowUserDetail")
         RaisePropertyChanged("ShowAddUserMsg")
         RaisePropertyChanged("PhotoTaken")

         ' Switching mode always clears the Modified flag. For example, moving from EditRecord to
         ' ViewRecord leaves Modified False, and ShowSaveIcon then follows it.
         Modified = False
      End Set
   End Property
   ''' <summary>
   ''' Depends only on having a selection, not on DisplayMode, so the detail area stays visible in
   ''' every mode once a contact is selected.
   ''' </summary>
   Public ReadOnly Property ShowUserDetail As Boolean
      Get
         If CurrentListViewModel Is Nothing Then
            Return False
         End If
         Return True
      End Get
   End Property

   ''' <summary>
   ''' Each grid property returns False when nothing is selected, and otherwise tests a single mode.
   ''' For example, after the Add command selects a new contact, ShowEditGrid is True and
   ''' ShowViewGrid is False.
   ''' </summary>
   Public ReadOnly Property ShowEditGrid As Boolean
      Get
         If CurrentListViewModel Is Nothing Then
            Return False
         End If
         Return DisplayMode = DisplayModeEnum.EditRecord Or DisplayMode = DisplayModeEnum.AddRecord
      End Get
   End Property
   Public ReadOnly Property ShowViewGrid As Boolean
      Get
         If CurrentListViewModel Is Nothing Then
            Return False
         End If
         Return DisplayMode = DisplayModeEnum.ViewRecord
      End Get
   End Property
   ''' <summary>
   ''' True only in ResetPassword mode, with a contact selected.
   ''' </summary>
   Public ReadOnly Property ShowPasswordGrid As Boolean
      Get
         If CurrentListViewModel Is Nothing Then
            Return False
         End If
         Return DisplayMode = DisplayModeEnum.ResetPassword
      End Get
   End Property
   ''' <summary>
   ''' True only in ChangeSignIn mode, with a contact selected.
   ''' </summary>
   Public ReadOnly Property ShowSignInGrid As Boolean
      Get
         If CurrentListViewModel Is Nothing Then
            Return False
         End If
         Return DisplayMode = DisplayModeEnum.ChangeSignIn
      End Get
   End Property
   ''' <summary>
   ''' True only in EditPicture mode, with a contact selected.
   ''' </summary>
   Public ReadOnly Property ShowEditPictureGrid As Boolean
      Get
         If CurrentListViewModel Is Nothing Then
            Return False
         End If
         Return DisplayMode = DisplayModeEnum.EditPicture
      End Get
   End Property

   ''' <summary>
   ''' Unlike the grid properties, this ignores the selection and tests only for AddRecord mode.
   ''' </summary>
   Public ReadOnly Property ShowAddFields As Boolean
      Get
         Return DisplayMode = DisplayModeEnum.AddRecord
      End Get
   End Property

   ''' <summary>
   ''' Shown only to managers, and never while adding. For example, a manager in EditRecord gets
   ''' True, a manager in AddRecord gets False, and a non-manager always gets False.
   ''' </summary>
   Public ReadOnly Property ShowReadOnlyFields As Boolean
      Get
         If IsZendevioManager Then

            Return Not DisplayMode = DisplayModeEnum.AddRecord
         End If
         Return False
      End Get
   End Property
   Public ReadOnly Property ShowAddUserMsg As Boolean
      Get
         ' OrElse stops before DisplayName is read when nothing is selected. In VB, a DisplayName
         ' of Nothing also equals "", so an unnamed new contact in AddRecord shows the message.
         If DisplayMode = DisplayModeEnum.AddRecord And (CurrentListViewModel Is Nothing OrElse CurrentListViewModel.DisplayName = "") Then
            Return True
         End If
         Return False

      End Get
   End Property


   ''' <summary>
   ''' Always the opposite of ShowSaveCancelBtns. The Choose/Take buttons show until a photo is
   ''' captured, and then Save/Cancel replace them.
   ''' </summary>
   Public ReadOnly Property ShowChooseTakeBtns As Boolean
      Get
         If PhotoTaken = False Then
            Return True
         End If

         Return False
      End Get
   End Property


   Public ReadOnly Property ShowSaveCancelBtns As Boolean
      Get
         If PhotoTaken = True Then
            Return True
         End If

         Return False
      End Get
   End Property

#End Region
#Region " View Language "

   ''' <summary>
   ''' Each language property looks up its key through GetLanguageString and passes the English text
   ''' as the default when no translation is found. The key, not the property name, is what the
   ''' language store must contain.
   ''' </summary>
   Public ReadOnly Property CopyEmail_ToolTip As String
      Get
         Return ZendevioLanguage.GetLanguageString("CopyEmail_ToolTip", "Copy E-Mail Sign In")
      End Get
   End Property

   Public ReadOnly Property CopyPrinciple_ToolTip As String
      Get
         Return ZendevioLanguage.GetLanguageString("CopyPrinciple_ToolTip", "Copy Principle Sign In")
      End Get
   End Property

   Public ReadOnly Property CopyZendevioID_ToolTip As String
      Get
         Return ZendevioLanguage.GetLanguageString("CopyZendevioID_ToolTip", "Copy Zendevio ID")
      End Get
   End Property

   Public ReadOnly Property AddNewUser_Label As String
      Get
         Return ZendevioLanguage.GetLanguageString("AddNewUser_Label", "AddAsync New User")
      End Get
   End Property

   Public ReadOnly Property EmailSignIn_Label As String
      Get
         ' This property looks up the key "SignIn_Label", so its translation is stored under that
         ' key rather than under EmailSignIn_Label.
         Return ZendevioLanguage.GetLanguageString("SignIn_Label", "Sign In : ")
      End Get
   End Property

   Public ReadOnly Property PrincipleSignIn_Label As String
      Get
         Return ZendevioLanguage.GetLanguageString("PrincipleSignIn_Label", "Principle Sign In : ")
      End Get
   End Property

   Public ReadOnly Property FirstName_Label As String
      Get
         Return ZendevioLanguage.GetLanguageString("FirstName_Label", "First Name : ")
      End Get
   End Property

   Public ReadOnly Property PhoneNo_Label As String
      Get
         Return ZendevioLanguage.GetLanguageString("PhoneNo_Label", "Phone Number : ")
      End Get
   End Property

   Public ReadOnly Property MobileNo_Label As String
      Get
         Return ZendevioLanguage.GetLanguageString("MobileNo_Label", "Mobile Number : ")
      End Get
   End Property

   Public ReadOnly Property AddressLine1_Label As String
      Get
         Return ZendevioLanguage.GetLanguageString("AddressLine1_Label", "Addess Line 1 : ")
      End Get
   End Property

   Public ReadOnly Property CityTown_Label As String
      Get
         Return ZendevioLanguage.GetLanguageString("CityTown_Label", "City/Town : ")
      End Get
   End Property

   Public ReadOnly Property StateCounty_Label As String
      Get
         Return ZendevioLanguage.GetLanguageString("StateCounty_Label", "State/County : ")
      End Get
   End Property

   Public ReadOnly Property PostCode_Label As String
      Get
         Return ZendevioLanguage.GetLanguageString("PostCode_Label", "PostCode : ")
      End Get
   End Property

   Public ReadOnly Property Country_Label As String
      Get
         Return ZendevioLanguage.GetLanguageString("Country_Label", "Country : ")
      End Get
   End Property

   Public ReadOnly Property Country_ToolTip As String
      Get
         Return ZendevioLanguage.GetLanguageString("Country_ToolTip", "Select the Country")
      End Get
   End Property

   Public ReadOnly Property Nationality_Label As String
      Get
         Return ZendevioLanguage.GetLanguageString("Nationality_Label", "Nationality : ")
      End Get
   End Property

   Public ReadOnly Property Nationality_ToolTip As String
      Get
         Return ZendevioLanguage.GetLanguageString("Nationality_ToolTip", "Selec the Nationality")
      End Get
   End Property

   Public ReadOnly Property DisplayLanguage_Label As String
      Get
         Return ZendevioLanguage.GetLanguageString("DisplayLanguage_Label", "Display Language : ")
      End Get
   End Property

   Public ReadOnly Property DisplayLanguage_ToolTip As String
      Get
         Return ZendevioLanguage.GetLanguageString("DisplayLanguage_ToolTip", "Select the Display Language")
      End Get
   End Property

   Public ReadOnly Property ZendevioLanguage_Label As String
      Get
         Return ZendevioLanguage.GetLanguageString("ZendevioLanguage_Label", "Languages : ")
      End Get
   End Property

   Public ReadOnly Property Languages_Placeholder As String
      Get
         Return ZendevioLanguage.GetLanguageString("Languages_Placeholder", "Select language")
      End Get
   End Property

   Public ReadOnly Property FirstLanguage_Label As String
      Get
         Return ZendevioLanguage.GetLanguageString("FirstLanguage_Label", "First Language : ")
      End Get
   End Property

   Public ReadOnly Property FirstLanguage_ToolTip As String
      Get
         Return ZendevioLanguage.GetLanguageString("FirstLanguage_ToolTip", "Select the First Language")
      End Get
   End Property

   Public ReadOnly Property NewPassword_Label As String
      Get
         Return ZendevioLanguage.GetLanguageString("NewPassword_Label", "New Password : ")
      End Get
   End Property

   Public ReadOnly Property OldEmail_Label As String
      Get
         Return ZendevioLanguage.GetLanguageString("OldEmail_Label", "Old Email : ")
      End Get
   End Property

   Public ReadOnly Property NewEmail_Label As String
      Get
         Return ZendevioLanguage.GetLanguageString("NewEmail_Label", "New Email : ")
      End Get
   End Property

   Public ReadOnly Property VerifyPassword_Label As String
      Get
         Return ZendevioLanguage.GetLanguageString("VerifyPassword_Label", "Verify Password : ")
      End Get
   End Property

   Public ReadOnly Property TandC_Label As String
      Get
         Return ZendevioLanguage.GetLanguageString("TandC_Label", "T and C Agreed : ")
      End Get
   End Property

   Public ReadOnly Property acs_user_id_Label As String
      Get
         Return ZendevioLanguage.GetLanguageString("acs_user_id_Label", "ACS UserID : ")
      End Get
   End Property

   Public ReadOnly Property StripeCustIDTest_Label As String
      Get
         Return ZendevioLanguage.GetLanguageString("StripeCustIDTest_Label", "Stripe Cust ID Test : ")
      End Get
   End Property

   Public ReadOnly Property ZendevioID_Label As String
      Get
         Return ZendevioLanguage.GetLanguageString("ZendevioID_Label", "ZendevioID : ")
      End Get
   End Property

   Public ReadOnly Property ZendevioName_Label As String
      Get
         Return ZendevioLanguage.GetLanguageString("ZendevioName_Label", "Zendevio Name : ")
      End Get
   End Property

   Public ReadOnly Property Title_Label As String
      Get
         Return ZendevioLanguage.GetLanguageString("Title_Label", "Title : ")
      End Get
   End Property

   Public ReadOnly Property Surname_Label As String
      Get
         Return ZendevioLanguage.GetLanguageString("Surname_Label", "Surname : ")
      End Get
   End Property

   Public ReadOnly Property DisplayName_Label As String
      Get
         Return ZendevioLanguage.GetLanguageString("DisplayName_Label", "Display Name : ")
      End Get
   End Property
   ''' <summary>
   ''' Putting the default text in a local variable makes no difference: the lookup and its fallback
   ''' work exactly as in the properties above.
   ''' </summary>
   Public ReadOnly Property AddressLine2_Label As String
      Get
         Dim DefaultString As String = "Address Line 2 : "
         Return ZendevioLanguage.GetLanguageString("AddressLine2_Label", DefaultString)
      End Get
   End Property
   Public ReadOnly Property Password_Label As String
      Get
         Dim DefaultString As String = "Password : "
         Return ZendevioLanguage.GetLanguageString("Password_Label", DefaultString)
      End Get
   End Property
   Public ReadOnly Property ZendevioRole_Label As String
      Get
         Dim DefaultString As String = "Zendevio Role : "
         Return ZendevioLanguage.GetLanguageString("ZendevioRole_Label", DefaultString)
      End Get
   End Property
   Public ReadOnly Property Roles_Placeholder As String
      Get
         Return ZendevioLanguage.GetLanguageString("Roles_Placeholder", "Select role")
      End Get
   End Property
   Public ReadOnly Property CreationType_Label As String
      Get
         Dim DefaultString As String = "Creation Type : "
         Return ZendevioLanguage.GetLanguageString("CreationType_Label", DefaultString)
      End Get
   End Property
   Public ReadOnly Property StripeCustID_Label As String
      Get
         Dim DefaultString As String = "Stripe Cust ID : "
         Return ZendevioLanguage.GetLanguageString("StripeCustID_Label", DefaultString)
      End Get
   End Property
   Public ReadOnly Property Home_ToolTip As String
      Get
         Dim DefaultString As String = "Home to main menu"
         Return ZendevioLanguage.GetLanguageString("Home_ToolTip", DefaultString)
      End Get
   End Property

   Public ReadOnly Property ViewUser_ToolTip As String
      Get
         Dim DefaultString As String = "View User"
         Return ZendevioLanguage.GetLanguageString("ViewUser_ToolTip", DefaultString)
      End Get
   End Property

   Public ReadOnly Property EditUser_ToolTip As String
      Get
         Dim DefaultString As String = "Edit User"
         Return ZendevioLanguage.GetLanguageString("EditUser_ToolTip", DefaultString)
      End Get
   End Property

   Public ReadOnly Property ResetPassword_ToolTip As String
      Get
         Dim DefaultString As String = "Reset Password"
         Return ZendevioLanguage.GetLanguageString("ResetPassword_ToolTip", DefaultString)
      End Get
   End Property

   Public ReadOnly Property ChangeSignin_ToolTip As String
      Get
         Dim DefaultString As String = "Change Signin"
         Return ZendevioLanguage.GetLanguageString("ChangeSignin_ToolTip", DefaultString)
      End Get
   End Property

   Public ReadOnly Property EditPicture_ToolTip As String
      Get
         Dim DefaultString As String = "Edit Picture"
         Return ZendevioLanguage.GetLanguageString("EditPicture_ToolTip", DefaultString)
      End Get
   End Property

   Public ReadOnly Property AddUser_ToolTip As String
      Get
         Dim DefaultString As String = "AddAsync"
         Return ZendevioLanguage.GetLanguageString("AddUser_ToolTip", DefaultString)
      End Get
   End Property

   Public ReadOnly Property FindUser_ToolTip As String
      Get
         Dim DefaultString As String = "Find"
         Return ZendevioLanguage.GetLanguageString("FindUser_ToolTip", DefaultString)
      End Get
   End Property

   Public ReadOnly Property DeleteUser_ToolTip As String
      Get
         Dim DefaultString As String = "DeleteAsync"
         Return ZendevioLanguage.GetLanguageString("DeleteUser_ToolTip", DefaultString)
      End Get
   End Property

   Public ReadOnly Property DisableUser_ToolTip As String
      Get
         Dim DefaultString As String = "DisableAsync"
         Return ZendevioLanguage.GetLanguageString("DisableUser_ToolTip", DefaultString)
      End Get
   End Property

   Public ReadOnly Property EnableUser_ToolTip As String
      Get
         Dim DefaultString As String = "EnableAsync"
         Return ZendevioLanguage.GetLanguageString("EnableUser_ToolTip", DefaultString)
      End Get
   End Property
   Public ReadOnly Property Save_ToolTip As String
      Get
         Dim DefaultString As String = "Save"
         Return ZendevioLanguage.GetLanguageString("Save_ToolTip", DefaultString)
      End Get
   End Property

   Public ReadOnly Property ChangePinAnytime_Label As String
      Get
         Dim DefaultString As String = "(You can change you PIN at any time providing you are logged in)"
         Return ZendevioLanguage.GetLanguageString("ChangePinAnytime_Label", DefaultString)
      End Get
   End Property

   Public ReadOnly Property EnterPinOffline_Label As String
      Get
         Dim DefaultString As String = "Enter a 4 Digit PIN to use when working offline"
         Return ZendevioLanguage.GetLanguageString("EnterPinOffline_Label", DefaultString)
      End Get
   End Property

   Public ReadOnly Property EnterPin_Label As String
      Get
         Dim DefaultString As String = "Enter your 4 Digit Pin"
         Return ZendevioLanguage.GetLanguageString("EnterPin_Label", DefaultString)
      End Get
   End Property

   Public ReadOnly Property ConfirmPin_ToolTip As String
      Get
         Dim DefaultString As String = "Confirm Pin Number"
         Return ZendevioLanguage.GetLanguageString("ConfirmPin_ToolTip", DefaultString)
      End Get
   End Property

   Public ReadOnly Property PinNo_ToolTip As String
      Get
         Dim DefaultString As String = "Pin Number"
         Return ZendevioLanguage.GetLanguageString("PinNo_ToolTip", DefaultString)
      End Get
   End Property

   Public ReadOnly Property WarningTest_Label As String
      Get
         Dim DefaultString As String = "Warning - You are currently working with a Test Database"
         ' This label looks up the key "WarningTest_ToolTip", so its translation lives under that
         ' key.
         Return ZendevioLanguage.GetLanguageString("WarningTest_ToolTip", DefaultString)
      End Get
   End Property

   Public ReadOnly Property NewNotifications_ToolTip As String
      Get
         Dim DefaultString As String = "You have New Notifications"
         Return ZendevioLanguage.GetLanguageString("NewNotifications_ToolTip", DefaultString)
      End Get
   End Property

   Public ReadOnly Property ReadNotifications_ToolTip As String
      Get
         Dim DefaultString As String = "Mark the notification as read"
         Return ZendevioLanguage.GetLanguageString("ReadNotifications_ToolTip", DefaultString)
      End Get
   End Property

#End Region

#Region " Button Visibility "

   ''' <summary>
   ''' Hidden when nothing is selected or the record is already in view mode. For example, the icon
   ''' is True in EditRecord and False in ViewRecord.
   ''' </summary>
   Public ReadOnly Property ShowViewIcon As Boolean
      Get
         If CurrentListViewModel Is Nothing Or DisplayMode = DisplayModeEnum.ViewRecord Then
            Return False
         End If
         Return True
      End Get

   End Property

   ''' <summary>
   ''' Hidden in EditRecord and AddRecord, but still visible in ResetPassword, ChangeSignIn and
   ''' EditPicture, so Edit can be chosen from any of those modes.
   ''' </summary>
   Public ReadOnly Property ShowEditIcon As Boolean
      Get
         If CurrentListViewModel Is Nothing Or DisplayMode = DisplayModeEnum.EditRecord Or DisplayMode = DisplayModeEnum.AddRecord Then
            Return False
         End If
         Return True
      End Get

   End Property

   ''' <summary>
   ''' Does not check the selection. The Add icon therefore shows in the initial ViewRecord state
   ''' even when the list is empty, and it is hidden in AddRecord and the other modes.
   ''' </summary>
   Public ReadOnly Property ShowAddIcon As Boolean
      Get
         If DisplayMode = DisplayModeEnum.ViewRecord Or DisplayMode = DisplayModeEnum.EditRecord Then
            Return True
         End If

         Return False
      End Get

   End Property

   ''' <summary>
   ''' Shown only for a selected contact whose CreationType is exactly "LocalAccount", and never in
   ''' ResetPassword or AddRecord. For example, a "LocalAccount" contact gives True in ViewRecord
   ''' and False once ResetPassword is entered.
   ''' </summary>
   Public ReadOnly Property ShowResetPasswordIcon As Boolean
      Get
         If CurrentListViewModel Is Nothing Then
            Return False
         ElseIf DisplayMode = DisplayModeEnum.ResetPassword Then
            Return False
         ElseIf DisplayMode = DisplayModeEnum.AddRecord Then
            Return False
         ElseIf CurrentListViewModel.CreationType <> "LocalAccount" Then
            Return False
         End If

         Return True
      End Get

   End Property

   ''' <summary>
   ''' Uses the same rules as the reset-password icon. Only ResetPassword and AddRecord hide it, so
   ''' it stays visible while already in ChangeSignIn mode.
   ''' </summary>
   Public ReadOnly Property ShowChangeSigninIcon As Boolean
      Get
         If CurrentListViewModel Is Nothing Then
            Return False
         ElseIf DisplayMode = DisplayModeEnum.ResetPassword Then
            Return False
         ElseIf DisplayMode = DisplayModeEnum.AddRecord Then
            Return False
         ElseIf CurrentListViewModel.CreationType <> "LocalAccount" Then
            Return False
         End If

         Return True
      End Get

   End Property

   ''' <summary>
   ''' Uses the same rules as the reset-password icon. It remains visible while in EditPicture mode
   ''' itself.
   ''' </summary>
   Public ReadOnly Property ShowEditPictureIcon As Boolean
      Get
         If CurrentListViewModel Is Nothing Then
            Return False
         ElseIf DisplayMode = DisplayModeEnum.ResetPassword Then
            Return False
         ElseIf DisplayMode = DisplayModeEnum.AddRecord Then
            Return False
         ElseIf CurrentListViewModel.CreationType <> "LocalAccount" Then
            Return False
         End If

         Return True
      End Get

   End Property

   ''' <summary>
   ''' Needs a selection and either EditRecord or ViewRecord mode. Every other mode hides Delete.
   ''' </summary>
   Public ReadOnly Property ShowDeleteIcon As Boolean
      Get
         If CurrentListViewModel Is Nothing Or (DisplayMode <> DisplayModeEnum.EditRecord And DisplayMode <> DisplayModeEnum.ViewRecord) Then
            Return False
         End If
         Return True
      End Get

   End Property
   ''' <summary>
   ''' Shown only in ViewRecord, for a selected contact whose account is disabled.
   ''' </summary>
   Public ReadOnly Property ShowEnableIcon As Boolean
      Get
         If CurrentListViewModel Is Nothing Then
            Return False
         Else
            Select Case DisplayMode
               Case DisplayModeEnum.ViewRecord
                  If CurrentListViewModel.AccountEnabled Then
                     Return False
                  Else
                     Return True
                  End If
               Case Else
                  Return False
            End Select
         End If
      End Get

   End Property
   ''' <summary>
   ''' Shown only in ViewRecord when the selected account is enabled. Together with ShowEnableIcon,
   ''' exactly one of the two shows for a selected contact in view mode.
   ''' </summary>
   Public ReadOnly Property ShowDisableIcon As Boolean
      Get
         If CurrentListViewModel Is Nothing Or DisplayMode <> DisplayModeEnum.ViewRecord Then
            Return False
         Else
            Select Case True
               Case CurrentListViewModel.AccountEnabled
                  Return True
               Case Else
                  Return False
            End Select
         End If
      End Get

   End Property
   Public ReadOnly Property ShowSaveIcon As Boolean
      Get
         ' ResetPassword shows Save even when Modified is False, which it always is on entry
         ' because the DisplayMode setter clears it.
         Return Modified Or (DisplayMode = DisplayModeEnum.ResetPassword)
      End Get

   End Property
#End Region

#Region " Lookup Lists "

   ''' <summary>
   ''' Each lookup list returns the list exposed by Culture, and this class builds nothing itself.
   ''' </summary>
   Public ReadOnly Property CountryList As List(Of Culture.Country)
      Get
         Return Culture.ZendevioCountryList
      End Get
   End Property

   Public ReadOnly Property NationalityList As List(Of Culture.Nationality)
      Get
         Return Culture.ZendevioNationalityList
      End Get
   End Property

   Public ReadOnly Property LanguageList As List(Of Culture.Language)
      Get
         Return Culture.ZendevioLanguageList
      End Get
   End Property

   Public ReadOnly Property SupportedLanguageList As List(Of Culture.Language)
      Get
         Return Culture.ZendevioSupportedLanguageList
      End Get
   End Property

#End Region

#Region " Thumbnail Picture "

   ''' <summary>
   ''' Holds a captured photo while it waits to be committed. It reaches the contact's Thumbnail
   ''' only when CommitNewPicture copies it there.
   ''' </summary>
   Private m_tb_Preview As Byte()

   Public Property tbPreview As Byte()
      Get
         Return m_tb_Preview
      End Get
      Set(value() As Byte)
         ' The name is raised only when ChangePropertyValue reports a change, so assigning the
         ' same array again raises nothing.
         If ChangePropertyValue(m_tb_Preview, value) Then
            RaisePropertyChanged("tbPreview")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Switches the picture panel between the Choose/Take buttons and the Save/Cancel buttons.
   ''' </summary>
   Private m_PhotoTaken As Boolean

   Public Property PhotoTaken As Boolean
      Get
         Return m_PhotoTaken
      End Get
      Set(value As Boolean)
         ' Both button properties derive from this flag, so they are raised together with it.
         If ChangePropertyValue(m_PhotoTaken, value) Then
            RaisePropertyChanged("PhotoTaken")
            RaisePropertyChanged("ShowChooseTakeBtns")
            RaisePropertyChanged("ShowSaveCancelBtns")
         End If
      End Set
   End Property

#End Region

#Region " Search "

   ''' <summary>
   ''' A value of Nothing makes DoSearchAsync return without querying, but an empty string still
   ''' runs a search.
   ''' </summary>
   Private m_SearchValue As String

   Public Property SearchValue As String
      Get
         Return m_SearchValue
      End Get
      Set(value As String)
         If ChangePropertyValue(m_SearchValue, value) Then
            RaisePropertyChanged("SearchValue")
         End If
      End Set
   End Property

#End Region

#Region " Business Logic "

   ''' <summary>
   ''' A factory that can be overridden. It builds a view model with no model attached, and the
   ''' "Add" command then attaches an empty model.
   ''' </summary>
   Public Overridable Function DoAdd() As ZendevioContactViewModel
      Return New ZendevioContactViewModel(Me, True, Nothing, Nothing, True)
   End Function

   ''' <summary>
   ''' Resets the screen to ViewRecord for each new selection, which also re-raises every visibility
   ''' property and clears Modified. The thumbnail fetch is started and not awaited, so it runs
   ''' synchronously only up to its first await before the base handler is called.
   ''' </summary>
   Public Overrides Async Function CurrentListViewModelChangedAsync(Value As ZendevioContactViewModel) As Task(Of Boolean)
      RaisePropertyChanged("ShowUserDetail")
      DisplayMode = DisplayModeEnum.ViewRecord
      If Value IsNot Nothing Then
         GetThumbnailAsync.Forget
      End If
      Return Await MyBase.CurrentListViewModelChangedAsync(Value)
   End Function
   ''' <summary>
   ''' Keeps the Save icon in step with the Modified flag, because ShowSaveIcon is computed from it.
   ''' </summary>
   Public Overrides Sub ModifiedChanged()
      RaisePropertyChanged("ShowSaveIcon")
   End Sub

#End Region

   Private Function ViewModelCommandCanExecute() As Boolean
      Return True
   End Function

   ''' <summary>
   ''' The command is created on first access from the ICommandFactory resolved through the
   ''' Bootstrapper, then cached. It is stored as Object and cast back to ICommand on each read.
   ''' </summary>
   Private m_ViewModelCommand As Object

   Public ReadOnly Property ViewModelCommand As System.Windows.Input.ICommand
      Get
         If m_ViewModelCommand Is Nothing Then
            Dim factory As Tortenix.Core.ICommandFactory = CType(Tortenix.Core.ViewModels.Bootstrapper.Resolve(GetType(Tortenix.Core.ICommandFactory)), Tortenix.Core.ICommandFactory)
            m_ViewModelCommand = factory.CreateCommandInstance(
                  AddressOf ViewModelCommandExecute,
                  Function() ViewModelCommandCanExecute())
         End If
         Return CType(m_ViewModelCommand, System.Windows.Input.ICommand)
      End Get
   End Property

   ''' <summary>
   ''' Param must be a string naming the action. Cases that read CurrentListViewModel need a
   ''' selected contact, and the icons that send them are hidden when there is none. The async cases
   ''' are started with Forget, so this method returns before they finish.
   ''' </summary>
   Public Sub ViewModelCommandExecute(Param As Object)
      Select Case CType(Param, String)
         Case "DoSearch"
            DoSearchAsync.Forget
         Case "View"
            DisplayMode = DisplayModeEnum.ViewRecord
         Case "Edit"
            DisplayMode = DisplayModeEnum.EditRecord
         Case "Add"
            ' The contact is selected before AddRecord is set, so the visibility properties that
            ' the mode change raises are evaluated against the new contact. Its model starts as
            ' Unchanged, and AddAsync marks it Added only after validation passes.
            Dim NewViewModel As ZendevioContactViewModel = DoAdd()
            NewViewModel.ItemModel = New ZendevioContactModel With {.ObjectState = ObjectStateEnum.Unchanged}
            CurrentListViewModel = NewViewModel
            DisplayMode = DisplayModeEnum.AddRecord
         Case "ResetPassword"
            ' Cleared each time this mode is entered, so a force-reset choice made for an earlier
            ' password change does not carry over.
            CurrentListViewModel.ForcePasswordReset = False
            DisplayMode = DisplayModeEnum.ResetPassword
         Case "ChangeSignin"
            ' Cleared so the sign-in form opens empty rather than showing a value typed earlier.
            CurrentListViewModel.NewSignInEmail = ""
            DisplayMode = DisplayModeEnum.ChangeSignIn
         Case "EditPicture"
            DisplayMode = DisplayModeEnum.EditPicture
            PhotoTaken = False
            ' The PhotoTaken setter raises only on a real change, so this explicit raise refreshes
            ' the view even when PhotoTaken was already False.
            RaisePropertyChanged("PhotoTaken")
         Case "Save"
            If DisplayMode = DisplayModeEnum.AddRecord Then
               AddAsync.Forget
            ElseIf DisplayMode = DisplayModeEnum.EditRecord Then
               ' The screen goes back to ViewRecord with Modified cleared only once validation
               ' and the save have succeeded.
               Dim SaveContact As Func(Of Task) = Async Function()
                                                     If Await UpdateContactAsync() Then
                                                        Modified = False
                                                        DisplayMode = DisplayModeEnum.ViewRecord
                                                     End If
                                                  End Function
               SaveContact().Forget
            ElseIf DisplayMode = DisplayModeEnum.ResetPassword Then
               UpdatePasswordAsync.Forget
               Modified = False
            ElseIf DisplayMode = DisplayModeEnum.ChangeSignIn Then
               UpdateSigninsAsync.Forget
               Modified = False
            ElseIf DisplayMode = DisplayModeEnum.EditPicture Then
               UpdatePictureAsync.Forget
               Modified = False
            End If
         Case "Delete"
            DeleteAsync.Forget
         Case "Enable"
            EnableAsync.Forget
         Case "Disable"
            DisableAsync.Forget
         Case "CopyZendevioID"
            ClipboardSave(CurrentListViewModel.ZendevioIDStr)
         Case "CopyEmailSignIn"
            ClipboardSave(CurrentListViewModel.EmailSignIn)
         Case "CopyPrincipleSignIn"
            ClipboardSave(CurrentListViewModel.UserPrincipalName)
         Case "Home"
            ZendevioContactHomeAction?.Invoke
         Case "ChooseNewPicture"
            ChooseNewPictureAsync.Forget
         Case "TakeNewPicture"
            TakeNewPictureAsync.Forget
         Case "CommitNewPicture"
            ' Copies the previewed photo into the contact's Thumbnail but does not upload it.
            ' Uploading happens on Save in EditPicture mode through UpdatePictureAsync, and
            ' DisplayMode stays EditPicture here.
            If tbPreview IsNot Nothing Then
               CurrentListViewModel.Thumbnail = tbPreview
            End If
            PhotoTaken = False
            RaisePropertyChanged("PhotoTaken")
         Case "CancelNewPicture"
            ' Cancelling just shows the Choose/Take buttons again. tbPreview is left in place, and
            ' Thumbnail keeps its earlier value.
            DisplayMode = DisplayModeEnum.EditPicture
            PhotoTaken = False
            RaisePropertyChanged("PhotoTaken")
      End Select
   End Sub

   ''' <summary>
   ''' Saves the selection in a local variable so that a later change of selection cannot redirect
   ''' the result. The proxy call runs through Task.Run. On success, the loaded bytes replace the
   ''' thumbnail and the contact's Modified flag is cleared, so loading a picture does not count as
   ''' an edit. On failure, the existing thumbnail is kept.
   ''' </summary>
   Private Async Function GetThumbnailAsync() As Task
      Dim SelectedViewModel As ZendevioContactViewModel = CurrentListViewModel
      If SelectedViewModel IsNot Nothing Then
         SelectedViewModel.NewThumbnail = False
         If ZendevioADProxy IsNot Nothing Then
            Dim ReplyContext As ServerObjectReplyContext(Of Byte()) = Await Task.Run(Async Function() Await ZendevioADProxy.GetUserThumbnailAsync(SelectedViewModel.ZendevioID))
            If ReplyContext.Success = True Then
               ' A success with no picture sets Thumbnail to Nothing, so a picture from the
               ' previously shown contact does not remain.
               If ReplyContext.ReplyObject Is Nothing Then
                  SelectedViewModel.Thumbnail = Nothing
               Else
                  SelectedViewModel.Thumbnail = ReplyContext.ReplyObject
               End If
               SelectedViewModel.Modified = False
            End If
         End If
      End If
   End Function

   ''' <summary>
   ''' Searches 20 contacts per page, starting at page 1, using a new ZendevioADProxy rather than
   ''' the property. A failed first request shows an error but still clears the selection and moves
   ''' on to the paging loop below.
   ''' </summary>
   Public Overridable Async Function DoSearchAsync() As Task

      If SearchValue Is Nothing Then
         Exit Function
      End If

      Dim take As Integer = 20
      Dim page As Integer = 1
      Dim prox As New Zendevio.DataProxy.ZendevioADProxy
      Dim replyContext As ServerModelListReplyContext(Of ZendevioContactModel) = Await prox.SearchUsersAsync(SearchValue, ZendevioContactReadEnum.All, take, page)
      If replyContext.Success Then
         ' The list is cleared only after a successful first reply, so on failure the previous
         ' results stay in place.
         VmList.Clear()

         For Each mod1 As ZendevioContactModel In replyContext.ModelList
            ' Each model is marked Unchanged before it is wrapped, so freshly loaded contacts
            ' start with no pending object state.
            mod1.ObjectState = ObjectStateEnum.Unchanged
            Dim vm As New ZendevioContactViewModel(Me, True, mod1, Nothing, True)

         Next
         RaisePropertyChanged("vmList")
      Else
         DisplayErrorMessage("Error Get Users", replyContext.ErrorContext.Message)
      End If
      CurrentListViewModel = Nothing
      ' Keeps requesting further pages while the list holds fewer than 20 contacts. page is
      ' incremented before each request, so the first extra request asks for page 2.
      Do While VmList.Count < take
         page += 1
         'We didnt find enough records to fill the page, so add some more until we can fill it (or we run out of records)
         Dim replyContext2 As ServerModelListReplyContext(Of ZendevioContactModel) = Await prox.SearchUsersAsync(SearchValue, ZendevioContactReadEnum.All, take, page)
         ' An empty page means the server has no more matches, and the loop ends.
         If replyContext2.ModelList.Count = 0 Then
            Exit Do
         Else
            For Each mod1 As ZendevioContactModel In replyContext2.ModelList
               Dim vm As New ZendevioContactViewModel(Me, True, mod1, Nothing, True)
            Next
         End If
      Loop
      ' Runs once, after every page has been processed.
      RefreshCollectionList()

   End Function

   ''' <summary>
   ''' Returns True only when both validation and SaveDataAsync succeed. The Save command uses that
   ''' result to return to ViewRecord, and ZendevioContactChangedAction fires only on that path.
   ''' </summary>
   Private Async Function UpdateContactAsync() As Task(Of Boolean)
      If Await ValidateUserAsync() Then
         Dim ReplyContext As ServerReplyContext = Await CurrentListViewModel.SaveDataAsync
         If ReplyContext.Success Then
            If ZendevioContactChangedAction IsNot Nothing Then
               ZendevioContactChangedAction.Invoke
            End If
            Return True
         Else
            DisplayErrorMessage("Update Zendevio Profile", ReplyContext.ErrorContext.Message)
            Return False
         End If
      Else
         Return False
      End If
   End Function

   ''' <summary>
   ''' Runs three checks in order (the two entries match, the password is not empty, the password
   ''' passes the pattern) and stops at the first one that fails. In VB string comparison Nothing
   ''' equals "", so a password of Nothing is reported as required. On failure the mode stays
   ''' ResetPassword so the user can try again.
   ''' </summary>
   Private Async Function UpdatePasswordAsync() As Task
      If CurrentListViewModel.Password1 <> CurrentListViewModel.Password2 Then
         DisplayErrorMessage("Update Zendevio Password", "Passwords must match")
      Else
         If CurrentListViewModel.Password1 = "" Then
            DisplayErrorMessage("Update Zendevio Password", "Passwords Required")
         Else
            ' The anchored pattern needs a lowercase letter, an uppercase letter, a digit and at
            ' least 8 characters, so the match count is either 0 or 1. For example, "Passw0rd1"
            ' gives 1, while "password1" gives 0 because it has no uppercase letter.
            Dim NoOfMatches As Integer = Regex.Matches(CurrentListViewModel.Password1, "^((?=.*[a-z])(?=.*[A-Z])(?=.*[0-9]).{8,})$").Count
            If NoOfMatches = 0 Then
               DisplayErrorMessage("Update Zendevio Password", "Password must at least be 8 characters long, contain 1 Uppercase Letter, 1 Lowercase Letter and 1 Number")
            Else
               Dim prox As New Zendevio.DataProxy.ZendevioADProxy
               ' The ForcePasswordReset choice from the form is sent together with the new
               ' password, and the contact is identified by ZendevioID.
               Dim replyContext As ServerReplyContext = Await prox.ResetUserPasswordAsync(CurrentListViewModel.ZendevioID, CurrentListViewModel.Password1, CurrentListViewModel.ForcePasswordReset)
               If replyContext.Success = False Then
                  DisplayErrorMessage("Update Zendevio Password", replyContext.ErrorContext.Message)
               Else
                  DisplayMode = DisplayModeEnum.ViewRecord
               End If
            End If
         End If
      End If
   End Function

   ''' <summary>
   ''' Saves the selection before the first await, so both server calls and the model replacement
   ''' apply to the same contact. If the sign-in update fails, the mode stays ChangeSignIn.
   ''' </summary>
   Private Async Function UpdateSigninsAsync() As Task
      Dim SelectedViewModel As ZendevioContactViewModel = CurrentListViewModel
      Dim prox As New Zendevio.DataProxy.ZendevioADProxy
      Dim replyContext As ServerReplyContext = Await prox.UpdateUserSignInAsync(SelectedViewModel.ZendevioID, SelectedViewModel.NewSignInEmail)
      If replyContext.Success = False Then
         DisplayErrorMessage("Update Zendevio Signin", replyContext.ErrorContext.Message)
      Else
         ' The mode returns to ViewRecord before the reload, so a failed reload shows an error
         ' while the view mode is already showing.
         DisplayMode = DisplayModeEnum.ViewRecord
         'Get the new users details using the new signin
         Dim replyContext2 As ServerModelReplyContext(Of ZendevioContactModel) = Await prox.GetUserByIDAsync(SelectedViewModel.ZendevioID, ZendevioContactReadEnum.All)
         If replyContext2.Success = True Then
            SelectedViewModel.ItemModel = replyContext2.Model
            ' An empty property name signals that every property has changed, so all bindings on
            ' this collection refresh after the model is swapped.
            RaisePropertyChanged("")
         Else
            DisplayErrorMessage("Error Get User", replyContext2.ErrorContext.Message)
         End If
      End If
   End Function

   ''' <summary>
   ''' Expects the selected contact to have a Thumbnail. Pictures over 100000 bytes go through
   ''' ResizeImageAsync before upload. For example, a 250000-byte image is resized, while a
   ''' 90000-byte image is sent as it is.
   ''' </summary>
   Private Async Function UpdatePictureAsync() As Task
      Dim Picture() As Byte = CurrentListViewModel.Thumbnail
      If Picture.Length > 100000 Then
         Picture = Await Bootstrapper.PlatformHelper.ResizeImageAsync(Picture)
      End If
      ' The picture is uploaded through the ZendevioADProxy property. The search and password
      ' paths create a new proxy instead.
      Dim ReplyContext As ServerReplyContext = Await ZendevioADProxy.UpdateUserThumbnailAsync(CurrentListViewModel.ZendevioID, Picture)
      If ReplyContext.Success = False Then
         DisplayErrorMessage("Update Picture", ReplyContext.ErrorContext.Message)
      End If
   End Function

   ''' <summary>
   ''' Marks the model Added only after validation passes, then saves it. On failure the mode stays
   ''' AddRecord, so the user can correct the entries and save again.
   ''' </summary>
   Private Async Function AddAsync() As Task
      If Await ValidateUserAsync() Then
         CurrentListViewModel.ItemModel.ObjectState = ObjectStateEnum.Added
         Dim ReplyContext As ServerReplyContext = Await CurrentListViewModel.SaveDataAsync
         If ReplyContext.Success = False Then
            DisplayErrorMessage("Update Zendevio Profile", ReplyContext.ErrorContext.Message)
         Else
            DisplayMode = DisplayModeEnum.ViewRecord
         End If
      End If
   End Function

   ''' <summary>
   ''' Asks for confirmation with the synchronous Question, unlike enable and disable, which await
   ''' QuestionAsync. After a successful delete the list is rebuilt through DoSearchAsync, which
   ''' returns without refreshing when SearchValue is Nothing.
   ''' </summary>
   Private Async Function DeleteAsync() As Task

      If Question("DeleteAsync User", "Do you really want to delete this user?") Then
         CurrentListViewModel.ItemModel.MarkAllAsDeleted()
         Dim ReplyContext As ServerReplyContext = Await CurrentListViewModel.SaveDataAsync

         If ReplyContext.Success Then
            Await DoSearchAsync()
         Else
            DisplayErrorMessage("Delete Zendevio Profile", ReplyContext.ErrorContext.Message)
         End If

      End If

   End Function

   ''' <summary>
   ''' Saves the selection before awaiting the question dialog. On success it updates AccountEnabled
   ''' locally instead of reloading, and clears Modified because the server already holds that
   ''' state. It then raises both icon properties, since they are computed from AccountEnabled.
   ''' </summary>
   Private Async Function DisableAsync() As Task
      Dim SelectedViewModel As ZendevioContactViewModel = CurrentListViewModel
      If Await QuestionAsync("Disable User", "Do you really want to Disable this user?") Then
         Dim ReplyContext As ServerReplyContext = Await ZendevioADProxy.DisableUserAsync(SelectedViewModel.ZendevioID)
         If ReplyContext.Success = False Then
            DisplayErrorMessage("Disable User", ReplyContext.ErrorContext.Message)
         Else
            SelectedViewModel.AccountEnabled = False
            SelectedViewModel.Modified = False
            RaisePropertyChanged("ShowDisableIcon")
            RaisePropertyChanged("ShowEnableIcon")
         End If


      End If
   End Function

   ''' <summary>
   ''' Mirrors DisableAsync: it confirms first, calls the proxy, and on success sets AccountEnabled
   ''' to True, clears Modified and refreshes both icons.
   ''' </summary>
   Private Async Function EnableAsync() As Task
      Dim SelectedViewModel As ZendevioContactViewModel = CurrentListViewModel
      If Await QuestionAsync("Enable User", "Do you really want to Enable this user?") Then
         Dim ReplyContext As ServerReplyContext = Await ZendevioADProxy.EnableUserAsync(SelectedViewModel.ZendevioID)
         If ReplyContext.Success = False Then
            DisplayErrorMessage("Enable User", ReplyContext.ErrorContext.Message)
         Else
            SelectedViewModel.AccountEnabled = True
            SelectedViewModel.Modified = False
            RaisePropertyChanged("ShowDisableIcon")
            RaisePropertyChanged("ShowEnableIcon")
         End If


      End If
   End Function

   ''' <summary>
   ''' Collects every problem into one message, shows it once, and returns True only when there is
   ''' nothing to report. Modes other than AddRecord and EditRecord skip all checks and return True.
   ''' Messages are mostly separated by trailing spaces, and a line break is added only before the
   ''' email and password messages.
   ''' </summary>
   Public Async Function ValidateUserAsync() As Task(Of Boolean)
      Dim Msg As String = ""
      Dim prox As New Zendevio.DataProxy.ZendevioADProxy
      If DisplayMode = DisplayModeEnum.AddRecord Or DisplayMode = DisplayModeEnum.EditRecord Then
         ' Because Nothing equals "" in VB, a name of Nothing also gets the "assign a name"
         ' message.
         If CurrentListViewModel.ZendevioName = "" Then
            Msg += "Please assign a Zendevio Name to this User"
         Else
            Dim ReplyContext As ServerModelListReplyContext(Of ZendevioContactModel) = Await prox.GetZendevioContactByZendevioNameAsync(CurrentListViewModel.ZendevioName)
            If Not ReplyContext.Success Then
               Msg += ReplyContext.ErrorContext.Message + " "
            Else
               If ReplyContext.ModelList.Count > 0 Then
                  ' Only the first match is compared. A match with the same ZendevioID is the
                  ' contact itself, so saving an edit with its unchanged name passes this check.
                  If ReplyContext.ModelList(0).ZendevioID <> CurrentListViewModel.ZendevioID Then
                     Msg += "The Zendevio Name is already in use by another user "
                  End If
               End If
            End If
         End If
      End If

      If DisplayMode = DisplayModeEnum.AddRecord Then
         ' Only a new contact is checked for a sign-in already in use. Any returned match counts
         ' as a conflict.
         Dim ReplyContext As ServerModelListReplyContext(Of ZendevioContactModel) = Await prox.GetUserBySignInAsync(CurrentListViewModel.EmailSignIn, ZendevioContactReadEnum.EmailSignIn)
         If ReplyContext.Success Then
            If ReplyContext.ModelList.Count > 0 Then
               Msg += "A Zendevio Account already exists for this Sign In "
            End If
         Else
            Msg += ReplyContext.ErrorContext.Message + " "
         End If
      End If

      If DisplayMode = DisplayModeEnum.AddRecord Or DisplayMode = DisplayModeEnum.EditRecord Then
         If CurrentListViewModel.Surname = "" Then
            Msg += "Missing Surname "
         End If
      End If

      If DisplayMode = DisplayModeEnum.AddRecord Then
         ' Only new contacts have their email sign-in checked here. The invalid value is included
         ' in the message so the user can see what was rejected.
         If CoreFunctions.ValidEmail(CurrentListViewModel.EmailSignIn) = False Then
            If Msg <> "" Then
               Msg += ControlChars.NewLine
            End If
            Msg += "Invalid Email : " + CurrentListViewModel.EmailSignIn + " "
         End If
      End If

      If DisplayMode = DisplayModeEnum.AddRecord Then
         ' Any exception raised during the password checks adds "Invalid Password" instead of
         ' propagating, so validation always ends with a message rather than a throw.
         Try
            If CurrentListViewModel.Password = "" Then
               If Msg <> "" Then
                  Msg += ControlChars.NewLine
               End If
               Msg += "Password Required "
            Else
               ' Uses the same pattern as UpdatePasswordAsync, so the two paths accept exactly the
               ' same passwords.
               Dim NoOfMatches As Integer = Regex.Matches(CurrentListViewModel.Password, "^((?=.*[a-z])(?=.*[A-Z])(?=.*[0-9]).{8,})$").Count
               If NoOfMatches = 0 Then
                  If Msg <> "" Then
                     Msg += ControlChars.NewLine
                  End If
                  Msg += "Password must at least be 8 characters long, contain 1 Uppercase Letter, 1 Lowercase Letter and 1 Number"
               End If
            End If
         Catch ex As Exception
            Msg += "Invalid Password"
         End Try

      End If

      If Msg <> "" Then
         DisplayErrorMessage("Validate User ", Msg)
         Return False
      Else
         Return True
      End If
   End Function

   ''' <summary>
   ''' A picture chosen from storage goes straight into Thumbnail, without the preview step that
   ''' camera photos use. A cancelled pick or empty content leaves the current picture unchanged,
   ''' and uploading still needs Save.
   ''' </summary>
   Private Async Function ChooseNewPictureAsync() As Task

      Dim pi As StorageFile = Await Bootstrapper.PlatformHelper.GetImageFromStorageAsync()
      If pi IsNot Nothing Then
         If pi.Content IsNot Nothing Then
            If pi.Content.Length > 0 Then
               CurrentListViewModel.Thumbnail = pi.Content
            End If
         End If

      End If

   End Function

   ''' <summary>
   ''' A camera photo goes into tbPreview, and setting PhotoTaken switches to the Save/Cancel
   ''' buttons. A Nothing or empty result leaves both unchanged.
   ''' </summary>
   Private Async Function TakeNewPictureAsync() As Task

      Dim PictureBytes As Byte() = Await Bootstrapper.PlatformHelper.TakePictureAsync()
      If PictureBytes IsNot Nothing Then
         If PictureBytes.Length > 0 Then
            tbPreview = PictureBytes
            PhotoTaken = True
         End If
      End If


   End Function

   ''' <summary>
   ''' Loads a single contact by ID. Only a successful reply with a model replaces the list with
   ''' that one contact, and otherwise the list is left as it is. The reply is returned in both
   ''' cases, so callers can inspect any failure.
   ''' </summary>
   Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
      Dim replyContext As New ServerModelReplyContext(Of ZendevioContactModel)

      Using dataProxy As New ZendevioContactProxy(UseMaster)
         replyContext = Await dataProxy.GetZendevioContactAsync(ID)
      End Using

      If replyContext.Success AndAlso replyContext.Model IsNot Nothing Then
         VmList.Clear()
         Dim vm As New ZendevioContactViewModel(Me, True, replyContext.Model, Nothing, True)
         ' The data load is awaited before lookups and refresh run, so the refreshed list contains
         ' a fully loaded contact.
         Await vm.InitialiseDataloadAsync
         If Not IsDependancyViewModel Then
            'As this is not being called from a Dependant Collection
            LookupsLoaded = Await LoadLookupsAsync()
         End If

         RefreshCollectionList()
         RaisePropertyChanged("vmList")
         RaisePropertyChanged("vmFilteredList")
      End If

      Return replyContext
   End Function


   ''' <summary>
   ''' Offset 0 replaces the list, and any other offset appends to it. For example, Offset 0 with
   ''' Take 50 loads the first 50 contacts, and Offset 50 with Take 50 adds the next 50. The list is
   ''' loaded while the proxy is still inside its Using block.
   ''' </summary>
   Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
      Dim replyContext As ServerModelListReplyContext(Of ZendevioContactModel)

      Using dataProxy As New ZendevioContactProxy(UseMaster)
         replyContext = Await dataProxy.GetZendevioContactListAsync(False, Offset, Take)
         Await LoadListAsync(replyContext, Offset = 0)
         Return replyContext.ToServerReplyContext
      End Using
   End Function

   ''' <summary>
   ''' Always replaces the list, because LoadListAsync clears by default, and returns the full model
   ''' reply rather than a plain context. Lookups are loaded only when this collection is not a
   ''' dependency.
   ''' </summary>
   Public Async Function GetItemsByZendevioNameAsync(ZendevioName As String) As Task(Of ServerModelListReplyContext(Of ZendevioContactModel))
      Dim ReplyContext As ServerModelListReplyContext(Of ZendevioContactModel)

      Using DataProxy As New ZendevioContactProxy(UseMaster)
         ReplyContext = Await DataProxy.GetZendevioContactByZendevioNameAsync(ZendevioName)
      End Using
      Await LoadListAsync(ReplyContext)
      If Not IsDependancyViewModel Then
         'As this is not being called from a Dependent Collection
         LookupsLoaded = Await LoadLookupsAsync()
      End If
      Return ReplyContext
   End Function


   ''' <summary>
   ''' On failure the list is left untouched, but RefreshCollectionList still runs. Each contact is
   ''' awaited through InitialiseDataloadAsync in turn before the next one is built.
   ''' </summary>
   Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ZendevioContactModel), Optional ByVal ClearList As Boolean = True) As Task
      If ServerReply.Success Then
         If ClearList Then
            VmList.Clear()
         End If

         For Each item As ZendevioContactModel In ServerReply.ModelList
            Dim vm = New ZendevioContactViewModel(Me, True, item, Nothing, True)
            Await vm.InitialiseDataloadAsync
         Next
         RaisePropertyChanged("vmList")
         RaisePropertyChanged("vmFilteredList")
      End If

      RefreshCollectionList()
   End Function

   ''' <summary>
   ''' Each contact's data load and linked tables are awaited one at a time, in list order. An empty
   ''' ItemList only refreshes the collection.
   ''' </summary>
   Public Async Function LoadDependantListAsync(ItemList As List(Of ZendevioContactModel)) As Task
      Dim vm As ZendevioContactViewModel

      For Each item In ItemList

         ' Items are matched by ZendevioID. A match has its model replaced and is not recreated,
         ' and items missing from ItemList are not removed.
         vm = VmList.Where(Function(x) x.ZendevioID = item.ZendevioID).FirstOrDefault
         If vm Is Nothing Then
            vm = New ZendevioContactViewModel(Me, True, item, Nothing, True)
         Else
            vm.ItemModel = item
         End If
         Await vm.InitialiseDataloadAsync
         Await vm.GetLinkedTablesAsync
      Next


      RefreshCollectionList()
   End Function

   ''' <summary>
   ''' Works in four phases. Pending models are sent in one batch, and a failure returns straight
   ''' away. Then each added, modified or deleted item runs its after-update hook, and
   ''' UpdateProgress is raised by one. Next, every item runs its after-process hook and has
   ''' Modified cleared. Finally, pending changes are accepted and deleted items are removed.
   ''' </summary>
   Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
      Dim replyContext As New ServerReplyContext
      Dim itemlist As List(Of ZendevioContactModel) = (From obj As ZendevioContactViewModel In VmList Where obj.ItemModelBase IsNot Nothing AndAlso obj.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select obj.ItemModel).ToList()


      If itemlist.Count > 0 Then

         Using contactproxy As New ZendevioContactProxy(UseMaster)
            replyContext = Await contactproxy.UpdateZendevioContactListAsync(itemlist)
         End Using
         If Not replyContext.Success Then Return replyContext

      End If


      If replyContext.Success Then
         'Now run any user code that is requied to run with each updated item
         For Each vm As ZendevioContactViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
            replyContext = Await vm.AfterUpdateUserCodeAsync
            If replyContext.Success = False Then
               Return replyContext
            End If
         Next

         If ParentUpdateableViewModel IsNot Nothing Then
            ParentUpdateableViewModel.UpdateProgress += 1
         End If
      End If
      'Now run any user code that is requied to run with each proccessed updated item
      For Each vm As ZendevioContactViewModel In VmList
         replyContext = Await vm.AfterUpdateProcessUserCodeAsync
         If replyContext.Success Then
            vm.Modified = False
         Else
            Return replyContext
         End If
      Next

      ' Now remove any items that are pending deletion
      For Each vm As ZendevioContactViewModel In (From obj As ZendevioContactViewModel In VmList Where obj.ItemModelBase IsNot Nothing AndAlso obj.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
         vm.ItemModelBase.AcceptAllChanges()
         If vm.ItemModelBase.ObjectState = ObjectStateEnum.Deleted Then
            'Remove the deleted item from the collection
            VmList.Remove(vm)
         End If
      Next

      Return replyContext
   End Function

   ''' <summary>
   ''' There are no lookups to load, so it reports True at once, and callers set LookupsLoaded to
   ''' True.
   ''' </summary>
   Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)


      Return Await Task.FromResult(True)
   End Function

End Class
