' Represents one menu item in a tree used to edit a user group's access rights, with its name,
' key, type, read/write/execute flags and child nodes. Each flag setter raises a change
' notification only when ChangePropertyValue reports a change. Write access and read access are
' kept consistent with each other, and the owning UserGroupViewModel is flagged as modified while
' it is in edit mode. The menu item type decides which flags apply and what summary text the node
' shows.
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Galsania.DataProxy.Core

Imports Tortenix.Galsania.Models
Imports Tortenix.Galsania.Core.TortenixCoreEnums

Namespace Global.Tortenix.Xperios.ViewModels
    Public Class UserGroupRightNode
        Inherits BaseViewModel

#Region "Member Variables"
        ''' <summary>
        ''' Back-reference to the group being edited; may be Nothing, in which case flag changes do
        ''' not mark anything modified.
        ''' </summary>
        Private _UserGroupViewModel As UserGroupViewModel

        Private _ChildNodes As List(Of UserGroupRightNode)

        Private _MenuName As String
        Private _MenuKey As String
        Private _MenuItemType As MenuCommandType

        Private m_ReadAccess As Boolean
        Private m_WriteAccess As Boolean

        Private m_ExecuteAccess As Boolean

        Private m_NodeExpanded As Boolean

#End Region

#Region "Constructor"
        ''' <summary>
        ''' Starts with an empty child list so callers can add nodes without a null check; the
        ''' setter can still replace it, including with Nothing.
        ''' </summary>
        Public Sub New()
            ChildNodes = New List(Of UserGroupRightNode)
        End Sub

#End Region

