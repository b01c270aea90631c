' Wraps one ZendevioPost_SelectByZendevioPostModel as a bindable list item that lives inside a
' ZendevioPost_SelectByZendevioPostViewModelCollection. Each field appears as a value property
' with companion _Label, _Visible and _ToolTip properties, and some fields also have _Formatted
' and _IsChecked properties that a view can bind to. Every value getter returns a fixed sample in
' design mode, the model's value when a model is set, and a type default otherwise. Every setter
' writes through to the model, raises notifications, marks the model, the item and (when attached)
' the parent collection as modified, and reports the old value. Labels, tooltips, formatting and
' visibility each try an inherited hook first and only then fall back to built-in text or rules,
' and the constructor must receive the parent collection.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Threading
Imports Microsoft.VisualStudio.Threading
Imports Zendevio.DataProxy
Imports Zendevio.Models
'''<summary>
'''ZendevioPost_SelectByZendevioPost
'''</summary>
Public Class ZendevioPost_SelectByZendevioPostViewModel
    Inherits ListItemBaseViewModel
#Region "Collection Parent Property"
#Region "Parent Property"
    '''<summary>
    ''' Shortcut to ParentCollection of type ZendevioPost_SelectByZendevioPostViewModelCollection
    '''</summary>
    Public ReadOnly Property ParentCollection As ZendevioPost_SelectByZendevioPostViewModelCollection
        Get
            ' DirectCast returns Nothing when ParentListCollection is unset, as for an item built
            ' in design mode, and throws InvalidCastException if the base holds a collection of
            ' another type. The Parent Views properties at the end test for the Nothing case.
            Return DirectCast(ParentListCollection, ZendevioPost_SelectByZendevioPostViewModelCollection)
        End Get
    End Property
#End Region
#End Region
#Region "ItemModel"
    ''' <summary>
    ''' Shortcut to ZendevioPost_SelectByZendevioPostModel
    ''' </summary>
    Public Shadows Property ItemModel As ZendevioPost_SelectByZendevioPostModel
        Get
            ' The base class stores the model untyped as ItemModelBase, and this cast gives the
            ' typed view of it. It returns Nothing when no model is set, which every getter and
            ' setter below checks before reading or writing a field.
            Return CType(MyBase.ItemModelBase, ZendevioPost_SelectByZendevioPostModel)
        End Get
        Set(value As ZendevioPost_SelectByZendevioPostModel)
            ' The write goes through to ItemModelBase, so only one model reference is stored. Code
            ' that uses the base member and code that uses this typed property see the same
            ' object.
            MyBase.ItemModelBase = value
        End Set
    End Property
#End Region
#Region "ZendevioPostViewModel Properties"
#Region "AdultClassificationScore float"
    ''' <summary>
    ''' Display-only text with no setter, so a bound control refreshes only when the
    ''' AdultClassificationScore setter raises a notification for this name.
    ''' </summary>
    Public ReadOnly Property AdultClassificationScore_Formatted As String
        Get
            Dim Result = ""
            ' UserGetFormattedValue is the override point. When it returns True, whatever it
            ' placed in Result is shown unchanged and the default formatting is skipped.
            If UserGetFormattedValue("AdultClassificationScore", Result) Then
                Return Result
            Else
                ' With no format provider, String.Format uses the current culture, so a score of
                ' 0.75 appears as 0.75 or as 0,75 depending on the culture's decimal separator. No
                ' rounding or fixed number of digits is applied.
                Return String.Format("{0}", AdultClassificationScore)
            End If
        End Get
    End Property

    '''<summary>
    ''' Gets and sets the AdultClassificationScore property for the current item
    '''</summary>
    <VSEditor("tblZendevioPost","AdultClassificationScore")>
    Public Property AdultClassificationScore As Single
        Get
            ' A designer has no model to read, so a sample score of 1 is returned to give bound
            ' controls a non-empty preview.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AdultClassificationScore
            Else
                ' Without a model the score reads as 0, which the SingleView visibility rule
                ' treats the same as an unset score.
                Return 0
            End If
        End Get
        Set(value As Single)
            ' With no model attached the assignment is dropped silently: nothing is marked
            ' modified, no notification is raised and PropertyModified is not called.
            If ItemModel Is Nothing Then Exit Property
            ' The old value is captured before ChangePropertyValue runs, so the PropertyModified
            ' call at the end can report what the field held before this assignment.
            Dim OldValue = ItemModel.AdultClassificationScore
            ' ChangePropertyValue receives the model field, the new value and the property name.
            ' Its Boolean result gates only the notifications; the modified marks and
            ' PropertyModified below run even when it returns False.
            If ChangePropertyValue(ItemModel.AdultClassificationScore, value, "AdultClassificationScore") Then
                RaisePropertyChanged("AdultClassificationScore")
                ' _Formatted is derived from this score, so it is raised with the value to keep a
                ' bound display from showing stale text.
                RaisePropertyChanged("AdultClassificationScore_Formatted")
            End If
            ' The model is marked dirty on every assignment that gets past the model check,
            ' including one that leaves the value unchanged.
            ItemModel.MarkAsModified()
            ' Only items placed in the parent's list dirty the collection. A detached item still
            ' holds its parent reference but leaves the collection's Modified flag alone.
            If Attached Then ParentCollection.Modified = True
            ' The item's own flag does not depend on Attached, so a detached item still records
            ' that it was edited.
            Modified = True

            ' PropertyModified runs after the model and both Modified flags are updated, so
            ' whatever it reaches sees the new state alongside OldValue.
            PropertyModified("AdultClassificationScore", OldValue)
        End Set
    End Property
    ''' <summary>
    ''' return Label for AdultClassificationScore which can be used as a text label
    ''' </summary>
    Public ReadOnly Property AdultClassificationScore_Label As String
        Get
            Dim myResult As String = ""
            ' UserGetLabelDsc fills myResult and returns True when a custom label exists for the
            ' field name, and that text is used as is.
            If UserGetLabelDsc("AdultClassificationScore", myResult) Then Return myResult

            ' Without a custom label, the text comes from ZendevioLanguage, keyed by the field
            ' name, with a spaced-out English form passed alongside it.
            Return ZendevioLanguage.GetLanguageString("AdultClassificationScore", "Adult Classification Score")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the AdultClassificationScore_Visible
    ''' </summary>
    Public ReadOnly Property AdultClassificationScore_Visible As Boolean
        Get
            ' The hook is asked first. Visible and NotVisible are final answers that override the
            ' built-in rule in every view mode.
            Select Case UserCodeCheckVisibility("AdultClassificationScore")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                ' NotSet means the hook gave no answer for this field, so the value-based rule
                ' below decides.
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' In SingleView an unset score hides the field: a score of 0 gives False and
                    ' 0.5 gives True.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        If AdultClassificationScore = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    ' Outside SingleView, for example in a list view, the field is shown whatever
                    ' its value.
                    Return True
            End Select

            ' Reached only when the hook returns an enum value other than the three handled above.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' returns AdultClassificationScore_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property AdultClassificationScore_ToolTip As String
        Get
            ' UserDefinedToolTip supplies a custom tooltip per field name. A Nothing result also
            ' counts as empty here, because VB string comparison treats Nothing as equal to "".
            Dim myResult = UserDefinedToolTip("AdultClassificationScore")
            ' The fallback prompt is built from the raw property name, not from the localised
            ' label.
            If myResult = "" Then Return "Enter AdultClassificationScore"
            Return myResult
        End Get
    End Property
#End Region
#Region "LastReply? Guid"
    '''<summary>
    ''' Gets and sets the LastReply property for the current item
    '''</summary>
    <VSEditor("tblZendevioPost","LastReply")>
    Public Property LastReply As Guid?
        Get
            ' The design-mode test comes first, so a designer preview gets a parsed constant even
            ' though no model exists.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' A model value without HasValue is passed back as Nothing, so callers only need
                ' to test HasValue on the result.
                If ItemModel.LastReply.HasValue Then
                    Return ItemModel.LastReply
                Else
                    Return Nothing
                End If
            Else
                ' Without a model, LastReply reads as absent, which makes LastReply_IsChecked
                ' False and hides the field in SingleView.
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Assigning Nothing is allowed here, unlike the string setters, because a Guid?
            ' without a value is a normal state for this field.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.LastReply
            If ChangePropertyValue(ItemModel.LastReply, value, "LastReply") Then
                RaisePropertyChanged("LastReply")
                ' LastReply_Visible depends on whether a Guid is present, so it is raised with the
                ' value whenever ChangePropertyValue reports a change.
                RaisePropertyChanged("LastReply_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The old Guid? is reported even when it had no value, so a handler can tell clearing
            ' apart from replacing.
            PropertyModified("LastReply", OldValue)
        End Set
    End Property
    ''' <summary>
    ''' return Label for LastReply which can be used as a text label
    ''' </summary>
    Public ReadOnly Property LastReply_Label As String
        Get
            Dim myResult As String = ""
            ' A custom label found by UserGetLabelDsc short-circuits the language lookup.
            If UserGetLabelDsc("LastReply", myResult) Then Return myResult

            ' The language key is the field name and the English fallback is "Last Reply".
            Return ZendevioLanguage.GetLanguageString("LastReply", "Last Reply")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the LastReply_IsChecked
    ''' </summary>
    Public Property LastReply_IsChecked As Boolean
        Get
            ' Checked means a Guid is present. The getter goes through LastReply, so design mode
            ' and a missing model follow that property's rules.
            Return LastReply.HasValue
        End Get
        Set(value As Boolean)
            ' The previous checked state is read before the assignment, because the assignment
            ' changes HasValue.
            Dim OldChecked = LastReply.HasValue

            ' The assignment goes through the LastReply setter, so model marking, the Modified
            ' flags and the LastReply PropertyModified call all happen before this property's own
            ' notifications.
            If value = False Then
                LastReply = Nothing
            Else
                LastReply = Nothing
            End If
            ' IsChecked and Visible are raised on every set, whether or not the checked state
            ' actually changed.
            RaisePropertyChanged("LastReply_IsChecked")
            RaisePropertyChanged("LastReply_Visible")
            ' This report is made under the _IsChecked name with the old Boolean, separate from
            ' the LastReply report the setter has already made.
            PropertyModified("LastReply_IsChecked", OldChecked)
        End Set
    End Property
    ''' <summary>
    ''' return Boolean condition if the LastReply_Visible
    ''' </summary>
    Public ReadOnly Property LastReply_Visible As Boolean
        Get
            ' The same three-way decision as the other fields: the hook first, then the built-in
            ' presence rule.
            Select Case UserCodeCheckVisibility("LastReply")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' For a Guid? the rule is presence: in SingleView a missing value hides
                        ' the field and any stored Guid shows it.
                        If LastReply Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    ' In every view mode other than SingleView the field is visible whether or not
                    ' a Guid is stored.
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' returns LastReply_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property LastReply_ToolTip As String
        Get
            Dim myResult = UserDefinedToolTip("LastReply")
            ' With no custom tooltip, the prompt falls back to the field name.
            If myResult = "" Then Return "Enter LastReply"
            Return myResult
        End Get
    End Property
