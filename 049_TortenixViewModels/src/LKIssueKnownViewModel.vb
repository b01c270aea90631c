' Presents a single known-issue record to the UI by reading values from a loaded
' LKIssueKnownModel. Until a model is loaded, or while the designer is running, every value
' property returns a fixed placeholder instead. Each field has up to four bound properties: the
' raw value; a _Label that prefers UserGetLabelDsc and falls back to a language lookup; a _Visible
' that combines UserCodeCheckVisibility with whether the value is empty; and, for the status and
' date fields, a _Formatted that prefers UserGetFormattedValue before formatting the value itself.
' GetItem fetches the record through IssueKnownProxy and stores it, after which the properties
' return real data.
Imports System.Threading.Tasks
Imports System.Threading
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.CoreFunctions
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.ViewModels
Imports ReadWriteLock = Tortenix.[Models].Lock

''' <summary>
''' View model for one known issue. It adds the issue's own fields to the ID, Archive, AbbrvDsc and
''' DisplayName members it overrides from LKBaseViewModel.
''' </summary>
Public Class LKIssueKnownViewModel
    Inherits LKBaseViewModel
    Implements ILKIssueKnownViewModel

    ''' <summary>
    ''' The model is not set here, so a new instance shows placeholder values until GetItem succeeds
    ''' or a caller assigns LKIssueKnownModel directly.
    ''' </summary>
    Public Sub New()

    End Sub

#Region "Fields"
    ''' <summary>
    ''' Backing record for every value property below; it is replaced wholesale by GetItem on a
    ''' successful lookup and can also be assigned from outside.
    ''' </summary>
    Public Property LKIssueKnownModel As LKIssueKnownModel Implements ILKIssueKnownViewModel.LKIssueKnownModel
#End Region

#Region "Properties"

