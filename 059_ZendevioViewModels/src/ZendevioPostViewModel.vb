' Wraps one post record so a bound UI can show and edit it. Each column of the wrapped
' ZendevioPostModel gets a value property, plus label, tooltip and visibility companions, and
' sometimes formatted text or a checked flag. Reads go straight to ItemModel. Writes pass through
' ChangePropertyValue, then flag the model, this view model and, when attached, the parent
' collection as modified, and finally report through PropertyModified. Labels, tooltips, formatted
' text and visibility each ask a user hook first, then fall back to language strings, fixed
' English text or rules based on ViewMode and whether the value is empty. GetItemAsync loads a
' post through ZendevioPostProxy, assigns the model, runs the linked-table and after-load steps,
' refreshes every binding and clears Modified; SaveDataAsync runs the proxy update between before
' and after user hooks.
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class ZendevioPostViewModel
    Inherits ListModifyItemBaseViewModel
    ''' <summary>
    ''' Get a Dictionary of PostStatusEnums
    ''' </summary>
    Public ReadOnly Property PostStatusEnums As IEnumerable(Of KeyValuePair(Of ZendevioPostModel.PostStatusEnum, String))
        Get
            ' Pairs come from CoreFunctions.GetEnumList and are sorted by their display text, not
            ' by numeric code, so a list bound here shows statuses alphabetically. The list is
            ' rebuilt and re-sorted on every read, which matters because SelectedPostStatus reads
            ' it each time it is asked for.
            Return CoreFunctions.GetEnumList(Of ZendevioPostModel.PostStatusEnum).OrderBy(Function(x) x.Value)
        End Get
    End Property
    ''' <summary>
    ''' Gets or sets the PostStatusEnum
    ''' </summary>
    Public Property SelectedPostStatus() As KeyValuePair(Of ZendevioPostModel.PostStatusEnum, String)
        Get
            ' Picks the pair whose enum key equals the stored integer status. When the status is
            ' null or no key matches, FirstOrDefault yields a default KeyValuePair with a Nothing
            ' text instead of throwing, so a binding never fails on an unknown code.
            Return Me.PostStatusEnums.Where(Function(x) x.Key = Me.PostStatus).FirstOrDefault
        End Get
        Set(ByVal value As KeyValuePair(Of ZendevioPostModel.PostStatusEnum, String))
            ' Only the enum key is kept, and it is written through the PostStatus setter. A
            ' selection made in a list therefore goes through the same change detection, dirty
            ' marking and PropertyModified reporting as a direct status write.
            Me.PostStatus = value.Key
        End Set
    End Property
    ''' <summary>
    ''' Overloads hides the base member with a typed view of ParentListCollection. DirectCast passes
    ''' Nothing through for a detached item but throws InvalidCastException if the base holds a
    ''' collection of another type.
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection As ZendevioPostViewModelCollection
        Get
            Return DirectCast(MyBase.ParentListCollection, ZendevioPostViewModelCollection)
        End Get
    End Property
    ''' <summary>
    ''' Typed wrapper over ItemModelBase that every value property below reads and writes. Reads use
    ''' DirectCast, so the base must hold a ZendevioPostModel or Nothing; writes store the model
    ''' without any check or notification.
    ''' </summary>
    Public Overloads Property ItemModel As ZendevioPostModel
        Get
            Return DirectCast(MyBase.ItemModelBase, ZendevioPostModel)
        End Get
        Set(ByVal value As ZendevioPostModel)
            MyBase.ItemModelBase = value
        End Set
    End Property
#Region "Model Properties"
    ''' <summary>
    ''' Text supplied by UserGetFormattedValue wins when it reports True. Otherwise the score is
    ''' formatted with the current culture, so 0.75 shows as "0.75" under an English culture and
    ''' "0,75" under one that uses a comma as decimal separator.
    ''' </summary>
    Public ReadOnly Property AdultClassificationScore_Formatted() As String
        Get
            Dim R As String = ""
            If UserGetFormattedValue("AdultClassificationScore", R) = False Then R = String.Format("{0}", Me.AdultClassificationScore)
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Design mode returns a sample score of 1. Without a loaded model the getter returns Nothing,
    ''' which Visual Basic converts to the Single default of 0, so an unloaded item reads as a zero
    ''' score.
    ''' </summary>
    <VSEditor("tblZendevioPost", "AdultClassificationScore")>
    Public Property AdultClassificationScore() As Single
        Get
            ' The design-mode test comes first, so the designer sees a value even though no model
            ' has been loaded.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.AdultClassificationScore
            End If
        End Get
        Set(ByVal value As Single)
            ' With no model there is nowhere to store the value, so the write is dropped and no
            ' dirty flag or notification is raised.
            If Me.ItemModel Is Nothing Then Exit Property
            ' Captured before ChangePropertyValue runs, so the later PropertyModified call can
            ' report the previous score.
            Dim OldValue As Single = Me.ItemModel.AdultClassificationScore
            ' Notifications fire only when ChangePropertyValue reports a real change. The
            ' formatted companion is raised as well because its text is derived from this score.
            If ChangePropertyValue(Me.ItemModel.AdultClassificationScore, value, "AdultClassificationScore") Then
                Me.RaisePropertyChanged("AdultClassificationScore")
                Me.RaisePropertyChanged("AdultClassificationScore_Formatted")
            End If
            ' The dirty-marking steps from here on run even when ChangePropertyValue found no
            ' change. Assigning the same score again still flags the model, this view model and an
            ' attached parent collection as modified.
            Me.ItemModel.MarkAsModified()
            ' Only an attached item pushes dirtiness up to ParentCollection; a detached item marks
            ' only itself and its model.
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Runs after all flags are set, so a handler reacting to the change sees the item
            ' already marked as modified.
            Me.PropertyModified("AdultClassificationScore", OldValue)
        End Set
    End Property
    ''' <summary>
    ''' A label from UserGetLabelDsc wins. Otherwise ZendevioLanguage resolves the key, with the
    ''' spaced English text passed as the fallback wording.
    ''' </summary>
    Public ReadOnly Property AdultClassificationScore_Label() As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("AdultClassificationScore", R) = False Then R = ZendevioLanguage.GetLanguageString("AdultClassificationScore", "Adult Classification Score")
            Return R
        End Get
    End Property
    ''' <summary>
    ''' UserCodeCheckVisibility can force the field hidden or shown. Under Default the field is
    ''' hidden only in View mode when the score is exactly zero, so a 0 score disappears from
    ''' read-only screens but stays available in other modes. Any other visibility value hides it.
    ''' </summary>
    Public ReadOnly Property AdultClassificationScore_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdultClassificationScore")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' The comparison is exact, so a small score such as 0.001 counts as
                            ' present and keeps the field visible in View mode.
                            If Me.AdultClassificationScore = 0 Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' An empty user tooltip selects the fixed English prompt. In Visual Basic a Nothing string
    ''' also compares equal to "", so a hook that returns Nothing falls back to the prompt too.
    ''' </summary>
    Public ReadOnly Property AdultClassificationScore_ToolTip() As String
        Get
            Dim R As String = UserDefinedToolTip("AdultClassificationScore")
            If R = "" Then R = "Enter AdultClassificationScore"
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid whose getter returns Nothing both when no model is loaded and when the stored
    ''' column is null, so callers test HasValue. Design mode returns a parsed sample Guid.
    ''' </summary>
    <VSEditor("tblZendevioPost", "LastReply")>
    Public Property LastReply() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                ' The explicit HasValue test returns a plain Nothing. The next line would return
                ' the same empty nullable, so both paths give callers the same result.
                If Me.ItemModel.LastReply.HasValue = False Then Return Nothing
                Return Me.ItemModel.LastReply
            End If
        End Get
        Set(ByVal value As System.Guid?)
            ' A missing model drops the write; the nullable value itself may be Nothing and is
            ' passed on, so this reference can be cleared.
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue As System.Guid? = Me.ItemModel.LastReply
            If ChangePropertyValue(Me.ItemModel.LastReply, value, "LastReply") Then
                Me.RaisePropertyChanged("LastReply")
                ' Raised with the value because LastReply_Visible reads HasValue in View mode and
                ' flips when the reference is set or cleared.
                Me.RaisePropertyChanged("LastReply_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("LastReply", OldValue)
        End Set
    End Property
    Public ReadOnly Property LastReply_Label() As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("LastReply", R) = False Then R = ZendevioLanguage.GetLanguageString("LastReply", "Last Reply")
            Return R
        End Get
    End Property
    ''' <summary>
    ''' The getter is True exactly when LastReply has a value, so it reads False both without a
    ''' model and when the column is null.
    ''' </summary>
    Public Property LastReply_IsChecked() As Boolean
        Get
            If Me.LastReply.HasValue = True Then Return True
            Return False
        End Get
        Set(ByVal value As Boolean)
            Dim OldCheckValue As Boolean = Me.LastReply.HasValue
            If value = False Then
                Me.LastReply = Nothing
            Else
                Me.LastReply = Nothing
            End If
            ' The setter raises the checked and visibility notifications itself. It reports the
            ' old checked state through PropertyModified under the _IsChecked name, separately
            ' from the value change that the LastReply setter already reported.
            Me.RaisePropertyChanged("LastReply_IsChecked")
            Me.RaisePropertyChanged("LastReply_Visible")
            Me.PropertyModified("LastReply_IsChecked", OldCheckValue)
        End Set
    End Property
    ''' <summary>
    ''' Same three-way rule as the score fields, with emptiness here meaning that LastReply has no
    ''' value.
    ''' </summary>
    Public ReadOnly Property LastReply_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastReply")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.LastReply.HasValue = False Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LastReply_ToolTip() As String
        Get
            Dim R As String = UserDefinedToolTip("LastReply")
            If R = "" Then R = "Enter LastReply"
            Return R
        End Get
    End Property

    ''' <summary>
    ''' Formats with the thread's CurrentUICulture and the pattern "dd-MMM-yy": two-digit day, the
    ''' month abbreviation in that culture's language, and a two-digit year. The time of day is
    ''' dropped from the text. User formatting from UserGetFormattedValue takes precedence.
    ''' </summary>
    Public ReadOnly Property PostDateTime_Formatted() As String
        Get
            Dim R As String = ""
            If UserGetFormattedValue("PostDateTime", R) = False Then R = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PostDateTime)
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Non-nullable date. Without a model the getter returns Nothing, which becomes the Date
    ''' default value. Design mode parses a fixed sample with CDate, which reads the text using the
    ''' current culture.
    ''' </summary>
    <VSEditor("tblZendevioPost", "PostDateTime")>
    Public Property PostDateTime() As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.PostDateTime
            End If
        End Get
        Set(ByVal value As Date)
            ' The same guard as the other setters applies: no model means the new date is
            ' discarded without any notification.
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue As Date = Me.ItemModel.PostDateTime
            ' PostDateTime_Formatted is raised alongside the value because its text is built from
            ' this date.
            If ChangePropertyValue(Me.ItemModel.PostDateTime, value, "PostDateTime") Then
                Me.RaisePropertyChanged("PostDateTime")
                Me.RaisePropertyChanged("PostDateTime_Formatted")
            End If
            ' As with every setter here, the model is flagged even when the date was unchanged.
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("PostDateTime", OldValue)
        End Set
    End Property
    Public ReadOnly Property PostDateTime_Label() As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("PostDateTime", R) = False Then R = ZendevioLanguage.GetLanguageString("PostDateTime", "Post Date Time")
            Return R
        End Get
    End Property
    ''' <summary>
    ''' In View mode the Date default value counts as empty and hides the field. Any other date
    ''' keeps it shown, as does every date outside View mode.
    ''' </summary>
    Public ReadOnly Property PostDateTime_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PostDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Comparing a Date with Nothing compares it with the Date default
                            ' value, so only an unset date hides the field.
                            If Me.PostDateTime = Nothing Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PostDateTime_ToolTip() As String
        Get
            Dim R As String = UserDefinedToolTip("PostDateTime")
            If R = "" Then R = "Enter PostDateTime"
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Integer counter; an unloaded item reads 0 because Nothing converts to the Integer default,
    ''' and design mode shows 1. On change only the value is raised, since this field has no
    ''' formatted companion.
    ''' </summary>
    <VSEditor("tblZendevioPost", "PostDislikesCnt")>
    Public Property PostDislikesCnt() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.PostDislikesCnt
            End If
        End Get
        Set(ByVal value As Integer)
            ' Dropping the write without a model keeps the counter and the dirty flags untouched.
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue As Integer = Me.ItemModel.PostDislikesCnt
            If ChangePropertyValue(Me.ItemModel.PostDislikesCnt, value, "PostDislikesCnt") Then
                Me.RaisePropertyChanged("PostDislikesCnt")
            End If
            ' Runs whether or not the count changed, so re-assigning the same count still marks
            ' the item and an attached collection as modified.
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("PostDislikesCnt", OldValue)
        End Set
    End Property
    Public ReadOnly Property PostDislikesCnt_Label() As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("PostDislikesCnt", R) = False Then R = ZendevioLanguage.GetLanguageString("PostDislikesCnt", "Post Dislikes Cnt")
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Under Default a zero count hides the field in View mode only. For example, a post with 0
    ''' dislikes and 3 likes shows just the likes field on a read-only screen.
    ''' </summary>
    Public ReadOnly Property PostDislikesCnt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PostDislikesCnt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Zero is the only empty value; a negative count is not treated as
                            ' empty and still shows.
                            If Me.PostDislikesCnt = 0 Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PostDislikesCnt_ToolTip() As String
        Get
            Dim R As String = UserDefinedToolTip("PostDislikesCnt")
            If R = "" Then R = "Enter PostDislikesCnt"
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Same pattern as PostDislikesCnt: design mode shows 1, an unloaded item reads 0, and writes
    ''' flag the item as modified.
    ''' </summary>
    <VSEditor("tblZendevioPost", "PostLikesCnt")>
    Public Property PostLikesCnt() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.PostLikesCnt
            End If
        End Get
        Set(ByVal value As Integer)
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue As Integer = Me.ItemModel.PostLikesCnt
            ' Only the value is raised; no companion property depends on this count.
            If ChangePropertyValue(Me.ItemModel.PostLikesCnt, value, "PostLikesCnt") Then
                Me.RaisePropertyChanged("PostLikesCnt")
            End If
            Me.ItemModel.MarkAsModified()
            ' Parent dirtiness again depends on Attached, so a detached item changing its like
            ' count leaves the collection flag alone.
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("PostLikesCnt", OldValue)
        End Set
    End Property
    Public ReadOnly Property PostLikesCnt_Label() As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("PostLikesCnt", R) = False Then R = ZendevioLanguage.GetLanguageString("PostLikesCnt", "Post Likes Cnt")
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Hidden in View mode when the like count is zero, shown otherwise under Default.
    ''' </summary>
    Public ReadOnly Property PostLikesCnt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PostLikesCnt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.PostLikesCnt = 0 Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PostLikesCnt_ToolTip() As String
        Get
            Dim R As String = UserDefinedToolTip("PostLikesCnt")
            If R = "" Then R = "Enter PostLikesCnt"
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid reference. The getter returns Nothing when no model is loaded or the column is
    ''' null, and the setter accepts Nothing, so the reference can be cleared.
    ''' </summary>
    <VSEditor("tblZendevioPost", "PostParent")>
    Public Property PostParent() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                ' Returning Nothing explicitly keeps the empty result identical to the no-model
                ' branch above.
                If Me.ItemModel.PostParent.HasValue = False Then Return Nothing
                Return Me.ItemModel.PostParent
            End If
        End Get
        Set(ByVal value As System.Guid?)
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue As System.Guid? = Me.ItemModel.PostParent
            If ChangePropertyValue(Me.ItemModel.PostParent, value, "PostParent") Then
                Me.RaisePropertyChanged("PostParent")
                ' PostParent_Visible depends on HasValue, so it is refreshed whenever the
                ' reference actually changes.
                Me.RaisePropertyChanged("PostParent_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("PostParent", OldValue)
        End Set
    End Property
    Public ReadOnly Property PostParent_Label() As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("PostParent", R) = False Then R = ZendevioLanguage.GetLanguageString("PostParent", "Post Parent")
            Return R
        End Get
    End Property
    ''' <summary>
    ''' The getter reports True only while PostParent holds a value.
    ''' </summary>
    Public Property PostParent_IsChecked() As Boolean
        Get
            If Me.PostParent.HasValue = True Then Return True
            Return False
        End Get
        Set(ByVal value As Boolean)
            Dim OldCheckValue As Boolean = Me.PostParent.HasValue
            If value = False Then
                Me.PostParent = Nothing
            Else
                Me.PostParent = Nothing
            End If
            ' The checked and visibility notifications are raised unconditionally, and the old
            ' checked state is passed to PropertyModified.
            Me.RaisePropertyChanged("PostParent_IsChecked")
            Me.RaisePropertyChanged("PostParent_Visible")
            Me.PropertyModified("PostParent_IsChecked", OldCheckValue)
        End Set
    End Property
    ''' <summary>
    ''' In View mode a post whose PostParent is null hides the field. In other modes it is shown
    ''' under Default.
    ''' </summary>
    Public ReadOnly Property PostParent_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PostParent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.PostParent.HasValue = False Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PostParent_ToolTip() As String
        Get
            Dim R As String = UserDefinedToolTip("PostParent")
            If R = "" Then R = "Enter PostParent"
            Return R
        End Get
    End Property
    ''' <summary>
    ''' User formatting wins. Otherwise codes 0 to 3 map to fixed English text that is not
    ''' passed through ZendevioLanguage.
    ''' </summary>
    Public ReadOnly Property PostStatus_Formatted() As String
        Get
            Dim R As String = ""
            If UserGetFormattedValue("PostStatus", R) = False Then
                ' A null status compares as unknown against every Case, so it falls through to
                ' Case Else and yields an empty string, as does any code outside 0 to 3.
                Select Case Me.PostStatus
                    Case 0
                        R = "OK"
                    Case 1
                        R = "Reported"
                    Case 2
                        R = "In Review"
                    Case 3
                        R = "Hidden"

                    Case Else
                        R = ""
                End Select
            End If
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Nullable integer status; design mode shows 0 and an unloaded item returns Nothing. Writes
    ''' reach the model only as concrete codes, because the setter refuses null.
    ''' </summary>
    <VSEditor("tblZendevioPost", "PostStatus")>
    Public Property PostStatus() As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 0
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.PostStatus
            End If
        End Get
        Set(ByVal value As Integer?)
            ' A null assignment is discarded before the model check, so an empty selection leaves
            ' the stored status untouched and raises nothing.
            If value.HasValue = False Then Exit Property
            If Me.ItemModel Is Nothing Then Exit Property
            ' The previous code, possibly null, is captured for PostModified reporting before the
            ' model is changed.
            Dim OldValue As Integer? = Me.ItemModel.PostStatus
            ' value.Value unwraps the checked nullable, so ChangePropertyValue always receives a
            ' concrete code.
            If ChangePropertyValue(Me.ItemModel.PostStatus, value.Value, "PostStatus") Then
                Me.RaisePropertyChanged("PostStatus")
                ' The formatted text is chosen from the code, so it is raised together with the
                ' value.
                Me.RaisePropertyChanged("PostStatus_Formatted")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("PostStatus", OldValue)
        End Set
    End Property
    Public ReadOnly Property PostStatus_Label() As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("PostStatus", R) = False Then R = ZendevioLanguage.GetLanguageString("PostStatus", "Post Status")
            Return R
        End Get
    End Property
    ''' <summary>
    ''' In View mode a status of 0 hides the field. A null status makes the comparison unknown, so
    ''' the If does not return and the field stays shown.
    ''' </summary>
    Public ReadOnly Property PostStatus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PostStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.PostStatus = 0 Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the OK status option. User code can hide or force it, and under Default it is
    ''' shown in every ViewMode regardless of the current status; unnamed visibility values hide it.
    ''' </summary>
    Public ReadOnly Property PostStatus_OK_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PostStatus_OK")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same option rule for the Reported choice: only UserCodeCheckVisibility can hide it, and the
    ''' current status and ViewMode play no part.
    ''' </summary>
    Public ReadOnly Property PostStatus_Reported_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PostStatus_Reported")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The In Review option follows the same rule; its key for user code is "PostStatus_InReview",
    ''' written without a space.
    ''' </summary>
    Public ReadOnly Property PostStatus_InReview_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PostStatus_InReview")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The Hidden status option is shown under Default in every mode. Hiding it must be done
    ''' through UserCodeCheckVisibility with the "PostStatus_Hidden" key.
    ''' </summary>
    Public ReadOnly Property PostStatus_Hidden_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PostStatus_Hidden")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PostStatus_ToolTip() As String
        Get
            Dim R As String = UserDefinedToolTip("PostStatus")
            If R = "" Then R = "Enter PostStatus"
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Same formatting path as the adult score: user text first, then the current culture, so 0.5
    ''' prints as "0.5" or "0,5" depending on that culture's decimal separator.
    ''' </summary>
    Public ReadOnly Property RacyClassificationScore_Formatted() As String
        Get
            Dim R As String = ""
            If UserGetFormattedValue("RacyClassificationScore", R) = False Then R = String.Format("{0}", Me.RacyClassificationScore)
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Single score read from the model; 0 when unloaded, 1 in design mode. The setter also raises
    ''' RacyClassificationScore_Formatted because that text derives from the value.
    ''' </summary>
    <VSEditor("tblZendevioPost", "RacyClassificationScore")>
    Public Property RacyClassificationScore() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.RacyClassificationScore
            End If
        End Get
        Set(ByVal value As Single)
            ' A write without a model leaves the score, the flags and all notifications untouched.
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue As Single = Me.ItemModel.RacyClassificationScore
            If ChangePropertyValue(Me.ItemModel.RacyClassificationScore, value, "RacyClassificationScore") Then
                Me.RaisePropertyChanged("RacyClassificationScore")
                Me.RaisePropertyChanged("RacyClassificationScore_Formatted")
            End If
            ' The model, this view model and an attached collection are flagged even if the score
            ' was assigned its current value.
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("RacyClassificationScore", OldValue)
        End Set
    End Property
    Public ReadOnly Property RacyClassificationScore_Label() As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("RacyClassificationScore", R) = False Then R = ZendevioLanguage.GetLanguageString("RacyClassificationScore", "Racy Classification Score")
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Under Default the racy score is hidden in View mode only when it equals zero exactly.
    ''' </summary>
    Public ReadOnly Property RacyClassificationScore_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RacyClassificationScore")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.RacyClassificationScore = 0 Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property RacyClassificationScore_ToolTip() As String
        Get
            Dim R As String = UserDefinedToolTip("RacyClassificationScore")
            If R = "" Then R = "Enter RacyClassificationScore"
            Return R
        End Get
    End Property
    ''' <summary>
    ''' First of five rating counters that share one pattern: 1 in design mode, 0 when unloaded, and
    ''' dirty marking on every assignment.
    ''' </summary>
    <VSEditor("tblZendevioPost", "Rating1Cnt")>
    Public Property Rating1Cnt() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.Rating1Cnt
            End If
        End Get
        Set(ByVal value As Integer)
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue As Integer = Me.ItemModel.Rating1Cnt
            ' Only Rating1Cnt is raised on change; no formatted or visibility companion is
            ' refreshed here.
            If ChangePropertyValue(Me.ItemModel.Rating1Cnt, value, "Rating1Cnt") Then
                Me.RaisePropertyChanged("Rating1Cnt")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("Rating1Cnt", OldValue)
        End Set
    End Property
    Public ReadOnly Property Rating1Cnt_Label() As String
        Get
            Dim R As String = ""
            ' The English fallback "Rating 1Cnt" is used only when neither the user hook nor
            ' ZendevioLanguage supplies text for the key.
            If UserGetLabelDsc("Rating1Cnt", R) = False Then R = ZendevioLanguage.GetLanguageString("Rating1Cnt", "Rating 1Cnt")
            Return R
        End Get
    End Property
    ''' <summary>
    ''' In View mode a zero count hides this rating; for example ratings of 0, 2, 0, 5, 1 would show
    ''' only the second, fourth and fifth counters.
    ''' </summary>
    Public ReadOnly Property Rating1Cnt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Rating1Cnt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.Rating1Cnt = 0 Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property
    Public ReadOnly Property Rating1Cnt_ToolTip() As String
        Get
            Dim R As String = UserDefinedToolTip("Rating1Cnt")
            If R = "" Then R = "Enter Rating1Cnt"
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Second rating counter; reads and writes follow the Rating1Cnt pattern exactly, including
    ''' dropping writes when no model is loaded.
    ''' </summary>
    <VSEditor("tblZendevioPost", "Rating2Cnt")>
    Public Property Rating2Cnt() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.Rating2Cnt
            End If
        End Get
        Set(ByVal value As Integer)
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue As Integer = Me.ItemModel.Rating2Cnt
            If ChangePropertyValue(Me.ItemModel.Rating2Cnt, value, "Rating2Cnt") Then
                Me.RaisePropertyChanged("Rating2Cnt")
            End If
            ' Dirty marking is unconditional, so an unchanged count still flags the item.
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("Rating2Cnt", OldValue)
        End Set
    End Property
    Public ReadOnly Property Rating2Cnt_Label() As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("Rating2Cnt", R) = False Then R = ZendevioLanguage.GetLanguageString("Rating2Cnt", "Rating 2Cnt")
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Hidden in View mode only when the count is zero; any user-forced setting overrides this.
    ''' </summary>
    Public ReadOnly Property Rating2Cnt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Rating2Cnt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.Rating2Cnt = 0 Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property
    Public ReadOnly Property Rating2Cnt_ToolTip() As String
        Get
            Dim R As String = UserDefinedToolTip("Rating2Cnt")
            If R = "" Then R = "Enter Rating2Cnt"
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Third rating counter, with the same read fallbacks and write path as the others.
    ''' </summary>
    <VSEditor("tblZendevioPost", "Rating3Cnt")>
    Public Property Rating3Cnt() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.Rating3Cnt
            End If
        End Get
        Set(ByVal value As Integer)
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue As Integer = Me.ItemModel.Rating3Cnt
            ' Change detection is delegated to ChangePropertyValue, which decides whether
            ' Rating3Cnt is raised.
            If ChangePropertyValue(Me.ItemModel.Rating3Cnt, value, "Rating3Cnt") Then
                Me.RaisePropertyChanged("Rating3Cnt")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("Rating3Cnt", OldValue)
        End Set
    End Property
    Public ReadOnly Property Rating3Cnt_Label() As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("Rating3Cnt", R) = False Then R = ZendevioLanguage.GetLanguageString("Rating3Cnt", "Rating 3Cnt")
            Return R
        End Get
    End Property
    ''' <summary>
    ''' A zero third-rating count hides the field in View mode; in other modes it stays visible
    ''' under Default.
    ''' </summary>
    Public ReadOnly Property Rating3Cnt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Rating3Cnt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.Rating3Cnt = 0 Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property
    Public ReadOnly Property Rating3Cnt_ToolTip() As String
        Get
            Dim R As String = UserDefinedToolTip("Rating3Cnt")
            If R = "" Then R = "Enter Rating3Cnt"
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Fourth rating counter with the shared pattern.
    ''' </summary>
    <VSEditor("tblZendevioPost", "Rating4Cnt")>
    Public Property Rating4Cnt() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.Rating4Cnt
            End If
        End Get
        Set(ByVal value As Integer)
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue As Integer = Me.ItemModel.Rating4Cnt
            If ChangePropertyValue(Me.ItemModel.Rating4Cnt, value, "Rating4Cnt") Then
                Me.RaisePropertyChanged("Rating4Cnt")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            ' Self-dirtying happens whether or not the item is attached to a collection.
            Me.Modified = True
            Me.PropertyModified("Rating4Cnt", OldValue)
        End Set
    End Property
    Public ReadOnly Property Rating4Cnt_Label() As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("Rating4Cnt", R) = False Then R = ZendevioLanguage.GetLanguageString("Rating4Cnt", "Rating 4Cnt")
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Hidden in View mode when the count is zero, shown otherwise under Default.
    ''' </summary>
    Public ReadOnly Property Rating4Cnt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Rating4Cnt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.Rating4Cnt = 0 Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property
    Public ReadOnly Property Rating4Cnt_ToolTip() As String
        Get
            Dim R As String = UserDefinedToolTip("Rating4Cnt")
            If R = "" Then R = "Enter Rating4Cnt"
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Fifth rating counter, reading from and writing to Rating5Cnt on the model.
    ''' </summary>
    <VSEditor("tblZendevioPost", "Rating5Cnt")>
    Public Property Rating5Cnt() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.Rating5Cnt
            End If
        End Get
        Set(ByVal value As Integer)
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue As Integer = Me.ItemModel.Rating5Cnt
            If ChangePropertyValue(Me.ItemModel.Rating5Cnt, value, "Rating5Cnt") Then
                Me.RaisePropertyChanged("Rating5Cnt")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' The previous count captured above is reported here, after all flags are set.
            Me.PropertyModified("Rating5Cnt", OldValue)
        End Set
    End Property
    Public ReadOnly Property Rating5Cnt_Label() As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("Rating5Cnt", R) = False Then R = ZendevioLanguage.GetLanguageString("Rating5Cnt", "Rating 5Cnt")
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Same zero-hides-in-View rule as the other rating counters.
    ''' </summary>
    Public ReadOnly Property Rating5Cnt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Rating5Cnt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.Rating5Cnt = 0 Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property
    Public ReadOnly Property Rating5Cnt_ToolTip() As String
        Get
            Dim R As String = UserDefinedToolTip("Rating5Cnt")
            If R = "" Then R = "Enter Rating5Cnt"
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Counter of replies with the standard integer pattern: 0 when unloaded and 1 in design mode.
    ''' </summary>
    <VSEditor("tblZendevioPost", "RepliesCnt")>
    Public Property RepliesCnt() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.RepliesCnt
            End If
        End Get
        Set(ByVal value As Integer)
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue As Integer = Me.ItemModel.RepliesCnt
            ' Only RepliesCnt is raised; ChangePropertyValue decides whether anything changed.
            If ChangePropertyValue(Me.ItemModel.RepliesCnt, value, "RepliesCnt") Then
                Me.RaisePropertyChanged("RepliesCnt")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("RepliesCnt", OldValue)
        End Set
    End Property
    Public ReadOnly Property RepliesCnt_Label() As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("RepliesCnt", R) = False Then R = ZendevioLanguage.GetLanguageString("RepliesCnt", "Replies Cnt")
            Return R
        End Get
    End Property
    ''' <summary>
    ''' With Default visibility a zero reply count hides the field on View screens.
    ''' </summary>
    Public ReadOnly Property RepliesCnt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RepliesCnt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.RepliesCnt = 0 Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property RepliesCnt_ToolTip() As String
        Get
            Dim R As String = UserDefinedToolTip("RepliesCnt")
            If R = "" Then R = "Enter RepliesCnt"
            Return R
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty string when no report date is set, so an unreported post shows blank text
    ''' instead of a formatted default date. When a date is present it uses the same UI-culture
    ''' "dd-MMM-yy" pattern as PostDateTime_Formatted.
    ''' </summary>
    Public ReadOnly Property ReportDateTime_Formatted() As String
        Get
            Dim R As String = ""
            If UserGetFormattedValue("ReportDateTime", R) = False Then
                If Me.ReportDateTime.HasValue = True Then R = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ReportDateTime)
            End If
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Nullable date that returns Nothing when unloaded or unset. A real change raises the value,
    ''' its formatted text and its visibility, since all three depend on whether a date is present.
    ''' </summary>
    <VSEditor("tblZendevioPost", "ReportDateTime")>
    Public Property ReportDateTime() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                If Me.ItemModel.ReportDateTime.HasValue = False Then Return Nothing
                Return Me.ItemModel.ReportDateTime
            End If
        End Get
        Set(ByVal value As Date?)
            ' Without a model the write is ignored; a Nothing value is otherwise passed on and
            ' clears the date.
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue As Date? = Me.ItemModel.ReportDateTime
            If ChangePropertyValue(Me.ItemModel.ReportDateTime, value, "ReportDateTime") Then
                Me.RaisePropertyChanged("ReportDateTime")
                Me.RaisePropertyChanged("ReportDateTime_Formatted")
                Me.RaisePropertyChanged("ReportDateTime_Visible")
            End If
            ' The flags are set after the notifications, and they are set even for an unchanged
            ' date.
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("ReportDateTime", OldValue)
        End Set
    End Property
    Public ReadOnly Property ReportDateTime_Label() As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("ReportDateTime", R) = False Then R = ZendevioLanguage.GetLanguageString("ReportDateTime", "Report Date Time")
            Return R
        End Get
    End Property
    ''' <summary>
    ''' The getter is True while a report date is present.
    ''' </summary>
    Public Property ReportDateTime_IsChecked() As Boolean
        Get
            If Me.ReportDateTime.HasValue = True Then Return True
            Return False
        End Get
        Set(ByVal value As Boolean)
            ' The old checked state is taken from HasValue before the assignment, so
            ' PropertyModified reports the previous state.
            Dim OldCheckValue As Boolean = Me.ReportDateTime.HasValue
            If value = False Then
                Me.ReportDateTime = Nothing
            Else
                ' Checking the box stamps today's local date with the time at midnight. The write
                ' goes through the ReportDateTime setter, which handles dirty marking and the
                ' value notifications.
                Me.ReportDateTime = System.DateTime.Now.Date
            End If
            ' These two are raised even when the date did not change, for example when checking a
            ' box that was already checked.
            Me.RaisePropertyChanged("ReportDateTime_IsChecked")
            Me.RaisePropertyChanged("ReportDateTime_Visible")
            Me.PropertyModified("ReportDateTime_IsChecked", OldCheckValue)
        End Set
    End Property
    ''' <summary>
    ''' In View mode a missing report date hides the field; entering one through the checked flag
    ''' makes it visible.
    ''' </summary>
    Public ReadOnly Property ReportDateTime_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.ReportDateTime.HasValue = False Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ReportDateTime_ToolTip() As String
        Get
            Dim R As String = UserDefinedToolTip("ReportDateTime")
            If R = "" Then R = "Enter ReportDateTime"
            Return R
        End Get
    End Property
    ''' <summary>
    ''' String column declared with MaxLength 255 on the VSEditor attribute. Design mode shows a
    ''' placeholder, and an unloaded item returns Nothing.
    ''' </summary>
    <VSEditor("tblZendevioPost", "ReportDsc", MaxLength:=255)>
    Public Property ReportDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ReportDsc Value)"
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.ReportDsc
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored before the model check, so clearing the description needs
            ' an empty string rather than Nothing.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = Me.ItemModel.ReportDsc
            If ChangePropertyValue(Me.ItemModel.ReportDsc, value, "ReportDsc") Then
                Me.RaisePropertyChanged("ReportDsc")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("ReportDsc", OldValue)
        End Set
    End Property
    Public ReadOnly Property ReportDsc_Label() As String
        Get
            Dim R As String = ""
            ' The English fallback label is "Report", not a spaced-out copy of the key.
            If UserGetLabelDsc("ReportDsc", R) = False Then R = ZendevioLanguage.GetLanguageString("ReportDsc", "Report")
            Return R
        End Get
    End Property
    ''' <summary>
    ''' In View mode an empty description hides the field. Visual Basic's string "=" treats Nothing
    ''' as "", so an unloaded or null description hides it too.
    ''' </summary>
    Public ReadOnly Property ReportDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.ReportDsc = "" Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ReportDsc_ToolTip() As String
        Get
            Dim R As String = UserDefinedToolTip("ReportDsc")
            If R = "" Then R = "Enter ReportDsc"
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid reference; unloaded or null values read as Nothing, and Nothing can be written
    ''' to clear it.
    ''' </summary>
    <VSEditor("tblZendevioPost", "ReportedBy")>
    Public Property ReportedBy() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                If Me.ItemModel.ReportedBy.HasValue = False Then Return Nothing
                Return Me.ItemModel.ReportedBy
            End If
        End Get
        Set(ByVal value As System.Guid?)
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue As System.Guid? = Me.ItemModel.ReportedBy
            If ChangePropertyValue(Me.ItemModel.ReportedBy, value, "ReportedBy") Then
                Me.RaisePropertyChanged("ReportedBy")
                ' ReportedBy_Visible is refreshed with the value because its View-mode rule
                ' depends on HasValue.
                Me.RaisePropertyChanged("ReportedBy_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("ReportedBy", OldValue)
        End Set
    End Property
    Public ReadOnly Property ReportedBy_Label() As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("ReportedBy", R) = False Then R = ZendevioLanguage.GetLanguageString("ReportedBy", "Reported By")
            Return R
        End Get
    End Property
    ''' <summary>
    ''' The getter mirrors whether ReportedBy holds a value.
    ''' </summary>
    Public Property ReportedBy_IsChecked() As Boolean
        Get
            If Me.ReportedBy.HasValue = True Then Return True
            Return False
        End Get
        Set(ByVal value As Boolean)
            Dim OldCheckValue As Boolean = Me.ReportedBy.HasValue
            If value = False Then
                Me.ReportedBy = Nothing
            Else
                Me.ReportedBy = Nothing
            End If
            ' The checked and visibility notifications and the PropertyModified call run on every
            ' assignment of the flag.
            Me.RaisePropertyChanged("ReportedBy_IsChecked")
            Me.RaisePropertyChanged("ReportedBy_Visible")
            Me.PropertyModified("ReportedBy_IsChecked", OldCheckValue)
        End Set
    End Property
    ''' <summary>
    ''' A missing reporter reference hides the field in View mode under Default.
    ''' </summary>
    Public ReadOnly Property ReportedBy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.ReportedBy.HasValue = False Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ReportedBy_ToolTip() As String
        Get
            Dim R As String = UserDefinedToolTip("ReportedBy")
            If R = "" Then R = "Enter ReportedBy"
            Return R
        End Get
    End Property
    ''' <summary>
    ''' String column with MaxLength 255 declared on the attribute. Like ReportDsc, the setter
    ''' ignores Nothing, so only an empty string clears it.
    ''' </summary>
    <VSEditor("tblZendevioPost", "ReportReviewComments", MaxLength:=255)>
    Public Property ReportReviewComments() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ReportReviewComments Value)"
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.ReportReviewComments
            End If
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = Me.ItemModel.ReportReviewComments
            ' Only the value itself is raised, because nothing else here derives from the comments
            ' text.
            If ChangePropertyValue(Me.ItemModel.ReportReviewComments, value, "ReportReviewComments") Then
                Me.RaisePropertyChanged("ReportReviewComments")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("ReportReviewComments", OldValue)
        End Set
    End Property
    Public ReadOnly Property ReportReviewComments_Label() As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("ReportReviewComments", R) = False Then R = ZendevioLanguage.GetLanguageString("ReportReviewComments", "Report Review Comments")
            Return R
        End Get
    End Property
    ''' <summary>
    ''' In View mode empty or Nothing comments hide the field.
    ''' </summary>
    Public ReadOnly Property ReportReviewComments_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportReviewComments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.ReportReviewComments = "" Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ReportReviewComments_ToolTip() As String
        Get
            Dim R As String = UserDefinedToolTip("ReportReviewComments")
            If R = "" Then R = "Enter ReportReviewComments"
            Return R
        End Get
    End Property

    ''' <summary>
    ''' Blank when no reviewed date is set; otherwise formatted with the UI culture as "dd-MMM-yy",
    ''' unless UserGetFormattedValue supplies the text.
    ''' </summary>
    Public ReadOnly Property ReportReviewedDateTime_Formatted() As String
        Get
            Dim R As String = ""
            If UserGetFormattedValue("ReportReviewedDateTime", R) = False Then
                If Me.ReportReviewedDateTime.HasValue = True Then R = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ReportReviewedDateTime)
            End If
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Nullable date; the setter raises the value, formatted and visibility notifications together
    ''' on a real change.
    ''' </summary>
    <VSEditor("tblZendevioPost", "ReportReviewedDateTime")>
    Public Property ReportReviewedDateTime() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                If Me.ItemModel.ReportReviewedDateTime.HasValue = False Then Return Nothing
                Return Me.ItemModel.ReportReviewedDateTime
            End If
        End Get
        Set(ByVal value As Date?)
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue As Date? = Me.ItemModel.ReportReviewedDateTime
            ' ChangePropertyValue receives the nullable as is, so assigning Nothing clears a
            ' stored review date.
            If ChangePropertyValue(Me.ItemModel.ReportReviewedDateTime, value, "ReportReviewedDateTime") Then
                Me.RaisePropertyChanged("ReportReviewedDateTime")
                Me.RaisePropertyChanged("ReportReviewedDateTime_Formatted")
                Me.RaisePropertyChanged("ReportReviewedDateTime_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("ReportReviewedDateTime", OldValue)
        End Set
    End Property
    Public ReadOnly Property ReportReviewedDateTime_Label() As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("ReportReviewedDateTime", R) = False Then R = ZendevioLanguage.GetLanguageString("ReportReviewedDateTime", "Report Reviewed Date Time")
            Return R
        End Get
    End Property
    ''' <summary>
    ''' The getter is True while ReportReviewedDateTime has a value.
    ''' </summary>
    Public Property ReportReviewedDateTime_IsChecked() As Boolean
        Get
            If Me.ReportReviewedDateTime.HasValue = True Then Return True
            Return False
        End Get
        Set(ByVal value As Boolean)
            Dim OldCheckValue As Boolean = Me.ReportReviewedDateTime.HasValue
            If value = False Then
                Me.ReportReviewedDateTime = Nothing
            Else
                ' Checking stamps today's local date with no time part through the value setter,
                ' so the model is flagged and the formatted text refreshes.
                Me.ReportReviewedDateTime = System.DateTime.Now.Date
            End If
            Me.RaisePropertyChanged("ReportReviewedDateTime_IsChecked")
            Me.RaisePropertyChanged("ReportReviewedDateTime_Visible")
            Me.PropertyModified("ReportReviewedDateTime_IsChecked", OldCheckValue)
        End Set
    End Property
    ''' <summary>
    ''' Hidden on View screens while no reviewed date is set.
    ''' </summary>
    Public ReadOnly Property ReportReviewedDateTime_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportReviewedDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.ReportReviewedDateTime.HasValue = False Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ReportReviewedDateTime_ToolTip() As String
        Get
            Dim R As String = UserDefinedToolTip("ReportReviewedDateTime")
            If R = "" Then R = "Enter ReportReviewedDateTime"
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid group reference following the same read, write and notification pattern as
    ''' PostParent.
    ''' </summary>
    <VSEditor("tblZendevioPost", "ZendevioGroup")>
    Public Property ZendevioGroup() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                If Me.ItemModel.ZendevioGroup.HasValue = False Then Return Nothing
                Return Me.ItemModel.ZendevioGroup
            End If
        End Get
        Set(ByVal value As System.Guid?)
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue As System.Guid? = Me.ItemModel.ZendevioGroup
            If ChangePropertyValue(Me.ItemModel.ZendevioGroup, value, "ZendevioGroup") Then
                Me.RaisePropertyChanged("ZendevioGroup")
                ' The visibility notification accompanies the value because View mode hides the
                ' field while the reference is empty.
                Me.RaisePropertyChanged("ZendevioGroup_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("ZendevioGroup", OldValue)
        End Set
    End Property
    Public ReadOnly Property ZendevioGroup_Label() As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("ZendevioGroup", R) = False Then R = ZendevioLanguage.GetLanguageString("ZendevioGroup", "Zendevio Group")
            Return R
        End Get
    End Property
    ''' <summary>
    ''' The getter reports whether ZendevioGroup currently has a value.
    ''' </summary>
    Public Property ZendevioGroup_IsChecked() As Boolean
        Get
            If Me.ZendevioGroup.HasValue = True Then Return True
            Return False
        End Get
        Set(ByVal value As Boolean)
            Dim OldCheckValue As Boolean = Me.ZendevioGroup.HasValue
            If value = False Then
                Me.ZendevioGroup = Nothing
            Else
                Me.ZendevioGroup = Nothing
            End If
            ' Both notifications and the PropertyModified report with the prior checked state
            ' follow the assignment unconditionally.
            Me.RaisePropertyChanged("ZendevioGroup_IsChecked")
            Me.RaisePropertyChanged("ZendevioGroup_Visible")
            Me.PropertyModified("ZendevioGroup_IsChecked", OldCheckValue)
        End Set
    End Property
    ''' <summary>
    ''' In View mode a post without a group reference hides this field.
    ''' </summary>
    Public ReadOnly Property ZendevioGroup_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.ZendevioGroup.HasValue = False Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ZendevioGroup_ToolTip() As String
        Get
            Dim R As String = UserDefinedToolTip("ZendevioGroup")
            If R = "" Then R = "Enter ZendevioGroup"
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Non-nullable Guid; without a model the getter returns Nothing, which becomes the Guid
    ''' default value. Design mode returns a parsed sample Guid.
    ''' </summary>
    <VSEditor("tblZendevioPost", "ZendevioID")>
    Public Property ZendevioID() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.ZendevioID
            End If
        End Get
        Set(ByVal value As System.Guid)
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue As System.Guid = Me.ItemModel.ZendevioID
            ' Only ZendevioID is raised; its visibility never depends on content, so no companion
            ' needs a refresh.
            If ChangePropertyValue(Me.ItemModel.ZendevioID, value, "ZendevioID") Then
                Me.RaisePropertyChanged("ZendevioID")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("ZendevioID", OldValue)
        End Set
    End Property
    Public ReadOnly Property ZendevioID_Label() As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("ZendevioID", R) = False Then R = ZendevioLanguage.GetLanguageString("ZendevioID", "Zendevio ID")
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Under Default the field is shown in every ViewMode, because the inner Case Else does
    ''' nothing. Visibility values other than the three named skip the outer Select entirely and
    ''' reach the final Return False.
    ''' </summary>
    Public ReadOnly Property ZendevioID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode

                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ZendevioID_ToolTip() As String
        Get
            Dim R As String = UserDefinedToolTip("ZendevioID")
            If R = "" Then R = "Enter ZendevioID"
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Non-nullable Guid that the parameterless GetItemAsync passes as the ID to reload, so
    ''' changing it changes which post a later reload fetches.
    ''' </summary>
    <VSEditor("tblZendevioPost", "ZendevioPost")>
    Public Property ZendevioPost() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.ZendevioPost
            End If
        End Get
        Set(ByVal value As System.Guid)
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue As System.Guid = Me.ItemModel.ZendevioPost
            ' A write replaces the reload key on the model and raises only this property.
            If ChangePropertyValue(Me.ItemModel.ZendevioPost, value, "ZendevioPost") Then
                Me.RaisePropertyChanged("ZendevioPost")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("ZendevioPost", OldValue)
        End Set
    End Property
    Public ReadOnly Property ZendevioPost_Label() As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("ZendevioPost", R) = False Then R = ZendevioLanguage.GetLanguageString("ZendevioPost", "Zendevio Post")
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Same rule as ZendevioID_Visible: shown in every mode under Default, and hidden for any
    ''' unnamed visibility value.
    ''' </summary>
    Public ReadOnly Property ZendevioPost_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioPost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode

                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ZendevioPost_ToolTip() As String
        Get
            Dim R As String = UserDefinedToolTip("ZendevioPost")
            If R = "" Then R = "Enter ZendevioPost"
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Long text column declared with MaxLength 4000 on the attribute. Writes of Nothing are
    ''' ignored, so an empty string is needed to clear it.
    ''' </summary>
    <VSEditor("tblZendevioPost", "ZendevioPostDetail", MaxLength:=4000)>
    Public Property ZendevioPostDetail() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ZendevioPostDetail Value)"
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.ZendevioPostDetail
            End If
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = Me.ItemModel.ZendevioPostDetail
            ' Only ZendevioPostDetail is raised when the text changes.
            If ChangePropertyValue(Me.ItemModel.ZendevioPostDetail, value, "ZendevioPostDetail") Then
                Me.RaisePropertyChanged("ZendevioPostDetail")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("ZendevioPostDetail", OldValue)
        End Set
    End Property
    Public ReadOnly Property ZendevioPostDetail_Label() As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("ZendevioPostDetail", R) = False Then R = ZendevioLanguage.GetLanguageString("ZendevioPostDetail", "Zendevio Post Detail")
            Return R
        End Get
    End Property
    ''' <summary>
    ''' In View mode an empty or Nothing detail text hides the field; outside View mode it stays
    ''' shown under Default.
    ''' </summary>
    Public ReadOnly Property ZendevioPostDetail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioPostDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.ZendevioPostDetail = "" Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ZendevioPostDetail_ToolTip() As String
        Get
            Dim R As String = UserDefinedToolTip("ZendevioPostDetail")
            If R = "" Then R = "Enter ZendevioPostDetail"
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Name column declared with MaxLength 100. The getter returns a placeholder in design mode and
    ''' Nothing without a model.
    ''' </summary>
    <VSEditor("tblZendevioPost", "ZendevioPostName", MaxLength:=100)>
    Public Property ZendevioPostName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ZendevioPostName Value)"
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.ZendevioPostName
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored, so bindings that push Nothing cannot erase the stored name.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = Me.ItemModel.ZendevioPostName
            If ChangePropertyValue(Me.ItemModel.ZendevioPostName, value, "ZendevioPostName") Then
                Me.RaisePropertyChanged("ZendevioPostName")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("ZendevioPostName", OldValue)
        End Set
    End Property
    Public ReadOnly Property ZendevioPostName_Label() As String
        Get
            Dim R As String = ""
            If UserGetLabelDsc("ZendevioPostName", R) = False Then R = ZendevioLanguage.GetLanguageString("ZendevioPostName", "Zendevio Post Name")
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Empty or Nothing names hide the field in View mode, using the same string rule as the other
    ''' text fields.
    ''' </summary>
    Public ReadOnly Property ZendevioPostName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioPostName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.ZendevioPostName = "" Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ZendevioPostName_ToolTip() As String
        Get
            Dim R As String = UserDefinedToolTip("ZendevioPostName")
            If R = "" Then R = "Enter ZendevioPostName"
            Return R
        End Get
    End Property

