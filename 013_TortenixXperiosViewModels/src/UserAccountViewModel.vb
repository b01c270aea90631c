' Wraps one user account record for data binding. Each editable property reads from ItemModel and,
' when set, writes through ChangePropertyValue, raises change notifications, marks the model, this
' item and any attached parent collection as modified, and then calls PropertyModified with the
' old value. Next to each field are _Label, _ToolTip, _Visible and _Formatted companions; these
' first ask overridable user-code hooks and otherwise fall back to language strings or view-mode
' rules. The read-only UserID_* members show details of the linked user, read through
' UserID_UserLK, and the choice list comes from the parent collection or from LoadLookupsAsync.
' GetItemAsync loads the record through UserAccountProxy, SaveDataAsync writes it back between
' before and after hooks, and PropertyModified refreshes dependent properties and starts a
' background save when an email flag changes on a loaded record.
Imports System.ComponentModel
Imports System.IO
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class UserAccountViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Rebuilt on every read: GetEnumList pairs each AccountTypeEnum member with its text, and the
    ''' pairs are ordered by that text rather than by numeric value, so a bound list shows the types
    ''' by name.
    ''' </summary>
    Public ReadOnly Property AccountTypeEnums As IEnumerable(Of KeyValuePair(Of UserAccountModel.AccountTypeEnum, String))
        Get
            Return CoreFunctions.GetEnumList(Of UserAccountModel.AccountTypeEnum)().OrderBy(Function(x) x.Value)
        End Get
    End Property

    Public Property SelectedAccountType As KeyValuePair(Of UserAccountModel.AccountTypeEnum, String)
        Get
            ' Matches the stored integer code against each enum key; when no key matches,
            ' FirstOrDefault yields the default pair, so a bound selector shows nothing chosen.
            Return AccountTypeEnums.Where(Function(x) CInt(x.Key) = AccountType).FirstOrDefault
        End Get
        Set(value As KeyValuePair(Of UserAccountModel.AccountTypeEnum, String))
            ' Goes through the AccountType setter, so the model write, the modified flags and
            ' PropertyModified all run exactly as if AccountType had been set directly.
            AccountType = CInt(value.Key)
        End Set
    End Property

#Region " Constructors "

    ''' <summary>
    ''' All fields are assigned before InitialiseViewModel runs, so initialisation already sees the
    ''' parent, the model, the lookup view model and the attach flag; ParentViewModel is read with
    ''' ?., so a Nothing collection leaves it Nothing.
    ''' </summary>
    Public Sub New(ParentCollection As UserAccountViewModelCollection,
                   Attach As Boolean,
                   ItemModel As IBaseModel,
                   Optional LKViewModel As ILKBaseViewModel = Nothing,
                   Optional ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        ' Attach must only be True with a non-null collection, because the item adds itself to
        ' that collection's VmList here; an attached item also flags the collection as modified on
        ' every property set.
        If Attach Then Me.ParentCollection.VmList.Add(Me)

        ' ItemTypeDsc is set before InitialiseViewModel, which runs last so it sees every value
        ' assigned above.
        Me.ItemTypeDsc = "UserAccounts"
        Me.InitialiseViewModel()
    End Sub

#End Region

#Region "Properties to hide/expose to Xaml"

#End Region

#Region " iTableUser "

    ''' <summary>
    ''' Typed view of ParentListCollection. It is Nothing for a standalone item, and several members
    ''' test it to choose between the collection's shared lookups and this item's own.
    ''' </summary>
    Public ReadOnly Property ParentCollection As UserAccountViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Shadows the base ItemModel with the concrete model type. Reads and writes go straight to
    ''' ItemModelBase, so assigning a model raises no notifications and runs none of the property
    ''' setters or PropertyModified.
    ''' </summary>
    Public Shadows Property ItemModel As UserAccountModel
        Get
            Return ItemModelBase
        End Get
        Set(value As UserAccountModel)
            ItemModelBase = value
        End Set
    End Property

    ' User interface properties

    Public ReadOnly Property AccountType_Formatted As String
        Get
            Dim ReturnValue As String = ""
            ' UserGetFormattedValue gets the first say; the override in this class has no case for
            ' AccountType, so the base hook decides. Only when it returns False are the codes 0 to
            ' 5 mapped to names here, and any other code gives an empty string.
            If Not UserGetFormattedValue("AccountType", ReturnValue) Then
                Select Case AccountType
                    Case 0
                        ReturnValue = "Zendevio"
                    Case 1
                        ReturnValue = "MS 365"
                    Case 2
                        ReturnValue = "GMail"
                    Case 3
                        ReturnValue = "X"
                    Case 4
                        ReturnValue = "Facebook"
                    Case 5
                        ReturnValue = "LinkedIN"
                    Case Else
                        ReturnValue = ""
                End Select
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute ties this property to the AccountType column of tblUserAccount. In the
    ''' designer the getter returns 0 so bound controls have a value.
    ''' </summary>
    <VSEditor("tblUserAccount", "AccountType")>
    Public Property AccountType As Integer?
        Get
            If Bootstrapper.IsDesignMode Then Return 0

            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.AccountType
            End If
        End Get
        Set(value As Integer?)
            ' Assigning Nothing is ignored rather than clearing the type, and with no model there
            ' is nothing to write to.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim prevValue As Integer? = ItemModel.AccountType
            ' ChangePropertyValue writes the model field and returns True only when it actually
            ' changed; only then are AccountType and its formatted text re-announced to bindings.
            If ChangePropertyValue(ItemModel.AccountType, value.Value, NameOf(AccountType)) Then
                RaisePropertyChanged(NameOf(AccountType))
                RaisePropertyChanged(NameOf(AccountType_Formatted))
            End If

            ' These steps sit outside the If, so every assignment, even one that repeats the
            ' current value, marks the model, this item and an attached parent collection as
            ' modified and calls PropertyModified with the previous value.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' For AccountType, PropertyModified raises ReadEmail_Visible, SendEmail_Visible and
            ' Email_Visible before passing on to the base.
            PropertyModified(NameOf(AccountType), prevValue)
        End Set
    End Property

    Public ReadOnly Property AccountType_Label As String
        Get
            Dim ReturnValue As String = ""
            ' A label from the user-code hook wins; otherwise the language string keyed
            ' AccountType is used, with Account Type as the fallback text.
            If Not UserGetLabelDsc("AccountType", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("AccountType", "Account Type")
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property AccountType_Visible As Boolean
        Get
            ' Visibility is decided in layers. The user-code hook may force Hide or Show. When it
            ' returns Notspecified, Default view mode hides the field for code 0 and shows it for
            ' every other code, and any other view mode shows it. Any other hook result hides it.
            Select Case UserCodeCheckVisibility(NameOf(AccountType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Default
                            Select Case AccountType
                                Case 0
                                    Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AccountType_Zendevio_Visible As Boolean
        Get
            ' Each per-type flag asks the hook under a name of its own. The override in this class
            ' handles only LastLogin and Expires, so these names go to the base hook, and a
            ' Notspecified result shows the option.
            Select Case UserCodeCheckVisibility("AccountType_Zendevio")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AccountType_MS365_Visible As Boolean
        Get
            ' Same rule as the Zendevio flag, keyed AccountType_MS365, so user code can hide this
            ' one choice without affecting the others.
            Select Case UserCodeCheckVisibility("AccountType_MS365")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AccountType_GMail_Visible As Boolean
        Get
            ' Keyed AccountType_GMail; Hide or Show from the hook wins, otherwise the option is
            ' shown.
            Select Case UserCodeCheckVisibility("AccountType_GMail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AccountType_X_Visible As Boolean
        Get
            ' Keyed AccountType_X; follows the same hook-first rule as the other per-type flags.
            Select Case UserCodeCheckVisibility("AccountType_X")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AccountType_FaceBook_Visible As Boolean
        Get
            ' Keyed AccountType_FaceBook with that capitalisation, which is the name user code
            ' must match to hide it.
            Select Case UserCodeCheckVisibility("AccountType_FaceBook")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AccountType_LinkedIN_Visible As Boolean
        Get
            ' Keyed AccountType_LinkedIN; an unrecognised hook result hides the option, as it does
            ' for the others.
            Select Case UserCodeCheckVisibility("AccountType_LinkedIN")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AccountType_ToolTip As String
        Get
            ' A tooltip from UserDefinedToolTip is kept unless it is empty. VB string equality
            ' treats Nothing as equal to an empty string, so a Nothing result also falls back to
            ' the language string.
            Dim ReturnValue As String = UserDefinedToolTip("AccountType")
            If ReturnValue = "" Then ReturnValue = XperiosLanguage.GetLanguageString("AccountType_ToolTip", "Enter Account Type")
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Expires_Formatted As String
        Get
            Dim ReturnValue As String = ""
            ' The override of UserGetFormattedValue handles Expires and returns True in both of
            ' its branches, so the text comes from there: the N/A label when no date is set,
            ' otherwise the culture's general short date and time.
            If Not UserGetFormattedValue("Expires", ReturnValue) Then
                If Expires.HasValue Then ReturnValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Expires)
            End If
            Return ReturnValue
        End Get
    End Property

    <VSEditor("tblUserAccount", "Expires")>
    Public Property Expires As Date?
        Get
            ' The designer gets a fixed placeholder date so layouts have something to render.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            If ItemModel Is Nothing Then
                Return Nothing
            ElseIf ItemModel.Expires Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.Expires
            End If
        End Get
        Set(value As Date?)
            ' Unlike AccountType, Nothing is accepted here and clears the expiry; only a missing
            ' model stops the write.
            If ItemModel Is Nothing Then Exit Property

            Dim prevValue As Date? = ItemModel.Expires
            If ChangePropertyValue(ItemModel.Expires, value, NameOf(Expires)) Then
                RaisePropertyChanged(NameOf(Expires))
                RaisePropertyChanged(NameOf(Expires_Formatted))
                ' Expires_Visible is re-announced with the value; StatusIcon_Visible is raised
                ' separately by PropertyModified.
                RaisePropertyChanged(NameOf(Expires_Visible))
            End If

            ' As in every setter here, the modified flags and PropertyModified run even when the
            ' value was unchanged, so assigning the same date still re-announces
            ' StatusIcon_Visible.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(Expires), prevValue)
        End Set
    End Property

    Public ReadOnly Property Expires_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Expires", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("Expires", "Expires")
            Return ReturnValue
        End Get
    End Property

    Public Property Expires_IsChecked As Boolean
        Get
            ' Drives an optional-date checkbox that is ticked exactly when Expires holds a value.
            Return Expires.HasValue
        End Get
        Set(value As Boolean)
            ' The previous ticked state is captured before Expires changes, so that
            ' PropertyModified receives the old checkbox value.
            Dim hasValue As Boolean = Expires.HasValue
            If value Then
                ' Ticking stores today's date at midnight, which replaces any existing date even
                ' if the box was already ticked; unticking clears it. Both go through the Expires
                ' setter, so its notifications and PropertyModified run first.
                Expires = Date.Now.Date
            Else
                Expires = Nothing
            End If
            RaisePropertyChanged(NameOf(Expires_IsChecked))
            RaisePropertyChanged(NameOf(Expires_Visible))

            ' A second PropertyModified call, under the checkbox's own name, follows the one made
            ' by the Expires setter; the override has no case for this name, so it only reaches
            ' the base.
            PropertyModified(NameOf(Expires_IsChecked), hasValue)
        End Set
    End Property

    Public ReadOnly Property Expires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Expires))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Default
                            If Expires Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Expires_ToolTip As String
        Get
            ' Same empty-or-Nothing fallback as the other tooltips, keyed Expires_ToolTip.
            Dim ReturnValue As String = UserDefinedToolTip("Expires")
            If ReturnValue = "" Then ReturnValue = XperiosLanguage.GetLanguageString("Expires_ToolTip", "Enter Expires")
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property LastLogin_Formatted As String
        Get
            Dim ReturnValue As String = ""
            ' The override formats LastLogin itself and returns True. It gives the Never label
            ' when no login is recorded and the general short date and time otherwise.
            If Not UserGetFormattedValue("LastLogin", ReturnValue) Then
                If LastLogin.HasValue Then ReturnValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastLogin)
            End If
            Return ReturnValue
        End Get
    End Property

    <VSEditor("tblUserAccount", "LastLogin")>
    Public Property LastLogin As Date?
        Get
            ' The designer shows the same fixed placeholder date as Expires.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            If ItemModel Is Nothing Then
                Return Nothing
            ElseIf ItemModel.LastLogin Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.LastLogin
            End If
        End Get
        Set(value As Date?)
            ' Nothing is accepted and clears the recorded login; only a missing model stops the
            ' write.
            If ItemModel Is Nothing Then Exit Property

            Dim prevValue As Date? = ItemModel.LastLogin
            If ChangePropertyValue(ItemModel.LastLogin, value, NameOf(LastLogin)) Then
                RaisePropertyChanged(NameOf(LastLogin))
                RaisePropertyChanged(NameOf(LastLogin_Formatted))
                RaisePropertyChanged(NameOf(LastLogin_Visible))
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' PropertyModified has no case of its own for LastLogin, so only the base handling
            ' runs.
            PropertyModified(NameOf(LastLogin), prevValue)
        End Set
    End Property

    Public ReadOnly Property LastLogin_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("LastLogin", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("LastLogin", "Last Login")
            Return ReturnValue
        End Get
    End Property

    Public Property LastLogin_IsChecked As Boolean
        Get
            Return LastLogin.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before the change, so that the old ticked state is what PropertyModified
            ' receives.
            Dim hasValue As Boolean = LastLogin.HasValue
            If value Then
                ' Ticking records today at midnight through the LastLogin setter and unticking
                ' clears it, so the setter's notifications and modified flags apply.
                LastLogin = Date.Now.Date
            Else
                LastLogin = Nothing
            End If
            RaisePropertyChanged(NameOf(LastLogin_IsChecked))
            RaisePropertyChanged(NameOf(LastLogin_Visible))

            PropertyModified(NameOf(LastLogin_IsChecked), hasValue)
        End Set
    End Property

    Public ReadOnly Property LastLogin_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LastLogin))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Default
                            If LastLogin Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LastLogin_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("LastLogin")
            If ReturnValue = "" Then ReturnValue = XperiosLanguage.GetLanguageString("LastLogin_ToolTip", "Enter Last Login")
            Return ReturnValue
        End Get
    End Property

    <VSEditor("tblUserAccount", "ReadEmail")>
    Public Property ReadEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            If ItemModel Is Nothing Then
                ' Returning Nothing from a Boolean property yields False, so with no model the
                ' flag reads as off.
                Return Nothing
            Else
                Return ItemModel.ReadEmail
            End If
        End Get
        Set(value As Boolean)
            ' A Boolean value cannot be Nothing, so only a missing model stops the write.
            If ItemModel Is Nothing Then Exit Property

            Dim prevValue As Boolean = ItemModel.ReadEmail
            If ChangePropertyValue(ItemModel.ReadEmail, value, NameOf(ReadEmail)) Then
                RaisePropertyChanged(NameOf(ReadEmail))
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' For ReadEmail, PropertyModified refreshes EmailAccess and, once the model has an
            ' ObjectState, starts a background save. Because this call runs on every assignment,
            ' re-setting the same value on a loaded account also starts a save.
            PropertyModified(NameOf(ReadEmail), prevValue)
        End Set
    End Property

    Public ReadOnly Property ReadEmail_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("ReadEmail", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("ReadEmail", "Read Email")
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property ReadEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ReadEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so when the hook returns Notspecified
                    ' the field is shown in every view mode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReadEmail_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("ReadEmail")
            If ReturnValue = "" Then ReturnValue = XperiosLanguage.GetLanguageString("ReadEmail_ToolTip", "Enter Read Email")
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute gives the tblUserAccount column and a maximum length of 2048 for the
    ''' bound editor.
    ''' </summary>
    <VSEditor("tblUserAccount", "RefreshToken", MaxLength:=2048)>
    Public Property RefreshToken As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(RefreshToken Value)"

            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.RefreshToken
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so the token can only be cleared by assigning an empty string.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim prevValue As String = ItemModel.RefreshToken
            If ChangePropertyValue(ItemModel.RefreshToken, value, NameOf(RefreshToken)) Then
                RaisePropertyChanged(NameOf(RefreshToken))
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(RefreshToken), prevValue)
        End Set
    End Property

    Public ReadOnly Property RefreshToken_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("RefreshToken", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("RefreshToken", "Refresh Token")
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property RefreshToken_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(RefreshToken))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Default
                            ' VB compares Nothing as equal to an empty string, so in Default view
                            ' mode a missing or empty token hides the field.
                            If RefreshToken = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RefreshToken_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("RefreshToken")
            If ReturnValue = "" Then ReturnValue = XperiosLanguage.GetLanguageString("RefreshToken_ToolTip", "Enter Refresh Token")
            Return ReturnValue
        End Get
    End Property

    <VSEditor("tblUserAccount", "SendEmail")>
    Public Property SendEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            If ItemModel Is Nothing Then
                ' As with ReadEmail, Nothing in a Boolean property reads as False when no model is
                ' loaded.
                Return Nothing
            Else
                Return ItemModel.SendEmail
            End If
        End Get
        Set(value As Boolean)
            If ItemModel Is Nothing Then Exit Property

            Dim prevValue As Boolean = ItemModel.SendEmail
            If ChangePropertyValue(ItemModel.SendEmail, value, NameOf(SendEmail)) Then
                RaisePropertyChanged(NameOf(SendEmail))
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' For SendEmail, PropertyModified refreshes EmailAccess and, once ObjectState is set,
            ' saves the account in the background, as it does for ReadEmail.
            PropertyModified(NameOf(SendEmail), prevValue)
        End Set
    End Property

    Public ReadOnly Property SendEmail_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("SendEmail", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("SendEmail", "Send Email")
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property SendEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SendEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Like ReadEmail, shown in every view mode unless the hook says otherwise.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SendEmail_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("SendEmail")
            If ReturnValue = "" Then ReturnValue = XperiosLanguage.GetLanguageString("SendEmail_ToolTip", "Enter Send Email")
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' UserAccount is the record's key; GetItemAsync without an ID loads by this value.
    ''' </summary>
    <VSEditor("tblUserAccount", "UserAccount")>
    Public Property UserAccount As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If ItemModel Is Nothing Then
                ' Returning Nothing from a Guid property yields the default Guid value rather than
                ' a null.
                Return Nothing
            Else
                Return ItemModel.UserAccount
            End If
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property

            Dim prevValue As Guid = ItemModel.UserAccount
            If ChangePropertyValue(ItemModel.UserAccount, value, NameOf(UserAccount)) Then
                RaisePropertyChanged(NameOf(UserAccount))
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' PropertyModified has no case for the key, so changing it starts no save of its own.
            PropertyModified(NameOf(UserAccount), prevValue)
        End Set
    End Property

    Public ReadOnly Property UserAccount_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("UserAccount", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("UserAccount", "User Account")
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property UserAccount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserAccount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UserAccount_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("UserAccount")
            If ReturnValue = "" Then ReturnValue = XperiosLanguage.GetLanguageString("UserAccount_ToolTip", "Enter User Account")
            Return ReturnValue
        End Get
    End Property

    <VSEditor("tblUserAccount", "UserID")>
    Public Property UserID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.UserID
            End If
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property

            Dim prevValue As Guid = ItemModel.UserID
            If ChangePropertyValue(ItemModel.UserID, value, NameOf(UserID)) Then
                RaisePropertyChanged(NameOf(UserID))
                ' UserID_UserLK is re-announced so bindings re-read the linked user; the UserID_*
                ' detail properties that read through it get no notification of their own here.
                RaisePropertyChanged("UserID_UserLK")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(UserID), prevValue)
        End Set
    End Property

    Public ReadOnly Property UserID_Label As String
        Get
            Dim ReturnValue As String = ""
            ' The language key is UserID, so the label text comes from the same entry wherever
            ' that key is used.
            If Not UserGetLabelDsc("UserID", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("UserID", "User ID")
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property UserID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UserID_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("UserID")
            If ReturnValue = "" Then ReturnValue = XperiosLanguage.GetLanguageString("UserID_ToolTip", "Enter User ID")
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute gives the tblUserAccount column and a maximum length of 100 for the
    ''' bound editor.
    ''' </summary>
    <VSEditor("tblUserAccount", "Username", MaxLength:=100)>
    Public Property Username As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Username Value)"

            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.Username
            End If
        End Get
        Set(value As String)
            ' As with RefreshToken, assigning Nothing is ignored, so an empty string is the way to
            ' clear the name.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim prevValue As String = ItemModel.Username
            If ChangePropertyValue(ItemModel.Username, value, NameOf(Username)) Then
                RaisePropertyChanged(NameOf(Username))
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(Username), prevValue)
        End Set
    End Property

    Public ReadOnly Property Username_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Username", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("Username", "Username")
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Username_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Username))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Default
                            ' Nothing and an empty string both hide the field in Default view
                            ' mode.
                            If Username = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Username_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("Username")
            If ReturnValue = "" Then ReturnValue = XperiosLanguage.GetLanguageString("Username_ToolTip", "Enter Username")
            Return ReturnValue
        End Get
    End Property

    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' A standalone item has no root; an attached one defers to its collection's
            ' RootViewModel.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

