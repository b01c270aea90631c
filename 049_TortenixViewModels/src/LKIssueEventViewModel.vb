' Wraps one issue-event record for display in lookups. Each field has three getters: a value
' getter that reads from LKIssueEventModel, or returns a placeholder in design mode or when no
' model is loaded; a _Label getter that prefers a user-defined label over a localized default; and
' a _Visible getter that turns the field's visibility setting into a Boolean. The date and
' event-type fields also have _Formatted getters, which use a user format if one exists and
' otherwise format the value themselves. GetItem fills the model through the issue-event proxy,
' and until it succeeds the value getters keep returning placeholders.
Imports Tortenix.Core.ViewModels

Public Class LKIssueEventViewModel
    Inherits LKBaseViewModel
    Implements ILKIssueEventViewModel

    ''' <summary>
    ''' Backing model for every value getter below; it stays Nothing until GetItem succeeds or a
    ''' caller assigns it, which is why each getter guards against Nothing.
    ''' </summary>
    Public Property LKIssueEventModel As Models.LKIssueEventModel Implements ILKIssueEventViewModel.LKIssueEventModel

    Public Overrides ReadOnly Property ID As System.Guid
        Get
            ' The design-mode or no-model guard returns a fixed placeholder, so designer bindings
            ' and unloaded instances never dereference a missing model.
            If Bootstrapper.isDesignMode OrElse LKIssueEventModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKIssueEventModel.ID
        End Get
    End Property
    Public ReadOnly Property IssueEventID_Label As String
        Get
            Dim lbl_return As String = ""
            ' UserGetLabelDsc fills lbl_return by reference and returns True when a user label
            ' exists; only when it returns False is the language string looked up, with the
            ' English text as the fallback. Every _Label getter follows this pattern.
            If Not UserGetLabelDsc("IssueEventID", lbl_return) Then
                lbl_return = Language.GetLanguageString("IssueEventID", "Issue Event ID")
            End If
            Return lbl_return
        End Get
    End Property
    Public ReadOnly Property IssueEventID_Visible As Boolean
        Get
            ' Hide maps to False and Show to True; NotEmpty also maps to True because a Guid field
            ' gets no emptiness test here; any other setting hides the field.
            Select Case UserCodeCheckVisibility("IssueEventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotEmpty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property IssueID As System.Guid Implements ILKIssueEventViewModel.IssueID
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueEventModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKIssueEventModel.IssueID
        End Get
    End Property
    Public ReadOnly Property IssueID_Label As String
        Get
            Dim lbl_return As String = ""
            If Not UserGetLabelDsc("IssueID", lbl_return) Then
                lbl_return = Language.GetLanguageString("IssueID", "Issue ID")
            End If
            Return lbl_return
        End Get
    End Property
    Public ReadOnly Property IssueID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotEmpty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AuthorZendevioID As System.Guid Implements ILKIssueEventViewModel.AuthorZendevioID
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueEventModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKIssueEventModel.AuthorZendevioID
        End Get
    End Property
    Public ReadOnly Property AuthorZendevioID_Label As String
        Get
            Dim lbl_return As String = ""
            If Not UserGetLabelDsc("AuthorZendevioID", lbl_return) Then
                lbl_return = Language.GetLanguageString("AuthorZendevioID", "Author Zendevio ID")
            End If
            Return lbl_return
        End Get
    End Property
    Public ReadOnly Property AuthorZendevioID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorZendevioID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotEmpty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AuthorName As String Implements ILKIssueEventViewModel.AuthorName
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueEventModel Is Nothing Then Return "(AuthorName Value)"
            Return LKIssueEventModel.AuthorName
        End Get
    End Property
    Public ReadOnly Property AuthorName_Label As String
        Get
            Dim lbl_return As String = ""
            If Not UserGetLabelDsc("AuthorName", lbl_return) Then
                lbl_return = Language.GetLanguageString("AuthorName", "Author Name")
            End If
            Return lbl_return
        End Get
    End Property
    Public ReadOnly Property AuthorName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Under NotEmpty the field hides when AuthorName is blank; VB string equality
                ' treats Nothing as equal to "", so a missing author also hides it.
                Case TortenixCoreEnums.CheckVisibilityEnum.NotEmpty : If AuthorName = "" Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property IssueEventDetail As String Implements ILKIssueEventViewModel.IssueEventDetail
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueEventModel Is Nothing Then Return "(IssueEventDetail Value)"
            Return LKIssueEventModel.IssueEventDetail
        End Get
    End Property
    Public ReadOnly Property IssueEventDetail_Label As String
        Get
            Dim lbl_return As String = ""
            If Not UserGetLabelDsc("IssueEventDetail", lbl_return) Then
                lbl_return = Language.GetLanguageString("IssueEventDetail", "Issue Event Detail")
            End If
            Return lbl_return
        End Get
    End Property
    Public ReadOnly Property IssueEventDetail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueEventDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' A Nothing detail compares equal to "" in VB, so under NotEmpty it hides just
                ' like an empty one.
                Case TortenixCoreEnums.CheckVisibilityEnum.NotEmpty : If IssueEventDetail = "" Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property IssueEventDateTime As Date Implements ILKIssueEventViewModel.IssueEventDateTime
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueEventModel Is Nothing Then Return CDate("01-Jan-2000")
            Return LKIssueEventModel.IssueEventDateTime
        End Get
    End Property
    Public ReadOnly Property IssueEventDateTime_Formatted As String
        Get
            Dim format_return As String = ""
            ' The built-in fallback uses the current UI culture with a two-digit day, an
            ' abbreviated month name and a two-digit year, so month names follow the user's
            ' language.
            If Not UserGetFormattedValue("IssueEventDateTime", format_return) Then
                format_return = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.IssueEventDateTime)
            End If
            Return format_return
        End Get
    End Property
    Public ReadOnly Property IssueEventDateTime_Label As String
        Get
            Dim lbl_return As String = ""
            If Not UserGetLabelDsc("IssueEventDateTime", lbl_return) Then
                lbl_return = Language.GetLanguageString("IssueEventDateTime", "Issue Event Date Time")
            End If
            Return lbl_return
        End Get
    End Property
    Public ReadOnly Property IssueEventDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueEventDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Comparing a Date with Nothing tests against the default Date value
                ' (DateTime.MinValue); only that value counts as empty under NotEmpty.
                Case TortenixCoreEnums.CheckVisibilityEnum.NotEmpty : If IssueEventDateTime = Nothing Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property EventType As String Implements ILKIssueEventViewModel.EventType
        Get
            ' The design-mode placeholder is a real event code, so EventType_Formatted shows a
            ' mapped caption in the designer instead of a blank.
            If Bootstrapper.isDesignMode OrElse LKIssueEventModel Is Nothing Then Return "A"
            Return LKIssueEventModel.EventType
        End Get
    End Property
    Public ReadOnly Property EventType_Formatted As String
        Get
            Dim format_return As String = ""
            ' With no user format, each single-letter code maps to a fixed English caption; for
            ' example "N" becomes "Help Desk Internal Note". A Nothing code or any unlisted code
            ' yields "".
            If Not UserGetFormattedValue("EventType", format_return) Then
                If EventType Is Nothing Then
                    format_return = ""
                ElseIf EventType = "A" Then
                    format_return = "Progress Acknowledged"
                ElseIf EventType = "H" Then
                    format_return = "Help Desk Post"
                ElseIf EventType = "N" Then
                    format_return = "Help Desk Internal Note"
                ElseIf EventType = "P" Then
                    format_return = "Help Desk Progress"
                ElseIf EventType = "T" Then
                    format_return = "Help Desk Transfer"
                ElseIf EventType = "U" Then
                    format_return = "UserPost"
                Else
                    format_return = ""
                End If
            End If
            Return format_return
        End Get
    End Property
    Public ReadOnly Property EventType_Label As String
        Get
            Dim lbl_return As String = ""
            If Not UserGetLabelDsc("EventType", lbl_return) Then
                lbl_return = Language.GetLanguageString("EventType", "Event Type")
            End If
            Return lbl_return
        End Get
    End Property
    Public ReadOnly Property EventType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Under NotEmpty, both an empty and a Nothing EventType hide the field, because VB
                ' string equality treats them alike.
                Case TortenixCoreEnums.CheckVisibilityEnum.NotEmpty : If EventType = "" Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Uses the user-defined abbreviation when present; otherwise CoreFunctions.GetAbbreviation
    ''' derives one from DisplayName.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim user_abbrv As String = GetAbbrv()
            If user_abbrv = "" Then
                user_abbrv = Core.CoreFunctions.GetAbbreviation(DisplayName)
            End If
            Return user_abbrv
        End Get
    End Property
    ''' <summary>
    ''' The display name comes only from the base class's GetDisplayName; no model field is used
    ''' here.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim user_display As String = GetDisplayName()
            Return user_display
        End Get
    End Property

    ''' <summary>
    ''' Looks up one event by ID through the proxy. On failure it returns the proxy's reply
    ''' converted to a ServerReplyContext and leaves the current model untouched. On success it
    ''' replaces the model and returns a fresh default reply context.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim ep As New DataProxy.IssueEventProxy
        Dim mr = Await ep.IssueEventLookupItemAsync(ID, False)
        If Not mr.Success Then Return mr.ToServerReplyContext
        LKIssueEventModel = mr.Model
        Return New Tortenix.Xperios.Core.ServerReplyContext
    End Function
End Class
