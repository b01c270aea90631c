#If PERIOCLIENT Then
Imports Tortenix.Xperios.ClientProxy
#Else
Imports Tortenix.Xperios.DataProxy
#End If
Imports Tortenix.Xperios.Core
Imports Microsoft.VisualBasic
Imports SkiaSharp

''' <summary>
''' This view model wraps one LKIssueEventModel for binding. Each field has a raw value, a
''' label, a visibility flag and, for some fields, a formatted string. In design mode or with no
''' model loaded, every value returns a fixed placeholder.
''' </summary>
Public Class LKIssueEventViewModel
    Inherits LKBaseViewModel
    Implements ILKIssueEventViewModel

#Region "Constructor - declared, dim'd, grabbed"

    ''' <summary>
    ''' Constructor for this ViewModel.
    ''' </summary>
    Public Sub New()
        ' No model is attached here. Either set LKIssueEventModel or call
        ' EnsureItemLoadedAsync before relying on real values.
        MyBase.New()
    End Sub

#End Region
#Region "Properties to display"

    ''' <summary>
    ''' The LKIssueEventModel BaseModel
    ''' </summary>
    Public Property LKIssueEventModel As Models.LKIssueEventModel Implements ILKIssueEventViewModel.LKIssueEventModel
        Get
            ' The typed model is stored in the base class's LKBaseModel. Setting either
            ' property changes what every value property below returns.
            Return Me.LKBaseModel
        End Get
        Set(value As Models.LKIssueEventModel)
            Me.LKBaseModel = value
            ' Only the LKIssueEventModel name is raised here. The other properties read from
            ' the model on each access, so they reflect the new record as soon as they are
            ' re-read.
            Me.RaisePropertyChanged("LKIssueEventModel")
        End Set
    End Property

    ''' <summary>
    ''' Inheritable Property to allow the underlying model ID be passed up
    ''' to the ID property on the parent, yet with each model type returning
    ''' its own value for the property
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode and an unloaded model both yield Guid.Empty. Code comparing ID
            ' against Guid.Empty therefore cannot tell the designer apart from a view model
            ' still waiting on EnsureItemLoadedAsync.
            If Bootstrapper.IsDesignMode = True OrElse LKIssueEventModel Is Nothing Then
                Return New Guid("00000000000000000000000000000000")
            Else
                Return LKIssueEventModel.ID
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for IssueEventID
    ''' </summary>
    Public ReadOnly Property IssueEventID_Label As String
        Get
            Dim retTx As String = ""
            ' The user-level label wins when UserGetLabelDsc returns True. Otherwise the
            ' language table is queried by property name, and the second argument is the
            ' English fallback. The same pattern is used for every _Label property in this
            ' class.
            If Me.UserGetLabelDsc("IssueEventID", retTx) = False Then
                retTx = XperiosLanguage.GetLanguageString("IssueEventID", "Issue Event ID")
            End If
            Return retTx
        End Get
    End Property

    ''' <summary>
    ''' Bound property: True if the property should be displayed
    ''' </summary>
    Public ReadOnly Property IssueEventID_Visible As Boolean
        Get
            ' Hide maps to False, while Show and Notspecified map to True. Any other enum
            ' value falls through to the final Return False. The other _Visible properties
            ' follow this shape, except where Notspecified also checks the value.
            Select Case Me.UserCodeCheckVisibility("IssueEventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property IssueID As Guid Implements ILKIssueEventViewModel.IssueID
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKIssueEventModel Is Nothing Then
                Return New Guid("00000000000000000000000000000000")
            Else
                Return LKIssueEventModel.IssueID
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for IssueID
    ''' </summary>
    Public ReadOnly Property IssueID_Label As String
        Get
            Dim retTx As String = ""
            If Me.UserGetLabelDsc("IssueID", retTx) = False Then
                retTx = XperiosLanguage.GetLanguageString("IssueID", "Issue ID")
            End If
            Return retTx
        End Get
    End Property

    ''' <summary>
    ''' Bound property: True if the property should be displayed
    ''' </summary>
    Public ReadOnly Property IssueID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("IssueID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The ID of the Zendevio who raised this issue. A Zendevio can be a Student or
    ''' Staff or other account on Xperios.
    '''
    ''' If NULL this may be 'Anonymous to the school' (true anonymous) or it may be
    ''' a Zendevio recently deleted from the database.
    ''' </summary>
    Public ReadOnly Property RaisedByZendevioID As Guid? Implements ILKIssueEventViewModel.RaisedByZendevioID
        Get
            ' With no model this returns Guid.Empty, not Nothing. So before a record is
            ' loaded, RaisedByZendevioID_Visible under Notspecified reports True.
            If Bootstrapper.IsDesignMode = True OrElse LKIssueEventModel Is Nothing Then
                Return New Guid("00000000000000000000000000000000")
            Else
                If LKIssueEventModel IsNot Nothing AndAlso LKIssueEventModel.RaisedByZendevioID.HasValue = True Then
                    Return LKIssueEventModel.RaisedByZendevioID
                End If
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for RaisedByZendevioID
    ''' </summary>
    Public ReadOnly Property RaisedByZendevioID_Label As String
        Get
            Dim retTx As String = ""
            If Me.UserGetLabelDsc("RaisedByZendevioID", retTx) = False Then
                retTx = XperiosLanguage.GetLanguageString("RaisedByZendevioID", "Raised By Zendevio ID")
            End If
            Return retTx
        End Get
    End Property

    ''' <summary>
    ''' Bound property: True if the property should be displayed
    ''' </summary>
    Public ReadOnly Property RaisedByZendevioID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RaisedByZendevioID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified, the field is hidden only when there is no Zendevio
                    ' ID. Per the summary above, that covers both true anonymity and a deleted
                    ' Zendevio.
                    If Me.RaisedByZendevioID Is Nothing = True Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The name of the Zendevio that raise this issue.
    ''' This is taken in this order:
    ''' Username of the Zendevio.
    ''' Name of the Zendevio.
    ''' Description of the Zendevio.
    ''' 'Anonmous to school'.
    ''' 'No Zendevio assigned'
    ''' </summary>
    Public ReadOnly Property RaisedByName As String Implements ILKIssueEventViewModel.RaisedByName
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKIssueEventModel Is Nothing Then
                Return "(RaisedByName Value)"
            Else
                Return LKIssueEventModel.RaisedByName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for RaisedByName
    ''' </summary>
    Public ReadOnly Property RaisedByName_Label As String
        Get
            Dim retTx As String = ""
            If Me.UserGetLabelDsc("RaisedByName", retTx) = False Then
                retTx = XperiosLanguage.GetLanguageString("RaisedByName", "Raised By Name")
            End If
            Return retTx
        End Get
    End Property

    ''' <summary>
    ''' Bound property: True if the property should be displayed
    ''' </summary>
    Public ReadOnly Property RaisedByName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RaisedByName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Visual Basic, Nothing compared with "" is True, so a null name hides
                    ' the field just as an empty one does.
                    If Me.RaisedByName = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property IssueEventDetail As String Implements ILKIssueEventViewModel.IssueEventDetail
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKIssueEventModel Is Nothing Then
                Return "(IssueEventDetail Value)"
            Else
                Return LKIssueEventModel.IssueEventDetail
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for IssueEventDetail
    ''' </summary>
    Public ReadOnly Property IssueEventDetail_Label As String
        Get
            Dim retTx As String = ""
            If Me.UserGetLabelDsc("IssueEventDetail", retTx) = False Then
                retTx = XperiosLanguage.GetLanguageString("IssueEventDetail", "Issue Event Detail")
            End If
            Return retTx
        End Get
    End Property

    ''' <summary>
    ''' Bound property: True if the property should be displayed
    ''' </summary>
    Public ReadOnly Property IssueEventDetail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("IssueEventDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.IssueEventDetail = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property IssueEventDateTime As Date Implements ILKIssueEventViewModel.IssueEventDateTime
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKIssueEventModel Is Nothing Then
                ' This is the placeholder date used in the designer and before a model is
                ' loaded.
                Return CDate("01-Jan-2000")
            Else
                Return LKIssueEventModel.IssueEventDateTime
            End If
        End Get
    End Property

    Public ReadOnly Property IssueEventDateTime_Formatted As String
        Get
            Dim retTx As String = ""
            If Me.UserGetFormattedValue("IssueEventDateTime", retTx) = False Then
                ' This is the fallback format when no user-specific format applies. It gives a
                ' two-digit day, the month abbreviation from the UI culture, and a two-digit
                ' year, so the century is dropped.
                retTx = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", IssueEventDateTime)
            End If
            Return retTx
        End Get
    End Property

    ''' <summary>
    ''' Label for IssueEventDateTime
    ''' </summary>
    Public ReadOnly Property IssueEventDateTime_Label As String
        Get
            Dim retTx As String = ""
            If Me.UserGetLabelDsc("IssueEventDateTime", retTx) = False Then
                retTx = XperiosLanguage.GetLanguageString("IssueEventDateTime", "Issue Event Date Time")
            End If
            Return retTx
        End Get
    End Property

    ''' <summary>
    ''' Bound property: True if the property should be displayed
    ''' </summary>
    Public ReadOnly Property IssueEventDateTime_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("IssueEventDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified, Date.MinValue is treated as unset and hidden. The
                    ' design-time placeholder of 1 Jan 2000 is not MinValue, so the field
                    ' stays visible in the designer.
                    If Me.IssueEventDateTime = Date.MinValue Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' limit(1)
    ''' Null
    ''' Possible values: H, P, S, U
    ''' </summary>
    Public ReadOnly Property EventType As String Implements ILKIssueEventViewModel.EventType
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKIssueEventModel Is Nothing Then
                ' The placeholder type is "H", so design views render the Help Desk Post text.
                Return "H"
            Else
                Return LKIssueEventModel.EventType
            End If
        End Get
    End Property

    Public ReadOnly Property EventType_Formatted As String
        Get
            Dim retTx As String = ""
            If Me.UserGetFormattedValue("EventType", retTx) = False Then
                ' A user-supplied format takes precedence. Otherwise the four known codes map
                ' to fixed English text, not strings looked up through XperiosLanguage as the
                ' labels are. Any other code, or Nothing, yields "".
                Select Case EventType
                    Case "H"
                        retTx = "Help Desk Post"
                    Case "P"
                        retTx = "Private Note"
                    Case "S"
                        retTx = "SharedNote"
                    Case "U"
                        retTx = "User Post"
                    Case Else
                        retTx = ""
                End Select
            End If
            Return retTx
        End Get
    End Property

    ''' <summary>
    ''' Label for EventType
    ''' </summary>
    Public ReadOnly Property EventType_Label As String
        Get
            Dim retTx As String = ""
            If Me.UserGetLabelDsc("EventType", retTx) = False Then
                retTx = XperiosLanguage.GetLanguageString("EventType", "Event Type")
            End If
            Return retTx
        End Get
    End Property

    ''' <summary>
    ''' Bound property: True if the property should be displayed
    ''' </summary>
    Public ReadOnly Property EventType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified, an empty or Nothing EventType hides the field. Both
                    ' compare equal to "" in Visual Basic.
                    If Me.EventType = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Bound property: True if the property should be displayed
    ''' </summary>
    Public ReadOnly Property EventType_HelpDeskPost_Visible As Boolean
        Get
            ' This flag and the three that follow do not depend on the current EventType
            ' value. Under Notspecified they are always True, whichever type the event has.
            Select Case Me.UserCodeCheckVisibility("EventType_HelpDeskPost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Bound property: True if the property should be displayed
    ''' </summary>
    Public ReadOnly Property EventType_PrivateNote_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventType_PrivateNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Bound property: True if the property should be displayed
    ''' </summary>
    Public ReadOnly Property EventType_SharedNote_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventType_SharedNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Bound property: True if the property should be displayed
    ''' </summary>
    Public ReadOnly Property EventType_UserPost_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventType_UserPost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Decimal Score
    ''' 0 to 1 decimal
    ''' </summary>
    Public ReadOnly Property Sentiment As Decimal Implements ILKIssueEventViewModel.Sentiment
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKIssueEventModel Is Nothing Then
                ' The placeholder sentiment is 1, the top of the range, so the field is
                ' visible in the designer under Notspecified.
                Return CDec(1)
            Else
                Return LKIssueEventModel.Sentiment
            End If
        End Get
    End Property

    Public ReadOnly Property Sentiment_Formatted As String
        Get
            Dim retTx As String = ""
            If Me.UserGetFormattedValue("Sentiment", retTx) = False Then
                ' The composite format uses the thread's CurrentCulture, while the date above
                ' uses CurrentUICulture. Decimal keeps its scale, so 0.50 prints as "0.50" (or
                ' "0,50" in a comma-decimal culture), not "0.5".
                retTx = String.Format("{0}", Sentiment)
            End If
            Return retTx
        End Get
    End Property

    ''' <summary>
    ''' Label for Sentiment
    ''' </summary>
    Public ReadOnly Property Sentiment_Label As String
        Get
            Dim retTx As String = ""
            If Me.UserGetLabelDsc("Sentiment", retTx) = False Then
                retTx = XperiosLanguage.GetLanguageString("Sentiment", "Sentiment")
            End If
            Return retTx
        End Get
    End Property

    ''' <summary>
    ''' Bound property: True if the property should be displayed
    ''' </summary>
    Public ReadOnly Property Sentiment_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Sentiment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A score of exactly 0 is treated as unset under Notspecified. Because the
                    ' range is 0 to 1, a genuine zero score is hidden too, unless visibility
                    ' is forced to Show.
                    If Me.Sentiment = CDec(0) Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Vote As Boolean Implements ILKIssueEventViewModel.Vote
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKIssueEventModel Is Nothing Then
                ' CBool(0) is False, so an unloaded or design-time view model reports no vote.
                Return CBool(0)
            Else
                Return LKIssueEventModel.Vote
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for Vote
    ''' </summary>
    Public ReadOnly Property Vote_Label As String
        Get
            Dim retTx As String = ""
            If Me.UserGetLabelDsc("Vote", retTx) = False Then
                retTx = XperiosLanguage.GetLanguageString("Vote", "Vote")
            End If
            Return retTx
        End Get
    End Property

    ''' <summary>
    ''' Bound property: True if the property should be displayed
    ''' </summary>
    Public ReadOnly Property Vote_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Vote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Vote is shown under Notspecified whether it is True or False, since
                    ' False is a real answer here rather than an unset value.
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The name of this ViewModel for display. Note: this coded
    ''' in ViewModelBase to call GetDisplayName if the
    ''' Override property in the actual ViewModel
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The name is built by the base class's GetDisplayName rather than from any field
            ' of the event.
            Return GetDisplayName()
        End Get
    End Property

#End Region
#Region "Process Logic for this ViewModel"

    ''' <summary>
    ''' If the viewmodel is not initialised (the Model Property is Nothing) then
    ''' execute a lookup to get the instance.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext
        ' The lookup runs only while no model is attached. If a model is already set, the ID
        ' argument is ignored and nothing is fetched, even when that model has a different ID.
        If LKIssueEventModel Is Nothing Then
            Dim replyLookup = Await New DataProxy.IssueEventProxy().IssueEventLookupItemAsync(ID)
            ' On a failed lookup the model stays Nothing, so every display property keeps
            ' returning its placeholder value. The failure reply is passed back unchanged.
            If replyLookup.Success = False Then Return replyLookup.ToServerReplyContext()
            ' This goes through the LKIssueEventModel setter rather than LKBaseModel directly,
            ' so bindings get a PropertyChanged notification for the newly loaded record.
            LKIssueEventModel = replyLookup.Model
        End If
        ' A fresh ServerReplyContext is returned both after a successful lookup and when the
        ' model was already loaded and no call was made. Callers cannot tell these two cases
        ' apart from the reply.
        reply = New ServerReplyContext
        Return reply
    End Function

#End Region

End Class
