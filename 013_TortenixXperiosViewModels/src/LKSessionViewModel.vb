' Wraps one session lookup model for display, exposing each session field as a value, a label, a
' visibility flag and, for dates, a formatted string. The value properties read from the model
' held in the base class through LKSessionModel, and return fixed values in design mode or while
' no model is set. Labels and formatted strings first ask the base class's user hooks and fall
' back to built-in defaults only when the hook returns False. EnsureItemLoadedAsync fills the
' model from SessionProxy when none is held yet, after which every value property reads real data.
Imports Tortenix.Xperios.Core

Public Class LKSessionViewModel
    Inherits LKBaseViewModel
    Implements ILKSessionViewModel

#Region "-- Properties --"
    ''' <summary>
    ''' The model is stored in the base class's LKBaseModel rather than in a field of this class, so
    ''' whatever the base class holds there is what every value property below reads.
    ''' </summary>
    Public Property LKSessionModel As Models.LKSessionModel Implements ILKSessionViewModel.LKSessionModel
        Get
            Return LKBaseModel
        End Get
        Set(value As Models.LKSessionModel)
            LKBaseModel = value
            RaisePropertyChanged("LKSessionModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' The design-mode test comes before the model check, so a designer gets a fixed Guid
            ' even when a model is present.
            If Bootstrapper.IsDesignMode OrElse LKSessionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKSessionModel.ID
        End Get
    End Property


    Public ReadOnly Property SessionID_Label As String
        Get
            Dim RtnStr As String = ""
            ' RtnStr is filled by UserGetLabelDsc when it returns True; only on False is the
            ' language string used, with the English text as its default.
            If Not UserGetLabelDsc("SessionID", RtnStr) Then
                RtnStr = XperiosLanguage.GetLanguageString("SessionID", "Session ID")
            End If
            Return RtnStr
        End Get
    End Property

    Public ReadOnly Property SessionID_Visible As Boolean
        Get
            ' Hide maps to False, Show and Notspecified map to True, and any other enum value maps
            ' to False; the MenuItemKey, StartDateTime and EndDateTime versions below instead hide
            ' the field under Notspecified when its value is empty.
            Select Case UserCodeCheckVisibility("SessionID")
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

    Public ReadOnly Property UserID As Guid Implements ILKSessionViewModel.UserID
        Get
            If Bootstrapper.IsDesignMode OrElse LKSessionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKSessionModel.UserID
        End Get
    End Property


    Public ReadOnly Property UserID_Label As String
        Get
            Dim RtnStr As String = ""
            If Not UserGetLabelDsc("UserID", RtnStr) Then
                RtnStr = XperiosLanguage.GetLanguageString("UserID", "User ID")
            End If
            Return RtnStr
        End Get
    End Property

    Public ReadOnly Property UserID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID")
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

    Public ReadOnly Property MenuItemKey As String Implements ILKSessionViewModel.MenuItemKey
        Get
            If Bootstrapper.IsDesignMode OrElse LKSessionModel Is Nothing Then Return "(MenuItemKey Value)"
            Return LKSessionModel.MenuItemKey
        End Get
    End Property


    Public ReadOnly Property MenuItemKey_Label As String
        Get
            Dim RtnStr As String = ""
            If Not UserGetLabelDsc("MenuItemKey", RtnStr) Then
                RtnStr = XperiosLanguage.GetLanguageString("MenuItemKey", "Menu Item Key")
            End If
            Return RtnStr
        End Get
    End Property

    Public ReadOnly Property MenuItemKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MenuItemKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VB's string equality treats Nothing as equal to "", so a model whose
                    ' MenuItemKey is Nothing also hides the field; in design mode the fixed text
                    ' keeps it visible.
                    If MenuItemKey = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StartDateTime As Date Implements ILKSessionViewModel.StartDateTime
        Get
            If Bootstrapper.IsDesignMode OrElse LKSessionModel Is Nothing Then Return CDate("01-Jan-2000")
            Return LKSessionModel.StartDateTime
        End Get
    End Property


    Public ReadOnly Property StartDateTime_Formatted As String
        Get
            Dim RtnStr As String = ""
            If Not UserGetFormattedValue("StartDateTime", RtnStr) Then
                ' The pattern gives a two-digit day, an abbreviated month name and a two-digit
                ' year, with the month name taken from the current UI culture rather than the
                ' formatting culture.
                RtnStr = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
            End If
            Return RtnStr
        End Get
    End Property

    Public ReadOnly Property StartDateTime_Label As String
        Get
            Dim RtnStr As String = ""
            If Not UserGetLabelDsc("StartDateTime", RtnStr) Then
                RtnStr = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            End If
            Return RtnStr
        End Get
    End Property

    Public ReadOnly Property StartDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A model whose StartDateTime was never set holds Date.MinValue, so the field
                    ' is hidden under Notspecified; in design mode the fixed year-2000 date keeps
                    ' it visible.
                    If StartDateTime = Date.MinValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EndDateTime As Nullable(Of Date) Implements ILKSessionViewModel.EndDateTime
        Get
            ' In design mode a value is returned even though the real property can be empty, so
            ' the designer shows the date and its formatted text.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If LKSessionModel Is Nothing Then Return Nothing
            ' The model's value is passed through only when it has one; otherwise the property is
            ' an empty Nullable.
            If LKSessionModel.EndDateTime.HasValue Then Return LKSessionModel.EndDateTime
            Return Nothing
        End Get
    End Property


    Public ReadOnly Property EndDateTime_Formatted As String
        Get
            Dim RtnStr As String = ""
            If Not UserGetFormattedValue("EndDateTime", RtnStr) Then
                ' With no user format and no end date, the formatted text stays "" rather than a
                ' formatted empty value.
                If EndDateTime.HasValue Then RtnStr = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDateTime)
            End If
            Return RtnStr
        End Get
    End Property

    Public ReadOnly Property EndDateTime_Label As String
        Get
            Dim RtnStr As String = ""
            If Not UserGetLabelDsc("EndDateTime", RtnStr) Then
                RtnStr = XperiosLanguage.GetLanguageString("EndDateTime", "End Date Time")
            End If
            Return RtnStr
        End Get
    End Property

    Public ReadOnly Property EndDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EndDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An open session with no end date hides the field unless visibility is
                    ' explicitly set to Show.
                    If Not EndDateTime.HasValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return GetDisplayName()
        End Get
    End Property

#End Region
    ''' <summary>
    ''' Returns at once with a new ServerReplyContext whenever a model is already held, without
    ''' checking that its ID matches the requested one; only when no model is held is the server
    ''' asked.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If LKSessionModel IsNot Nothing Then Return New ServerReplyContext
        Dim sp As New DataProxy.SessionProxy
        Dim RtnCtx = Await sp.SessionLookupItemAsync(ID)
        ' On failure the model stays Nothing, so a later call will ask the server again, and the
        ' caller receives the failure converted from the lookup result.
        If Not RtnCtx.Success Then Return RtnCtx.ToServerReplyContext()
        LKSessionModel = RtnCtx.Model
        Return New ServerReplyContext
    End Function
End Class