#Region "IDs"

    ''' <summary>
    ''' Falls back to a fixed placeholder Guid in design mode or when no model has been loaded, so
    ''' callers can read ID before GetItem runs.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueKnownModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKIssueKnownModel.ID
        End Get
    End Property

#End Region

    Public ReadOnly Property IssueKnown_Label As String
        Get
            Dim l_Text As String = ""
            ' A True result from UserGetLabelDsc means l_Text already holds the label. Otherwise
            ' the language table is consulted under the key "IssueKnown", with "Issue Known" as
            ' the default text.
            If Not UserGetLabelDsc("IssueKnown", l_Text) Then
                l_Text = Language.GetLanguageString("IssueKnown", "Issue Known")
            End If
            Return l_Text
        End Get
    End Property

    Public ReadOnly Property IssueKnown_Visible As Boolean
        Get
            Dim visibility As CheckVisibilityEnum = UserCodeCheckVisibility("IssueKnown")
            ' There is no IssueKnown value to test, so the Normal case shows the caption
            ' unconditionally; any enum value not listed drops through to the final Return False.
            Select Case visibility
                Case CheckVisibilityEnum.ForceFalse
                    Return False
                Case CheckVisibilityEnum.ForceTrue
                    Return True
                Case CheckVisibilityEnum.Normal
                    Return True
            End Select
            Return False
        End Get
    End Property

#Region "Values"

    Public ReadOnly Property IssueDsc As String Implements ILKIssueKnownViewModel.IssueDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueKnownModel Is Nothing Then
                Return "(IssueDsc Value)"
            End If

            Return LKIssueKnownModel.IssueDsc
        End Get
    End Property

    Public ReadOnly Property IssueDsc_Label As String
        Get
            Dim l_Text As String = ""
            If Not UserGetLabelDsc("IssueDsc", l_Text) Then
                l_Text = Language.GetLanguageString("IssueDsc", "Issue")
            End If
            Return l_Text
        End Get
    End Property

    Public ReadOnly Property IssueDsc_Visible As Boolean
        Get
            Dim visibility As CheckVisibilityEnum = UserCodeCheckVisibility("IssueDsc")
            Select Case visibility
                Case CheckVisibilityEnum.ForceFalse
                    Return False
                Case CheckVisibilityEnum.ForceTrue
                    Return True
                Case CheckVisibilityEnum.Normal
                    ' VB string equality treats Nothing and "" as equal, so a missing or empty
                    ' description hides the field under Normal visibility, while ForceTrue still
                    ' shows it.
                    If IssueDsc = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property IssueFullDsc As String Implements ILKIssueKnownViewModel.IssueFullDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueKnownModel Is Nothing Then
                Return "(IssueFullDsc Value)"
            End If

            Return LKIssueKnownModel.IssueFullDsc
        End Get
    End Property

    Public ReadOnly Property IssueFullDsc_Label As String
        Get
            Dim l_Text As String = ""
            If Not UserGetLabelDsc("IssueFullDsc", l_Text) Then
                l_Text = Language.GetLanguageString("IssueFullDsc", "Issue Full")
            End If
            Return l_Text
        End Get
    End Property

    Public ReadOnly Property IssueFullDsc_Visible As Boolean
        Get
            Dim visibility As CheckVisibilityEnum = UserCodeCheckVisibility("IssueFullDsc")
            Select Case visibility
                Case CheckVisibilityEnum.ForceFalse
                    Return False
                Case CheckVisibilityEnum.ForceTrue
                    Return True
                Case CheckVisibilityEnum.Normal
                    ' As with IssueDsc, both Nothing and "" count as empty here.
                    If IssueFullDsc = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Status As String Implements ILKIssueKnownViewModel.Status
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueKnownModel Is Nothing Then
                ' The placeholder "I" is a real status code, so in the designer Status_Formatted
                ' shows "Investigating" and StatusFillColour yields DarkYellow.
                Return "I"
            End If

            Return LKIssueKnownModel.Status
        End Get
    End Property

    Public ReadOnly Property Status_Formatted As String
        Get
            Dim l_Text As String = ""
            ' A formatted value supplied by UserGetFormattedValue takes precedence over the
            ' built-in code-to-text mapping below.
            If Not UserGetFormattedValue("Status", l_Text) Then
                If Status Is Nothing Then
                    l_Text = ""
                Else
                    ' Maps single-letter codes to display text; for example "O" becomes "Open",
                    ' and any code outside I, O and R becomes an empty string.
                    Select Case Status
                        Case "I"
                            l_Text = "Investigating"
                        Case "O"
                            l_Text = "Open"
                        Case "R"
                            l_Text = "Resolved"
                        Case Else
                            l_Text = ""
                    End Select
                End If

            End If
            Return l_Text
        End Get
    End Property

    Public ReadOnly Property Status_Label As String
        Get
            Dim l_Text As String = ""
            If Not UserGetLabelDsc("Status", l_Text) Then
                l_Text = Language.GetLanguageString("Status", "Status")
            End If
            Return l_Text
        End Get
    End Property

    Public ReadOnly Property Status_Visible As Boolean
        Get
            Dim visibility As CheckVisibilityEnum = UserCodeCheckVisibility("Status")
            Select Case visibility
                Case CheckVisibilityEnum.ForceFalse
                    Return False
                Case CheckVisibilityEnum.ForceTrue
                    Return True
                Case CheckVisibilityEnum.Normal
                    ' Tests the raw code rather than Status_Formatted, so an unrecognised
                    ' non-empty code keeps the field visible even though its formatted text is
                    ' blank.
                    If Status = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DateCreated As Date Implements ILKIssueKnownViewModel.DateCreated
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueKnownModel Is Nothing Then
                ' Design-time and no-model placeholder; DateCreated is a non-nullable Date, so it
                ' needs a concrete value rather than Nothing.
                Return CDate("01-Jan-2000")
            End If

            Return LKIssueKnownModel.DateCreated
        End Get
    End Property

    Public ReadOnly Property DateCreated_Formatted As String
        Get
            Dim l_Text As String = ""
            If Not UserGetFormattedValue("DateCreated", l_Text) Then
                ' Formats as two-digit day, abbreviated month name and two-digit year. The month
                ' abbreviation follows the thread's UI culture, not its formatting culture.
                l_Text = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateCreated)
            End If
            Return l_Text
        End Get
    End Property

    Public ReadOnly Property DateCreated_Label As String
        Get
            Dim l_Text As String = ""
            If Not UserGetLabelDsc("DateCreated", l_Text) Then
                l_Text = Language.GetLanguageString("DateCreated", "Date Created")
            End If
            Return l_Text
        End Get
    End Property

    Public ReadOnly Property DateCreated_Visible As Boolean
        Get
            Dim visibility As CheckVisibilityEnum = UserCodeCheckVisibility("DateCreated")
            Select Case visibility
                Case CheckVisibilityEnum.ForceFalse
                    Return False
                Case CheckVisibilityEnum.ForceTrue
                    Return True
                Case CheckVisibilityEnum.Normal
                    ' For a Date, Nothing means the type's default value (DateTime.MinValue), so
                    ' an unset creation date hides the field under Normal visibility.
                    If DateCreated = Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DateExpected As Date? Implements ILKIssueKnownViewModel.DateExpected
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueKnownModel Is Nothing Then
                ' The nullable date fields share the same placeholder as DateCreated, so all four
                ' dates show a value in the designer.
                Return CDate("01-Jan-2000")
            End If

            ' An unset date is returned as Nothing, so DateExpected_Formatted yields "" and
            ' DateExpected_Visible yields False under Normal visibility.
            If LKIssueKnownModel.DateExpected.HasValue Then
                Return LKIssueKnownModel.DateExpected
            End If

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property DateExpected_Formatted As String
        Get
            Dim l_Text As String = ""
            If Not UserGetFormattedValue("DateExpected", l_Text) Then
                If DateExpected IsNot Nothing Then
                    ' Passing a Date? that has a value boxes the underlying Date, so the dd-MMM-yy
                    ' pattern applies just as it does for DateCreated.
                    l_Text = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateExpected)
                End If
            End If
            Return l_Text
        End Get
    End Property

    Public ReadOnly Property DateExpected_Label As String
        Get
            Dim l_Text As String = ""
            If Not UserGetLabelDsc("DateExpected", l_Text) Then
                l_Text = Language.GetLanguageString("DateExpected", "Date Expected")
            End If
            Return l_Text
        End Get
    End Property

    Public ReadOnly Property DateExpected_Visible As Boolean
        Get
            Dim visibility As CheckVisibilityEnum = UserCodeCheckVisibility("DateExpected")
            Select Case visibility
                Case CheckVisibilityEnum.ForceFalse
                    Return False
                Case CheckVisibilityEnum.ForceTrue
                    Return True
                Case CheckVisibilityEnum.Normal
                    ' Only the presence of a date matters here; under Normal visibility any
                    ' non-Nothing value shows the field.
                    If DateExpected Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DateResolved As Date? Implements ILKIssueKnownViewModel.DateResolved
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueKnownModel Is Nothing Then
                Return CDate("01-Jan-2000")
            End If

            ' Same pattern as DateExpected: a missing model value passes through as Nothing
            ' instead of a default Date.
            If LKIssueKnownModel.DateResolved.HasValue Then
                Return LKIssueKnownModel.DateResolved
            End If

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property DateResolved_Formatted As String
        Get
            Dim l_Text As String = ""
            If Not UserGetFormattedValue("DateResolved", l_Text) Then
                ' The IsNot Nothing guard means an unresolved issue produces an empty string
                ' rather than a formatted default date.
                If DateResolved IsNot Nothing Then
                    l_Text = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateResolved)
                End If
            End If
            Return l_Text
        End Get
    End Property

    Public ReadOnly Property DateResolved_Label As String
        Get
            Dim l_Text As String = ""
            If Not UserGetLabelDsc("DateResolved", l_Text) Then
                l_Text = Language.GetLanguageString("DateResolved", "Date Resolved")
            End If
            Return l_Text
        End Get
    End Property

    Public ReadOnly Property DateResolved_Visible As Boolean
        Get
            Dim visibility As CheckVisibilityEnum = UserCodeCheckVisibility("DateResolved")
            Select Case visibility
                Case CheckVisibilityEnum.ForceFalse
                    Return False
                Case CheckVisibilityEnum.ForceTrue
                    Return True
                Case CheckVisibilityEnum.Normal
                    If DateResolved Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DateRead As Date? Implements ILKIssueKnownViewModel.DateRead
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueKnownModel Is Nothing Then
                Return CDate("01-Jan-2000")
            End If

            ' Same nullable pass-through as the other optional dates.
            If LKIssueKnownModel.DateRead.HasValue Then
                Return LKIssueKnownModel.DateRead
            End If

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property DateRead_Formatted As String
        Get
            Dim l_Text As String = ""
            If Not UserGetFormattedValue("DateRead", l_Text) Then
                ' Leaves l_Text as "" when no read date is recorded.
                If DateRead IsNot Nothing Then
                    l_Text = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateRead)
                End If
            End If
            Return l_Text
        End Get
    End Property

    Public ReadOnly Property DateRead_Label As String
        Get
            Dim l_Text As String = ""
            If Not UserGetLabelDsc("DateRead", l_Text) Then
                l_Text = Language.GetLanguageString("DateRead", "Date Read")
            End If
            Return l_Text
        End Get
    End Property

    Public ReadOnly Property DateRead_Visible As Boolean
        Get
            Dim visibility As CheckVisibilityEnum = UserCodeCheckVisibility("DateRead")
            Select Case visibility
                Case CheckVisibilityEnum.ForceFalse
                    Return False
                Case CheckVisibilityEnum.ForceTrue
                    Return True
                Case CheckVisibilityEnum.Normal
                    If DateRead Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base Archive flag; False when no model is loaded or in design mode.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueKnownModel Is Nothing Then
                Return False
            End If

            Return LKIssueKnownModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim l_Text As String = ""
            If Not UserGetLabelDsc("Archive", l_Text) Then
                l_Text = Language.GetLanguageString("Archive", "Archive")
            End If
            Return l_Text
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Dim visibility As CheckVisibilityEnum = UserCodeCheckVisibility("Archive")
            Select Case visibility
                Case CheckVisibilityEnum.ForceFalse
                    Return False
                Case CheckVisibilityEnum.ForceTrue
                    Return True
                Case CheckVisibilityEnum.Normal
                    ' A Boolean has no empty state, so under Normal visibility the Archive field
                    ' shows whether it is True or False.
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' Starts from the base class's GetAbbrv. Only when that returns "" (or Nothing) is an
            ' abbreviation derived from DisplayName, which can itself fall back to IssueDsc.
            Dim l_Text As String = GetAbbrv()

            If l_Text = "" Then l_Text = GetAbbreviation(DisplayName)

            Return l_Text
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' An empty GetDisplayName result falls back to IssueDsc. Outside design mode with no
            ' model, that fallback returns the "(IssueDsc Value)" placeholder.
            Dim l_Text As String = GetDisplayName()

            If l_Text = "" Then l_Text = IssueDsc

            Return l_Text
        End Get
    End Property

#End Region

    Public ReadOnly Property StatusFillColour As StandardColoursEnum
        Get
            ' Colours follow the raw code: open is red, investigating is yellow and resolved is
            ' green. A Nothing or unrecognised status matches none of the cases and gets DarkGrey.
            Select Case Status
                Case "O"
                    Return StandardColoursEnum.DarkRed
                Case "I"
                    Return StandardColoursEnum.DarkYellow
                Case "R"
                    Return StandardColoursEnum.DarkGreen
                Case Else
                    Return StandardColoursEnum.DarkGrey
            End Select
        End Get
    End Property

#End Region

#Region "Functions"

    ''' <summary>
    ''' Inside this function the parameter ID hides the ID property, so the lookup uses the argument
    ''' and not the current model's ID.
    ''' </summary>
    Public Async Function GetItem(ID As System.Guid) As Task(Of ServerReplyContext)

        ' A new proxy is created on every call; no proxy is kept on the instance.
        Dim l_IssueKnownProxy As New IssueKnownProxy
        Dim l_ServerReplyContext As ServerLKModelReplyContext(Of LKIssueKnownModel) = Await l_IssueKnownProxy.IssueKnownLookupItemAsync(ID, False)

        ' On failure the proxy's reply is converted and returned, and LKIssueKnownModel keeps
        ' whatever value it had before the call.
        If Not l_ServerReplyContext.Success Then
            Return l_ServerReplyContext.ToServerReplyContext
        End If

        ' Map
        LKIssueKnownModel = l_ServerReplyContext.Model

        ' On success the caller receives a fresh ServerReplyContext rather than the proxy's reply;
        ' the loaded model is then available through LKIssueKnownModel and the bound properties.
        Return New ServerReplyContext
    End Function

#End Region

End Class
