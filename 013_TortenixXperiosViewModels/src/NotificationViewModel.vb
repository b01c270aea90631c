''' <summary>
''' Holds one notification for display binding: its identifier, description, date, status character,
''' type and an attached object. Each setter stores a value and raises its change event only when
''' ChangePropertyValue returns True. Several read-only properties are computed from the stored
''' fields instead of kept: the text of the identifier, a colour string chosen by type, whether an
''' info link exists, and whether release notes can be shown. Tooltip texts come from
''' XperiosLanguage lookups.
''' </summary>
Public Class NotificationViewModel
    Inherits BaseViewModel

    Public Sub New()
    End Sub

    Private m_Notification As System.Guid
    Public Property Notification As System.Guid
        Get
            Return Me.m_Notification
        End Get
        Set(value As System.Guid)
            ' Every setter in this class has this shape: the event fires only when
            ' ChangePropertyValue returns True.
            If Me.ChangePropertyValue(Me.m_Notification, value) Then
                RaisePropertyChanged("Notification")
            End If
        End Set
    End Property

    Private m_NotificationDsc As String
    Public Property NotificationDsc As String
        Get
            Return Me.m_NotificationDsc
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Me.m_NotificationDsc, value) Then
                RaisePropertyChanged("NotificationDsc")
            End If
        End Set
    End Property

    Private m_NotificationDate As Date
    Public Property NotificationDate As Date
        Get
            Return Me.m_NotificationDate
        End Get
        Set(value As Date)
            If Me.ChangePropertyValue(Me.m_NotificationDate, value) Then
                RaisePropertyChanged("NotificationDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The status is kept as a single character, and this class gives its values no meaning.
    ''' </summary>
    Private m_NotificationStatus As Char
    Public Property NotificationStatus As Char
        Get
            Return Me.m_NotificationStatus
        End Get
        Set(value As Char)
            If Me.ChangePropertyValue(Me.m_NotificationStatus, value) Then
                RaisePropertyChanged("NotificationStatus")
            End If
        End Set
    End Property

    Private m_NotificationType As TortenixCoreEnums.NotificationTypeEnum
    Public Property NotificationType As TortenixCoreEnums.NotificationTypeEnum
        Get
            Return Me.m_NotificationType
        End Get
        Set(value As TortenixCoreEnums.NotificationTypeEnum)
            If Me.ChangePropertyValue(Me.m_NotificationType, value) Then
                RaisePropertyChanged("NotificationType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' An untyped payload carried with the notification; nothing in this class reads it.
    ''' </summary>
    Private m_DataObject As Object
    Public Property DataObject As Object
        Get
            Return Me.m_DataObject
        End Get
        Set(value As Object)
            If Me.ChangePropertyValue(Me.m_DataObject, value) Then
                RaisePropertyChanged("DataObject")
            End If
        End Set
    End Property

    ''' <summary>
    ''' It starts as an empty string, so InfoUrl_Visible stays False until a link is assigned.
    ''' </summary>
    Private m_InfoUrl As String = ""
    Public Property InfoUrl() As String
        Get
            Return m_InfoUrl
        End Get
        Set(ByVal value As String)
            If Me.ChangePropertyValue(Me.m_InfoUrl, value) Then
                RaisePropertyChanged("InfoUrl")
                ' InfoUrl_Visible has no backing field, so raising its name here is what makes a
                ' binding read it again after the link changes.
                RaisePropertyChanged("InfoUrl_Visible")
            End If
        End Set
    End Property

    ''' <summary>
    ''' True only for a non-empty link. VB string comparison treats Nothing as equal to "", so a
    ''' Nothing link also gives False. Values assigned through the setter are discarded.
    ''' </summary>
    Public Property InfoUrl_Visible As Boolean
        Get
            Return InfoUrl <> ""
        End Get
        Set(value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Gives the string "19" for an error notification and "22" for every other type.
    ''' NotificationType's setter raises only its own name, so a binding gets the new colour the
    ''' next time it reads this property.
    ''' </summary>
    Public ReadOnly Property NotificationColour As String
        Get
            If NotificationType = TortenixCoreEnums.NotificationTypeEnum.Error_Notification Then
                Return CStr(19)
            Else
                Return CStr(22)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formats the Guid with its default ToString, which gives hyphen-separated groups of hex
    ''' digits.
    ''' </summary>
    Public ReadOnly Property NotificationID As String
        Get
            Return Me.Notification.ToString
        End Get
    End Property

    Public ReadOnly Property ReadNotifications_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("ReadNotifications_ToolTip", "Mark the notification as read")
        End Get
    End Property

    Public ReadOnly Property ShowReleaseNotes_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("ShowReleaseNotes_ToolTip", "View Release Notes")
        End Get
    End Property

    Public ReadOnly Property ShowReleaseNotes_Visible As Boolean
        Get
            ' True only for new-release notifications, so the release-notes action is offered only
            ' for them.
            Return NotificationType = TortenixCoreEnums.NotificationTypeEnum.NewRelease_Notification
        End Get
    End Property

End Class