#End Region
#Region "LastReplyPostDateTime? DateTime"
    ''' <summary>
    ''' The nullable date gets a display string; when no date is set and the hook does not answer,
    ''' the result is Result, not a formatted value.
    ''' </summary>
    Public ReadOnly Property LastReplyPostDateTime_Formatted As String
        Get
            Dim Result = ""
            ' A True return from UserGetFormattedValue replaces the default date pattern entirely
            ' for this field.
            If UserGetFormattedValue("LastReplyPostDateTime", Result) Then
                Return Result
            Else
                ' A present date is formatted with the UI culture's month abbreviations using
                ' dd-MMM-yy: a two-digit day, the abbreviated month and a two-digit year,
                ' separated by hyphens. A missing date returns Result instead of formatting.
                If LastReplyPostDateTime.HasValue Then Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastReplyPostDateTime) Else Return Result
            End If
        End Get
    End Property

    '''<summary>
    ''' Gets and sets the LastReplyPostDateTime property for the current item
    '''</summary>
    <VSEditor("tblZendevioPost","LastReplyPostDateTime")>
    Public Property LastReplyPostDateTime As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses the sample text using the current culture. It is used only for the
                ' designer preview.
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.LastReplyPostDateTime.HasValue Then
                    ' The stored date is returned unchanged, including its time part. Only the
                    ' _Formatted text drops the time.
                    Return ItemModel.LastReplyPostDateTime
                Else
                    Return Nothing
                End If
            Else
                ' With no model the date is absent, so _IsChecked reads False and SingleView hides
                ' the field.
                Return Nothing
            End If
        End Get
        Set(value As DateTime?)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.LastReplyPostDateTime
            ' The value, its formatted text and its visibility all read this date, so all three
            ' names are raised when it changes.
            If ChangePropertyValue(ItemModel.LastReplyPostDateTime, value, "LastReplyPostDateTime") Then
                RaisePropertyChanged("LastReplyPostDateTime")
                RaisePropertyChanged("LastReplyPostDateTime_Formatted")
                RaisePropertyChanged("LastReplyPostDateTime_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The old nullable date is reported as it was, even when no date was stored before.
            PropertyModified("LastReplyPostDateTime", OldValue)
        End Set
    End Property
    ''' <summary>
    ''' return Label for LastReplyPostDateTime which can be used as a text label
    ''' </summary>
    Public ReadOnly Property LastReplyPostDateTime_Label As String
        Get
            Dim myResult As String = ""
            ' A custom label from the hook takes priority over the localised text.
            If UserGetLabelDsc("LastReplyPostDateTime", myResult) Then Return myResult

            Return ZendevioLanguage.GetLanguageString("LastReplyPostDateTime", "Last Reply Post Date Time")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the LastReplyPostDateTime_IsChecked
    ''' </summary>
    Public Property LastReplyPostDateTime_IsChecked As Boolean
        Get
            ' The checkbox reflects presence only; the date value itself does not affect it.
            Return LastReplyPostDateTime.HasValue
        End Get
        Set(value As Boolean)
            ' Captured first, because the assignment below changes HasValue.
            Dim OldChecked = LastReplyPostDateTime.HasValue

            If value = False Then
                ' Unchecking clears the date through the property setter, which marks the model
                ' and the collection as modified.
                LastReplyPostDateTime = Nothing
            Else
                ' Checking stores today's local date at midnight, with the time of day dropped by
                ' Date.Now.Date.
                LastReplyPostDateTime = Date.Now.Date
            End If
            ' Raised unconditionally after the setter's own notifications, so a bound checkbox and
            ' the field's visibility both re-read their state.
            RaisePropertyChanged("LastReplyPostDateTime_IsChecked")
            RaisePropertyChanged("LastReplyPostDateTime_Visible")
            PropertyModified("LastReplyPostDateTime_IsChecked", OldChecked)
        End Set
    End Property
    ''' <summary>
    ''' return Boolean condition if the LastReplyPostDateTime_Visible
    ''' </summary>
    Public ReadOnly Property LastReplyPostDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastReplyPostDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In SingleView a missing reply date hides the field, and any stored date
                        ' shows it.
                        If LastReplyPostDateTime Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    ' Other view modes show the field whether or not a date is stored.
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' returns LastReplyPostDateTime_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property LastReplyPostDateTime_ToolTip As String
        Get
            ' The tooltip is looked up under the PostDateTime key, so a custom PostDateTime
            ' tooltip also appears on this field, and the fallback prompt names PostDateTime.
            Dim myResult = UserDefinedToolTip("PostDateTime")
            If myResult = "" Then Return "Enter PostDateTime"
            Return myResult
        End Get
    End Property
