' Describes one toolbar or menu entry for binding: key, type, tooltip, description, button path,
' active and visible flags, a command object, a count badge and child items. SetVisibility and
' SetTooltip run optional delegates and push their results through the notifying setters.
' ButtonPath falls back to the key, and ToolBarDsc falls back to the tooltip, while their own
' fields are empty.
Imports System.Windows.Input

Public Class ToolBarItem
    Inherits BaseViewModel

    ''' <summary>
    ''' Numbering starts at 1 and the rest count up (Separator 2 through Section 5), so a zero value
    ''' matches no member.
    ''' </summary>
    Public Enum ToolBarItemTypeEnum
        Button = 1
        Separator
        ButtonWithSideText
        SmallButtonWithSideText
        Section
    End Enum

#Region "Visible"

    ''' <summary>
    ''' Starts True, so new items are active until they are set otherwise.
    ''' </summary>
    Private m_ToolBarItemActive As Boolean = True
    Public Property ToolBarItemActive As Boolean
        Get
            Return m_ToolBarItemActive
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(m_ToolBarItemActive, value, "") Then
                Me.RaisePropertyChanged("ToolBarItemActive")
            End If
        End Set
    End Property


#End Region

#Region "Type"

    Private m_ToolBarItemType As ToolBarItemTypeEnum = ToolBarItemTypeEnum.Button
    Public Property ToolBarItemType As ToolBarItemTypeEnum
        Get
            Return m_ToolBarItemType
        End Get
        Set(value As ToolBarItemTypeEnum)
            If Me.ChangePropertyValue(Of ToolBarItemTypeEnum)(m_ToolBarItemType, value, "") Then
                Me.RaisePropertyChanged("ToolBarItemType")
            End If
        End Set
    End Property

#End Region

#Region "Key"

    Private m_ToolBarItemKey As String
    Public Property ToolBarItemKey As String
        Get
            Return m_ToolBarItemKey
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Of String)(m_ToolBarItemKey, value, "") Then
                Me.RaisePropertyChanged("ToolBarItemKey")
            End If
        End Set
    End Property

#End Region

#Region "Tooltip"

    Private m_ToolBarToolTip As String
    Public Property ToolBarToolTip As String
        Get
            Return m_ToolBarToolTip
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Of String)(m_ToolBarToolTip, value, "") Then
                Me.RaisePropertyChanged("ToolBarToolTip")
            End If
        End Set
    End Property

#End Region

#Region "Visibility"

    ''' <summary>
    ''' Starts False, so a new item stays hidden until SetVisibility or a caller shows it.
    ''' </summary>
    Private m_ToolBarItemVisible As Boolean? = False
    Public Property ToolBarItemVisible As Boolean?
        Get
            ' Nothing is read as False, so this getter never returns a null.
            If m_ToolBarItemVisible IsNot Nothing Then
                Return m_ToolBarItemVisible
            Else
                Return False
            End If
        End Get
        Set(value As Boolean?)
            If Me.ChangePropertyValue(Of Boolean?)(m_ToolBarItemVisible, value, "") Then
                Me.RaisePropertyChanged("ToolBarItemVisible")
            End If
        End Set
    End Property


#End Region

#Region "Button Path"

    Private m_ButtonPath As String = ""
    Public Property ButtonPath As String
        Get
            ' Nothing also compares equal to "" in Visual Basic. So with key "Save" and no path
            ' set, the getter returns "Save", and setting the path back to "" restores that
            ' fallback.
            If m_ButtonPath = "" Then
                Return ToolBarItemKey
            Else
                Return m_ButtonPath
            End If
        End Get
        Set(value As String)
            ' Only ButtonPath is notified here; the key's setter raises no ButtonPath
            ' notification, even though the getter may return the key.
            If Me.ChangePropertyValue(Of String)(m_ButtonPath, value, "") Then
                Me.RaisePropertyChanged("ButtonPath")
            End If
        End Set
    End Property

#End Region

#Region "Toolbar Description"

    'Normally this is the same as the tooltip (except in the case of buttons with side text and small buttons with side text)
    Private m_ToolBarDsc As String = ""
    ''' <summary>
    ''' While the field is empty or Nothing, this returns ToolBarToolTip, so a tooltip computed by
    ''' SetTooltip also shows up here.
    ''' </summary>
    Public Property ToolBarDsc As String
        Get
            If m_ToolBarDsc = "" Then
                Return ToolBarToolTip
            Else
                Return m_ToolBarDsc
            End If
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Of String)(m_ToolBarDsc, value, "") Then
                Me.RaisePropertyChanged("ToolBarDsc")
            End If
        End Set
    End Property

#End Region

#Region "Item visibility condition - return true for show, false for hide"

    ''' <summary>
    ''' Without a delegate, the item is forced visible, and the setter is called only when it is not
    ''' already True. With a delegate, its result is stored even when it is Nothing, and the getter
    ''' then reads that back as False.
    ''' </summary>
    Public Sub SetVisibility()

        If ToolBarItemVisibleAction Is Nothing Then
            If ToolBarItemVisible <> True Then
                ToolBarItemVisible = True
            End If
        Else
            ToolBarItemVisible = ToolBarItemVisibleAction.Invoke()
        End If

    End Sub

    Public Property ToolBarItemVisibleAction As Func(Of Boolean?)

#End Region

#Region "Tooltip - does not have to be static"

    ''' <summary>
    ''' Replaces the tooltip only when a delegate is set and returns a non-Nothing string. An empty
    ''' string is still applied, while Nothing keeps the current tooltip.
    ''' </summary>
    Public Sub SetTooltip()

        If Not ToolBarItemToolTipAction Is Nothing Then
            Dim pTooltip As String = ToolBarItemToolTipAction.Invoke()

            If Not pTooltip Is Nothing Then
                ToolBarToolTip = pTooltip
            End If
        End If

    End Sub

    Public Property ToolBarItemToolTipAction As Func(Of String)

#End Region

    Private m_MenuBarButtonCommand As Object
    ''' <summary>
    ''' Assignment raises no PropertyChanged, so views already bound do not see a later change of
    ''' command.
    ''' </summary>
    Public Property MenuBarButtonCommand As Object
        Get
            Return m_MenuBarButtonCommand
        End Get
        Set(value As Object)
            m_MenuBarButtonCommand = value
        End Set
    End Property

    Private m_ButtonCountInfo As String = ""
    Public Property ButtonCountInfo As String
        Get
            Return m_ButtonCountInfo
        End Get
        Set(value As String)
            ' ButtonCountInfoVisible is derived from this value, so both names are raised
            ' together. For example, "3" makes it True and "" makes it False.
            If Me.ChangePropertyValue(Of String)(m_ButtonCountInfo, value, "") Then
                Me.RaisePropertyChanged("ButtonCountInfo")
                Me.RaisePropertyChanged("ButtonCountInfoVisible")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any non-empty text counts as visible; Nothing compares equal to "" and so counts as hidden.
    ''' </summary>
    Public ReadOnly Property ButtonCountInfoVisible As Boolean
        Get
            Return ButtonCountInfo <> ""
        End Get
    End Property

    ''' <summary>
    ''' Starts as an empty list, so children can be added without a null check.
    ''' </summary>
    Public Property ChildToolBarItems As New List(Of ToolBarItem)

End Class
