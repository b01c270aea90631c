' Holds one toolbar entry's bindable state. Each setter raises a change only when
' ChangePropertyValue reports one. ButtonPath falls back to ToolBarItemKey and ToolBarDsc to
' ToolBarToolTip while their own values are empty. SetVisibility and SetTooltip pull fresh values
' from the optional ToolBarItemVisibleAction and ToolBarItemToolTipAction callbacks.
' ButtonCountInfo drives ButtonCountInfoVisible, and entries nest through ChildToolBarItems.
Partial Public Class ToolBarItem
    Inherits BaseViewModel

#Region "New ToolBar Definition Classes"

#Region "ToolBarItem Propertes"
    ''' <summary>
    ''' Items start active, so a new entry only needs this set to turn it off.
    ''' </summary>
    Private m_ToolBarItemActive As Boolean = True
    Public Property ToolBarItemActive As Boolean
        Get
            Return m_ToolBarItemActive
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ToolBarItemActive, value) Then
                RaisePropertyChanged("ToolBarItemActive")
            End If
        End Set
    End Property

    Private m_ToolBarItemType As ToolBarItemTypeEnum = ToolBarItemTypeEnum.Button
    Public Property ToolBarItemType As ToolBarItemTypeEnum
        Get
            Return m_ToolBarItemType
        End Get
        Set(value As ToolBarItemTypeEnum)
            If ChangePropertyValue(m_ToolBarItemType, value) Then
                RaisePropertyChanged("ToolBarItemType")
            End If
        End Set
    End Property

    Private m_ToolBarItemKey As String
    Public Property ToolBarItemKey As String
        Get
            Return m_ToolBarItemKey
        End Get
        Set(value As String)
            If ChangePropertyValue(m_ToolBarItemKey, value) Then
                RaisePropertyChanged("ToolBarItemKey")
            End If
        End Set
    End Property

    Private m_ToolBarToolTip As String
    Public Property ToolBarToolTip As String
        Get
            Return m_ToolBarToolTip
        End Get
        Set(value As String)
            If ChangePropertyValue(m_ToolBarToolTip, value) Then
                RaisePropertyChanged("ToolBarToolTip")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Starts False rather than Nothing, and the getter also maps a stored Nothing to False.
    ''' Example: after setting Nothing, the getter still returns False.
    ''' </summary>
    Private m_ToolBarItemVisible As Boolean? = False
    Public Property ToolBarItemVisible As Boolean?
        Get
            If m_ToolBarItemVisible IsNot Nothing Then
                Return m_ToolBarItemVisible
            Else
                Return False
            End If
        End Get
        Set(value As Boolean?)
            If ChangePropertyValue(m_ToolBarItemVisible, value) Then
                RaisePropertyChanged("ToolBarItemVisible")
            End If
        End Set
    End Property

    Private m_ButtonPath As String = ""
    Public Property ButtonPath As String
        Get
            ' VB's string equality treats Nothing as equal to "", so a path that is Nothing also
            ' falls back. Example: with key "Save" and no path set, ButtonPath returns "Save".
            If m_ButtonPath = "" Then
                Return ToolBarItemKey
            Else
                Return m_ButtonPath
            End If
        End Get
        Set(value As String)
            If ChangePropertyValue(m_ButtonPath, value) Then
                RaisePropertyChanged("ButtonPath")
            End If
        End Set
    End Property

    Private m_ToolBarDsc As String = ""
    Public Property ToolBarDsc As String
        Get
            ' The same fallback as ButtonPath: an empty or Nothing description shows the tooltip
            ' instead.
            If m_ToolBarDsc = "" Then
                Return ToolBarToolTip
            Else
                Return m_ToolBarDsc
            End If

        End Get
        Set(value As String)
            If ChangePropertyValue(m_ToolBarDsc, value) Then
                RaisePropertyChanged("ToolBarDsc")
            End If
        End Set
    End Property
    Public Sub SetVisibility()
        ' Without a callback this can only switch visibility on, never off. With a callback its
        ' result is stored as given, and a returned Nothing reads back as False.
        If ToolBarItemVisibleAction Is Nothing Then
            If Not ToolBarItemVisible Then
                ToolBarItemVisible = True
            End If
        Else
            ToolBarItemVisible = ToolBarItemVisibleAction.Invoke
        End If
    End Sub
    Public Property ToolBarItemVisibleAction As Func(Of Boolean?)

    Public Sub SetTooltip()
        ' The tooltip is replaced only when a callback exists and returns something other than
        ' Nothing; an empty string returned by the callback does replace it.
        If ToolBarItemToolTipAction IsNot Nothing Then
            Dim ToolTip As String = ToolBarItemToolTipAction.Invoke()
            If ToolTip IsNot Nothing Then
                ToolBarToolTip = ToolTip
            End If
        End If
    End Sub
    Public Property ToolBarItemToolTipAction As Func(Of String)

    Private m_MenuBarButtonCommand As Object
    Public Property MenuBarButtonCommand As Object
        Get
            Return m_MenuBarButtonCommand
        End Get
        Set(value As Object)
            ' Unlike the other setters, this assigns directly and raises no change notification.
            m_MenuBarButtonCommand = value
        End Set
    End Property

    Private m_ButtonCountInfo As String = ""
    Public Property ButtonCountInfo As String
        Get
            Return m_ButtonCountInfo
        End Get
        Set(value As String)
            If ChangePropertyValue(m_ButtonCountInfo, value) Then
                RaisePropertyChanged("ButtonCountInfo")
                ' ButtonCountInfoVisible is computed from ButtonCountInfo, so its binding must be
                ' notified too.
                RaisePropertyChanged("ButtonCountInfoVisible")
            End If
        End Set
    End Property
    Public ReadOnly Property ButtonCountInfoVisible As Boolean
        Get
            ' VB string comparison makes Nothing count as empty, so the count badge is hidden both
            ' for "" and for Nothing.
            Return ButtonCountInfo <> ""
        End Get
    End Property

    Public Enum ToolBarItemTypeEnum
        Button = 1
        Separator = 2
        ButtonWithSideText = 3
        SmallButtonWithSideText = 4
        Section = 5
        ' The V5 view models' spellings.
        ToolBarButton = Button
        TaskToolBarButton = Button
        GroupToolBarButton = Button
        tbiSeparator = Separator
    End Enum


    ''' <summary>
    ''' Each item gets its own list when constructed, so children can be added without a null check
    ''' unless the list is reassigned.
    ''' </summary>
    Public Property ChildToolBarItems As List(Of ToolBarItem) = New List(Of ToolBarItem)

#End Region ' ToolBarItem Properties

#End Region 'New ToolBar Definition Classes

End Class