#End Region
    ''' <summary>
    ''' Delegates to the parent collection and returns Nothing for an item that has no collection
    ''' instead of throwing.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentUpdateableViewModel
        End Get
    End Property
    ''' <summary>
    ''' Same delegation as ParentUpdateableViewModel, for the container view model exposed by the
    ''' collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' The base collection and model are stored first so the typed wrappers work during the rest of
    ''' construction. With Attach True the instance adds itself to the parent's VmList, so a
    ''' collection must be supplied in that case. ItemModel must be a ZendevioPostModel or Nothing,
    ''' or later typed reads throw.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As ZendevioPostViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = True)
        MyBase.ParentListCollection = ParentCollection
        MyBase.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Registration happens before InitialiseViewModel, so the item is already in VmList when
        ' initialisation runs.
        If Attach = True Then Me.ParentCollection.VmList.Add(Me)

        ' Set before InitialiseViewModel and DefineMenuToolBar run.
        Me.ItemTypeDsc = "ZendevioPosts"
        InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub
    ''' <summary>
    ''' Each read builds a new instance inside a throwaway collection and gives it an empty
    ''' ZendevioPostModel, so the designer never binds to a view model without a model.
    ''' </summary>
    Public Overloads Shared ReadOnly Property ZendevioPostViewModel_DesignMode() As ZendevioPostViewModel
        Get
            ' Attach True adds the instance to the throwaway collection's VmList; the Nothing
            ' model passed here is replaced on the next lines.
            Dim R As New ZendevioPostViewModel(New ZendevioPostViewModelCollection, True, Nothing)
            Dim M As New ZendevioPostModel()
            R.ItemModelBase = M
            Return R
        End Get
    End Property
    ''' <summary>
    ''' Fetches only when no model is present. With a model already set it returns a fresh
    ''' ServerReplyContext without a server call, so calling it repeatedly does not reload.
    ''' </summary>
    Public Overloads Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' The expression reads as (ItemModel Is Nothing) = False, which means a model is already
        ' loaded.
        If Me.ItemModel Is Nothing = False Then Return New ServerReplyContext
        Return Await Me.GetItemAsync()
    End Function
    ''' <summary>
    ''' Reloads using the value the ZendevioPost property currently returns.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await Me.GetItemAsync(Me.ZendevioPost, IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItemAsync(ByVal ID As System.Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored on the instance before the update check, so it is set even if the
        ' load stops early.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync reports that no update is needed, the current model stays and a
        ' fresh reply is returned. Lookups, hooks and the proxy call are all skipped.
        If Await Me.UpdateRequiredAsync() = False Then Return New ServerReplyContext

        ' Lookups are loaded here only for a standalone item; items inside a collection skip this
        ' step.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If
        ' Runs before the proxy call, so user code can prepare state before the model is replaced.
        BeforeGetItem()
        ' A new proxy is created for each call, honouring this view model's UseMaster choice.
        Dim reply As ServerModelReplyContext(Of ZendevioPostModel) = Await New ZendevioPostProxy(Me.UseMaster).GetZendevioPostAsync(ID)
        ' A failed call is returned converted to the plain reply type, and the current model is
        ' left as it was.
        If reply.Success = False Then
            Return reply.ToServerReplyContext
        End If
        ' A successful call with no model is turned into a failure carrying a not-found error that
        ' names the requested ID. Callers then only need to check Success.
        If reply.Model Is Nothing Then
            With reply
                .ResultInformation = ""
                .Success = False
                .ErrorContext = New ErrorContext($"ZendevioPost with ID {ID} not found", "", "")
            End With
            Return reply.ToServerReplyContext
        Else
            ' Assigning through the typed property replaces the previously loaded post.
            Me.ItemModel = reply.Model
        End If
        ' Linked tables load after the model is set and before AfterGetItemAsync, so that hook
        ' sees both.
        Await Me.LoadLinkedTablesAsync()
        Await Me.AfterGetItemAsync()
        ' An empty property name tells bound views that every property changed. This refreshes all
        ' values, labels, visibility flags and formatted texts at once.
        Me.RaisePropertyChanged("")
        ' Cleared last, so anything that marked the item modified during loading or the hooks does
        ' not leave a freshly loaded post looking dirty.
        Me.Modified = False
        Return reply.ToServerReplyContext()
    End Function

    ''' <summary>
    ''' Returns an empty reply without fetching anything.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Called by GetItemAsync after the model is assigned; it fetches nothing and returns a fresh
    ''' reply.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Runs three steps and stops at the first failure: BeforeUpdateUserCodeAsync, the proxy update
    ''' of ItemModel, then AfterUpdateUserCodeAsync. Modified is cleared only if all three succeed,
    ''' so a server update followed by a failing after-hook leaves the item marked modified.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext = Await Me.BeforeUpdateUserCodeAsync
        If reply.Success = False Then Return reply
        ' The current ItemModel is sent as it is, through a new proxy that honours UseMaster.
        reply = Await New ZendevioPostProxy(Me.UseMaster).UpdateZendevioPostAsync(Me.ItemModel)
        If reply.Success = False Then Return reply
        reply = Await Me.AfterUpdateUserCodeAsync
        If reply.Success = True Then
            Me.Modified = False
        End If
        Return reply
    End Function
    ''' <summary>
    ''' Fetches no lookup data; it sets the flag and returns True, so the standalone branch of
    ''' GetItemAsync also stores True in LookupsLoaded.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Me.LookupsLoaded = True
        Return True
    End Function

End Class