#End Region
#Region "LastReplyZendevioName string"
    '''<summary>
    ''' Gets and sets the LastReplyZendevioName property for the current item
    ''' Property is limited to a length of 50
    '''</summary>
    <VSEditor("tblZendevioContact","LastReplyZendevioName",MaxLength:=50)>
    Public Property LastReplyZendevioName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode sample text only fills the designer preview and is never written
                ' to a model.
                Return "(ZendevioName Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' The model's string is returned as is, which may be Nothing if the model holds
                ' none.
                Return ItemModel.LastReplyZendevioName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored before any other check, so this setter cannot set the
            ' name to Nothing; an empty string is accepted and stored.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.LastReplyZendevioName
            ' ChangePropertyValue's result gates only the two notifications. The dirty marking
            ' below runs for any non-Nothing assignment when a model exists.
            If ChangePropertyValue(ItemModel.LastReplyZendevioName, value, "LastReplyZendevioName") Then
                RaisePropertyChanged("LastReplyZendevioName")
                ' The visibility rule reads this name, so its notification accompanies the
                ' value's.
                RaisePropertyChanged("LastReplyZendevioName_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' OldValue may be Nothing if the model never held a name, and it is reported that way.
            PropertyModified("LastReplyZendevioName", OldValue)
        End Set
    End Property

    ''' <summary>
    ''' return Label for LastReplyZendevioName which can be used as a text label
    ''' </summary>
    Public ReadOnly Property LastReplyZendevioName_Label As String
        Get
            Dim myResult As String = ""
            ' A hook-defined label for LastReplyZendevioName takes priority over the localised
            ' default.
            If UserGetLabelDsc("LastReplyZendevioName", myResult) Then Return myResult

            ' The localised default is keyed by the field name, with "Last Reply Zendevio Name" as
            ' the English text.
            Return ZendevioLanguage.GetLanguageString("LastReplyZendevioName", "Last Reply Zendevio Name")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the LastReplyZendevioName_Visible
    ''' </summary>
    Public ReadOnly Property LastReplyZendevioName_Visible As Boolean
        Get
            ' The hook can force the field visible or hidden regardless of the stored name.
            Select Case UserCodeCheckVisibility("LastReplyZendevioName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' The comparison with "" is True for both Nothing and an empty string in
                        ' VB, so in SingleView either one hides the field.
                        If LastReplyZendevioName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    ' In list-style view modes the name column stays visible even when the name is
                    ' blank.
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' returns LastReplyZendevioName_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property LastReplyZendevioName_ToolTip As String
        Get
            ' Reads the ZendevioName tooltip key, so the custom tooltip for ZendevioName is shared
            ' with this field.
            Dim myResult = UserDefinedToolTip("ZendevioName")
            ' When no custom ZendevioName tooltip exists, the fallback prompt names ZendevioName
            ' as well.
            If myResult = "" Then Return "Enter ZendevioName"
            Return myResult
        End Get
    End Property
#End Region
#Region "MediaHeaders string"
    '''<summary>
    ''' Gets and sets the MediaHeaders property for the current item
    ''' Property is limited to a length of 10000
    '''</summary>
    <VSEditor("", "MediaHeaders", MaxLength:=10000)>
    Public Property MediaHeaders As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer preview text; it takes no account of the MaxLength set on the
                ' attribute.
                Return "(MediaHeaders Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' The headers string comes straight from the model and may be Nothing.
                Return ItemModel.MediaHeaders
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is rejected, so clearing the headers requires assigning an empty string.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.MediaHeaders
            ' ChangePropertyValue decides whether the value and visibility notifications fire; the
            ' dirty marking below does not depend on it.
            If ChangePropertyValue(ItemModel.MediaHeaders, value, "MediaHeaders") Then
                RaisePropertyChanged("MediaHeaders")
                ' MediaHeaders_Visible depends on whether the text is empty, hence the second
                ' notification.
                RaisePropertyChanged("MediaHeaders_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The previous headers text is passed to PropertyModified after all modified flags are
            ' set.
            PropertyModified("MediaHeaders", OldValue)
        End Set
    End Property

    ''' <summary>
    ''' return Label for MediaHeaders which can be used as a text label
    ''' </summary>
    Public ReadOnly Property MediaHeaders_Label As String
        Get
            Dim myResult As String = ""
            ' A hook-defined label replaces the localised "Media Headers" default.
            If UserGetLabelDsc("MediaHeaders", myResult) Then Return myResult

            Return ZendevioLanguage.GetLanguageString("MediaHeaders", "Media Headers")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the MediaHeaders_Visible
    ''' </summary>
    Public ReadOnly Property MediaHeaders_Visible As Boolean
        Get
            ' The hook's answer for MediaHeaders is applied before any built-in rule.
            Select Case UserCodeCheckVisibility("MediaHeaders")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In SingleView, empty or Nothing headers hide the field, and any
                        ' non-empty text shows it.
                        If MediaHeaders = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    ' All other view modes show the field regardless of content.
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' returns MediaHeaders_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property MediaHeaders_ToolTip As String
        Get
            Dim myResult = UserDefinedToolTip("MediaHeaders")
            ' The generic prompt is used when no custom MediaHeaders tooltip is defined.
            If myResult = "" Then Return "Enter MediaHeaders"
            Return myResult
        End Get
    End Property
#End Region
#Region "MemberRole int"
    '''<summary>
    ''' Gets and sets the MemberRole property for the current item
    '''</summary>
    <VSEditor("tblZendevioGroupMember", "MemberRole")>
    Public Property MemberRole As Int32
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer preview role value of 1.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.MemberRole
            Else
                ' With no model the role reads as 0, which SingleView visibility treats as no
                ' role.
                Return 0
            End If
        End Get
        Set(value As Int32)
            ' A role cannot be stored without a model; the assignment is dropped without any
            ' notification.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.MemberRole
            ' Only the MemberRole name is raised when ChangePropertyValue reports a change.
            If ChangePropertyValue(ItemModel.MemberRole, value, "MemberRole") Then
                RaisePropertyChanged("MemberRole")
            End If
            ' Dirty marking happens for every assignment that reaches here, even one that repeats
            ' the current role.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The previous integer role is reported after the flags are set.
            PropertyModified("MemberRole", OldValue)
        End Set
    End Property
    ''' <summary>
    ''' return Label for MemberRole which can be used as a text label
    ''' </summary>
    Public ReadOnly Property MemberRole_Label As String
        Get
            Dim myResult As String = ""
            ' A hook-defined label takes priority over the localised "Member Role" text.
            If UserGetLabelDsc("MemberRole", myResult) Then Return myResult

            Return ZendevioLanguage.GetLanguageString("MemberRole", "Member Role")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the MemberRole_Visible
    ''' </summary>
    Public ReadOnly Property MemberRole_Visible As Boolean
        Get
            ' Hook first: Visible or NotVisible settle the answer without looking at the role.
            Select Case UserCodeCheckVisibility("MemberRole")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In SingleView a role of 0 hides the field and any other value, negative
                        ' ones included, shows it.
                        If MemberRole = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    ' Outside SingleView the role is shown even when it is 0.
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' returns MemberRole_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property MemberRole_ToolTip As String
        Get
            Dim myResult = UserDefinedToolTip("MemberRole")
            ' The fallback prompt is used when no custom MemberRole tooltip exists.
            If myResult = "" Then Return "Enter MemberRole"
            Return myResult
        End Get
    End Property
#End Region
#Region "MembershipStarted? DateTime"
    ''' <summary>
    ''' Display text for the membership start date, following the same hook-then-default order as
    ''' the other dates.
    ''' </summary>
    Public ReadOnly Property MembershipStarted_Formatted As String
        Get
            Dim Result = ""
            ' A hook answer replaces the date pattern, which lets a caller show, for example, a
            ' longer or culture-specific form.
            If UserGetFormattedValue("MembershipStarted", Result) Then
                Return Result
            Else
                ' No date gives back Result; a date is formatted with the UI culture as two-digit
                ' day, abbreviated month and two-digit year.
                If MembershipStarted.HasValue Then Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", MembershipStarted) Else Return Result
            End If
        End Get
    End Property

    '''<summary>
    ''' Gets and sets the MembershipStarted property for the current item
    '''</summary>
    <VSEditor("tblZendevioGroupMember","MembershipStarted")>
    Public Property MembershipStarted As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses the design-time sample with the current culture.
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.MembershipStarted.HasValue Then
                    ' The stored value keeps its time of day; only the display string drops it.
                    Return ItemModel.MembershipStarted
                Else
                    Return Nothing
                End If
            Else
                ' Without a model the date is absent, so MembershipStarted_IsChecked is False.
                Return Nothing
            End If
        End Get
        Set(value As DateTime?)
            ' Assignments without a model are ignored and nothing is marked dirty.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.MembershipStarted
            ' The value, the formatted text and the visibility all derive from this date, so all
            ' three are raised on a change.
            If ChangePropertyValue(ItemModel.MembershipStarted, value, "MembershipStarted") Then
                RaisePropertyChanged("MembershipStarted")
                RaisePropertyChanged("MembershipStarted_Formatted")
                RaisePropertyChanged("MembershipStarted_Visible")
            End If
            ' The model is marked modified even when the new date equals the old one.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The previous date, possibly without a value, is reported last.
            PropertyModified("MembershipStarted", OldValue)
        End Set
    End Property
    ''' <summary>
    ''' return Label for MembershipStarted which can be used as a text label
    ''' </summary>
    Public ReadOnly Property MembershipStarted_Label As String
        Get
            Dim myResult As String = ""
            ' A custom label from the hook overrides the localised "Membership Started" text.
            If UserGetLabelDsc("MembershipStarted", myResult) Then Return myResult

            Return ZendevioLanguage.GetLanguageString("MembershipStarted", "Membership Started")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the MembershipStarted_IsChecked
    ''' </summary>
    Public Property MembershipStarted_IsChecked As Boolean
        Get
            ' The checkbox shows whether a start date is stored.
            Return MembershipStarted.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before the assignment changes HasValue, so the reported old state is
            ' correct.
            Dim OldChecked = MembershipStarted.HasValue

            If value = False Then
                ' Clearing goes through the property setter, so the model and the collection are
                ' marked dirty.
                MembershipStarted = Nothing
            Else
                ' Checking sets today's local date with the time set to midnight.
                MembershipStarted = Date.Now.Date
            End If
            ' Both notifications fire on every set, after the setter's own notifications for the
            ' date.
            RaisePropertyChanged("MembershipStarted_IsChecked")
            RaisePropertyChanged("MembershipStarted_Visible")
            ' Reported under the _IsChecked name, separate from the MembershipStarted report made
            ' by the setter.
            PropertyModified("MembershipStarted_IsChecked", OldChecked)
        End Set
    End Property
    ''' <summary>
    ''' return Boolean condition if the MembershipStarted_Visible
    ''' </summary>
    Public ReadOnly Property MembershipStarted_Visible As Boolean
        Get
            ' The hook result decides first; NotSet falls back to the presence rule.
            Select Case UserCodeCheckVisibility("MembershipStarted")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In SingleView a missing start date hides the field and any date shows
                        ' it.
                        If MembershipStarted Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    ' Every view mode other than SingleView shows the field.
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' returns MembershipStarted_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property MembershipStarted_ToolTip As String
        Get
            Dim myResult = UserDefinedToolTip("MembershipStarted")
            ' The generic prompt applies when no custom tooltip is defined.
            If myResult = "" Then Return "Enter MembershipStarted"
            Return myResult
        End Get
    End Property
#End Region
#Region "PostDateTime DateTime"
    ''' <summary>
    ''' PostDateTime is not nullable, so there is no empty branch and a value is always formatted.
    ''' </summary>
    Public ReadOnly Property PostDateTime_Formatted As String
        Get
            Dim Result = ""
            ' A True hook result supplies the text instead of the date pattern.
            If UserGetFormattedValue("PostDateTime", Result) Then
                Return Result
            Else
                ' The UI culture provides the month abbreviation. Without a model this formats
                ' DateTime.MinValue rather than showing blank text.
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PostDateTime)
            End If
        End Get
    End Property

    '''<summary>
    ''' Gets and sets the PostDateTime property for the current item
    '''</summary>
    <VSEditor("tblZendevioPost","PostDateTime")>
    Public Property PostDateTime As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses the design-time sample with the current culture.
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PostDateTime
            Else
                ' Returning Nothing from a DateTime getter yields DateTime.MinValue, the value
                ' PostDateTime_Visible treats as no date.
                Return Nothing
            End If
        End Get
        Set(value As DateTime)
            ' No model means the assignment is discarded without side effects.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.PostDateTime
            ' The formatted text derives from the date, so both names are raised on a change.
            If ChangePropertyValue(ItemModel.PostDateTime, value, "PostDateTime") Then
                RaisePropertyChanged("PostDateTime")
                RaisePropertyChanged("PostDateTime_Formatted")
            End If
            ' The model is marked modified for every assignment that reaches this line.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The old non-nullable DateTime is reported after all flags are updated.
            PropertyModified("PostDateTime", OldValue)
        End Set
    End Property
    ''' <summary>
    ''' return Label for PostDateTime which can be used as a text label
    ''' </summary>
    Public ReadOnly Property PostDateTime_Label As String
        Get
            Dim myResult As String = ""
            ' A custom label from the hook takes priority over "Post Date Time".
            If UserGetLabelDsc("PostDateTime", myResult) Then Return myResult

            Return ZendevioLanguage.GetLanguageString("PostDateTime", "Post Date Time")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the PostDateTime_Visible
    ''' </summary>
    Public ReadOnly Property PostDateTime_Visible As Boolean
        Get
            ' The hook can force the field shown or hidden in any view mode.
            Select Case UserCodeCheckVisibility("PostDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' DateTime.MinValue stands for no date here, matching what the getter
                        ' returns when there is no model.
                        If PostDateTime = DateTime.MinValue Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    ' Outside SingleView the post date shows even when it equals MinValue.
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' returns PostDateTime_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property PostDateTime_ToolTip As String
        Get
            Dim myResult = UserDefinedToolTip("PostDateTime")
            ' The fallback prompt names the field when no custom tooltip exists.
            If myResult = "" Then Return "Enter PostDateTime"
            Return myResult
        End Get
    End Property
#End Region
#Region "PostDislikesCnt int"
    '''<summary>
    ''' Gets and sets the PostDislikesCnt property for the current item
    '''</summary>
    <VSEditor("tblZendevioPost","PostDislikesCnt")>
    Public Property PostDislikesCnt As Int32
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer preview count of 1.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PostDislikesCnt
            Else
                ' With no model the count reads as 0, which SingleView hides.
                Return 0
            End If
        End Get
        Set(value As Int32)
            ' A count cannot be stored without a model, and the call returns quietly.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.PostDislikesCnt
            ' Only PostDislikesCnt is raised on a reported change.
            If ChangePropertyValue(ItemModel.PostDislikesCnt, value, "PostDislikesCnt") Then
                RaisePropertyChanged("PostDislikesCnt")
            End If
            ' Dirty marking is unconditional once a model exists.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The previous count is reported last.
            PropertyModified("PostDislikesCnt", OldValue)
        End Set
    End Property
    ''' <summary>
    ''' return Label for PostDislikesCnt which can be used as a text label
    ''' </summary>
    Public ReadOnly Property PostDislikesCnt_Label As String
        Get
            Dim myResult As String = ""
            ' A hook label overrides the localised "Post Dislikes Cnt" text.
            If UserGetLabelDsc("PostDislikesCnt", myResult) Then Return myResult

            Return ZendevioLanguage.GetLanguageString("PostDislikesCnt", "Post Dislikes Cnt")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the PostDislikesCnt_Visible
    ''' </summary>
    Public ReadOnly Property PostDislikesCnt_Visible As Boolean
        Get
            ' The hook answer for PostDislikesCnt is applied before the zero rule.
            Select Case UserCodeCheckVisibility("PostDislikesCnt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In SingleView zero dislikes hide the field; a count such as 3 shows it.
                        If PostDislikesCnt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    ' List-style view modes show the count even when it is 0.
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' returns PostDislikesCnt_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property PostDislikesCnt_ToolTip As String
        Get
            Dim myResult = UserDefinedToolTip("PostDislikesCnt")
            ' The fallback prompt is used when no custom tooltip exists.
            If myResult = "" Then Return "Enter PostDislikesCnt"
            Return myResult
        End Get
    End Property
#End Region
#Region "PostLiked string"
    '''<summary>
    ''' Gets and sets the PostLiked property for the current item
    ''' Property is limited to a length of 1
    '''</summary>
    <VSEditor("", "PostLiked", MaxLength:=1)>
    Public Property PostLiked As String
        Get
            ' Designer preview text only; it is never written to a model.
            If Bootstrapper.IsDesignMode Then
                Return "(PostLiked Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' The model's PostLiked string is passed through unchanged and may be Nothing.
                Return ItemModel.PostLiked
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so this field can only be cleared by assigning an empty string.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.PostLiked
            ' Only PostLiked itself is raised when ChangePropertyValue reports a change.
            If ChangePropertyValue(ItemModel.PostLiked, value, "PostLiked") Then
                RaisePropertyChanged("PostLiked")
            End If
            ' The model, the item and, if attached, the collection are flagged for any non-Nothing
            ' assignment.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The previous string is reported after the flags are set.
            PropertyModified("PostLiked", OldValue)
        End Set
    End Property

    ''' <summary>
    ''' return Label for PostLiked which can be used as a text label
    ''' </summary>
    Public ReadOnly Property PostLiked_Label As String
        Get
            Dim myResult As String = ""
            ' A hook label takes priority over "Post Liked".
            If UserGetLabelDsc("PostLiked", myResult) Then Return myResult

            Return ZendevioLanguage.GetLanguageString("PostLiked", "Post Liked")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the PostLiked_Visible
    ''' </summary>
    Public ReadOnly Property PostLiked_Visible As Boolean
        Get
            ' The hook's Visible or NotVisible answer wins over the empty-text rule.
            Select Case UserCodeCheckVisibility("PostLiked")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In SingleView an empty or Nothing value hides the field, and any
                        ' character shows it.
                        If PostLiked = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    ' Other view modes show the field even when it is blank.
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' returns PostLiked_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property PostLiked_ToolTip As String
        Get
            Dim myResult = UserDefinedToolTip("PostLiked")
            ' The fallback prompt is used when no custom PostLiked tooltip exists.
            If myResult = "" Then Return "Enter PostLiked"
            Return myResult
        End Get
    End Property
#End Region
#Region "PostLikesCnt int"
    '''<summary>
    ''' Gets and sets the PostLikesCnt property for the current item
    '''</summary>
    <VSEditor("tblZendevioPost","PostLikesCnt")>
    Public Property PostLikesCnt As Int32
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer preview count of 1.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PostLikesCnt
            Else
                ' Without a model the like count reads as 0.
                Return 0
            End If
        End Get
        Set(value As Int32)
            ' With no model the new count is discarded.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.PostLikesCnt
            ' Only the PostLikesCnt name is raised on a reported change.
            If ChangePropertyValue(ItemModel.PostLikesCnt, value, "PostLikesCnt") Then
                RaisePropertyChanged("PostLikesCnt")
            End If
            ' The model is flagged even when the count is unchanged.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The previous count is reported to PropertyModified.
            PropertyModified("PostLikesCnt", OldValue)
        End Set
    End Property
    ''' <summary>
    ''' return Label for PostLikesCnt which can be used as a text label
    ''' </summary>
    Public ReadOnly Property PostLikesCnt_Label As String
        Get
            Dim myResult As String = ""
            ' A hook label overrides "Post Likes Cnt".
            If UserGetLabelDsc("PostLikesCnt", myResult) Then Return myResult

            Return ZendevioLanguage.GetLanguageString("PostLikesCnt", "Post Likes Cnt")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the PostLikesCnt_Visible
    ''' </summary>
    Public ReadOnly Property PostLikesCnt_Visible As Boolean
        Get
            ' The hook is consulted before the zero-count rule.
            Select Case UserCodeCheckVisibility("PostLikesCnt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In SingleView a like count of 0 hides the field and 1 or more shows it.
                        If PostLikesCnt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    ' Outside SingleView the like count stays visible at 0.
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' returns PostLikesCnt_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property PostLikesCnt_ToolTip As String
        Get
            Dim myResult = UserDefinedToolTip("PostLikesCnt")
            ' The fallback prompt is used when no custom tooltip exists.
            If myResult = "" Then Return "Enter PostLikesCnt"
            Return myResult
        End Get
    End Property
#End Region
#Region "PostOrReply string"
    '''<summary>
    ''' Gets and sets the PostOrReply property for the current item
    ''' Property is limited to a length of 1
    '''</summary>
    <VSEditor("", "PostOrReply", MaxLength:=1)>
    Public Property PostOrReply As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer preview text for the post-or-reply marker.
                Return "(PostOrReply Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' The model's marker string is returned as stored, possibly Nothing.
                Return ItemModel.PostOrReply
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is rejected before the model check, so the marker cannot be reset to Nothing
            ' through this setter.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.PostOrReply
            ' Only PostOrReply is raised when ChangePropertyValue reports a change.
            If ChangePropertyValue(ItemModel.PostOrReply, value, "PostOrReply") Then
                RaisePropertyChanged("PostOrReply")
            End If
            ' The dirty marking does not depend on ChangePropertyValue's result.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The previous marker string is reported last.
            PropertyModified("PostOrReply", OldValue)
        End Set
    End Property

    ''' <summary>
    ''' return Label for PostOrReply which can be used as a text label
    ''' </summary>
    Public ReadOnly Property PostOrReply_Label As String
        Get
            Dim myResult As String = ""
            ' A hook label overrides "Post Or Reply".
            If UserGetLabelDsc("PostOrReply", myResult) Then Return myResult

            Return ZendevioLanguage.GetLanguageString("PostOrReply", "Post Or Reply")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the PostOrReply_Visible
    ''' </summary>
    Public ReadOnly Property PostOrReply_Visible As Boolean
        Get
            ' The hook answer is applied first for PostOrReply.
            Select Case UserCodeCheckVisibility("PostOrReply")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In SingleView a blank marker hides the field and any non-empty marker
                        ' shows it.
                        If PostOrReply = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    ' Other view modes show the marker whatever its content.
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' returns PostOrReply_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property PostOrReply_ToolTip As String
        Get
            Dim myResult = UserDefinedToolTip("PostOrReply")
            ' The fallback prompt is used when no custom tooltip exists.
            If myResult = "" Then Return "Enter PostOrReply"
            Return myResult
        End Get
    End Property
#End Region
#Region "PostParent? Guid"
    '''<summary>
    ''' Gets and sets the PostParent property for the current item
    '''</summary>
    <VSEditor("tblZendevioPost","PostParent")>
    Public Property PostParent As Guid?
        Get
            ' The design-mode test comes first, so previews never reach the model.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' A model value without HasValue is handed back as Nothing, so callers test only
                ' HasValue.
                If ItemModel.PostParent.HasValue Then
                    Return ItemModel.PostParent
                Else
                    Return Nothing
                End If
            Else
                ' With no model the parent link is absent, which makes PostParent_IsChecked False.
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Assignments, including Nothing, are ignored when no model exists.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.PostParent
            ' A change raises both the value and its visibility, since visibility depends on
            ' presence.
            If ChangePropertyValue(ItemModel.PostParent, value, "PostParent") Then
                RaisePropertyChanged("PostParent")
                RaisePropertyChanged("PostParent_Visible")
            End If
            ' The model is flagged for every assignment that reaches here.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The previous Guid?, possibly without a value, is reported.
            PropertyModified("PostParent", OldValue)
        End Set
    End Property
    ''' <summary>
    ''' return Label for PostParent which can be used as a text label
    ''' </summary>
    Public ReadOnly Property PostParent_Label As String
        Get
            Dim myResult As String = ""
            ' A hook label overrides "Post Parent".
            If UserGetLabelDsc("PostParent", myResult) Then Return myResult

            Return ZendevioLanguage.GetLanguageString("PostParent", "Post Parent")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the PostParent_IsChecked
    ''' </summary>
    Public Property PostParent_IsChecked As Boolean
        Get
            ' Checked mirrors whether a parent Guid is stored.
            Return PostParent.HasValue
        End Get
        Set(value As Boolean)
            ' Read before the assignment below changes HasValue.
            Dim OldChecked = PostParent.HasValue

            ' Both branches assign through the PostParent setter, so its own notifications and
            ' dirty marking come before the IsChecked notifications.
            If value = False Then
                PostParent = Nothing
            Else
                PostParent = Nothing
            End If
            ' Raised on every set, whether or not the state changed.
            RaisePropertyChanged("PostParent_IsChecked")
            RaisePropertyChanged("PostParent_Visible")
            ' Reported under the _IsChecked name with the previous Boolean.
            PropertyModified("PostParent_IsChecked", OldChecked)
        End Set
    End Property
    ''' <summary>
    ''' return Boolean condition if the PostParent_Visible
    ''' </summary>
    Public ReadOnly Property PostParent_Visible As Boolean
        Get
            ' The hook first, then the presence rule.
            Select Case UserCodeCheckVisibility("PostParent")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In SingleView a missing parent hides the field and a stored Guid shows
                        ' it.
                        If PostParent Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    ' Other view modes show the field with or without a parent.
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' returns PostParent_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property PostParent_ToolTip As String
        Get
            Dim myResult = UserDefinedToolTip("PostParent")
            ' The fallback prompt is used when no custom PostParent tooltip exists.
            If myResult = "" Then Return "Enter PostParent"
            Return myResult
        End Get
    End Property
#End Region
#Region "PostStatus int"
    '''<summary>
    ''' Gets and sets the PostStatus property for the current item
    '''</summary>
    <VSEditor("tblZendevioPost","PostStatus")>
    Public Property PostStatus As Int32
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer preview status of 1.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PostStatus
            Else
                ' With no model the status reads as 0, which SingleView treats as unset.
                Return 0
            End If
        End Get
        Set(value As Int32)
            ' No model means the status is not stored and nothing is flagged.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.PostStatus
            ' Only PostStatus is raised on a reported change.
            If ChangePropertyValue(ItemModel.PostStatus, value, "PostStatus") Then
                RaisePropertyChanged("PostStatus")
            End If
            ' Dirty marking is unconditional once a model exists.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The previous status integer is reported last.
            PropertyModified("PostStatus", OldValue)
        End Set
    End Property
    ''' <summary>
    ''' return Label for PostStatus which can be used as a text label
    ''' </summary>
    Public ReadOnly Property PostStatus_Label As String
        Get
            Dim myResult As String = ""
            ' A hook label overrides "Post Status".
            If UserGetLabelDsc("PostStatus", myResult) Then Return myResult

            Return ZendevioLanguage.GetLanguageString("PostStatus", "Post Status")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the PostStatus_Visible
    ''' </summary>
    Public ReadOnly Property PostStatus_Visible As Boolean
        Get
            ' The hook's answer for PostStatus is applied before the zero rule.
            Select Case UserCodeCheckVisibility("PostStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In SingleView status 0 hides the field and any other status value shows
                        ' it.
                        If PostStatus = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    ' Outside SingleView the status shows even when it is 0.
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' returns PostStatus_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property PostStatus_ToolTip As String
        Get
            Dim myResult = UserDefinedToolTip("PostStatus")
            ' The fallback prompt is used when no custom tooltip exists.
            If myResult = "" Then Return "Enter PostStatus"
            Return myResult
        End Get
    End Property
#End Region
#Region "RacyClassificationScore float"
    ''' <summary>
    ''' Display text for the racy score, with the same hook-then-default order as the adult score.
    ''' </summary>
    Public ReadOnly Property RacyClassificationScore_Formatted As String
        Get
            Dim Result = ""
            ' A True hook result replaces the default numeric text.
            If UserGetFormattedValue("RacyClassificationScore", Result) Then
                Return Result
            Else
                ' Formatted with the current culture and no digit limit; 0.25 shows as 0.25 or
                ' 0,25 depending on the decimal separator.
                Return String.Format("{0}", RacyClassificationScore)
            End If
        End Get
    End Property

    '''<summary>
    ''' Gets and sets the RacyClassificationScore property for the current item
    '''</summary>
    <VSEditor("tblZendevioPost","RacyClassificationScore")>
    Public Property RacyClassificationScore As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer preview score of 1.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.RacyClassificationScore
            Else
                ' Without a model the score reads as 0, which hides it in SingleView.
                Return 0
            End If
        End Get
        Set(value As Single)
            ' The assignment is dropped without any notification when no model exists.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.RacyClassificationScore
            ' The value and its formatted text are raised together on a reported change.
            If ChangePropertyValue(ItemModel.RacyClassificationScore, value, "RacyClassificationScore") Then
                RaisePropertyChanged("RacyClassificationScore")
                RaisePropertyChanged("RacyClassificationScore_Formatted")
            End If
            ' The model is flagged even if the score did not change.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The previous Single is reported after the flags are set.
            PropertyModified("RacyClassificationScore", OldValue)
        End Set
    End Property
    ''' <summary>
    ''' return Label for RacyClassificationScore which can be used as a text label
    ''' </summary>
    Public ReadOnly Property RacyClassificationScore_Label As String
        Get
            Dim myResult As String = ""
            ' A hook label overrides "Racy Classification Score".
            If UserGetLabelDsc("RacyClassificationScore", myResult) Then Return myResult

            Return ZendevioLanguage.GetLanguageString("RacyClassificationScore", "Racy Classification Score")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the RacyClassificationScore_Visible
    ''' </summary>
    Public ReadOnly Property RacyClassificationScore_Visible As Boolean
        Get
            ' The hook decides first; NotSet falls back to the zero rule.
            Select Case UserCodeCheckVisibility("RacyClassificationScore")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In SingleView exactly 0 hides the score; any non-zero value, including a
                        ' tiny one like 0.01, shows it.
                        If RacyClassificationScore = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    ' Other view modes show the score even at 0.
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' returns RacyClassificationScore_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property RacyClassificationScore_ToolTip As String
        Get
            Dim myResult = UserDefinedToolTip("RacyClassificationScore")
            ' The fallback prompt is used when no custom tooltip exists.
            If myResult = "" Then Return "Enter RacyClassificationScore"
            Return myResult
        End Get
    End Property
#End Region
#Region "Rating1Cnt int"
    '''<summary>
    ''' Gets and sets the Rating1Cnt property for the current item
    '''</summary>
    <VSEditor("tblZendevioPost","Rating1Cnt")>
    Public Property Rating1Cnt As Int32
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer preview count of 1.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Rating1Cnt
            Else
                ' Without a model the count reads as 0.
                Return 0
            End If
        End Get
        Set(value As Int32)
            ' Assignments without a model are ignored.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.Rating1Cnt
            ' Only Rating1Cnt is raised on a reported change.
            If ChangePropertyValue(ItemModel.Rating1Cnt, value, "Rating1Cnt") Then
                RaisePropertyChanged("Rating1Cnt")
            End If
            ' The model is flagged for every assignment that reaches here.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The previous count is reported last.
            PropertyModified("Rating1Cnt", OldValue)
        End Set
    End Property
    ''' <summary>
    ''' return Label for Rating1Cnt which can be used as a text label
    ''' </summary>
    Public ReadOnly Property Rating1Cnt_Label As String
        Get
            Dim myResult As String = ""
            ' A hook label takes priority over the localised default.
            If UserGetLabelDsc("Rating1Cnt", myResult) Then Return myResult

            ' The English fallback for this key is "Rating 1Cnt".
            Return ZendevioLanguage.GetLanguageString("Rating1Cnt", "Rating 1Cnt")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the Rating1Cnt_Visible
    ''' </summary>
    Public ReadOnly Property Rating1Cnt_Visible As Boolean
        Get
            ' The hook decides first for Rating1Cnt.
            Select Case UserCodeCheckVisibility("Rating1Cnt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In SingleView a count of 0 hides the field, and 1 or more shows it.
                        If Rating1Cnt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    ' Other view modes show the count at any value.
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' returns Rating1Cnt_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property Rating1Cnt_ToolTip As String
        Get
            Dim myResult = UserDefinedToolTip("Rating1Cnt")
            ' The fallback prompt is used when no custom tooltip exists.
            If myResult = "" Then Return "Enter Rating1Cnt"
            Return myResult
        End Get
    End Property
#End Region
#Region "Rating2Cnt int"
    '''<summary>
    ''' Gets and sets the Rating2Cnt property for the current item
    '''</summary>
    <VSEditor("tblZendevioPost","Rating2Cnt")>
    Public Property Rating2Cnt As Int32
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer preview count of 1.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Rating2Cnt
            Else
                ' Without a model the count reads as 0.
                Return 0
            End If
        End Get
        Set(value As Int32)
            ' Assignments without a model are ignored.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.Rating2Cnt
            ' Only Rating2Cnt is raised on a reported change.
            If ChangePropertyValue(ItemModel.Rating2Cnt, value, "Rating2Cnt") Then
                RaisePropertyChanged("Rating2Cnt")
            End If
            ' The model is flagged regardless of whether the count changed.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The previous count is passed to PropertyModified.
            PropertyModified("Rating2Cnt", OldValue)
        End Set
    End Property
    ''' <summary>
    ''' return Label for Rating2Cnt which can be used as a text label
    ''' </summary>
    Public ReadOnly Property Rating2Cnt_Label As String
        Get
            Dim myResult As String = ""
            If UserGetLabelDsc("Rating2Cnt", myResult) Then Return myResult

            ' The English fallback for this key is "Rating 2Cnt".
            Return ZendevioLanguage.GetLanguageString("Rating2Cnt", "Rating 2Cnt")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the Rating2Cnt_Visible
    ''' </summary>
    Public ReadOnly Property Rating2Cnt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Rating2Cnt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In SingleView a count of 0 hides the field.
                        If Rating2Cnt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' returns Rating2Cnt_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property Rating2Cnt_ToolTip As String
        Get
            Dim myResult = UserDefinedToolTip("Rating2Cnt")
            ' The fallback prompt is used when no custom tooltip exists.
            If myResult = "" Then Return "Enter Rating2Cnt"
            Return myResult
        End Get
    End Property
#End Region
#Region "Rating3Cnt int"
    '''<summary>
    ''' Gets and sets the Rating3Cnt property for the current item
    '''</summary>
    <VSEditor("tblZendevioPost","Rating3Cnt")>
    Public Property Rating3Cnt As Int32
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer preview count of 1.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Rating3Cnt
            Else
                Return 0
            End If
        End Get
        Set(value As Int32)
            ' Assignments without a model are ignored.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.Rating3Cnt
            ' Only Rating3Cnt is raised on a reported change.
            If ChangePropertyValue(ItemModel.Rating3Cnt, value, "Rating3Cnt") Then
                RaisePropertyChanged("Rating3Cnt")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The previous count is reported after the flags are set.
            PropertyModified("Rating3Cnt", OldValue)
        End Set
    End Property
    ''' <summary>
    ''' return Label for Rating3Cnt which can be used as a text label
    ''' </summary>
    Public ReadOnly Property Rating3Cnt_Label As String
        Get
            Dim myResult As String = ""
            If UserGetLabelDsc("Rating3Cnt", myResult) Then Return myResult

            ' The English fallback for this key is "Rating 3Cnt".
            Return ZendevioLanguage.GetLanguageString("Rating3Cnt", "Rating 3Cnt")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the Rating3Cnt_Visible
    ''' </summary>
    Public ReadOnly Property Rating3Cnt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Rating3Cnt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In SingleView a count of 0 hides the field.
                        If Rating3Cnt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' returns Rating3Cnt_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property Rating3Cnt_ToolTip As String
        Get
            Dim myResult = UserDefinedToolTip("Rating3Cnt")
            ' The fallback prompt is used when no custom tooltip exists.
            If myResult = "" Then Return "Enter Rating3Cnt"
            Return myResult
        End Get
    End Property
#End Region
#Region "Rating4Cnt int"
    '''<summary>
    ''' Gets and sets the Rating4Cnt property for the current item
    '''</summary>
    <VSEditor("tblZendevioPost","Rating4Cnt")>
    Public Property Rating4Cnt As Int32
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer preview count of 1.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Rating4Cnt
            Else
                Return 0
            End If
        End Get
        Set(value As Int32)
            ' Assignments without a model are ignored.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.Rating4Cnt
            ' Only Rating4Cnt is raised on a reported change.
            If ChangePropertyValue(ItemModel.Rating4Cnt, value, "Rating4Cnt") Then
                RaisePropertyChanged("Rating4Cnt")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The previous count is reported after the flags are set.
            PropertyModified("Rating4Cnt", OldValue)
        End Set
    End Property
    ''' <summary>
    ''' return Label for Rating4Cnt which can be used as a text label
    ''' </summary>
    Public ReadOnly Property Rating4Cnt_Label As String
        Get
            Dim myResult As String = ""
            If UserGetLabelDsc("Rating4Cnt", myResult) Then Return myResult

            ' The English fallback for this key is "Rating 4Cnt".
            Return ZendevioLanguage.GetLanguageString("Rating4Cnt", "Rating 4Cnt")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the Rating4Cnt_Visible
    ''' </summary>
    Public ReadOnly Property Rating4Cnt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Rating4Cnt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In SingleView a count of 0 hides the field.
                        If Rating4Cnt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' returns Rating4Cnt_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property Rating4Cnt_ToolTip As String
        Get
            Dim myResult = UserDefinedToolTip("Rating4Cnt")
            ' The fallback prompt is used when no custom tooltip exists.
            If myResult = "" Then Return "Enter Rating4Cnt"
            Return myResult
        End Get
    End Property
#End Region
#Region "Rating5Cnt int"
    '''<summary>
    ''' Gets and sets the Rating5Cnt property for the current item
    '''</summary>
    <VSEditor("tblZendevioPost","Rating5Cnt")>
    Public Property Rating5Cnt As Int32
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer preview count of 1.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Rating5Cnt
            Else
                Return 0
            End If
        End Get
        Set(value As Int32)
            ' Assignments without a model are ignored.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.Rating5Cnt
            ' Only Rating5Cnt is raised on a reported change.
            If ChangePropertyValue(ItemModel.Rating5Cnt, value, "Rating5Cnt") Then
                RaisePropertyChanged("Rating5Cnt")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The previous count is reported after the flags are set.
            PropertyModified("Rating5Cnt", OldValue)
        End Set
    End Property
    ''' <summary>
    ''' return Label for Rating5Cnt which can be used as a text label
    ''' </summary>
    Public ReadOnly Property Rating5Cnt_Label As String
        Get
            Dim myResult As String = ""
            If UserGetLabelDsc("Rating5Cnt", myResult) Then Return myResult

            ' The English fallback for this key is "Rating 5Cnt".
            Return ZendevioLanguage.GetLanguageString("Rating5Cnt", "Rating 5Cnt")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the Rating5Cnt_Visible
    ''' </summary>
    Public ReadOnly Property Rating5Cnt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Rating5Cnt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In SingleView a count of 0 hides the field.
                        If Rating5Cnt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' returns Rating5Cnt_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property Rating5Cnt_ToolTip As String
        Get
            Dim myResult = UserDefinedToolTip("Rating5Cnt")
            ' The fallback prompt is used when no custom tooltip exists.
            If myResult = "" Then Return "Enter Rating5Cnt"
            Return myResult
        End Get
    End Property
#End Region
#Region "RepliesCnt int"
    '''<summary>
    ''' Gets and sets the RepliesCnt property for the current item
    '''</summary>
    <VSEditor("tblZendevioPost","RepliesCnt")>
    Public Property RepliesCnt As Int32
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer preview count of 1.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.RepliesCnt
            Else
                ' Without a model the reply count reads as 0.
                Return 0
            End If
        End Get
        Set(value As Int32)
            ' Assignments without a model are ignored.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.RepliesCnt
            ' Only RepliesCnt is raised on a reported change.
            If ChangePropertyValue(ItemModel.RepliesCnt, value, "RepliesCnt") Then
                RaisePropertyChanged("RepliesCnt")
            End If
            ' The model is flagged for every assignment that reaches here.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The previous reply count is reported last.
            PropertyModified("RepliesCnt", OldValue)
        End Set
    End Property
    ''' <summary>
    ''' return Label for RepliesCnt which can be used as a text label
    ''' </summary>
    Public ReadOnly Property RepliesCnt_Label As String
        Get
            Dim myResult As String = ""
            If UserGetLabelDsc("RepliesCnt", myResult) Then Return myResult

            ' The English fallback for this key is "Replies Cnt".
            Return ZendevioLanguage.GetLanguageString("RepliesCnt", "Replies Cnt")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the RepliesCnt_Visible
    ''' </summary>
    Public ReadOnly Property RepliesCnt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RepliesCnt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In SingleView a post with 0 replies hides the field, and 1 or more shows
                        ' it.
                        If RepliesCnt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' returns RepliesCnt_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property RepliesCnt_ToolTip As String
        Get
            Dim myResult = UserDefinedToolTip("RepliesCnt")
            ' The fallback prompt is used when no custom tooltip exists.
            If myResult = "" Then Return "Enter RepliesCnt"
            Return myResult
        End Get
    End Property
#End Region
#Region "ReplyPostDateTime? DateTime"
    ''' <summary>
    ''' Display text for the reply date, with the hook first and then the date pattern.
    ''' </summary>
    Public ReadOnly Property ReplyPostDateTime_Formatted As String
        Get
            Dim Result = ""
            If UserGetFormattedValue("ReplyPostDateTime", Result) Then
                Return Result
            Else
                ' A missing date gives back Result; a present date uses the UI culture's dd-MMM-yy
                ' form.
                If ReplyPostDateTime.HasValue Then Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReplyPostDateTime) Else Return Result
            End If
        End Get
    End Property

    '''<summary>
    ''' Gets and sets the ReplyPostDateTime property for the current item
    '''</summary>
    <VSEditor("tblZendevioPost","ReplyPostDateTime")>
    Public Property ReplyPostDateTime As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses the design-time sample with the current culture.
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ReplyPostDateTime.HasValue Then
                    Return ItemModel.ReplyPostDateTime
                Else
                    Return Nothing
                End If
            Else
                ' With no model the reply date is absent, so ReplyPostDateTime_IsChecked is False.
                Return Nothing
            End If
        End Get
        Set(value As DateTime?)
            ' Assignments without a model are discarded.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.ReplyPostDateTime
            ' The value, formatted text and visibility all derive from this date, so all three are
            ' raised.
            If ChangePropertyValue(ItemModel.ReplyPostDateTime, value, "ReplyPostDateTime") Then
                RaisePropertyChanged("ReplyPostDateTime")
                RaisePropertyChanged("ReplyPostDateTime_Formatted")
                RaisePropertyChanged("ReplyPostDateTime_Visible")
            End If
            ' The model is flagged even when the date is unchanged.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The previous nullable date is reported last.
            PropertyModified("ReplyPostDateTime", OldValue)
        End Set
    End Property
    ''' <summary>
    ''' return Label for ReplyPostDateTime which can be used as a text label
    ''' </summary>
    Public ReadOnly Property ReplyPostDateTime_Label As String
        Get
            Dim myResult As String = ""
            ' A hook label overrides "Reply Post Date Time".
            If UserGetLabelDsc("ReplyPostDateTime", myResult) Then Return myResult

            Return ZendevioLanguage.GetLanguageString("ReplyPostDateTime", "Reply Post Date Time")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the ReplyPostDateTime_IsChecked
    ''' </summary>
    Public Property ReplyPostDateTime_IsChecked As Boolean
        Get
            ' The checkbox mirrors whether a reply date is stored.
            Return ReplyPostDateTime.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before the assignment alters HasValue.
            Dim OldChecked = ReplyPostDateTime.HasValue

            If value = False Then
                ' Clearing goes through the setter, so the dirty marking and the value
                ' notifications happen there.
                ReplyPostDateTime = Nothing
            Else
                ' Checking stores today's local date with the time set to midnight.
                ReplyPostDateTime = Date.Now.Date
            End If
            ' Raised on every set, after the setter's own notifications.
            RaisePropertyChanged("ReplyPostDateTime_IsChecked")
            RaisePropertyChanged("ReplyPostDateTime_Visible")
            ' Reported under the _IsChecked name with the previous Boolean.
            PropertyModified("ReplyPostDateTime_IsChecked", OldChecked)
        End Set
    End Property
    ''' <summary>
    ''' return Boolean condition if the ReplyPostDateTime_Visible
    ''' </summary>
    Public ReadOnly Property ReplyPostDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReplyPostDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In SingleView a missing reply date hides the field.
                        If ReplyPostDateTime Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' returns ReplyPostDateTime_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property ReplyPostDateTime_ToolTip As String
        Get
            ' The lookup uses the PostDateTime tooltip key, so a custom PostDateTime tooltip is
            ' shared with this field, and the fallback also names PostDateTime.
            Dim myResult = UserDefinedToolTip("PostDateTime")
            If myResult = "" Then Return "Enter PostDateTime"
            Return myResult
        End Get
    End Property
#End Region
#Region "ReplyZendevioID? Guid"
    '''<summary>
    ''' Gets and sets the ReplyZendevioID property for the current item
    '''</summary>
    <VSEditor("tblZendevioPost","ReplyZendevioID")>
    Public Property ReplyZendevioID As Guid?
        Get
            ' The design-mode test comes first, so previews never touch a model.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' A model value without HasValue is returned as Nothing.
                If ItemModel.ReplyZendevioID.HasValue Then
                    Return ItemModel.ReplyZendevioID
                Else
                    Return Nothing
                End If
            Else
                ' With no model the reply ID is absent, which makes ReplyZendevioID_IsChecked
                ' False.
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Assignments without a model are ignored.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.ReplyZendevioID
            ' The value and its visibility are raised together on a reported change.
            If ChangePropertyValue(ItemModel.ReplyZendevioID, value, "ReplyZendevioID") Then
                RaisePropertyChanged("ReplyZendevioID")
                RaisePropertyChanged("ReplyZendevioID_Visible")
            End If
            ' The model is flagged for every assignment that reaches here.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The previous Guid?, possibly without a value, is reported.
            PropertyModified("ReplyZendevioID", OldValue)
        End Set
    End Property
    ''' <summary>
    ''' return Label for ReplyZendevioID which can be used as a text label
    ''' </summary>
    Public ReadOnly Property ReplyZendevioID_Label As String
        Get
            Dim myResult As String = ""
            ' A hook label overrides "Reply Zendevio ID".
            If UserGetLabelDsc("ReplyZendevioID", myResult) Then Return myResult

            Return ZendevioLanguage.GetLanguageString("ReplyZendevioID", "Reply Zendevio ID")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the ReplyZendevioID_IsChecked
    ''' </summary>
    Public Property ReplyZendevioID_IsChecked As Boolean
        Get
            ' Checked mirrors whether a reply ID is stored.
            Return ReplyZendevioID.HasValue
        End Get
        Set(value As Boolean)
            ' Read before the assignment below changes HasValue.
            Dim OldChecked = ReplyZendevioID.HasValue

            ' Both branches assign through the ReplyZendevioID setter, so its notifications and
            ' dirty marking come first.
            If value = False Then
                ReplyZendevioID = Nothing
            Else
                ReplyZendevioID = Nothing
            End If
            ' Raised on every set, whether or not the state changed.
            RaisePropertyChanged("ReplyZendevioID_IsChecked")
            RaisePropertyChanged("ReplyZendevioID_Visible")
            ' Reported under the _IsChecked name with the previous Boolean.
            PropertyModified("ReplyZendevioID_IsChecked", OldChecked)
        End Set
    End Property
    ''' <summary>
    ''' return Boolean condition if the ReplyZendevioID_Visible
    ''' </summary>
    Public ReadOnly Property ReplyZendevioID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReplyZendevioID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In SingleView a missing reply ID hides the field and a stored ID shows
                        ' it.
                        If ReplyZendevioID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' returns ReplyZendevioID_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property ReplyZendevioID_ToolTip As String
        Get
            ' Reads the ZendevioID tooltip key, so the custom tooltip for ZendevioID is shared
            ' with this field.
            Dim myResult = UserDefinedToolTip("ZendevioID")
            ' When no custom ZendevioID tooltip exists, the fallback prompt also names ZendevioID.
            If myResult = "" Then Return "Enter ZendevioID"
            Return myResult
        End Get
    End Property
#End Region
#Region "ReportDateTime? DateTime"
    ''' <summary>
    ''' Display text for the report date, with the hook first and then the date pattern.
    ''' </summary>
    Public ReadOnly Property ReportDateTime_Formatted As String
        Get
            Dim Result = ""
            If UserGetFormattedValue("ReportDateTime", Result) Then
                Return Result
            Else
                ' A missing date gives back Result; a present date uses the UI culture's dd-MMM-yy
                ' form.
                If ReportDateTime.HasValue Then Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReportDateTime) Else Return Result
            End If
        End Get
    End Property

    '''<summary>
    ''' Gets and sets the ReportDateTime property for the current item
    '''</summary>
    <VSEditor("tblZendevioPost","ReportDateTime")>
    Public Property ReportDateTime As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses the design-time sample with the current culture.
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ReportDateTime.HasValue Then
                    Return ItemModel.ReportDateTime
                Else
                    Return Nothing
                End If
            Else
                ' With no model the report date is absent.
                Return Nothing
            End If
        End Get
        Set(value As DateTime?)
            ' Assignments without a model are discarded.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.ReportDateTime
            ' The value, formatted text and visibility are all raised on a reported change.
            If ChangePropertyValue(ItemModel.ReportDateTime, value, "ReportDateTime") Then
                RaisePropertyChanged("ReportDateTime")
                RaisePropertyChanged("ReportDateTime_Formatted")
                RaisePropertyChanged("ReportDateTime_Visible")
            End If
            ' The model is flagged even if the date is unchanged.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The previous nullable date is reported last.
            PropertyModified("ReportDateTime", OldValue)
        End Set
    End Property
    ''' <summary>
    ''' return Label for ReportDateTime which can be used as a text label
    ''' </summary>
    Public ReadOnly Property ReportDateTime_Label As String
        Get
            Dim myResult As String = ""
            ' A hook label overrides "Report Date Time".
            If UserGetLabelDsc("ReportDateTime", myResult) Then Return myResult

            Return ZendevioLanguage.GetLanguageString("ReportDateTime", "Report Date Time")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the ReportDateTime_IsChecked
    ''' </summary>
    Public Property ReportDateTime_IsChecked As Boolean
        Get
            ' The checkbox mirrors whether a report date is stored.
            Return ReportDateTime.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before the assignment alters HasValue.
            Dim OldChecked = ReportDateTime.HasValue

            If value = False Then
                ReportDateTime = Nothing
            Else
                ' Checking stores today's local date with the time set to midnight.
                ReportDateTime = Date.Now.Date
            End If
            ' Raised on every set, after the setter's own notifications.
            RaisePropertyChanged("ReportDateTime_IsChecked")
            RaisePropertyChanged("ReportDateTime_Visible")
            PropertyModified("ReportDateTime_IsChecked", OldChecked)
        End Set
    End Property
    ''' <summary>
    ''' return Boolean condition if the ReportDateTime_Visible
    ''' </summary>
    Public ReadOnly Property ReportDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In SingleView a missing report date hides the field.
                        If ReportDateTime Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' returns ReportDateTime_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property ReportDateTime_ToolTip As String
        Get
            Dim myResult = UserDefinedToolTip("ReportDateTime")
            ' The fallback prompt is used when no custom tooltip exists.
            If myResult = "" Then Return "Enter ReportDateTime"
            Return myResult
        End Get
    End Property
#End Region
#Region "ReportDsc string"
    '''<summary>
    ''' Gets and sets the ReportDsc property for the current item
    ''' Property is limited to a length of 255
    '''</summary>
    <VSEditor("tblZendevioPost","ReportDsc",MaxLength:=255)>
    Public Property ReportDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer preview text only.
                Return "(ReportDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' The model's description is returned as stored and may be Nothing.
                Return ItemModel.ReportDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so the description can only be emptied by assigning "".
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.ReportDsc
            ' Only ReportDsc is raised on a reported change.
            If ChangePropertyValue(ItemModel.ReportDsc, value, "ReportDsc") Then
                RaisePropertyChanged("ReportDsc")
            End If
            ' The model is flagged for any non-Nothing assignment once a model exists.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The previous description is reported last.
            PropertyModified("ReportDsc", OldValue)
        End Set
    End Property

    ''' <summary>
    ''' return Label for ReportDsc which can be used as a text label
    ''' </summary>
    Public ReadOnly Property ReportDsc_Label As String
        Get
            Dim myResult As String = ""
            If UserGetLabelDsc("ReportDsc", myResult) Then Return myResult

            ' The English fallback here is the shorter "Report", not a spaced form of the field
            ' name.
            Return ZendevioLanguage.GetLanguageString("ReportDsc", "Report")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the ReportDsc_Visible
    ''' </summary>
    Public ReadOnly Property ReportDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In SingleView an empty or Nothing description hides the field.
                        If ReportDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' returns ReportDsc_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property ReportDsc_ToolTip As String
        Get
            Dim myResult = UserDefinedToolTip("ReportDsc")
            ' The fallback prompt is used when no custom tooltip exists.
            If myResult = "" Then Return "Enter ReportDsc"
            Return myResult
        End Get
    End Property
#End Region
#Region "ReportedBy? Guid"
    '''<summary>
    ''' Gets and sets the ReportedBy property for the current item
    '''</summary>
    <VSEditor("tblZendevioPost","ReportedBy")>
    Public Property ReportedBy As Guid?
        Get
            ' The design-mode test comes first, so previews never touch a model.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' A model value without HasValue comes back as Nothing.
                If ItemModel.ReportedBy.HasValue Then
                    Return ItemModel.ReportedBy
                Else
                    Return Nothing
                End If
            Else
                ' With no model the reporter is absent, so ReportedBy_IsChecked is False.
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Assignments without a model are ignored.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.ReportedBy
            ' The value and its visibility are raised together on a reported change.
            If ChangePropertyValue(ItemModel.ReportedBy, value, "ReportedBy") Then
                RaisePropertyChanged("ReportedBy")
                RaisePropertyChanged("ReportedBy_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The previous Guid? is reported after the flags are set.
            PropertyModified("ReportedBy", OldValue)
        End Set
    End Property
    ''' <summary>
    ''' return Label for ReportedBy which can be used as a text label
    ''' </summary>
    Public ReadOnly Property ReportedBy_Label As String
        Get
            Dim myResult As String = ""
            ' A hook label overrides "Reported By".
            If UserGetLabelDsc("ReportedBy", myResult) Then Return myResult

            Return ZendevioLanguage.GetLanguageString("ReportedBy", "Reported By")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the ReportedBy_IsChecked
    ''' </summary>
    Public Property ReportedBy_IsChecked As Boolean
        Get
            ' Checked mirrors whether a reporter Guid is stored.
            Return ReportedBy.HasValue
        End Get
        Set(value As Boolean)
            ' Read before the assignment changes HasValue.
            Dim OldChecked = ReportedBy.HasValue

            ' Both branches assign through the ReportedBy setter, so its notifications and dirty
            ' marking come first.
            If value = False Then
                ReportedBy = Nothing
            Else
                ReportedBy = Nothing
            End If
            ' Raised on every set, whether or not the state changed.
            RaisePropertyChanged("ReportedBy_IsChecked")
            RaisePropertyChanged("ReportedBy_Visible")
            PropertyModified("ReportedBy_IsChecked", OldChecked)
        End Set
    End Property
    ''' <summary>
    ''' return Boolean condition if the ReportedBy_Visible
    ''' </summary>
    Public ReadOnly Property ReportedBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In SingleView a missing reporter hides the field.
                        If ReportedBy Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' returns ReportedBy_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property ReportedBy_ToolTip As String
        Get
            Dim myResult = UserDefinedToolTip("ReportedBy")
            ' The fallback prompt is used when no custom tooltip exists.
            If myResult = "" Then Return "Enter ReportedBy"
            Return myResult
        End Get
    End Property
#End Region
#Region "ReportReviewComments string"
    '''<summary>
    ''' Gets and sets the ReportReviewComments property for the current item
    ''' Property is limited to a length of 255
    '''</summary>
    <VSEditor("tblZendevioPost","ReportReviewComments",MaxLength:=255)>
    Public Property ReportReviewComments As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer preview text only.
                Return "(ReportReviewComments Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ReportReviewComments
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so the comments can only be emptied by assigning "".
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.ReportReviewComments
            ' Only ReportReviewComments is raised on a reported change.
            If ChangePropertyValue(ItemModel.ReportReviewComments, value, "ReportReviewComments") Then
                RaisePropertyChanged("ReportReviewComments")
            End If
            ' The model is flagged regardless of whether the text changed.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The previous comment text is reported last.
            PropertyModified("ReportReviewComments", OldValue)
        End Set
    End Property

    ''' <summary>
    ''' return Label for ReportReviewComments which can be used as a text label
    ''' </summary>
    Public ReadOnly Property ReportReviewComments_Label As String
        Get
            Dim myResult As String = ""
            If UserGetLabelDsc("ReportReviewComments", myResult) Then Return myResult

            ' The English fallback is "Report Review Comments".
            Return ZendevioLanguage.GetLanguageString("ReportReviewComments", "Report Review Comments")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the ReportReviewComments_Visible
    ''' </summary>
    Public ReadOnly Property ReportReviewComments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportReviewComments")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In SingleView empty or Nothing comments hide the field.
                        If ReportReviewComments = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' returns ReportReviewComments_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property ReportReviewComments_ToolTip As String
        Get
            Dim myResult = UserDefinedToolTip("ReportReviewComments")
            ' The fallback prompt is used when no custom tooltip exists.
            If myResult = "" Then Return "Enter ReportReviewComments"
            Return myResult
        End Get
    End Property
#End Region
#Region "ReportReviewedDateTime? DateTime"
    ''' <summary>
    ''' Display text for the review date, with the hook first and then the date pattern.
    ''' </summary>
    Public ReadOnly Property ReportReviewedDateTime_Formatted As String
        Get
            Dim Result = ""
            If UserGetFormattedValue("ReportReviewedDateTime", Result) Then
                Return Result
            Else
                ' A missing date gives back Result; a present date uses the UI culture's dd-MMM-yy
                ' form.
                If ReportReviewedDateTime.HasValue Then Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReportReviewedDateTime) Else Return Result
            End If
        End Get
    End Property

    '''<summary>
    ''' Gets and sets the ReportReviewedDateTime property for the current item
    '''</summary>
    <VSEditor("tblZendevioPost","ReportReviewedDateTime")>
    Public Property ReportReviewedDateTime As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses the design-time sample with the current culture.
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ReportReviewedDateTime.HasValue Then
                    Return ItemModel.ReportReviewedDateTime
                Else
                    Return Nothing
                End If
            Else
                ' With no model the review date is absent.
                Return Nothing
            End If
        End Get
        Set(value As DateTime?)
            ' Assignments without a model are discarded.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.ReportReviewedDateTime
            ' The value, formatted text and visibility are all raised on a reported change.
            If ChangePropertyValue(ItemModel.ReportReviewedDateTime, value, "ReportReviewedDateTime") Then
                RaisePropertyChanged("ReportReviewedDateTime")
                RaisePropertyChanged("ReportReviewedDateTime_Formatted")
                RaisePropertyChanged("ReportReviewedDateTime_Visible")
            End If
            ' The model is flagged even if the date is unchanged.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The previous nullable date is reported last.
            PropertyModified("ReportReviewedDateTime", OldValue)
        End Set
    End Property
    ''' <summary>
    ''' return Label for ReportReviewedDateTime which can be used as a text label
    ''' </summary>
    Public ReadOnly Property ReportReviewedDateTime_Label As String
        Get
            Dim myResult As String = ""
            If UserGetLabelDsc("ReportReviewedDateTime", myResult) Then Return myResult

            Return ZendevioLanguage.GetLanguageString("ReportReviewedDateTime", "Report Reviewed Date Time")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the ReportReviewedDateTime_IsChecked
    ''' </summary>
    Public Property ReportReviewedDateTime_IsChecked As Boolean
        Get
            ' The checkbox mirrors whether a review date is stored.
            Return ReportReviewedDateTime.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before the assignment alters HasValue.
            Dim OldChecked = ReportReviewedDateTime.HasValue

            If value = False Then
                ReportReviewedDateTime = Nothing
            Else
                ' Checking stores today's local date with the time set to midnight.
                ReportReviewedDateTime = Date.Now.Date
            End If
            ' Raised on every set, after the setter's own notifications.
            RaisePropertyChanged("ReportReviewedDateTime_IsChecked")
            RaisePropertyChanged("ReportReviewedDateTime_Visible")
            PropertyModified("ReportReviewedDateTime_IsChecked", OldChecked)
        End Set
    End Property
    ''' <summary>
    ''' return Boolean condition if the ReportReviewedDateTime_Visible
    ''' </summary>
    Public ReadOnly Property ReportReviewedDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportReviewedDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In SingleView a missing review date hides the field.
                        If ReportReviewedDateTime Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' returns ReportReviewedDateTime_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property ReportReviewedDateTime_ToolTip As String
        Get
            Dim myResult = UserDefinedToolTip("ReportReviewedDateTime")
            ' The fallback prompt is used when no custom tooltip exists.
            If myResult = "" Then Return "Enter ReportReviewedDateTime"
            Return myResult
        End Get
    End Property
#End Region
#Region "ZendevioGroup? Guid"
    '''<summary>
    ''' Gets and sets the ZendevioGroup property for the current item
    '''</summary>
    <VSEditor("tblZendevioPost","ZendevioGroup")>
    Public Property ZendevioGroup As Guid?
        Get
            ' The design-mode test comes first, so previews never touch a model.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' A model value without HasValue comes back as Nothing.
                If ItemModel.ZendevioGroup.HasValue Then
                    Return ItemModel.ZendevioGroup
                Else
                    Return Nothing
                End If
            Else
                ' With no model the group is absent, so ZendevioGroup_IsChecked is False.
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Assignments without a model are ignored.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.ZendevioGroup
            ' The value and its visibility are raised together on a reported change.
            If ChangePropertyValue(ItemModel.ZendevioGroup, value, "ZendevioGroup") Then
                RaisePropertyChanged("ZendevioGroup")
                RaisePropertyChanged("ZendevioGroup_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The previous Guid? is reported after the flags are set.
            PropertyModified("ZendevioGroup", OldValue)
        End Set
    End Property
    ''' <summary>
    ''' return Label for ZendevioGroup which can be used as a text label
    ''' </summary>
    Public ReadOnly Property ZendevioGroup_Label As String
        Get
            Dim myResult As String = ""
            If UserGetLabelDsc("ZendevioGroup", myResult) Then Return myResult

            Return ZendevioLanguage.GetLanguageString("ZendevioGroup", "Zendevio Group")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the ZendevioGroup_IsChecked
    ''' </summary>
    Public Property ZendevioGroup_IsChecked As Boolean
        Get
            ' Checked mirrors whether a group Guid is stored.
            Return ZendevioGroup.HasValue
        End Get
        Set(value As Boolean)
            ' Read before the assignment changes HasValue.
            Dim OldChecked = ZendevioGroup.HasValue

            ' Both branches assign through the ZendevioGroup setter, so its notifications and
            ' dirty marking come first.
            If value = False Then
                ZendevioGroup = Nothing
            Else
                ZendevioGroup = Nothing
            End If
            ' Raised on every set, whether or not the state changed.
            RaisePropertyChanged("ZendevioGroup_IsChecked")
            RaisePropertyChanged("ZendevioGroup_Visible")
            PropertyModified("ZendevioGroup_IsChecked", OldChecked)
        End Set
    End Property
    ''' <summary>
    ''' return Boolean condition if the ZendevioGroup_Visible
    ''' </summary>
    Public ReadOnly Property ZendevioGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In SingleView a missing group hides the field.
                        If ZendevioGroup Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' returns ZendevioGroup_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property ZendevioGroup_ToolTip As String
        Get
            Dim myResult = UserDefinedToolTip("ZendevioGroup")
            ' The fallback prompt is used when no custom tooltip exists.
            If myResult = "" Then Return "Enter ZendevioGroup"
            Return myResult
        End Get
    End Property
#End Region
#Region "ZendevioID Guid"
    '''<summary>
    ''' Gets and sets the ZendevioID property for the current item
    '''</summary>
    <VSEditor("tblZendevioPost","ZendevioID")>
    Public Property ZendevioID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ZendevioID
            Else
                ' Without a model a non-nullable Guid getter returns the Guid type's default
                ' value.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' Assignments without a model are ignored.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.ZendevioID
            ' Only ZendevioID is raised on a reported change; nothing else in this item reads it.
            If ChangePropertyValue(ItemModel.ZendevioID, value, "ZendevioID") Then
                RaisePropertyChanged("ZendevioID")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The previous Guid is reported after the flags are set.
            PropertyModified("ZendevioID", OldValue)
        End Set
    End Property
    ''' <summary>
    ''' return Label for ZendevioID which can be used as a text label
    ''' </summary>
    Public ReadOnly Property ZendevioID_Label As String
        Get
            Dim myResult As String = ""
            ' A hook label overrides "Zendevio ID".
            If UserGetLabelDsc("ZendevioID", myResult) Then Return myResult

            Return ZendevioLanguage.GetLanguageString("ZendevioID", "Zendevio ID")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the ZendevioID_Visible
    ''' </summary>
    Public ReadOnly Property ZendevioID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' The inner Select Case on ViewMode has no cases, so under NotSet the field is
                    ' shown in every view mode, SingleView included.
                    Select Case ViewMode
                    End Select

                    Return True
            End Select

            ' Reached only for a hook result outside the three handled enum values.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' returns ZendevioID_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property ZendevioID_ToolTip As String
        Get
            Dim myResult = UserDefinedToolTip("ZendevioID")
            If myResult = "" Then Return "Enter ZendevioID"
            Return myResult
        End Get
    End Property
#End Region
#Region "ZendevioName string"
    '''<summary>
    ''' Gets and sets the ZendevioName property for the current item
    ''' Property is limited to a length of 50
    '''</summary>
    <VSEditor("tblZendevioContact","ZendevioName",MaxLength:=50)>
    Public Property ZendevioName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer preview text only.
                Return "(ZendevioName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ZendevioName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so the name can only be emptied by assigning "".
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.ZendevioName
            ' The value and its visibility are raised together on a reported change.
            If ChangePropertyValue(ItemModel.ZendevioName, value, "ZendevioName") Then
                RaisePropertyChanged("ZendevioName")
                RaisePropertyChanged("ZendevioName_Visible")
            End If
            ' The model is flagged for any non-Nothing assignment once a model exists.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The previous name is reported last.
            PropertyModified("ZendevioName", OldValue)
        End Set
    End Property

    ''' <summary>
    ''' return Label for ZendevioName which can be used as a text label
    ''' </summary>
    Public ReadOnly Property ZendevioName_Label As String
        Get
            Dim myResult As String = ""
            If UserGetLabelDsc("ZendevioName", myResult) Then Return myResult

            ' The English fallback is "Zendevio Name".
            Return ZendevioLanguage.GetLanguageString("ZendevioName", "Zendevio Name")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the ZendevioName_Visible
    ''' </summary>
    Public ReadOnly Property ZendevioName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In SingleView an empty or Nothing name hides the field.
                        If ZendevioName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' returns ZendevioName_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property ZendevioName_ToolTip As String
        Get
            Dim myResult = UserDefinedToolTip("ZendevioName")
            ' This key's tooltip is also used by LastReplyZendevioName_ToolTip, so a custom text
            ' set here shows on both fields.
            If myResult = "" Then Return "Enter ZendevioName"
            Return myResult
        End Get
    End Property
#End Region
#Region "ZendevioPost Guid"
    '''<summary>
    ''' Gets and sets the ZendevioPost property for the current item
    '''</summary>
    <VSEditor("tblZendevioPost","ZendevioPost")>
    Public Property ZendevioPost As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ZendevioPost
            Else
                ' Without a model the Guid type's default value is returned.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' Assignments without a model are ignored.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.ZendevioPost
            ' Only ZendevioPost is raised on a reported change.
            If ChangePropertyValue(ItemModel.ZendevioPost, value, "ZendevioPost") Then
                RaisePropertyChanged("ZendevioPost")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The previous Guid is reported after the flags are set.
            PropertyModified("ZendevioPost", OldValue)
        End Set
    End Property
    ''' <summary>
    ''' return Label for ZendevioPost which can be used as a text label
    ''' </summary>
    Public ReadOnly Property ZendevioPost_Label As String
        Get
            Dim myResult As String = ""
            If UserGetLabelDsc("ZendevioPost", myResult) Then Return myResult

            Return ZendevioLanguage.GetLanguageString("ZendevioPost", "Zendevio Post")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the ZendevioPost_Visible
    ''' </summary>
    Public ReadOnly Property ZendevioPost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioPost")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' The inner Select Case on ViewMode has no cases, so under NotSet the post key
                    ' is shown in every view mode.
                    Select Case ViewMode
                    End Select

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' returns ZendevioPost_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property ZendevioPost_ToolTip As String
        Get
            Dim myResult = UserDefinedToolTip("ZendevioPost")
            If myResult = "" Then Return "Enter ZendevioPost"
            Return myResult
        End Get
    End Property
#End Region
#Region "ZendevioPostDetail string"
    '''<summary>
    ''' Gets and sets the ZendevioPostDetail property for the current item
    ''' Property is limited to a length of 4000
    '''</summary>
    <VSEditor("tblZendevioPost","ZendevioPostDetail",MaxLength:=4000)>
    Public Property ZendevioPostDetail As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer preview text only.
                Return "(ZendevioPostDetail Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ZendevioPostDetail
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so the detail text can only be emptied by assigning "".
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.ZendevioPostDetail
            ' Only ZendevioPostDetail is raised on a reported change.
            If ChangePropertyValue(ItemModel.ZendevioPostDetail, value, "ZendevioPostDetail") Then
                RaisePropertyChanged("ZendevioPostDetail")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The previous detail text is reported last.
            PropertyModified("ZendevioPostDetail", OldValue)
        End Set
    End Property

    ''' <summary>
    ''' return Label for ZendevioPostDetail which can be used as a text label
    ''' </summary>
    Public ReadOnly Property ZendevioPostDetail_Label As String
        Get
            Dim myResult As String = ""
            If UserGetLabelDsc("ZendevioPostDetail", myResult) Then Return myResult

            Return ZendevioLanguage.GetLanguageString("ZendevioPostDetail", "Zendevio Post Detail")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the ZendevioPostDetail_Visible
    ''' </summary>
    Public ReadOnly Property ZendevioPostDetail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioPostDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In SingleView empty or Nothing detail text hides the field.
                        If ZendevioPostDetail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' returns ZendevioPostDetail_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property ZendevioPostDetail_ToolTip As String
        Get
            Dim myResult = UserDefinedToolTip("ZendevioPostDetail")
            If myResult = "" Then Return "Enter ZendevioPostDetail"
            Return myResult
        End Get
    End Property
#End Region
#Region "ZendevioPostName string"
    '''<summary>
    ''' Gets and sets the ZendevioPostName property for the current item
    ''' Property is limited to a length of 100
    '''</summary>
    <VSEditor("tblZendevioPost","ZendevioPostName",MaxLength:=100)>
    Public Property ZendevioPostName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer preview text only.
                Return "(ZendevioPostName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ZendevioPostName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so the post name can only be emptied by assigning "".
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.ZendevioPostName
            ' Only ZendevioPostName is raised on a reported change.
            If ChangePropertyValue(ItemModel.ZendevioPostName, value, "ZendevioPostName") Then
                RaisePropertyChanged("ZendevioPostName")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The previous post name is reported last.
            PropertyModified("ZendevioPostName", OldValue)
        End Set
    End Property

    ''' <summary>
    ''' return Label for ZendevioPostName which can be used as a text label
    ''' </summary>
    Public ReadOnly Property ZendevioPostName_Label As String
        Get
            Dim myResult As String = ""
            If UserGetLabelDsc("ZendevioPostName", myResult) Then Return myResult

            Return ZendevioLanguage.GetLanguageString("ZendevioPostName", "Zendevio Post Name")

        End Get
    End Property
    ''' <summary>
    ''' return Boolean condition if the ZendevioPostName_Visible
    ''' </summary>
    Public ReadOnly Property ZendevioPostName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioPostName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In SingleView an empty or Nothing post name hides the field.
                        If ZendevioPostName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' returns ZendevioPostName_ToolTip property extracted from the modelShared
    ''' </summary>
    Public ReadOnly Property ZendevioPostName_ToolTip As String
        Get
            Dim myResult = UserDefinedToolTip("ZendevioPostName")
            If myResult = "" Then Return "Enter ZendevioPostName"
            Return myResult
        End Get
    End Property
#End Region
#End Region
#Region "Parent Views"
    ''' <summary>
    ''' The parent view models are reached only through the collection this item belongs to.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' With no collection, as for a design-mode item, this returns Nothing instead of
            ' throwing.
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            ' The same guard applies here, so callers must allow for Nothing on items created in
            ' design mode.
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentContainerViewModel
        End Get
    End Property
#End Region
#Region "Constructors - create the default Constructors for the List Item. Do not create a Parent less version"
    ''' <summary>
    ''' the New constructor takes the ParentCollection to ensure that the Child List Items (normally via Add methods) are always added
    ''' to an instance of the ParentCollection. 
    ''' </summary>
    Public Sub New(ParentCollection As ZendevioPost_SelectByZendevioPostViewModelCollection, Attach As Boolean)

        ' In design mode no parent link is stored and nothing joins a list; ParentListCollection
        ' and Attached keep their base-class state.
        If Not Bootstrapper.IsDesignMode Then
            ' Set before the Attach branch, because ParentCollection, used on the next lines, is
            ' only a cast of this value.
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then
                ' An attached item joins the parent's VmList at once, so the collection already
                ' contains it when InitialiseViewModel runs.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        ' The plural type description is assigned before initialisation, so it is already in place
        ' when InitialiseViewModel runs.
        Me.ItemTypeDsc = "ZendevioPost_SelectByZendevioPosts"

        ' Runs last in both design and normal mode, after the parent link, the attachment and the
        ' type description are set.
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' A shared factory for designer data; each read builds a new collection, item and model, so
    ''' nothing is shared between reads.
    ''' </summary>
    Public Shared ReadOnly Property ZendevioPost_SelectByZendevioPostViewModel_DesignMode As ZendevioPost_SelectByZendevioPostViewModel
        Get
            ' Attach is True, but the constructor skips attaching in design mode; outside design
            ' mode the item is added to the new collection's VmList.
            Dim vm As New ZendevioPost_SelectByZendevioPostViewModel(New ZendevioPost_SelectByZendevioPostViewModelCollection, True)
            Dim im As New ZendevioPost_SelectByZendevioPostModel
            ' A blank model is assigned through ItemModelBase so the typed ItemModel returns it,
            ' although getters still return the design samples while IsDesignMode is set.
            vm.ItemModelBase = im
            Return vm
        End Get
    End Property

#End Region
End Class