#Region "Properties"
        Public Property UserGroupViewModel As UserGroupViewModel
            Get
                Return _UserGroupViewModel
            End Get
            Set(ByVal value As UserGroupViewModel)
                _UserGroupViewModel = value
            End Set
        End Property

        Public ReadOnly Property ExecuteAllowed_Label() As String
            Get
                ' Each label is looked up by key with an English fallback text; this one's key
                ' carries a "_Label" suffix, unlike the read and write keys.
                Return GalsaniaLanguage.GetLanguageString("ExecuteAllowed_Label", "Execute Allowed")
            End Get
        End Property

        Public ReadOnly Property ReadAccess_Label() As String
            Get
                Return GalsaniaLanguage.GetLanguageString("ReadAccess", "Read Access")
            End Get
        End Property

        Public ReadOnly Property WriteAccess_Label() As String
            Get
                Return GalsaniaLanguage.GetLanguageString("WriteAccess", "Write Access")
            End Get
        End Property

        Public Property ChildNodes As List(Of UserGroupRightNode)
            Get
                Return _ChildNodes
            End Get
            Set(ByVal value As List(Of UserGroupRightNode))
                _ChildNodes = value
            End Set
        End Property

        Public Property MenuName As String
            Get
                Return _MenuName
            End Get
            Set(ByVal value As String)
                _MenuName = value
            End Set
        End Property

        Public Property MenuKey As String
            Get
                Return _MenuKey
            End Get
            Set(ByVal value As String)
                _MenuKey = value
            End Set
        End Property

        Public Property MenuItemType As MenuCommandType
            Get
                Return _MenuItemType
            End Get
            Set(ByVal value As MenuCommandType)
                _MenuItemType = value
            End Set
        End Property

        Public Property ReadAccess As Boolean
            Get
                Return m_ReadAccess
            End Get
            Set(ByVal value As Boolean)
                ' Clearing read access also clears write access, so a node never keeps write
                ' without read; the nested setter sees False and does not call back into
                ' ReadAccess.
                If ChangePropertyValue(m_ReadAccess, value, "") Then
                    RaisePropertyChanged("ReadAccess")
                    If Not value AndAlso WriteAccess Then
                        WriteAccess = False
                    End If
                    'UserGroupViewModel
                    If UserGroupViewModel IsNot Nothing AndAlso UserGroupViewModel.ViewMode = ViewModeEnum.EditMode Then
                        ' Only edit mode marks the group modified, so flags set in any other view
                        ' mode leave it unchanged.
                        UserGroupViewModel.Modified = True
                    End If
                End If
            End Set
        End Property

        Public Property WriteAccess As Boolean
            Get
                Return m_WriteAccess
            End Get
            Set(ByVal value As Boolean)
                If ChangePropertyValue(m_WriteAccess, value, "") Then
                    RaisePropertyChanged("WriteAccess")
                    ' Granting write also grants read. If read was already True, the nested setter
                    ' sees no change and does nothing more. Otherwise it raises its own
                    ' notification and may mark the group modified a second time.
                    If value Then
                        ReadAccess = True
                    End If
                    'UserGroupViewModel
                    If UserGroupViewModel IsNot Nothing AndAlso UserGroupViewModel.ViewMode = ViewModeEnum.EditMode Then
                        UserGroupViewModel.Modified = True
                    End If
                End If
            End Set
        End Property

        Public Property ExecuteAccess As Boolean
            Get
                Return m_ExecuteAccess
            End Get
            Set(ByVal value As Boolean)
                ' Execute access is independent of read and write; no other flag is changed here.
                If ChangePropertyValue(m_ExecuteAccess, value, "") Then
                    RaisePropertyChanged("ExecuteAccess")

                    'UserGroupViewModel
                    If UserGroupViewModel IsNot Nothing AndAlso UserGroupViewModel.ViewMode = ViewModeEnum.EditMode Then
                        UserGroupViewModel.Modified = True
                    End If
                End If
            End Set
        End Property

        Public Property NodeExpanded As Boolean
            Get
                Return m_NodeExpanded
            End Get
            Set(ByVal value As Boolean)
                ' Expansion is view state only and never marks the group modified.
                If ChangePropertyValue(m_NodeExpanded, value, "") Then
                    RaisePropertyChanged("NodeExpanded")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Read and write checkboxes apply only to record cards.
        ''' </summary>
        Public ReadOnly Property ShowReadWrite As Boolean
            Get
                Select Case MenuItemType
                    Case MenuCommandType.RecordCard
                        Return True
                    Case Else
                        Return False
                End Select
            End Get
        End Property

        ''' <summary>
        ''' List tabs and record cards hide the execute option, so a list tab shows neither kind of
        ''' checkbox.
        ''' </summary>
        Public ReadOnly Property ShowExecute As Boolean
            Get
                Select Case MenuItemType
                    Case MenuCommandType.StaticListTab, MenuCommandType.DynamicListTab, MenuCommandType.RecordCard
                        Return False
                    Case Else
                        Return True
                End Select
            End Get
        End Property

        Public ReadOnly Property AccessDescription As String
            Get
                ' The summary depends on the type. List tabs always return an empty string, record
                ' cards describe read and write, and any other type describes execute.
                Select Case MenuItemType
                    Case MenuCommandType.StaticListTab, MenuCommandType.DynamicListTab
                        Return ""
                    Case MenuCommandType.RecordCard
                        Dim sString = ""
                        If ReadAccess Then
                            sString = "Read Access allowed"
                        End If
                        ' Write overrides the read text. For example, Read=True with Write=False
                        ' gives "Read Access allowed", while Read=True with Write=True gives "Read
                        ' and Write Access allowed". Since granting write also sets read, the
                        ' second case covers every node where write is set.
                        If WriteAccess Then
                            sString = "Read and Write Access allowed"
                        End If

                        Return sString
                    Case Else
                        ' For executable items the text reflects only ExecuteAccess, and any read
                        ' or write flags are ignored.
                        If ExecuteAccess Then
                            Return "Execution allowed"
                        Else
                            Return ""
                        End If
                End Select
            End Get
        End Property

#End Region


    End Class
End Namespace
