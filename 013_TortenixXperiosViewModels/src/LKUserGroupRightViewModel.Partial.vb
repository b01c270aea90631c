' Wraps one user-group right record for display and binding. Each field of the underlying model is
' exposed read-only, together with a localized label and a visibility flag. The model is held in
' the base class's LKBaseModel slot. Every value getter falls back to a placeholder when running
' in the designer or when no model is attached yet. Derived text properties resolve the function
' key against the menu through MenuManager to produce a menu name and a wording of the granted
' access, and EnsureItemLoadedAsync fills the model on demand from the server so a view model can
' be created first and loaded later.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKUserGroupRightViewModel
    Inherits LKBaseViewModel
    Implements ILKUserGroupRightViewModel

    ''' <summary>
    ''' Storage lives in the inherited LKBaseModel, so base-class logic and this typed property see
    ''' the same object; the setter raises PropertyChanged under this property's name only, not for
    ''' the field properties that read from the model.
    ''' </summary>
    Public Property LKUserGroupRightModel As LKUserGroupRightModel Implements ILKUserGroupRightViewModel.LKUserGroupRightModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKUserGroupRightModel)
            LKBaseModel = value
            RaisePropertyChanged("LKUserGroupRightModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Designer previews and unattached instances get a constant GUID instead of
            ' dereferencing a missing model.
            If Bootstrapper.IsDesignMode OrElse LKUserGroupRightModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKUserGroupRightModel.ID
        End Get
    End Property

    Public ReadOnly Property UserGroupRight_Label As String
        Get
            Dim strLabel As String = ""
            ' The user-level label lookup comes first; when it reports False, the text comes from
            ' the language table under the same key, passing an English default text. Whatever
            ' strLabel holds after this line is what gets returned.
            If UserGetLabelDsc("UserGroupRight", strLabel) = False Then strLabel = XperiosLanguage.GetLanguageString("UserGroupRight", "User Group Right")
            Return strLabel

        End Get
    End Property
    Public ReadOnly Property UserGroupRight_Visible As Boolean
        Get
            ' Hide maps to False, Show and Notspecified to True, and any other enum value to
            ' False, so a field is shown unless user code hides it; the other visibility
            ' properties repeat this mapping, except FunctionKey_Visible.
            Select Case UserCodeCheckVisibility("UserGroupRight")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UserGroup As Guid Implements ILKUserGroupRightViewModel.UserGroup

        Get
            If Bootstrapper.IsDesignMode OrElse LKUserGroupRightModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKUserGroupRightModel.UserGroup
        End Get

    End Property
    Public ReadOnly Property UserGroup_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("UserGroup", strLabel) = False Then strLabel = XperiosLanguage.GetLanguageString("UserGroup", "User Group")
            Return strLabel

        End Get
    End Property
    Public ReadOnly Property UserGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FunctionKey As String Implements ILKUserGroupRightViewModel.FunctionKey

        Get
            ' Returns a visible placeholder text in designer mode or without a model, which also
            ' keeps FunctionKey_Visible true there.
            If Bootstrapper.IsDesignMode OrElse LKUserGroupRightModel Is Nothing Then Return "(FunctionKey Value)"
            Return LKUserGroupRightModel.FunctionKey
        End Get

    End Property
    Public ReadOnly Property FunctionKey_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("FunctionKey", strLabel) = False Then strLabel = XperiosLanguage.GetLanguageString("FunctionKey", "Function Key")
            Return strLabel

        End Get
    End Property
    Public ReadOnly Property FunctionKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FunctionKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the other fields, an unspecified visibility hides the function key
                    ' when it is empty, so rows without a key show no blank field; an explicit
                    ' Show still displays it.
                    If FunctionKey = "" Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReadAccess As Boolean Implements ILKUserGroupRightViewModel.ReadAccess

        Get
            ' Access flags read as False (no access) when there is no model to read.
            If Bootstrapper.IsDesignMode OrElse LKUserGroupRightModel Is Nothing Then Return False
            Return LKUserGroupRightModel.ReadAccess
        End Get

    End Property
    Public ReadOnly Property ReadAccess_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("ReadAccess", strLabel) = False Then strLabel = XperiosLanguage.GetLanguageString("ReadAccess", "Read Access")
            Return strLabel

        End Get
    End Property
    Public ReadOnly Property ReadAccess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReadAccess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property WriteAccess As Boolean Implements ILKUserGroupRightViewModel.WriteAccess

        Get
            If Bootstrapper.IsDesignMode OrElse LKUserGroupRightModel Is Nothing Then Return False
            Return LKUserGroupRightModel.WriteAccess
        End Get

    End Property
    Public ReadOnly Property WriteAccess_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("WriteAccess", strLabel) = False Then strLabel = XperiosLanguage.GetLanguageString("WriteAccess", "Write Access")
            Return strLabel

        End Get
    End Property
    Public ReadOnly Property WriteAccess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("WriteAccess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property ExecuteAccess As Boolean Implements ILKUserGroupRightViewModel.ExecuteAccess

        Get
            If Bootstrapper.IsDesignMode OrElse LKUserGroupRightModel Is Nothing Then Return False
            Return LKUserGroupRightModel.ExecuteAccess
        End Get

    End Property
    Public ReadOnly Property ExecuteAccess_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("ExecuteAccess", strLabel) = False Then strLabel = XperiosLanguage.GetLanguageString("ExecuteAccess", "Execute Access")
            Return strLabel

        End Get
    End Property
    Public ReadOnly Property ExecuteAccess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExecuteAccess")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Overrides ReadOnly Property DisplayName As String
        Get
            ' Display text comes from the base class's GetDisplayName rather than from any field
            ' here.
            Return GetDisplayName()
        End Get

    End Property

    ReadOnly Property MenuName As String
        Get
            ' Looks up the menu entry for this function key; the collection sorts its rows by this
            ' value, and when no entry exists the raw key is used so the row still has a readable,
            ' sortable name.
            Dim objItem As MenuItem = MenuManager.GetMenuItem(FunctionKey)
            If objItem IsNot Nothing Then
                Return objItem.FullDesc
            Else
                Return FunctionKey
            End If
        End Get

    End Property

    ReadOnly Property AccessDescription As String
        Get
            Dim objItem As MenuItem = MenuManager.GetMenuItem(FunctionKey)
            If objItem IsNot Nothing Then
                ' Wording depends on the kind of menu command the key points to. For a record
                ' card, write outranks read: Read=True with Write=False gives "Read Access
                ' allowed", Write=True gives the combined text whatever Read is, and both False
                ' leave an empty string.
                Select Case objItem.ItemType
                    Case MenuCommandType.RecordCard

                        Dim strItem As String = ""
                        If ReadAccess = True Then strItem = "Read Access allowed"
                        If WriteAccess = True Then strItem = "Read and Write Access allowed"
                        Return strItem

                    Case MenuCommandType.Section, MenuCommandType.Action

                        ' Sections and actions report access without looking at any of the three
                        ' flags.
                        Return "Access allowed"

                    Case Else
                        ' All other command types report only ExecuteAccess.
                        If ExecuteAccess = True Then Return "Execution is allowed" Else Return "Execution is Not allowed"

                End Select
            Else
                ' A key with no menu entry yields an empty description.
                Return ""
            End If
        End Get

    End Property

    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)

        ' Fetches only when no model is attached; an already-loaded instance ignores the ID
        ' argument and makes no server call.
        If LKUserGroupRightModel Is Nothing Then
            Dim svrDataRetrievalResponse As ServerLKModelReplyContext(Of LKUserGroupRightModel) = Await New UserGroupRightProxy().UserGroupRightLookupItemAsync(ID)
            ' On failure the server's reply is passed back and the model stays Nothing, so a later
            ' call tries the lookup again.
            If Not svrDataRetrievalResponse.Success Then Return svrDataRetrievalResponse.ToServerReplyContext
            ' Assigning through the property raises PropertyChanged so bound views refresh.
            LKUserGroupRightModel = svrDataRetrievalResponse.Model

        End If

        ' A fresh reply context is returned both when the model was already present and after a
        ' successful load.
        Return New ServerReplyContext

    End Function
End Class