#End Region

#Region "iTableUser Properties"

    ''' <summary>
    ''' This item's own lookup list, which is used only while there is no parent collection.
    ''' </summary>
    Private m_UserLK As List(Of LKUserViewModel)
    Private m_UserID_UserLK As LKUserViewModel

    Public Property UserLK As List(Of LKUserViewModel)
        Get
            ' An attached item always reads the collection's shared list. The setter writes only
            ' m_UserLK, so assigning it changes what is read only for a standalone item.
            If ParentCollection IsNot Nothing Then Return ParentCollection.UserLK
            Return m_UserLK
        End Get
        Set(value As List(Of LKUserViewModel))
            ' ChangePropertyValue replaces the stored list only when it differs and reports
            ' whether it did, so the User notification follows only a real replacement.
            If ChangePropertyValue(Of List(Of LKUserViewModel))(m_UserLK, value, "") Then
                RaisePropertyChanged("User")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableUserLK As List(Of LKUserViewModel)
        Get
            ' Sources are tried in order: a list from GetAvailableLK, copied with ToList;
            ' otherwise UserLK narrowed by FilterLookup under the name User; otherwise Nothing
            ' when neither exists.
            Dim LK = GetAvailableLK(Of LKUserViewModel)()
            If LK IsNot Nothing Then
                Return LK.ToList
            ElseIf Me.UserLK IsNot Nothing Then
                Return FilterLookup("User", UserLK)
            End If

            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute points at a tblUser column because this value comes from the linked
    ''' user and is read-only here.
    ''' </summary>
    <VSEditor("tblUser", "EmailSignature", MaxLength:=10000)>
    Public ReadOnly Property UserID_EmailSignature As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EmailSignature Value)"

            ' Every UserID_* detail reads through UserID_UserLK with ?., so each is Nothing while
            ' no linked user is resolved.
            Return UserID_UserLK?.EmailSignature
        End Get
    End Property

    Public ReadOnly Property UserID_EmailSignature_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("UserID_EmailSignature", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("EmailSignature", "Email Signature")
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property UserID_EmailSignature_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_EmailSignature))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Default
                            ' The empty-string test also catches Nothing, so with no linked user
                            ' the signature is hidden in Default view mode.
                            If UserID_EmailSignature = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblUser", "LicenceAllocated")>
    Public ReadOnly Property UserID_LicenceAllocated As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            ' A ?. on a Boolean member yields Nothing when the linked user is missing, and If(...,
            ' False) turns that into False.
            Return If(UserID_UserLK?.LicenceAllocated, False)
        End Get
    End Property

    Public ReadOnly Property UserID_LicenceAllocated_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("UserID_LicenceAllocated", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("LicenceAllocated", "Licence Allocated")
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property UserID_LicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_LicenceAllocated))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblUser", "Theme", MaxLength:=50)>
    Public ReadOnly Property UserID_Theme As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Theme Value)"

            Return UserID_UserLK?.Theme
        End Get
    End Property

    Public ReadOnly Property UserID_Theme_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("UserID_Theme", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("Theme", "Theme")
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property UserID_Theme_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_Theme))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Default
                            If UserID_Theme = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' WorkEmail and the contact fields that follow come from tblContact columns but are read
    ''' through the same linked-user entry.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property UserID_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"

            Return UserID_UserLK?.WorkEmail
        End Get
    End Property

    Public ReadOnly Property UserID_WorkEmail_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("UserID_WorkEmail", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property UserID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_WorkEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Default
                            ' Nothing and an empty string both hide the work email in Default view
                            ' mode.
                            If UserID_WorkEmail = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property UserID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"

            ' Nothing when no linked user is resolved, which hides the field in Default view mode.
            Return UserID_UserLK?.Email
        End Get
    End Property

    Public ReadOnly Property UserID_Email_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("UserID_Email", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("Email", "Email")
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property UserID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_Email))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Default
                            If UserID_Email = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property UserID_Title As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"

            ' The editor attribute limits the title to 10 characters; the value itself is read
            ' from the linked user.
            Return UserID_UserLK?.Title
        End Get
    End Property

    Public ReadOnly Property UserID_Title_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("UserID_Title", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("Title", "Title")
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property UserID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_Title))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Default
                            If UserID_Title = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property UserID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"

            ' Read through the linked user like the other contact fields, so it is Nothing until
            ' UserID matches an entry.
            Return UserID_UserLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property UserID_FirstName_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("UserID_FirstName", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property UserID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Default
                            If UserID_FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property UserID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"

            ' Same source and Nothing-on-missing rule as the first name.
            Return UserID_UserLK?.LastName
        End Get
    End Property

    Public ReadOnly Property UserID_LastName_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("UserID_LastName", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property UserID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_LastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Default
                            If UserID_LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property UserID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"

            ' The editor attribute limits the value to 20 characters; it is read-only here.
            Return UserID_UserLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property UserID_Mobile1_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("UserID_Mobile1", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property UserID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_Mobile1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Default
                            If UserID_Mobile1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property UserID_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Nullable, so both a missing linked user and a user without a contact ID read as
            ' Nothing.
            Return UserID_UserLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property UserID_ZendevioContactID_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("UserID_ZendevioContactID", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property UserID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_ZendevioContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Default
                            ' Tested with Is Nothing because the value is a nullable Guid, not a
                            ' string.
                            If UserID_ZendevioContactID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property UserID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            ' Uses the same If(..., False) default as LicenceAllocated, so a missing linked user
            ' reads as not blocked.
            Return If(UserID_UserLK?.BlockAllCommunication, False)
        End Get
    End Property

    Public ReadOnly Property UserID_BlockAllCommunication_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("UserID_BlockAllCommunication", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property UserID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_BlockAllCommunication))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UserID_Archive_Label As String
        Get
            Dim ReturnValue As String = ""
            ' Archive has only label and visibility members here; its label uses the language key
            ' Archive.
            If Not UserGetLabelDsc("UserID_Archive", ReturnValue) Then ReturnValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property UserID_Archive_Visible As Boolean
        Get
            ' The name is passed to the hook as a string literal, so user code must match
            ' UserID_Archive exactly.
            Select Case UserCodeCheckVisibility("UserID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Custom properties to hide/expose to Xaml"

    ''' <summary>
    ''' Cache for the executing assembly, filled the first time it is needed.
    ''' </summary>
    Private m_Assembly As Reflection.Assembly

    Private ReadOnly Property Assembly As Reflection.Assembly
        Get
            ' Looked up once and kept, because every image read needs the assembly and its name.
            If m_Assembly Is Nothing Then m_Assembly = Reflection.Assembly.GetExecutingAssembly
            Return m_Assembly
        End Get
    End Property

    Public ReadOnly Property AccountImageStream As Stream
        Get
            ' 0 - Zendevio, 1 - MS 365, 2 - GMail, 3 - X, 4 - Facebook, 5 - LinkedIN
            Select Case AccountType
                Case 0
                    ' Each code picks an embedded PNG whose resource name is the assembly's simple
                    ' name followed by the image name; code 1, for example, asks for that name
                    ' plus .MS365.png. GetManifestResourceStream returns Nothing when no such
                    ' resource is embedded. Each read opens a new stream, which the caller must
                    ' dispose.
                    Return Assembly.GetManifestResourceStream(Assembly.GetName.Name & ".Zendevio.png")
                Case 1
                    Return Assembly.GetManifestResourceStream(Assembly.GetName.Name & ".MS365.png")
                Case 2
                    Return Assembly.GetManifestResourceStream(Assembly.GetName.Name & ".GMail.png")
                Case 5
                    Return Assembly.GetManifestResourceStream(Assembly.GetName.Name & ".LinkedIN.png")
                Case 3
                    Return Assembly.GetManifestResourceStream(Assembly.GetName.Name & ".X.png")
                Case 4
                    Return Assembly.GetManifestResourceStream(Assembly.GetName.Name & ".Facebook.png")
                Case Else
                    ' Codes outside 0 to 5 have no image.
                    Return Nothing
            End Select
        End Get
    End Property


    Public ReadOnly Property EmailAccess As String
        Get
            ' Checked from the widest access down: both flags give the combined text, then
            ' whichever single flag is set, then the no-access text. For example, SendEmail True
            ' and ReadEmail False gives Send Email.
            If SendEmail AndAlso ReadEmail Then Return XperiosLanguage.GetLanguageString("UserAccount_EmailAccess_Both", "Send and Read Email")
            If SendEmail Then Return XperiosLanguage.GetLanguageString("UserAccount_EmailAccess_Send", "Send Email")
            If ReadEmail Then Return XperiosLanguage.GetLanguageString("UserAccount_EmailAccess_Read", "Read Email")
            Return XperiosLanguage.GetLanguageString("UserAccount_EmailAccess_None", "No Email Access")
        End Get
    End Property

    Public ReadOnly Property Email_Label As String
        Get
            ' A fixed language string that does not go through UserGetLabelDsc like the generated
            ' labels do.
            Return XperiosLanguage.GetLanguageString("Email_Label", "Email")
        End Get
    End Property

    ''' <summary>
    ''' PropertyModified re-announces this whenever AccountType is set.
    ''' </summary>
    Public ReadOnly Property Email_Visible As Boolean
        Get
            ' Email is only visible for MS 365 and GMail accounts
            Return AccountType = 1 OrElse AccountType = 2
        End Get
    End Property

    Public ReadOnly Property StatusIcon As String
        Get
            ' A constant icon name; whether the icon shows is decided by StatusIcon_Visible.
            Return "Alert"
        End Get
    End Property

    ''' <summary>
    ''' A missing expiry date counts as expired, so any non-Zendevio account without Expires shows
    ''' the icon. The checkbox stores midnight of the current day. For example, checking Expires at
    ''' 10:00 gives today 00:00, which is already earlier than Now, so the icon appears at once.
    ''' </summary>
    Public ReadOnly Property StatusIcon_Visible As Boolean
        Get
            ' Status icon is visible if the account is not a zendevio type and has expired
            Return AccountType <> UserAccountModel.AccountTypeEnum.Zendevio AndAlso (Expires Is Nothing OrElse Expires < Now)
        End Get
    End Property

#End Region

#Region "UserCode"

    ''' <summary>
    ''' For LastLogin and Expires this always returns Show or Hide, never Notspecified. Those fields
    ''' are hidden for Zendevio accounts and shown for every other type, even when empty, whatever
    ''' the view mode. When AccountType is Nothing, the comparison is Nothing, which the If treats
    ''' as False, so the fields are shown.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case NameOf(LastLogin), NameOf(Expires)
                If AccountType = UserAccountModel.AccountTypeEnum.Zendevio Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Show
                End If
            Case Else
                ' Every other name, including the per-type and UserID_* names, is decided by the
                ' base hook.
                Return MyBase.UserCodeCheckVisibility(PropertyName)
        End Select
    End Function

    Public Overrides Function UserGetFormattedValue(propertyName As String, ByRef FormattedValue As String) As Boolean
        ' Returning True tells the _Formatted getters to use FormattedValue as it is; False lets
        ' them apply their own formatting.
        Select Case propertyName
            Case NameOf(Expires)
                If Expires Is Nothing Then
                    FormattedValue = XperiosLanguage.GetLanguageString("NA_Label", "N/A")
                Else
                    ' The g specifier gives the current culture's short date and short time, so
                    ' the time of day is shown as well, unlike the dd-MMM-yy text in the getters.
                    FormattedValue = Expires.Value.ToString("g")
                End If
                Return True
            Case NameOf(LastLogin)
                If LastLogin Is Nothing Then
                    FormattedValue = XperiosLanguage.GetLanguageString("Never_Label", "Never")
                Else
                    FormattedValue = LastLogin.Value.ToString("g")
                End If
                Return True
            Case Else
                ' Other names, such as AccountType, are left to the base hook.
                Return MyBase.UserGetFormattedValue(propertyName, FormattedValue)
        End Select
    End Function

    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        ' Called by each setter after the write, with the old value. The Select raises dependent
        ' notifications first, and the base call at the end always runs.
        Select Case PropertyName
            Case NameOf(AccountType)
                ' If the account type changes, we need to change which email controls are visible
                RaisePropertyChanged(NameOf(ReadEmail_Visible))
                RaisePropertyChanged(NameOf(SendEmail_Visible))
                RaisePropertyChanged(NameOf(Email_Visible))
            Case NameOf(ReadEmail)
                ' If the read email property changes, we need to re-determine the email access string
                RaisePropertyChanged(NameOf(EmailAccess))
                ' No save is made while the object is not loaded, so values set during loading do
                ' not write back to the database.
                If ObjectState IsNot Nothing Then
                    ' Task.Run is not awaited, so the setter returns at once while the save runs
                    ' on a thread-pool thread; its result is not used here.
                    Threading.Tasks.Task.Run(Async Function()
                                                 Await DatabaseManagerViewModel.SaveUserAccountAsync(ItemModel)
                                             End Function)
                End If
            Case NameOf(SendEmail)
                ' If the send email property changes, we need to re-determine the email access string
                RaisePropertyChanged(NameOf(EmailAccess))
                If ObjectState IsNot Nothing Then
                    ' Same fire-and-forget save as for ReadEmail, started only once the model has
                    ' an ObjectState.
                    Threading.Tasks.Task.Run(Async Function()
                                                 Await DatabaseManagerViewModel.SaveUserAccountAsync(ItemModel)
                                             End Function)
                End If
            Case NameOf(Expires)
                ' If the expires property changes, we need to reconsider whether or not the account has expired
                RaisePropertyChanged(NameOf(StatusIcon_Visible))
        End Select

        ' SetModified is passed to the base unchanged.
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
    End Sub

    Public Shadows Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' Shadows the base version: when a model is already present, a new reply context is
        ' returned at once with no server call.
        If ItemModel IsNot Nothing Then Return New ServerReplyContext

        ' Item model does not yet exist: Try to load it from the database

        Return (Await GetItemAsync)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Loads by the UserAccount key of the current model and passes the dependants mask on.
        Return (Await GetItemAsync(UserAccount, IncludeDependantsMask))
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored before the update check runs; when UpdateRequiredAsync returns False,
        ' a new reply context is returned without loading anything.
        Me.IncludeDependantsMask = IncludeDependantsMask
        If Not (Await UpdateRequiredAsync()) Then Return New ServerReplyContext

        ' Only a standalone item loads its own lookups, because an attached one reads the
        ' collection's shared UserLK. LoadLookupsAsync always returns True, so LookupsLoaded is
        ' True afterwards either way.
        If ParentCollection Is Nothing Then LookupsLoaded = Await LoadLookupsAsync()

        ' BeforeGetItem runs after the lookups are in place and before the proxy call.
        BeforeGetItem()

        ' Create the proxy
        Dim proxy As New UserAccountProxy(UseMaster, False)

        ' Perform database transaction via the proxy
        Dim modelReply = Await proxy.GetUserAccountModelAsync(ID)
        ' A proxy failure is passed back converted to a ServerReplyContext.
        If Not modelReply.Success Then Return modelReply.ToServerReplyContext
        ' A successful call that found no model is turned into a failure whose message includes
        ' the requested ID.
        If modelReply.Model Is Nothing Then
            modelReply.ResultInformation = ""
            modelReply.Success = False
            modelReply.ErrorContext = New ErrorContext($"UserAccount with ID {ID} not found", "", "")
            Return modelReply.ToServerReplyContext
        End If

        ' Set the data model for this viewmodel
        ItemModel = modelReply.Model


        ' Set the data model for linked tables
        Dim reply = Await LoadLinkedTablesAsync()

        ' Custom code
        reply = (Await AfterGetItemAsync())
        ' Modified is cleared last. The load assigns ItemModel directly, so no setter or
        ' background save runs. The returned context is the model reply's, so the replies from the
        ' linked-table load and the after-get hook do not change it.
        Modified = False

        Return modelReply.ToServerReplyContext
    End Function


#Region "Dependant Properties"

    ''' <summary>
    ''' Completes with a new empty reply context and does no work.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Also completes with a new empty reply context, so the linked-table step of GetItemAsync does
    ''' nothing for this record.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

#End Region

#Region "Save Code"

    ''' <summary>
    ''' Order: before-update hook, proxy update of ItemModel, after-update hook. A failure in either
    ''' of the first two steps returns early and leaves Modified set.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim reply = Await BeforeUpdateUserCodeAsync()
        If Not reply.Success Then Return reply

        ' Perform database level saving
        reply = Await (New UserAccountProxy(UseMaster, False).UpdateUserAccountModelAsync(ItemModel))
        If Not reply.Success Then Return reply

        ' Custom code after saving, if any
        reply = Await AfterUpdateUserCodeAsync()

        ' Clear modified flag
        If reply.Success Then Modified = False

        ' Modified is cleared only when the after-update hook also succeeds.
        Return reply
    End Function

#End Region

#Region "LookupCode "

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Not LookupsLoaded Then
            ' The flag is set before the first await, so a second call that arrives while the
            ' fetch is pending skips the fetch. It is not reset on failure, so a failed fetch
            ' leaves an empty list that later calls do not retry.
            LookupsLoaded = True

            ' ConfigureAwait(False) lets the rest of this method, including the change
            ' notifications below, continue without returning to the captured context. The empty
            ' argument is passed to UserLookupAsync as given.
            Dim LKReply = Await (New UserProxy(UseMaster, False).UserLookupAsync("")).ConfigureAwait(False)
            Dim lkList As New List(Of LKUserViewModel)
            If LKReply.Success Then
                For Each model In LKReply.ModelList
                    ' Each lookup model returned by the proxy is wrapped in its own
                    ' LKUserViewModel.
                    lkList.Add(New LKUserViewModel With {.LKUserModel = model})
                Next
                ' For an attached item this assignment writes only m_UserLK, which the UserLK
                ' getter ignores while a parent collection exists.
                UserLK = lkList
            Else
                ' A failed fetch still leaves an empty list rather than Nothing, so
                ' AvailableUserLK then filters an empty list.
                UserLK = New List(Of LKUserViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableUserLK))
            RaisePropertyChanged("UserID_DisplayName")
        End If

        ' Runs whether or not the fetch happened, so the completion logic runs on every call.
        Await LoadLookupsCompletedAsync()

        Return True
    End Function

#End Region

#End Region

    ''' <summary>
    ''' The state of the account's record, or Nothing until its model has been read.
    ''' </summary>
    Public ReadOnly Property ObjectState As DataEnums.ObjectStateEnum?
        Get
            ' Reads the state from the model with ?.; PropertyModified checks this value before it
            ' saves the email flags.
            Return ItemModel?.ObjectState
        End Get
    End Property

End Class
