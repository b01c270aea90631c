' Wraps one row of a SelectByInvolvement result as a bindable list item. The row is a
' ZendevioPost_SelectByInvolvementModel kept in the base class's ItemModelBase, and its columns
' come from the post, group, group member and contact tables. Each column has a value property
' plus _Label, _Visible and _ToolTip companions, and some columns also have _Formatted or
' _IsChecked. Each companion asks the base class's User* hooks first and falls back to built-in
' text or rules. A value setter that finds a model writes through to it, raises notifications for
' the value and the companions derived from it, then marks the model, this item and, when
' attached, the parent collection as modified. The constructor takes the owning collection so that
' ParentCollection, Attached and VmList membership are in place before InitialiseViewModel runs.
Imports Zendevio.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.DataProxy
Imports System.Threading.Thread
Imports Microsoft.VisualStudio.Threading

Partial Public Class ZendevioPost_SelectByInvolvementViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Returns the base class's ParentListCollection typed as this item's collection. It stays
    ''' Nothing for an item built in design mode, because the constructor only assigns it outside
    ''' design mode. Setters reach it only when Attached is True.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ZendevioPost_SelectByInvolvementViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ' Item model 
    Public Property ItemModel As ZendevioPost_SelectByInvolvementModel
        Get
            ' Typed view over ItemModelBase, which every column property reads and writes. While
            ' it is Nothing, each getter outside design mode returns its empty default and each
            ' value setter skips its write.
            Return ItemModelBase
        End Get
        Set(value As ZendevioPost_SelectByInvolvementModel)
            ' Assignment goes straight to the base field, the same way the design-mode factory at
            ' the end of the class fills ItemModelBase.
            ItemModelBase = value
        End Set
    End Property
    '
    ' AdultClassificationScore
    '
    Public ReadOnly Property AdultClassificationScore_Formatted As String
        Get
            Dim ReturnValue As String = ""

            ' UserGetFormattedValue gets the first chance to produce the text through ReturnValue.
            ' The built-in format below is used only when it returns False.
            If Not UserGetFormattedValue(ZendevioPost_Constants.AdultClassificationScore, ReturnValue) Then
                ' String.Format without a provider formats with the current culture, so a score of
                ' 0.75 shows as "0.75" or "0,75" depending on the decimal separator. No rounding
                ' or fixed precision is applied.
                ReturnValue = String.Format("{0}", AdultClassificationScore)
            End If

            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' VSEditor ties the property to the tblZendevioPost column named by the constant. The same
    ''' constant keys the change notifications, the label, the visibility rule and the tooltip.
    ''' </summary>
    <VSEditor("tblZendevioPost", ZendevioPost_Constants.AdultClassificationScore)>
    Public Property AdultClassificationScore As Single
        Get
            ' Design mode is tested before the model because no model exists there. The designer
            ' gets a fixed 1 so bound controls have something to show.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AdultClassificationScore
            Else
                ' With no model the score reads 0, which the _Visible rule treats as an empty
                ' value under ViewAll.
                Return 0
            End If
        End Get
        Set(value As Single)
            ' Without a model the assignment is dropped silently: no notification is raised and no
            ' modified flag is set.
            If ItemModel IsNot Nothing Then
                ' The previous value is captured before ChangePropertyValue runs, so
                ' PropertyModified can report what the score was. Reading it afterwards would give
                ' the new value.
                Dim OldValue = ItemModel.AdultClassificationScore

                ' The value and its _Formatted text are notified only when ChangePropertyValue
                ' returns True. _Visible is not among the names raised for this score.
                If ChangePropertyValue(ItemModel.AdultClassificationScore, value, ZendevioPost_Constants.AdultClassificationScore) Then
                    RaisePropertyChanged(ZendevioPost_Constants.AdultClassificationScore)
                    RaisePropertyChanged(ZendevioPost_Constants.AdultClassificationScore & "_Formatted")
                End If
                ' From here the bookkeeping runs whether or not ChangePropertyValue reported a
                ' change. Assigning the current value again still marks the model, this item and
                ' an attached parent collection as modified.
                ItemModel.MarkAsModified()

                ' A detached item still holds its parent collection but is not in its VmList, so
                ' only attached items push the dirty flag up to the collection.
                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                ' PropertyModified receives the column key and the captured old value. Every call
                ' in this class passes True as the third argument.
                PropertyModified(ZendevioPost_Constants.AdultClassificationScore, OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AdultClassificationScore_Label As String
        Get
            Dim ReturnValue As String = ""

            ' UserGetLabelDsc can supply the caption through ReturnValue. When it returns False,
            ' the caption comes from ZendevioLanguage, called with the column key and an English
            ' display text.
            If Not UserGetLabelDsc(ZendevioPost_Constants.AdultClassificationScore, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.AdultClassificationScore, "Adult Classification Score")
            End If

            Return ReturnValue
        End Get
    End Property

    '
    ' Label: AdultClassificationScore_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property AdultClassificationScore_Visible As Boolean
        Get
            ' Visibility is a three-way decision by UserCodeCheckVisibility: Invisible and Visible
            ' are final, and CheckLabelDsc defers to the data. Worked case under CheckLabelDsc: in
            ' ViewAll a score of 0 returns False and 0.5 returns True; in any other view mode the
            ' result is True whatever the score.
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.AdultClassificationScore)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If AdultClassificationScore = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enum value not listed above hides the control, including members the enum
                ' may gain later.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: AdultClassificationScore_ToolTip
    '
    Public ReadOnly Property AdultClassificationScore_ToolTip As String
        Get
            ' UserDefinedToolTip is asked first. VB's string = treats Nothing and "" as equal, so
            ' either result falls through to the generic prompt.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.AdultClassificationScore)

            If ReturnValue = "" Then
                ReturnValue = "Enter AdultClassificationScore"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' GroupFunction
    '
    <VSEditor("tblZendevioGroup", ZendevioGroup_Constants.GroupFunction)>
    Public Property GroupFunction As Integer?
        Get
            ' Design mode yields 1 even though the column is nullable, so the designer shows a
            ' filled value and a checked box.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                ' A present value is returned as stored and an absent one comes back as Nothing.
                ' Callers can therefore use HasValue to tell a missing group function from a
                ' stored 0.
                If ItemModel.GroupFunction.HasValue Then
                    Return ItemModel.GroupFunction
                Else
                    Return Nothing
                End If
            Else
                ' A row with no model reads as Nothing, the same as a null column, so
                ' GroupFunction_IsChecked reports False in both cases.
                Return Nothing
            End If
        End Get
        Set(value As Integer?)
            ' Unlike the string setters, this one accepts Nothing, which is how the value is
            ' cleared. GroupFunction_IsChecked depends on that when it is unchecked.
            If ItemModel IsNot Nothing Then
                ' OldValue may itself be Nothing, and it is handed to PropertyModified as it is.
                Dim OldValue = ItemModel.GroupFunction

                ' Notification names come from ZendevioGroup_Constants because this field belongs
                ' to the group table, matching the VSEditor attribute. _Visible is raised because
                ' visibility is derived from the value. _IsChecked is not raised here, so a
                ' checkbox bound to it refreshes only through its own setter.
                If ChangePropertyValue(ItemModel.GroupFunction, value, ZendevioGroup_Constants.GroupFunction) Then
                    RaisePropertyChanged(ZendevioGroup_Constants.GroupFunction)
                    RaisePropertyChanged(ZendevioGroup_Constants.GroupFunction & "_Visible")
                End If
                ' Once a model exists, the dirty marking below is unconditional, even if
                ' ChangePropertyValue found the value unchanged.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                ' The change is logged under the group constant, so anything listening for post
                ' keys will not see it under a post name.
                PropertyModified(ZendevioGroup_Constants.GroupFunction, OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property GroupFunction_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The caption lookup and its fallback are keyed by the group constant, consistent with
            ' the attribute and the notifications above.
            If Not UserGetLabelDsc(ZendevioGroup_Constants.GroupFunction, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioGroup_Constants.GroupFunction, "Group Function")
            End If

            Return ReturnValue
        End Get
    End Property
    Public Property GroupFunction_IsChecked As Boolean
        Get
            ' Checked simply means the nullable value is present, so a stored 0 still counts as
            ' checked.
            Return GroupFunction.HasValue
        End Get
        Set
            ' The old checked state is read before any clearing, so PropertyModified can report
            ' the transition: True here and False afterwards when a set value is cleared.
            Dim OldValue = GroupFunction.HasValue

            ' Only unchecking acts on the data. It assigns Nothing through the GroupFunction
            ' setter, which raises its own notifications and marks everything modified. Setting
            ' True leaves the value untouched, so on a row without a value the getter still
            ' returns False afterwards.
            If Not Value Then
                GroupFunction = Nothing
            End If
            ' These two notifications fire on every assignment, even when nothing changed, so
            ' bound controls re-read both the checked state and the visibility.
            RaisePropertyChanged(ZendevioGroup_Constants.GroupFunction & "_IsChecked")
            RaisePropertyChanged(ZendevioGroup_Constants.GroupFunction & "_Visible")
            ' The toggle is logged under the key with _IsChecked appended and the old boolean. The
            ' value change, if any, was already logged separately by the GroupFunction setter.
            PropertyModified(ZendevioGroup_Constants.GroupFunction & "_IsChecked", OldValue, True)
        End Set
    End Property


    '
    ' Label: GroupFunction_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property GroupFunction_Visible As Boolean
        Get
            ' Same decision as the other columns. Under CheckLabelDsc in ViewAll, a stored 0 hides
            ' the control and a stored 5 shows it; other view modes always show it.
            Select Case UserCodeCheckVisibility(ZendevioGroup_Constants.GroupFunction)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If GroupFunction = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: GroupFunction_ToolTip
    '
    Public ReadOnly Property GroupFunction_ToolTip As String
        Get
            ' A custom tooltip keyed by the group constant wins. Otherwise the fixed prompt naming
            ' the property is used.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioGroup_Constants.GroupFunction)

            If ReturnValue = "" Then
                ReturnValue = "Enter GroupFunction"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' GroupName
    '
    <VSEditor("tblZendevioGroup", ZendevioGroup_Constants.GroupName, MaxLength:=100)>
    Public Property GroupName As String
        Get
            ' Design mode returns a placeholder naming the property, so a designer surface shows
            ' which column a control is bound to.
            If Bootstrapper.IsDesignMode Then
                Return "(GroupName Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' The model's string is returned as is and may be Nothing. GroupName_Visible
                ' treats Nothing the same as an empty string.
                Return ItemModel.GroupName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' An assignment of Nothing is ignored entirely, before the model is even checked. This
            ' property therefore cannot be set back to Nothing, and assigning "" is the way to
            ' empty it.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue = ItemModel.GroupName

                    ' Names come from ZendevioGroup_Constants because the value comes from the
                    ' group table, matching the VSEditor attribute.
                    If ChangePropertyValue(ItemModel.GroupName, value, ZendevioGroup_Constants.GroupName) Then
                        RaisePropertyChanged(ZendevioGroup_Constants.GroupName)
                        RaisePropertyChanged(ZendevioGroup_Constants.GroupName & "_Visible")
                    End If
                    ' The model and item are marked modified even when the new text equals the old
                    ' one.
                    ItemModel.MarkAsModified()

                    If Attached Then
                        ParentCollection.Modified = True
                    End If

                    Modified = True
                    ' OldValue can be Nothing for a row whose group name was never filled. It is
                    ' passed through unchanged.
                    PropertyModified(ZendevioGroup_Constants.GroupName, OldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property GroupName_Label As String
        Get
            Dim ReturnValue As String = ""

            ' Label overrides are looked up by the group constant. The English fallback text is
            ' "Group Name".
            If Not UserGetLabelDsc(ZendevioGroup_Constants.GroupName, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioGroup_Constants.GroupName, "Group Name")
            End If

            Return ReturnValue
        End Get
    End Property

    '
    ' Label: GroupName_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property GroupName_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, Nothing and "" both hide the control, because VB's
            ' string = treats them as equal. Any other text shows it, even a single space.
            Select Case UserCodeCheckVisibility(ZendevioGroup_Constants.GroupName)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If GroupName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: GroupName_ToolTip
    '
    Public ReadOnly Property GroupName_ToolTip As String
        Get
            ' The tooltip lookup uses the same group key as the value, label and visibility
            ' members of this column.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioGroup_Constants.GroupName)

            If ReturnValue = "" Then
                ReturnValue = "Enter GroupName"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' GroupType
    '
    <VSEditor("tblZendevioGroup", ZendevioGroup_Constants.GroupType)>
    Public Property GroupType As Integer?
        Get
            ' Design mode returns 1 for this nullable column, the same sample number used by the
            ' other numeric columns.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                ' The nullable value passes through as stored, so a missing type stays
                ' distinguishable from a stored 0.
                If ItemModel.GroupType.HasValue Then
                    Return ItemModel.GroupType
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer?)
            ' Nothing is a valid assignment here and clears the type. GroupType_IsChecked uses it
            ' that way when it is unchecked.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.GroupType

                ' The notifications use the group constants, matching the tblZendevioGroup
                ' attribute, and include _Visible because the zero test reads this value.
                If ChangePropertyValue(ItemModel.GroupType, value, ZendevioGroup_Constants.GroupType) Then
                    RaisePropertyChanged(ZendevioGroup_Constants.GroupType)
                    RaisePropertyChanged(ZendevioGroup_Constants.GroupType & "_Visible")
                End If
                ' Marking is unconditional once a model is present, so the parent's Modified flag
                ' can become True from a no-op assignment.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                ' Logged under the group constant with the possibly-Nothing old value.
                PropertyModified(ZendevioGroup_Constants.GroupType, OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property GroupType_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The caption lookup falls back to ZendevioLanguage with the key and "Group Type".
            If Not UserGetLabelDsc(ZendevioGroup_Constants.GroupType, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioGroup_Constants.GroupType, "Group Type")
            End If

            Return ReturnValue
        End Get
    End Property
    Public Property GroupType_IsChecked As Boolean
        Get
            ' Checked mirrors HasValue, so a stored 0 is checked and a missing value is not.
            Return GroupType.HasValue
        End Get
        Set
            ' Captured first so the logged transition reflects the state before the setter below
            ' runs.
            Dim OldValue = GroupType.HasValue

            ' Unchecking clears the type through its own setter, which notifies and marks the row.
            ' Checking changes no data, so a row without a type stays unchecked in the getter.
            If Not Value Then
                GroupType = Nothing
            End If
            ' Raised on every call, changed or not, so the checkbox and visibility bindings
            ' refresh together.
            RaisePropertyChanged(ZendevioGroup_Constants.GroupType & "_IsChecked")
            RaisePropertyChanged(ZendevioGroup_Constants.GroupType & "_Visible")
            ' Logged with the _IsChecked suffix and the old boolean, apart from the value change.
            PropertyModified(ZendevioGroup_Constants.GroupType & "_IsChecked", OldValue, True)
        End Set
    End Property


    '
    ' Label: GroupType_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property GroupType_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, a type of 0 hides the control and a type of 2 shows
            ' it. Every other view mode shows it.
            Select Case UserCodeCheckVisibility(ZendevioGroup_Constants.GroupType)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If GroupType = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: GroupType_ToolTip
    '
    Public ReadOnly Property GroupType_ToolTip As String
        Get
            ' A custom tooltip from UserDefinedToolTip takes precedence over the generic prompt.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioGroup_Constants.GroupType)

            If ReturnValue = "" Then
                ReturnValue = "Enter GroupType"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' LastReply
    '
    <VSEditor("tblZendevioPost", ZendevioPost_Constants.LastReply)>
    Public Property LastReply As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' A present reply reference is returned unchanged and an absent one as Nothing,
                ' which keeps HasValue meaningful for the visibility and checkbox members.
                If ItemModel.LastReply.HasValue Then
                    Return ItemModel.LastReply
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Without a model, the assignment has no effect and raises nothing.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.LastReply

                ' On a reported change, the value and _Visible are notified, because visibility
                ' under ViewAll follows HasValue for this column.
                If ChangePropertyValue(ItemModel.LastReply, value, ZendevioPost_Constants.LastReply) Then
                    RaisePropertyChanged(ZendevioPost_Constants.LastReply)
                    RaisePropertyChanged(ZendevioPost_Constants.LastReply & "_Visible")
                End If
                ' The marking below runs even if the same reference is assigned again.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                ' The old reference is logged as captured, possibly Nothing.
                PropertyModified(ZendevioPost_Constants.LastReply, OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LastReply_Label As String
        Get
            Dim ReturnValue As String = ""

            ' Label overrides come first. The fallback passes the key and "Last Reply" to
            ' ZendevioLanguage.
            If Not UserGetLabelDsc(ZendevioPost_Constants.LastReply, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.LastReply, "Last Reply")
            End If

            Return ReturnValue
        End Get
    End Property
    Public Property LastReply_IsChecked As Boolean
        Get
            ' Checked reflects only whether a reply reference is present.
            Return LastReply.HasValue
        End Get
        Set
            Dim OldValue = LastReply.HasValue

            If Not Value Then
                LastReply = Nothing
            Else
                LastReply = Nothing
            End If
            RaisePropertyChanged(ZendevioPost_Constants.LastReply & "_IsChecked")
            RaisePropertyChanged(ZendevioPost_Constants.LastReply & "_Visible")
            PropertyModified(ZendevioPost_Constants.LastReply & "_IsChecked", OldValue, True)
        End Set
    End Property


    '
    ' Label: LastReply_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property LastReply_Visible As Boolean
        Get
            ' Guid columns test HasValue rather than comparing with zero. Under CheckLabelDsc in
            ' ViewAll, a missing reference hides the control and any present one shows it.
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.LastReply)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If Not LastReply.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: LastReply_ToolTip
    '
    Public ReadOnly Property LastReply_ToolTip As String
        Get
            ' The generic prompt is used when no custom tooltip exists for this key.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.LastReply)

            If ReturnValue = "" Then
                ReturnValue = "Enter LastReply"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' MediaHeaders
    '
    <VSEditor("", ZendevioPost_Constants.MediaHeaders, MaxLength:=10000)>
    Public Property MediaHeaders As String
        Get
            ' Placeholder text in design mode, so a bound control shows the property name.
            If Bootstrapper.IsDesignMode Then
                Return "(MediaHeaders Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' Returned as stored, possibly Nothing. The attribute limits input to 10000
                ' characters, but the getter itself does not truncate.
                Return ItemModel.MediaHeaders
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored before the model check, so clearing must use ""
            ' rather than Nothing.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue = ItemModel.MediaHeaders

                    ' The value and _Visible are notified together, since visibility under ViewAll
                    ' depends on whether the text is empty.
                    If ChangePropertyValue(ItemModel.MediaHeaders, value, ZendevioPost_Constants.MediaHeaders) Then
                        RaisePropertyChanged(ZendevioPost_Constants.MediaHeaders)
                        RaisePropertyChanged(ZendevioPost_Constants.MediaHeaders & "_Visible")
                    End If
                    ' Dirty marking happens even when the headers text did not change.
                    ItemModel.MarkAsModified()

                    If Attached Then
                        ParentCollection.Modified = True
                    End If

                    Modified = True
                    ' Logged under the post key with the previous text.
                    PropertyModified(ZendevioPost_Constants.MediaHeaders, OldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property MediaHeaders_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The fallback caption passed to ZendevioLanguage is "Media Headers".
            If Not UserGetLabelDsc(ZendevioPost_Constants.MediaHeaders, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.MediaHeaders, "Media Headers")
            End If

            Return ReturnValue
        End Get
    End Property

    '
    ' Label: MediaHeaders_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property MediaHeaders_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, empty or Nothing headers hide the control and any
            ' text shows it. Other view modes always show it.
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.MediaHeaders)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If MediaHeaders = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: MediaHeaders_ToolTip
    '
    Public ReadOnly Property MediaHeaders_ToolTip As String
        Get
            ' The tooltip falls back to a fixed prompt when user code returns nothing for this
            ' key.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.MediaHeaders)

            If ReturnValue = "" Then
                ReturnValue = "Enter MediaHeaders"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' MemberRole
    '
    <VSEditor("tblZendevioGroupMember", ZendevioGroupMember_Constants.MemberRole)>
    Public Property MemberRole As Integer?
        Get
            ' Design mode shows 1 for the role, so the checkbox appears checked in the designer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                ' The role passes through as a nullable value, so a missing role is not confused
                ' with a stored 0.
                If ItemModel.MemberRole.HasValue Then
                    Return ItemModel.MemberRole
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer?)
            ' Nothing is accepted and clears the role. MemberRole_IsChecked relies on this.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.MemberRole

                ' Names come from ZendevioGroupMember_Constants because the role comes from the
                ' group member table, matching the VSEditor attribute.
                If ChangePropertyValue(ItemModel.MemberRole, value, ZendevioGroupMember_Constants.MemberRole) Then
                    RaisePropertyChanged(ZendevioGroupMember_Constants.MemberRole)
                    RaisePropertyChanged(ZendevioGroupMember_Constants.MemberRole & "_Visible")
                End If
                ' Unconditional marking: reassigning the same role still flags the row and an
                ' attached collection.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                ' Logged under the group member constant, consistent with the notifications above.
                PropertyModified(ZendevioGroupMember_Constants.MemberRole, OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property MemberRole_Label As String
        Get
            Dim ReturnValue As String = ""

            ' Caption overrides and the ZendevioLanguage fallback both use the group member key.
            If Not UserGetLabelDsc(ZendevioGroupMember_Constants.MemberRole, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioGroupMember_Constants.MemberRole, "Member Role")
            End If

            Return ReturnValue
        End Get
    End Property
    Public Property MemberRole_IsChecked As Boolean
        Get
            ' True exactly when a role is stored, including a role of 0.
            Return MemberRole.HasValue
        End Get
        Set
            ' Read before the possible clearing so the logged transition is accurate.
            Dim OldValue = MemberRole.HasValue

            ' Unchecking routes Nothing through the MemberRole setter, so the value notifications
            ' and modified flags come from there. Checking leaves the data alone.
            If Not Value Then
                MemberRole = Nothing
            End If
            ' These notifications are raised whether or not anything changed.
            RaisePropertyChanged(ZendevioGroupMember_Constants.MemberRole & "_IsChecked")
            RaisePropertyChanged(ZendevioGroupMember_Constants.MemberRole & "_Visible")
            ' The checkbox change is logged under its own _IsChecked key with the previous
            ' boolean.
            PropertyModified(ZendevioGroupMember_Constants.MemberRole & "_IsChecked", OldValue, True)
        End Set
    End Property


    '
    ' Label: MemberRole_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property MemberRole_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, a role of 0 hides the control and a role of 3 shows
            ' it. Outside ViewAll it is always shown.
            Select Case UserCodeCheckVisibility(ZendevioGroupMember_Constants.MemberRole)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If MemberRole = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: MemberRole_ToolTip
    '
    Public ReadOnly Property MemberRole_ToolTip As String
        Get
            ' The tooltip lookup is keyed by the group member constant.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioGroupMember_Constants.MemberRole)

            If ReturnValue = "" Then
                ReturnValue = "Enter MemberRole"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' MembershipStarted_Formatted
    '
    Public ReadOnly Property MembershipStarted_Formatted As String
        Get
            ' Starts empty, so a missing date with no override yields "" rather than text.
            Dim ReturnValue As String = ""

            ' The user hook may supply the whole string. The built-in date format applies only
            ' when the hook returns False.
            If Not UserGetFormattedValue(ZendevioGroupMember_Constants.MembershipStarted, ReturnValue) Then
                ' Without a date nothing is formatted, so the result stays an empty string.
                If MembershipStarted.HasValue Then
                    ' Two-digit day, abbreviated month name and two-digit year. The month name
                    ' comes from the current UI culture, whereas the score formatting uses the
                    ' current culture.
                    ReturnValue = String.Format(CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", MembershipStarted)
                End If
            End If

            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' This column comes from the group member table, and every key this property uses, including
    ''' its notifications, comes from ZendevioGroupMember_Constants.
    ''' </summary>
    <VSEditor("tblZendevioGroupMember", ZendevioGroupMember_Constants.MembershipStarted)>
    Public Property MembershipStarted As Date?
        Get
            ' Design mode returns a fixed sample date. CDate reads the string under the current
            ' culture.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                ' The nullable date is returned as stored, so an absent date reads as Nothing.
                If ItemModel.MembershipStarted.HasValue Then
                    Return ItemModel.MembershipStarted
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Setting Nothing is allowed and clears the date, which is what
            ' MembershipStarted_IsChecked does when unchecked.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.MembershipStarted

                ' A reported change notifies three names: the value, the _Formatted text built
                ' from it and _Visible, which tests HasValue.
                If ChangePropertyValue(ItemModel.MembershipStarted, value, ZendevioGroupMember_Constants.MembershipStarted) Then
                    RaisePropertyChanged(ZendevioGroupMember_Constants.MembershipStarted)
                    RaisePropertyChanged(ZendevioGroupMember_Constants.MembershipStarted & "_Formatted")
                    RaisePropertyChanged(ZendevioGroupMember_Constants.MembershipStarted & "_Visible")
                End If
                ' Marking runs even when the same date is assigned again, as it does when the
                ' checkbox is ticked on a day it already holds.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                ' The previous date, possibly Nothing, is logged with the group member key.
                PropertyModified(ZendevioGroupMember_Constants.MembershipStarted, OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property MembershipStarted_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The caption fallback text for this column is "Membership Started".
            If Not UserGetLabelDsc(ZendevioGroupMember_Constants.MembershipStarted, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioGroupMember_Constants.MembershipStarted, "Membership Started")
            End If

            Return ReturnValue
        End Get
    End Property
    Public Property MembershipStarted_IsChecked As Boolean
        Get
            ' Checked means a start date exists.
            Return MembershipStarted.HasValue
        End Get
        Set
            ' Captured before the setter runs, so PropertyModified sees the state as it was.
            Dim OldValue = MembershipStarted.HasValue

            ' Unchecking clears the date. Checking stores today's local date with the time
            ' stripped, replacing any date already set. Both paths go through the
            ' MembershipStarted setter, so its notifications and modified flags fire before the
            ' two below.
            If Not Value Then
                MembershipStarted = Nothing
            Else
                MembershipStarted = Date.Now.Date
            End If
            ' The checkbox and visibility notifications are raised on every assignment, even a
            ' repeated one.
            RaisePropertyChanged(ZendevioGroupMember_Constants.MembershipStarted & "_IsChecked")
            RaisePropertyChanged(ZendevioGroupMember_Constants.MembershipStarted & "_Visible")
            ' The toggle is logged under the _IsChecked key, separately from the date change.
            PropertyModified(ZendevioGroupMember_Constants.MembershipStarted & "_IsChecked", OldValue, True)
        End Set
    End Property


    '
    ' Label: MembershipStarted_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property MembershipStarted_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, a missing start date hides the control. In other
            ' view modes it is shown either way.
            Select Case UserCodeCheckVisibility(ZendevioGroupMember_Constants.MembershipStarted)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If Not MembershipStarted.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: MembershipStarted_ToolTip
    '
    Public ReadOnly Property MembershipStarted_ToolTip As String
        Get
            ' A user tooltip for this group member key wins over the generic prompt.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioGroupMember_Constants.MembershipStarted)

            If ReturnValue = "" Then
                ReturnValue = "Enter MembershipStarted"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' OwnedRepliesCnt
    '
    <VSEditor("", ZendevioPost_Constants.OwnedRepliesCnt)>
    Public Property OwnedRepliesCnt As Integer
        Get
            ' Design mode returns a count of 1, so the control is visible in the designer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                ' The count is a plain Integer, so no null test is needed.
                Return ItemModel.OwnedRepliesCnt
            Else
                ' Nothing converts to 0 for an Integer, so a row with no model reads as a count of
                ' zero.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' Integer assignments need no Nothing guard. Only a missing model stops the write.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.OwnedRepliesCnt

                ' Only the value name is notified. This column has no _Formatted or _IsChecked
                ' companion, and _Visible is not raised.
                If ChangePropertyValue(ItemModel.OwnedRepliesCnt, value, ZendevioPost_Constants.OwnedRepliesCnt) Then
                    RaisePropertyChanged(ZendevioPost_Constants.OwnedRepliesCnt)
                End If
                ' Marked modified even if the count did not change.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                ' The previous count is logged with the post key.
                PropertyModified(ZendevioPost_Constants.OwnedRepliesCnt, OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property OwnedRepliesCnt_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The caption fallback text is "Owned Replies Cnt".
            If Not UserGetLabelDsc(ZendevioPost_Constants.OwnedRepliesCnt, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.OwnedRepliesCnt, "Owned Replies Cnt")
            End If

            Return ReturnValue
        End Get
    End Property

    '
    ' Label: OwnedRepliesCnt_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property OwnedRepliesCnt_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, a count of 0 hides the control and a count of 4
            ' shows it. Other view modes always show it.
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.OwnedRepliesCnt)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If OwnedRepliesCnt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: OwnedRepliesCnt_ToolTip
    '
    Public ReadOnly Property OwnedRepliesCnt_ToolTip As String
        Get
            ' The fixed prompt is used when no custom tooltip is defined for this key.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.OwnedRepliesCnt)

            If ReturnValue = "" Then
                ReturnValue = "Enter OwnedRepliesCnt"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' PostDateTime_Formatted
    '
    Public ReadOnly Property PostDateTime_Formatted As String
        Get
            ' Initialised empty but always overwritten below unless the user hook supplies text,
            ' because this date is not nullable.
            Dim ReturnValue As String = ""

            ' The user hook may return the whole text. Otherwise the built-in pattern is used.
            If Not UserGetFormattedValue(ZendevioPost_Constants.PostDateTime, ReturnValue) Then
                ' PostDateTime is never Nothing as a Date, so this always formats something,
                ' including the default Date value when no model is loaded. The month name follows
                ' the current UI culture.
                ReturnValue = String.Format(CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PostDateTime)
            End If

            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' Post table column, non-nullable, so it has no _IsChecked companion.
    ''' </summary>
    <VSEditor("tblZendevioPost", ZendevioPost_Constants.PostDateTime)>
    Public Property PostDateTime As Date
        Get
            ' Design mode returns a sample date parsed by CDate under the current culture.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                ' Returned as stored. A Date cannot be Nothing, so there is no HasValue branch.
                Return ItemModel.PostDateTime
            Else
                ' Nothing converts to Date.MinValue for a Date, which is exactly the value
                ' PostDateTime_Visible treats as empty.
                Return Nothing
            End If
        End Get
        Set(value As Date)
            ' Only the model check guards the write, since a Date assignment cannot be Nothing.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.PostDateTime

                ' On a change, _Formatted is raised with the value. _Visible is not, although it
                ' compares this value with Date.MinValue.
                If ChangePropertyValue(ItemModel.PostDateTime, value, ZendevioPost_Constants.PostDateTime) Then
                    RaisePropertyChanged(ZendevioPost_Constants.PostDateTime)
                    RaisePropertyChanged(ZendevioPost_Constants.PostDateTime & "_Formatted")
                End If
                ' Marking is unconditional once a model exists.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                ' The previous date is logged with the post key.
                PropertyModified(ZendevioPost_Constants.PostDateTime, OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PostDateTime_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The fallback caption passed to ZendevioLanguage is "Post Date Time".
            If Not UserGetLabelDsc(ZendevioPost_Constants.PostDateTime, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.PostDateTime, "Post Date Time")
            End If

            Return ReturnValue
        End Get
    End Property

    '
    ' Label: PostDateTime_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property PostDateTime_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, a row with no model reads as Date.MinValue and is
            ' hidden, while any real post time shows the control. Other view modes always show it.
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.PostDateTime)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If PostDateTime = Date.MinValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: PostDateTime_ToolTip
    '
    Public ReadOnly Property PostDateTime_ToolTip As String
        Get
            ' A custom tooltip for the post date key takes precedence.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.PostDateTime)

            If ReturnValue = "" Then
                ReturnValue = "Enter PostDateTime"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' PostDislikesCnt
    '
    <VSEditor("tblZendevioPost", ZendevioPost_Constants.PostDislikesCnt)>
    Public Property PostDislikesCnt As Integer
        Get
            ' Design mode shows a sample count of 1.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                ' A plain Integer read, no null handling needed.
                Return ItemModel.PostDislikesCnt
            Else
                ' Nothing becomes 0 for an Integer, so a missing model reads as zero dislikes.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' Only a missing model blocks the write. Integers need no Nothing guard.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.PostDislikesCnt

                ' Only the value name is notified on a reported change.
                If ChangePropertyValue(ItemModel.PostDislikesCnt, value, ZendevioPost_Constants.PostDislikesCnt) Then
                    RaisePropertyChanged(ZendevioPost_Constants.PostDislikesCnt)
                End If
                ' Marking runs even if the count was already this value.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                ' The prior count is logged with the post key.
                PropertyModified(ZendevioPost_Constants.PostDislikesCnt, OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PostDislikesCnt_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The caption fallback text is "Post Dislikes Cnt".
            If Not UserGetLabelDsc(ZendevioPost_Constants.PostDislikesCnt, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.PostDislikesCnt, "Post Dislikes Cnt")
            End If

            Return ReturnValue
        End Get
    End Property

    '
    ' Label: PostDislikesCnt_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property PostDislikesCnt_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, zero dislikes hide the control and 7 show it. Other
            ' view modes always show it.
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.PostDislikesCnt)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If PostDislikesCnt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: PostDislikesCnt_ToolTip
    '
    Public ReadOnly Property PostDislikesCnt_ToolTip As String
        Get
            ' The generic prompt applies when user code gives no tooltip.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.PostDislikesCnt)

            If ReturnValue = "" Then
                ReturnValue = "Enter PostDislikesCnt"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' PostLiked
    '
    <VSEditor("", ZendevioPost_Constants.PostLiked, MaxLength:=1)>
    Public Property PostLiked As String
        Get
            ' The design placeholder is longer than the one character the attribute allows, but it
            ' is only returned in design mode.
            If Bootstrapper.IsDesignMode Then
                Return "(PostLiked Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' Returned as stored, possibly Nothing. The MaxLength of 1 in the attribute is not
                ' enforced here.
                Return ItemModel.PostLiked
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored, so this flag can be emptied only with "".
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue = ItemModel.PostLiked

                    ' Only the value name is notified. _Visible is not raised for this column.
                    If ChangePropertyValue(ItemModel.PostLiked, value, ZendevioPost_Constants.PostLiked) Then
                        RaisePropertyChanged(ZendevioPost_Constants.PostLiked)
                    End If
                    ' The row is marked modified even when the same flag text is assigned.
                    ItemModel.MarkAsModified()

                    If Attached Then
                        ParentCollection.Modified = True
                    End If

                    Modified = True
                    ' The previous text is logged with the post key.
                    PropertyModified(ZendevioPost_Constants.PostLiked, OldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property PostLiked_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The caption fallback text is "Post Liked".
            If Not UserGetLabelDsc(ZendevioPost_Constants.PostLiked, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.PostLiked, "Post Liked")
            End If

            Return ReturnValue
        End Get
    End Property

    '
    ' Label: PostLiked_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property PostLiked_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, an empty or Nothing flag hides the control and any
            ' one-character value shows it.
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.PostLiked)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If PostLiked = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: PostLiked_ToolTip
    '
    Public ReadOnly Property PostLiked_ToolTip As String
        Get
            ' The tooltip falls back to a fixed prompt for this key.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.PostLiked)

            If ReturnValue = "" Then
                ReturnValue = "Enter PostLiked"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' PostLikesCnt
    '
    <VSEditor("tblZendevioPost", ZendevioPost_Constants.PostLikesCnt)>
    Public Property PostLikesCnt As Integer
        Get
            ' Design mode shows a likes count of 1.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                ' A plain Integer read from the model.
                Return ItemModel.PostLikesCnt
            Else
                ' Converted to 0 when no model is loaded.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' No Nothing guard is needed for an Integer, only the model check.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.PostLikesCnt

                ' A reported change notifies only the value name.
                If ChangePropertyValue(ItemModel.PostLikesCnt, value, ZendevioPost_Constants.PostLikesCnt) Then
                    RaisePropertyChanged(ZendevioPost_Constants.PostLikesCnt)
                End If
                ' Unconditional dirty marking once the model exists.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                ' The old likes count is logged with the post key.
                PropertyModified(ZendevioPost_Constants.PostLikesCnt, OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PostLikesCnt_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The fallback caption is "Post Likes Cnt".
            If Not UserGetLabelDsc(ZendevioPost_Constants.PostLikesCnt, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.PostLikesCnt, "Post Likes Cnt")
            End If

            Return ReturnValue
        End Get
    End Property

    '
    ' Label: PostLikesCnt_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property PostLikesCnt_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, zero likes hide the control and 12 likes show it.
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.PostLikesCnt)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If PostLikesCnt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: PostLikesCnt_ToolTip
    '
    Public ReadOnly Property PostLikesCnt_ToolTip As String
        Get
            ' A user tooltip overrides the default prompt.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.PostLikesCnt)

            If ReturnValue = "" Then
                ReturnValue = "Enter PostLikesCnt"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' PostOrReply
    '
    <VSEditor("", ZendevioPost_Constants.PostOrReply, MaxLength:=1)>
    Public Property PostOrReply As String
        Get
            ' A placeholder string in design mode, longer than the one-character limit in the
            ' attribute.
            If Bootstrapper.IsDesignMode Then
                Return "(PostOrReply Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' Returned as stored, possibly Nothing.
                Return ItemModel.PostOrReply
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored, so "" is the only way to blank the value.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue = ItemModel.PostOrReply

                    ' Only the value name is notified. Visibility is not re-raised here.
                    If ChangePropertyValue(ItemModel.PostOrReply, value, ZendevioPost_Constants.PostOrReply) Then
                        RaisePropertyChanged(ZendevioPost_Constants.PostOrReply)
                    End If
                    ' Marking happens even without a real change.
                    ItemModel.MarkAsModified()

                    If Attached Then
                        ParentCollection.Modified = True
                    End If

                    Modified = True
                    ' The previous text is logged with the post key.
                    PropertyModified(ZendevioPost_Constants.PostOrReply, OldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property PostOrReply_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The caption fallback is "Post Or Reply".
            If Not UserGetLabelDsc(ZendevioPost_Constants.PostOrReply, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.PostOrReply, "Post Or Reply")
            End If

            Return ReturnValue
        End Get
    End Property

    '
    ' Label: PostOrReply_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property PostOrReply_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, empty text hides the control and any character shows
            ' it.
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.PostOrReply)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If PostOrReply = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: PostOrReply_ToolTip
    '
    Public ReadOnly Property PostOrReply_ToolTip As String
        Get
            ' The fixed prompt is used when no custom tooltip exists.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.PostOrReply)

            If ReturnValue = "" Then
                ReturnValue = "Enter PostOrReply"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' PostParent
    '
    <VSEditor("tblZendevioPost", ZendevioPost_Constants.PostParent)>
    Public Property PostParent As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' A present parent reference is returned as stored and an absent one as Nothing.
                If ItemModel.PostParent.HasValue Then
                    Return ItemModel.PostParent
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Nothing is accepted here and clears the parent reference.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.PostParent

                ' The value and _Visible are notified together, since visibility follows HasValue.
                If ChangePropertyValue(ItemModel.PostParent, value, ZendevioPost_Constants.PostParent) Then
                    RaisePropertyChanged(ZendevioPost_Constants.PostParent)
                    RaisePropertyChanged(ZendevioPost_Constants.PostParent & "_Visible")
                End If
                ' Marking is unconditional after the model check.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                ' The prior reference, possibly Nothing, is logged with the post key.
                PropertyModified(ZendevioPost_Constants.PostParent, OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PostParent_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The caption fallback is "Post Parent".
            If Not UserGetLabelDsc(ZendevioPost_Constants.PostParent, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.PostParent, "Post Parent")
            End If

            Return ReturnValue
        End Get
    End Property
    Public Property PostParent_IsChecked As Boolean
        Get
            ' Checked reflects only whether a parent reference is stored.
            Return PostParent.HasValue
        End Get
        Set
            Dim OldValue = PostParent.HasValue

            If Not Value Then
                PostParent = Nothing
            Else
                PostParent = Nothing
            End If
            RaisePropertyChanged(ZendevioPost_Constants.PostParent & "_IsChecked")
            RaisePropertyChanged(ZendevioPost_Constants.PostParent & "_Visible")
            PropertyModified(ZendevioPost_Constants.PostParent & "_IsChecked", OldValue, True)
        End Set
    End Property


    '
    ' Label: PostParent_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property PostParent_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, a post without a parent reference hides this control
            ' and one with a parent shows it.
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.PostParent)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If Not PostParent.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: PostParent_ToolTip
    '
    Public ReadOnly Property PostParent_ToolTip As String
        Get
            ' A custom tooltip for the parent key takes precedence.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.PostParent)

            If ReturnValue = "" Then
                ReturnValue = "Enter PostParent"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' PostStatus
    '
    <VSEditor("tblZendevioPost", ZendevioPost_Constants.PostStatus)>
    Public Property PostStatus As Integer
        Get
            ' Design mode shows a status of 1.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                ' Plain Integer, no null test.
                Return ItemModel.PostStatus
            Else
                ' Converted to 0 when no model is present, which the visibility rule treats as
                ' empty.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' Only the model check guards the write.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.PostStatus

                ' On a reported change only the value name is raised.
                If ChangePropertyValue(ItemModel.PostStatus, value, ZendevioPost_Constants.PostStatus) Then
                    RaisePropertyChanged(ZendevioPost_Constants.PostStatus)
                End If
                ' Marking happens regardless of whether the status actually changed.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                ' The old status is logged with the post key.
                PropertyModified(ZendevioPost_Constants.PostStatus, OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PostStatus_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The caption fallback is "Post Status".
            If Not UserGetLabelDsc(ZendevioPost_Constants.PostStatus, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.PostStatus, "Post Status")
            End If

            Return ReturnValue
        End Get
    End Property

    '
    ' Label: PostStatus_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property PostStatus_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, a status of 0 hides the control and a status of 2
            ' shows it. Other view modes always show it.
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.PostStatus)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If PostStatus = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: PostStatus_ToolTip
    '
    Public ReadOnly Property PostStatus_ToolTip As String
        Get
            ' The generic prompt is used when user code provides no tooltip.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.PostStatus)

            If ReturnValue = "" Then
                ReturnValue = "Enter PostStatus"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' RacyClassificationScore_Formatted
    '
    Public ReadOnly Property RacyClassificationScore_Formatted As String
        Get
            ' Starts empty but is always replaced below unless the hook supplies the text.
            Dim ReturnValue As String = ""

            ' The user hook can supply the text for this score.
            If Not UserGetFormattedValue(ZendevioPost_Constants.RacyClassificationScore, ReturnValue) Then
                ' Formatted with the current culture and no fixed precision, so 0.25 shows as
                ' "0.25" or "0,25" depending on the separator.
                ReturnValue = String.Format("{0}", RacyClassificationScore)
            End If

            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' Post table column of type Single, with a _Formatted companion but no _IsChecked.
    ''' </summary>
    <VSEditor("tblZendevioPost", ZendevioPost_Constants.RacyClassificationScore)>
    Public Property RacyClassificationScore As Single
        Get
            ' Design mode shows a score of 1.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                ' Read straight from the model as a Single.
                Return ItemModel.RacyClassificationScore
            Else
                ' An explicit 0 when no model exists, which the visibility rule treats as empty.
                Return 0
            End If
        End Get
        Set(value As Single)
            ' Without a model, the write is dropped with no notification.
            If ItemModel IsNot Nothing Then
                ' Captured before the change so PropertyModified gets the prior score.
                Dim OldValue = ItemModel.RacyClassificationScore

                ' The value and its _Formatted text are notified on a change. _Visible is not
                ' raised.
                If ChangePropertyValue(ItemModel.RacyClassificationScore, value, ZendevioPost_Constants.RacyClassificationScore) Then
                    RaisePropertyChanged(ZendevioPost_Constants.RacyClassificationScore)
                    RaisePropertyChanged(ZendevioPost_Constants.RacyClassificationScore & "_Formatted")
                End If
                ' The model, item and attached collection are marked even for an identical score.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                ' Logged with the old score under the post key.
                PropertyModified(ZendevioPost_Constants.RacyClassificationScore, OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property RacyClassificationScore_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The caption fallback is "Racy Classification Score".
            If Not UserGetLabelDsc(ZendevioPost_Constants.RacyClassificationScore, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.RacyClassificationScore, "Racy Classification Score")
            End If

            Return ReturnValue
        End Get
    End Property

    '
    ' Label: RacyClassificationScore_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property RacyClassificationScore_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, a score of exactly 0 hides the control and 0.01
            ' shows it.
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.RacyClassificationScore)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If RacyClassificationScore = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: RacyClassificationScore_ToolTip
    '
    Public ReadOnly Property RacyClassificationScore_ToolTip As String
        Get
            ' A custom tooltip takes precedence over the prompt.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.RacyClassificationScore)

            If ReturnValue = "" Then
                ReturnValue = "Enter RacyClassificationScore"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' Rating1Cnt
    '
    <VSEditor("tblZendevioPost", ZendevioPost_Constants.Rating1Cnt)>
    Public Property Rating1Cnt As Integer
        Get
            ' Design mode shows 1 for this count.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                ' Plain Integer read from the model.
                Return ItemModel.Rating1Cnt
            Else
                ' Nothing becomes 0, so a row without a model reads as zero.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' Integer assignments are blocked only by a missing model.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.Rating1Cnt

                ' Only the value name is raised on a reported change.
                If ChangePropertyValue(ItemModel.Rating1Cnt, value, ZendevioPost_Constants.Rating1Cnt) Then
                    RaisePropertyChanged(ZendevioPost_Constants.Rating1Cnt)
                End If
                ' Marking runs whether or not the count changed.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                ' The previous count is logged with the post key.
                PropertyModified(ZendevioPost_Constants.Rating1Cnt, OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Rating1Cnt_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The label override is tried first. The fallback text is "Rating 1Cnt".
            If Not UserGetLabelDsc(ZendevioPost_Constants.Rating1Cnt, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.Rating1Cnt, "Rating 1Cnt")
            End If

            Return ReturnValue
        End Get
    End Property

    '
    ' Label: Rating1Cnt_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property Rating1Cnt_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, a count of 0 hides the control and 1 shows it.
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.Rating1Cnt)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If Rating1Cnt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: Rating1Cnt_ToolTip
    '
    Public ReadOnly Property Rating1Cnt_ToolTip As String
        Get
            ' Generic prompt unless user code supplies a tooltip.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.Rating1Cnt)

            If ReturnValue = "" Then
                ReturnValue = "Enter Rating1Cnt"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' Rating2Cnt
    '
    <VSEditor("tblZendevioPost", ZendevioPost_Constants.Rating2Cnt)>
    Public Property Rating2Cnt As Integer
        Get
            ' Design mode sample count of 1.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                ' Plain Integer from the model.
                Return ItemModel.Rating2Cnt
            Else
                ' Reads as 0 with no model.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' Only the model check guards the write.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.Rating2Cnt

                ' Only the value is notified.
                If ChangePropertyValue(ItemModel.Rating2Cnt, value, ZendevioPost_Constants.Rating2Cnt) Then
                    RaisePropertyChanged(ZendevioPost_Constants.Rating2Cnt)
                End If
                ' Marked modified even for a repeated value.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                ' The previous count is logged.
                PropertyModified(ZendevioPost_Constants.Rating2Cnt, OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Rating2Cnt_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The label fallback text is "Rating 2Cnt".
            If Not UserGetLabelDsc(ZendevioPost_Constants.Rating2Cnt, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.Rating2Cnt, "Rating 2Cnt")
            End If

            Return ReturnValue
        End Get
    End Property

    '
    ' Label: Rating2Cnt_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property Rating2Cnt_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, 0 hides the control and any other count shows it.
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.Rating2Cnt)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If Rating2Cnt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: Rating2Cnt_ToolTip
    '
    Public ReadOnly Property Rating2Cnt_ToolTip As String
        Get
            ' The fixed prompt is used when no custom tooltip exists.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.Rating2Cnt)

            If ReturnValue = "" Then
                ReturnValue = "Enter Rating2Cnt"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' Rating3Cnt
    '
    <VSEditor("tblZendevioPost", ZendevioPost_Constants.Rating3Cnt)>
    Public Property Rating3Cnt As Integer
        Get
            ' Design mode sample count of 1.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                ' Plain Integer from the model.
                Return ItemModel.Rating3Cnt
            Else
                ' Reads as 0 with no model.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' Only the model check guards the write.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.Rating3Cnt

                ' Only the value name is raised on change.
                If ChangePropertyValue(ItemModel.Rating3Cnt, value, ZendevioPost_Constants.Rating3Cnt) Then
                    RaisePropertyChanged(ZendevioPost_Constants.Rating3Cnt)
                End If
                ' Unconditional marking once the model exists.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                ' The prior count is logged with the post key.
                PropertyModified(ZendevioPost_Constants.Rating3Cnt, OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Rating3Cnt_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The label fallback text is "Rating 3Cnt".
            If Not UserGetLabelDsc(ZendevioPost_Constants.Rating3Cnt, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.Rating3Cnt, "Rating 3Cnt")
            End If

            Return ReturnValue
        End Get
    End Property

    '
    ' Label: Rating3Cnt_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property Rating3Cnt_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, a zero count hides the control.
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.Rating3Cnt)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If Rating3Cnt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: Rating3Cnt_ToolTip
    '
    Public ReadOnly Property Rating3Cnt_ToolTip As String
        Get
            ' A custom tooltip overrides the default.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.Rating3Cnt)

            If ReturnValue = "" Then
                ReturnValue = "Enter Rating3Cnt"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' Rating4Cnt
    '
    <VSEditor("tblZendevioPost", ZendevioPost_Constants.Rating4Cnt)>
    Public Property Rating4Cnt As Integer
        Get
            ' Design mode sample count of 1.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                ' Plain Integer from the model.
                Return ItemModel.Rating4Cnt
            Else
                ' Reads as 0 with no model.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' Only a missing model prevents the write.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.Rating4Cnt

                ' Only the value name is notified.
                If ChangePropertyValue(ItemModel.Rating4Cnt, value, ZendevioPost_Constants.Rating4Cnt) Then
                    RaisePropertyChanged(ZendevioPost_Constants.Rating4Cnt)
                End If
                ' Marked modified whether or not the count changed.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                ' The old count is logged.
                PropertyModified(ZendevioPost_Constants.Rating4Cnt, OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Rating4Cnt_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The label fallback text is "Rating 4Cnt".
            If Not UserGetLabelDsc(ZendevioPost_Constants.Rating4Cnt, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.Rating4Cnt, "Rating 4Cnt")
            End If

            Return ReturnValue
        End Get
    End Property

    '
    ' Label: Rating4Cnt_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property Rating4Cnt_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, a zero count hides the control and 6 shows it.
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.Rating4Cnt)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If Rating4Cnt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: Rating4Cnt_ToolTip
    '
    Public ReadOnly Property Rating4Cnt_ToolTip As String
        Get
            ' The generic prompt is the fallback.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.Rating4Cnt)

            If ReturnValue = "" Then
                ReturnValue = "Enter Rating4Cnt"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' Rating5Cnt
    '
    <VSEditor("tblZendevioPost", ZendevioPost_Constants.Rating5Cnt)>
    Public Property Rating5Cnt As Integer
        Get
            ' Design mode sample count of 1.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                ' Plain Integer from the model.
                Return ItemModel.Rating5Cnt
            Else
                ' Reads as 0 with no model.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' Only the model check guards the write.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.Rating5Cnt

                ' Only the value name is raised on change.
                If ChangePropertyValue(ItemModel.Rating5Cnt, value, ZendevioPost_Constants.Rating5Cnt) Then
                    RaisePropertyChanged(ZendevioPost_Constants.Rating5Cnt)
                End If
                ' Marking is unconditional.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                ' The previous count is logged.
                PropertyModified(ZendevioPost_Constants.Rating5Cnt, OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Rating5Cnt_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The label fallback text is "Rating 5Cnt".
            If Not UserGetLabelDsc(ZendevioPost_Constants.Rating5Cnt, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.Rating5Cnt, "Rating 5Cnt")
            End If

            Return ReturnValue
        End Get
    End Property

    '
    ' Label: Rating5Cnt_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property Rating5Cnt_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, a zero count hides the control.
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.Rating5Cnt)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If Rating5Cnt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: Rating5Cnt_ToolTip
    '
    Public ReadOnly Property Rating5Cnt_ToolTip As String
        Get
            ' A user tooltip wins over the prompt.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.Rating5Cnt)

            If ReturnValue = "" Then
                ReturnValue = "Enter Rating5Cnt"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' RepliesCnt
    '
    <VSEditor("tblZendevioPost", ZendevioPost_Constants.RepliesCnt)>
    Public Property RepliesCnt As Integer
        Get
            ' Design mode sample count of 1.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                ' Plain Integer from the model.
                Return ItemModel.RepliesCnt
            Else
                ' Reads as 0 when no model is loaded.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' Only the model check blocks the write.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.RepliesCnt

                ' Only the value name is notified. _Visible is not raised.
                If ChangePropertyValue(ItemModel.RepliesCnt, value, ZendevioPost_Constants.RepliesCnt) Then
                    RaisePropertyChanged(ZendevioPost_Constants.RepliesCnt)
                End If
                ' Marked modified even when the count is unchanged.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                ' The old count is logged with the post key.
                PropertyModified(ZendevioPost_Constants.RepliesCnt, OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property RepliesCnt_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The label fallback text is "Replies Cnt".
            If Not UserGetLabelDsc(ZendevioPost_Constants.RepliesCnt, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.RepliesCnt, "Replies Cnt")
            End If

            Return ReturnValue
        End Get
    End Property

    '
    ' Label: RepliesCnt_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property RepliesCnt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.RepliesCnt)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        ' In ViewAll under CheckLabelDsc, a post with 0 replies hides this control
                        ' and one with 9 shows it.
                        If RepliesCnt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: RepliesCnt_ToolTip
    '
    Public ReadOnly Property RepliesCnt_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.RepliesCnt)

            If ReturnValue = "" Then
                ReturnValue = "Enter RepliesCnt"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' ReplyPostDateTime_Formatted
    '
    Public ReadOnly Property ReplyPostDateTime_Formatted As String
        Get
            ' Starts empty, so a missing reply date yields "".
            Dim ReturnValue As String = ""

            ' User code may supply the formatted text.
            If Not UserGetFormattedValue(ZendevioPost_Constants.ReplyPostDateTime, ReturnValue) Then
                ' Formatting is skipped when there is no reply date.
                If ReplyPostDateTime.HasValue Then
                    ' Same day, abbreviated month and two-digit year pattern as the other dates,
                    ' with the month name from the current UI culture.
                    ReturnValue = String.Format(CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReplyPostDateTime)
                End If
            End If

            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' Post table column, nullable, with _Formatted and _IsChecked companions.
    ''' </summary>
    <VSEditor("tblZendevioPost", ZendevioPost_Constants.ReplyPostDateTime)>
    Public Property ReplyPostDateTime As Date?
        Get
            ' Design mode returns a sample date parsed under the current culture.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                ' A nullable pass-through, so an absent reply date stays Nothing.
                If ItemModel.ReplyPostDateTime.HasValue Then
                    Return ItemModel.ReplyPostDateTime
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Nothing is a valid assignment and clears the date, which ReplyPostDateTime_IsChecked
            ' uses.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.ReplyPostDateTime

                ' A change notifies the value, the _Formatted text and _Visible together.
                If ChangePropertyValue(ItemModel.ReplyPostDateTime, value, ZendevioPost_Constants.ReplyPostDateTime) Then
                    RaisePropertyChanged(ZendevioPost_Constants.ReplyPostDateTime)
                    RaisePropertyChanged(ZendevioPost_Constants.ReplyPostDateTime & "_Formatted")
                    RaisePropertyChanged(ZendevioPost_Constants.ReplyPostDateTime & "_Visible")
                End If
                ' Marking is unconditional once a model exists.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                ' The prior date, possibly Nothing, is logged.
                PropertyModified(ZendevioPost_Constants.ReplyPostDateTime, OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ReplyPostDateTime_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The label fallback text is "Reply Post Date Time".
            If Not UserGetLabelDsc(ZendevioPost_Constants.ReplyPostDateTime, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.ReplyPostDateTime, "Reply Post Date Time")
            End If

            Return ReturnValue
        End Get
    End Property
    Public Property ReplyPostDateTime_IsChecked As Boolean
        Get
            ' Checked means a reply date is stored.
            Return ReplyPostDateTime.HasValue
        End Get
        Set
            ' Captured before the setter runs, for the logged transition.
            Dim OldValue = ReplyPostDateTime.HasValue

            ' Unchecking clears the date. Checking writes today's local date without time,
            ' replacing any existing value. Both go through the ReplyPostDateTime setter and its
            ' notifications.
            If Not Value Then
                ReplyPostDateTime = Nothing
            Else
                ReplyPostDateTime = Date.Now.Date
            End If
            ' Raised on every call, whether or not the date changed.
            RaisePropertyChanged(ZendevioPost_Constants.ReplyPostDateTime & "_IsChecked")
            RaisePropertyChanged(ZendevioPost_Constants.ReplyPostDateTime & "_Visible")
            ' The toggle is logged under the _IsChecked key with the old boolean.
            PropertyModified(ZendevioPost_Constants.ReplyPostDateTime & "_IsChecked", OldValue, True)
        End Set
    End Property


    '
    ' Label: ReplyPostDateTime_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property ReplyPostDateTime_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, a missing reply date hides the control. Other view
            ' modes always show it.
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.ReplyPostDateTime)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If Not ReplyPostDateTime.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: ReplyPostDateTime_ToolTip
    '
    Public ReadOnly Property ReplyPostDateTime_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.PostDateTime)

            If ReturnValue = "" Then
                ReturnValue = "Enter PostDateTime"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' ReplyZendevioID
    '
    <VSEditor("tblZendevioPost", ZendevioPost_Constants.ReplyZendevioID)>
    Public Property ReplyZendevioID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' An absent reply reference is returned as Nothing.
                If ItemModel.ReplyZendevioID.HasValue Then
                    Return ItemModel.ReplyZendevioID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Nothing is accepted and clears the reference.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.ReplyZendevioID

                ' The value and _Visible are notified together, since visibility follows HasValue.
                If ChangePropertyValue(ItemModel.ReplyZendevioID, value, ZendevioPost_Constants.ReplyZendevioID) Then
                    RaisePropertyChanged(ZendevioPost_Constants.ReplyZendevioID)
                    RaisePropertyChanged(ZendevioPost_Constants.ReplyZendevioID & "_Visible")
                End If
                ' Marking runs even when the same reference is assigned.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                ' The prior reference is logged with the post key.
                PropertyModified(ZendevioPost_Constants.ReplyZendevioID, OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ReplyZendevioID_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The label fallback text is "Reply Zendevio ID".
            If Not UserGetLabelDsc(ZendevioPost_Constants.ReplyZendevioID, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.ReplyZendevioID, "Reply Zendevio ID")
            End If

            Return ReturnValue
        End Get
    End Property
    Public Property ReplyZendevioID_IsChecked As Boolean
        Get
            ' Checked reflects whether a reply reference exists.
            Return ReplyZendevioID.HasValue
        End Get
        Set
            Dim OldValue = ReplyZendevioID.HasValue

            If Not Value Then
                ReplyZendevioID = Nothing
            Else
                ReplyZendevioID = Nothing
            End If
            RaisePropertyChanged(ZendevioPost_Constants.ReplyZendevioID & "_IsChecked")
            RaisePropertyChanged(ZendevioPost_Constants.ReplyZendevioID & "_Visible")
            PropertyModified(ZendevioPost_Constants.ReplyZendevioID & "_IsChecked", OldValue, True)
        End Set
    End Property


    '
    ' Label: ReplyZendevioID_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property ReplyZendevioID_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, a missing reference hides the control and a present
            ' one shows it.
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.ReplyZendevioID)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If Not ReplyZendevioID.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: ReplyZendevioID_ToolTip
    '
    Public ReadOnly Property ReplyZendevioID_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.ZendevioID)

            If ReturnValue = "" Then
                ReturnValue = "Enter ZendevioID"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' ReportDateTime_Formatted
    '
    Public ReadOnly Property ReportDateTime_Formatted As String
        Get
            ' Initialised empty, so a missing report date with no override yields "".
            Dim ReturnValue As String = ""

            ' User code may override the text.
            If Not UserGetFormattedValue(ZendevioPost_Constants.ReportDateTime, ReturnValue) Then
                ' Skips formatting when there is no report date.
                If ReportDateTime.HasValue Then
                    ' Day, abbreviated month name and two-digit year, with the month name taken
                    ' from the current UI culture.
                    ReturnValue = String.Format(CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReportDateTime)
                End If
            End If

            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' Post table column, nullable, with _Formatted and _IsChecked companions.
    ''' </summary>
    <VSEditor("tblZendevioPost", ZendevioPost_Constants.ReportDateTime)>
    Public Property ReportDateTime As Date?
        Get
            ' Design mode sample date parsed by CDate under the current culture.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                ' An absent report date stays Nothing.
                If ItemModel.ReportDateTime.HasValue Then
                    Return ItemModel.ReportDateTime
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Nothing is accepted here, so the checkbox can clear the date.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.ReportDateTime

                ' A change raises the value, _Formatted and _Visible names.
                If ChangePropertyValue(ItemModel.ReportDateTime, value, ZendevioPost_Constants.ReportDateTime) Then
                    RaisePropertyChanged(ZendevioPost_Constants.ReportDateTime)
                    RaisePropertyChanged(ZendevioPost_Constants.ReportDateTime & "_Formatted")
                    RaisePropertyChanged(ZendevioPost_Constants.ReportDateTime & "_Visible")
                End If
                ' Marking is unconditional.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                ' The old date is logged.
                PropertyModified(ZendevioPost_Constants.ReportDateTime, OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ReportDateTime_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The label fallback text is "Report Date Time".
            If Not UserGetLabelDsc(ZendevioPost_Constants.ReportDateTime, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.ReportDateTime, "Report Date Time")
            End If

            Return ReturnValue
        End Get
    End Property
    Public Property ReportDateTime_IsChecked As Boolean
        Get
            ' Checked means a report date is set.
            Return ReportDateTime.HasValue
        End Get
        Set
            ' Read before the setter so the logged old state is accurate.
            Dim OldValue = ReportDateTime.HasValue

            ' Unchecking clears the date. Checking stamps today's local date without time,
            ' overwriting any existing date.
            If Not Value Then
                ReportDateTime = Nothing
            Else
                ReportDateTime = Date.Now.Date
            End If
            ' These names are raised on every call.
            RaisePropertyChanged(ZendevioPost_Constants.ReportDateTime & "_IsChecked")
            RaisePropertyChanged(ZendevioPost_Constants.ReportDateTime & "_Visible")
            ' Logged under the _IsChecked key, separately from the date change.
            PropertyModified(ZendevioPost_Constants.ReportDateTime & "_IsChecked", OldValue, True)
        End Set
    End Property


    '
    ' Label: ReportDateTime_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property ReportDateTime_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, a missing report date hides the control.
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.ReportDateTime)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If Not ReportDateTime.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: ReportDateTime_ToolTip
    '
    Public ReadOnly Property ReportDateTime_ToolTip As String
        Get
            ' A custom tooltip for the report date key takes precedence.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.ReportDateTime)

            If ReturnValue = "" Then
                ReturnValue = "Enter ReportDateTime"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' ReportDsc
    '
    <VSEditor("tblZendevioPost", ZendevioPost_Constants.ReportDsc, MaxLength:=255)>
    Public Property ReportDsc As String
        Get
            ' Design mode placeholder text.
            If Bootstrapper.IsDesignMode Then
                Return "(ReportDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' Returned as stored. The 255-character limit in the attribute is not enforced
                ' here.
                Return ItemModel.ReportDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so this text can only be emptied with "".
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue = ItemModel.ReportDsc

                    ' Only the value name is notified.
                    If ChangePropertyValue(ItemModel.ReportDsc, value, ZendevioPost_Constants.ReportDsc) Then
                        RaisePropertyChanged(ZendevioPost_Constants.ReportDsc)
                    End If
                    ' Marked even when the text is unchanged.
                    ItemModel.MarkAsModified()

                    If Attached Then
                        ParentCollection.Modified = True
                    End If

                    Modified = True
                    ' The previous text is logged.
                    PropertyModified(ZendevioPost_Constants.ReportDsc, OldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ReportDsc_Label As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc(ZendevioPost_Constants.ReportDsc, ReturnValue) Then
                ' The fallback caption is the single word "Report", not the spaced property name
                ' the other columns use.
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.ReportDsc, "Report")
            End If

            Return ReturnValue
        End Get
    End Property

    '
    ' Label: ReportDsc_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property ReportDsc_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, empty or Nothing text hides the control.
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.ReportDsc)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If ReportDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: ReportDsc_ToolTip
    '
    Public ReadOnly Property ReportDsc_ToolTip As String
        Get
            ' The fixed prompt applies when no custom tooltip exists.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.ReportDsc)

            If ReturnValue = "" Then
                ReturnValue = "Enter ReportDsc"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' ReportedBy
    '
    <VSEditor("tblZendevioPost", ZendevioPost_Constants.ReportedBy)>
    Public Property ReportedBy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' An absent reporter reference stays Nothing.
                If ItemModel.ReportedBy.HasValue Then
                    Return ItemModel.ReportedBy
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Nothing is accepted and clears the reporter.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.ReportedBy

                ' The value and _Visible are notified, since visibility tests HasValue.
                If ChangePropertyValue(ItemModel.ReportedBy, value, ZendevioPost_Constants.ReportedBy) Then
                    RaisePropertyChanged(ZendevioPost_Constants.ReportedBy)
                    RaisePropertyChanged(ZendevioPost_Constants.ReportedBy & "_Visible")
                End If
                ' Marking runs even for a repeated value.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                ' The prior reference is logged.
                PropertyModified(ZendevioPost_Constants.ReportedBy, OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ReportedBy_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The label fallback text is "Reported By".
            If Not UserGetLabelDsc(ZendevioPost_Constants.ReportedBy, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.ReportedBy, "Reported By")
            End If

            Return ReturnValue
        End Get
    End Property
    Public Property ReportedBy_IsChecked As Boolean
        Get
            ' Checked reflects whether a reporter is recorded.
            Return ReportedBy.HasValue
        End Get
        Set
            Dim OldValue = ReportedBy.HasValue

            If Not Value Then
                ReportedBy = Nothing
            Else
                ReportedBy = Nothing
            End If
            RaisePropertyChanged(ZendevioPost_Constants.ReportedBy & "_IsChecked")
            RaisePropertyChanged(ZendevioPost_Constants.ReportedBy & "_Visible")
            PropertyModified(ZendevioPost_Constants.ReportedBy & "_IsChecked", OldValue, True)
        End Set
    End Property


    '
    ' Label: ReportedBy_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property ReportedBy_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, a row without a reporter hides the control.
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.ReportedBy)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If Not ReportedBy.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: ReportedBy_ToolTip
    '
    Public ReadOnly Property ReportedBy_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.ReportedBy)

            If ReturnValue = "" Then
                ReturnValue = "Enter ReportedBy"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' ReportReviewComments
    '
    <VSEditor("tblZendevioPost", ZendevioPost_Constants.ReportReviewComments, MaxLength:=255)>
    Public Property ReportReviewComments As String
        Get
            ' Design mode placeholder text.
            If Bootstrapper.IsDesignMode Then
                Return "(ReportReviewComments Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' Returned as stored, possibly Nothing, with no truncation to the 255-character
                ' attribute limit.
                Return ItemModel.ReportReviewComments
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so review comments can only be blanked with "".
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue = ItemModel.ReportReviewComments

                    ' Only the value name is notified.
                    If ChangePropertyValue(ItemModel.ReportReviewComments, value, ZendevioPost_Constants.ReportReviewComments) Then
                        RaisePropertyChanged(ZendevioPost_Constants.ReportReviewComments)
                    End If
                    ' Unconditional marking once the model exists.
                    ItemModel.MarkAsModified()

                    If Attached Then
                        ParentCollection.Modified = True
                    End If

                    Modified = True
                    ' The previous comments are logged with the post key.
                    PropertyModified(ZendevioPost_Constants.ReportReviewComments, OldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ReportReviewComments_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The label fallback text is "Report Review Comments".
            If Not UserGetLabelDsc(ZendevioPost_Constants.ReportReviewComments, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.ReportReviewComments, "Report Review Comments")
            End If

            Return ReturnValue
        End Get
    End Property

    '
    ' Label: ReportReviewComments_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property ReportReviewComments_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, empty comments hide the control.
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.ReportReviewComments)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If ReportReviewComments = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: ReportReviewComments_ToolTip
    '
    Public ReadOnly Property ReportReviewComments_ToolTip As String
        Get
            ' A custom tooltip overrides the prompt.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.ReportReviewComments)

            If ReturnValue = "" Then
                ReturnValue = "Enter ReportReviewComments"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' ReportReviewedDateTime_Formatted
    '
    Public ReadOnly Property ReportReviewedDateTime_Formatted As String
        Get
            ' Initialised empty, so a missing review date yields "".
            Dim ReturnValue As String = ""

            ' User code may provide the formatted text.
            If Not UserGetFormattedValue(ZendevioPost_Constants.ReportReviewedDateTime, ReturnValue) Then
                ' Formatting is skipped when no review date exists.
                If ReportReviewedDateTime.HasValue Then
                    ' The same date pattern as the other date columns, with the month name from
                    ' the current UI culture.
                    ReturnValue = String.Format(CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReportReviewedDateTime)
                End If
            End If

            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' Post table column, nullable, with _Formatted and _IsChecked companions.
    ''' </summary>
    <VSEditor("tblZendevioPost", ZendevioPost_Constants.ReportReviewedDateTime)>
    Public Property ReportReviewedDateTime As Date?
        Get
            ' Design mode sample date parsed under the current culture.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                ' An absent review date stays Nothing.
                If ItemModel.ReportReviewedDateTime.HasValue Then
                    Return ItemModel.ReportReviewedDateTime
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Nothing is accepted, so the checkbox can clear the date.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.ReportReviewedDateTime

                ' A change raises the value, _Formatted and _Visible names.
                If ChangePropertyValue(ItemModel.ReportReviewedDateTime, value, ZendevioPost_Constants.ReportReviewedDateTime) Then
                    RaisePropertyChanged(ZendevioPost_Constants.ReportReviewedDateTime)
                    RaisePropertyChanged(ZendevioPost_Constants.ReportReviewedDateTime & "_Formatted")
                    RaisePropertyChanged(ZendevioPost_Constants.ReportReviewedDateTime & "_Visible")
                End If
                ' Marked even when the same date is assigned.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                ' The old date is logged.
                PropertyModified(ZendevioPost_Constants.ReportReviewedDateTime, OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ReportReviewedDateTime_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The label fallback text is "Report Reviewed Date Time".
            If Not UserGetLabelDsc(ZendevioPost_Constants.ReportReviewedDateTime, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.ReportReviewedDateTime, "Report Reviewed Date Time")
            End If

            Return ReturnValue
        End Get
    End Property
    Public Property ReportReviewedDateTime_IsChecked As Boolean
        Get
            ' Checked means a review date exists.
            Return ReportReviewedDateTime.HasValue
        End Get
        Set
            ' Read before the setter runs.
            Dim OldValue = ReportReviewedDateTime.HasValue

            ' Unchecking clears the date. Checking writes today's date with no time part,
            ' replacing any earlier review date.
            If Not Value Then
                ReportReviewedDateTime = Nothing
            Else
                ReportReviewedDateTime = Date.Now.Date
            End If
            ' Raised on every call, changed or not.
            RaisePropertyChanged(ZendevioPost_Constants.ReportReviewedDateTime & "_IsChecked")
            RaisePropertyChanged(ZendevioPost_Constants.ReportReviewedDateTime & "_Visible")
            ' Logged under the _IsChecked key with the old boolean.
            PropertyModified(ZendevioPost_Constants.ReportReviewedDateTime & "_IsChecked", OldValue, True)
        End Set
    End Property


    '
    ' Label: ReportReviewedDateTime_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property ReportReviewedDateTime_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, a missing review date hides the control.
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.ReportReviewedDateTime)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If Not ReportReviewedDateTime.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: ReportReviewedDateTime_ToolTip
    '
    Public ReadOnly Property ReportReviewedDateTime_ToolTip As String
        Get
            ' A custom tooltip for the review date key wins.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.ReportReviewedDateTime)

            If ReturnValue = "" Then
                ReturnValue = "Enter ReportReviewedDateTime"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' ZendevioGroup
    '
    <VSEditor("tblZendevioPost", ZendevioPost_Constants.ZendevioGroup)>
    Public Property ZendevioGroup As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' An absent group reference is returned as Nothing.
                If ItemModel.ZendevioGroup.HasValue Then
                    Return ItemModel.ZendevioGroup
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Nothing is accepted and clears the group reference.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.ZendevioGroup

                ' The value and _Visible are notified together.
                If ChangePropertyValue(ItemModel.ZendevioGroup, value, ZendevioPost_Constants.ZendevioGroup) Then
                    RaisePropertyChanged(ZendevioPost_Constants.ZendevioGroup)
                    RaisePropertyChanged(ZendevioPost_Constants.ZendevioGroup & "_Visible")
                End If
                ' Marking is unconditional.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                ' The prior group reference is logged under the post key.
                PropertyModified(ZendevioPost_Constants.ZendevioGroup, OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ZendevioGroup_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The label fallback text is "Zendevio Group".
            If Not UserGetLabelDsc(ZendevioPost_Constants.ZendevioGroup, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.ZendevioGroup, "Zendevio Group")
            End If

            Return ReturnValue
        End Get
    End Property
    Public Property ZendevioGroup_IsChecked As Boolean
        Get
            ' Checked reflects whether a group reference is stored.
            Return ZendevioGroup.HasValue
        End Get
        Set
            Dim OldValue = ZendevioGroup.HasValue

            If Not Value Then
                ZendevioGroup = Nothing
            Else
                ZendevioGroup = Nothing
            End If
            RaisePropertyChanged(ZendevioPost_Constants.ZendevioGroup & "_IsChecked")
            RaisePropertyChanged(ZendevioPost_Constants.ZendevioGroup & "_Visible")
            PropertyModified(ZendevioPost_Constants.ZendevioGroup & "_IsChecked", OldValue, True)
        End Set
    End Property


    '
    ' Label: ZendevioGroup_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property ZendevioGroup_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, a post with no group reference hides the control.
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.ZendevioGroup)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If Not ZendevioGroup.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: ZendevioGroup_ToolTip
    '
    Public ReadOnly Property ZendevioGroup_ToolTip As String
        Get
            ' A custom tooltip overrides the generic prompt.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.ZendevioGroup)

            If ReturnValue = "" Then
                ReturnValue = "Enter ZendevioGroup"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' ZendevioID
    '
    <VSEditor("tblZendevioPost", ZendevioPost_Constants.ZendevioID)>
    Public Property ZendevioID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Non-nullable Guid read straight from the model.
                Return ItemModel.ZendevioID
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' Only a missing model stops the write. A Guid cannot be Nothing, so no null guard is
            ' needed.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.ZendevioID

                ' Only the value name is notified. Visibility does not depend on this value.
                If ChangePropertyValue(ItemModel.ZendevioID, value, ZendevioPost_Constants.ZendevioID) Then
                    RaisePropertyChanged(ZendevioPost_Constants.ZendevioID)
                End If
                ' Marking runs even if the identifier is unchanged.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                ' The old identifier is logged.
                PropertyModified(ZendevioPost_Constants.ZendevioID, OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ZendevioID_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The label fallback text is "Zendevio ID".
            If Not UserGetLabelDsc(ZendevioPost_Constants.ZendevioID, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.ZendevioID, "Zendevio ID")
            End If

            Return ReturnValue
        End Get
    End Property

    '
    ' Label: ZendevioID_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property ZendevioID_Visible As Boolean
        Get
            ' The control is hidden only when UserCodeCheckVisibility says Invisible or returns an
            ' unlisted value. Under CheckLabelDsc the inner Select has only Case Else, so the
            ' identifier's value is never inspected.
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.ZendevioID)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: ZendevioID_ToolTip
    '
    Public ReadOnly Property ZendevioID_ToolTip As String
        Get
            ' A custom tooltip for the identifier key takes precedence.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.ZendevioID)

            If ReturnValue = "" Then
                ReturnValue = "Enter ZendevioID"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' ZendevioName
    '
    <VSEditor("tblZendevioContact", ZendevioContact_Constants.ZendevioName, MaxLength:=50)>
    Public Property ZendevioName As String
        Get
            ' Design mode placeholder text.
            If Bootstrapper.IsDesignMode Then
                Return "(ZendevioName Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' Returned as stored, possibly Nothing. The attribute limits input to 50
                ' characters.
                Return ItemModel.ZendevioName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so the name can only be cleared with "".
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue = ItemModel.ZendevioName

                    ' Names come from ZendevioContact_Constants because the name comes from the
                    ' contact table, matching the VSEditor attribute.
                    If ChangePropertyValue(ItemModel.ZendevioName, value, ZendevioContact_Constants.ZendevioName) Then
                        RaisePropertyChanged(ZendevioContact_Constants.ZendevioName)
                        RaisePropertyChanged(ZendevioContact_Constants.ZendevioName & "_Visible")
                    End If
                    ' Marked modified even for an unchanged name.
                    ItemModel.MarkAsModified()

                    If Attached Then
                        ParentCollection.Modified = True
                    End If

                    Modified = True
                    ' Logged under the contact constant, matching the notifications.
                    PropertyModified(ZendevioContact_Constants.ZendevioName, OldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ZendevioName_Label As String
        Get
            Dim ReturnValue As String = ""

            ' Caption overrides and the fallback use the contact key.
            If Not UserGetLabelDsc(ZendevioContact_Constants.ZendevioName, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioContact_Constants.ZendevioName, "Zendevio Name")
            End If

            Return ReturnValue
        End Get
    End Property

    '
    ' Label: ZendevioName_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property ZendevioName_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, an empty or Nothing name hides the control.
            Select Case UserCodeCheckVisibility(ZendevioContact_Constants.ZendevioName)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If ZendevioName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: ZendevioName_ToolTip
    '
    Public ReadOnly Property ZendevioName_ToolTip As String
        Get
            ' The tooltip lookup is keyed by the contact constant.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioContact_Constants.ZendevioName)

            If ReturnValue = "" Then
                ReturnValue = "Enter ZendevioName"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' ZendevioPost
    '
    <VSEditor("tblZendevioPost", ZendevioPost_Constants.ZendevioPost)>
    Public Property ZendevioPost As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Non-nullable Guid read from the model.
                Return ItemModel.ZendevioPost
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' Only the model check guards this write.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.ZendevioPost

                ' Only the value name is notified.
                If ChangePropertyValue(ItemModel.ZendevioPost, value, ZendevioPost_Constants.ZendevioPost) Then
                    RaisePropertyChanged(ZendevioPost_Constants.ZendevioPost)
                End If
                ' Marked modified even if the same key is assigned.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                ' The old key is logged with the post constant.
                PropertyModified(ZendevioPost_Constants.ZendevioPost, OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ZendevioPost_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The label fallback text is "Zendevio Post".
            If Not UserGetLabelDsc(ZendevioPost_Constants.ZendevioPost, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.ZendevioPost, "Zendevio Post")
            End If

            Return ReturnValue
        End Get
    End Property

    '
    ' Label: ZendevioPost_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property ZendevioPost_Visible As Boolean
        Get
            ' Invisible and Visible from user code are respected, and any unlisted result hides
            ' the control.
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.ZendevioPost)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    ' As with ZendevioID, this key is visible under CheckLabelDsc in every view
                    ' mode, whatever its value.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: ZendevioPost_ToolTip
    '
    Public ReadOnly Property ZendevioPost_ToolTip As String
        Get
            ' A custom tooltip wins over the prompt.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.ZendevioPost)

            If ReturnValue = "" Then
                ReturnValue = "Enter ZendevioPost"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' ZendevioPostDetail
    '
    <VSEditor("tblZendevioPost", ZendevioPost_Constants.ZendevioPostDetail, MaxLength:=4000)>
    Public Property ZendevioPostDetail As String
        Get
            ' Design mode placeholder text.
            If Bootstrapper.IsDesignMode Then
                Return "(ZendevioPostDetail Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' Returned as stored. The 4000-character attribute limit is not applied here.
                Return ItemModel.ZendevioPostDetail
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so the detail text can only be emptied with "".
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue = ItemModel.ZendevioPostDetail

                    ' Only the value name is notified. _Visible is not raised although it tests
                    ' for empty text.
                    If ChangePropertyValue(ItemModel.ZendevioPostDetail, value, ZendevioPost_Constants.ZendevioPostDetail) Then
                        RaisePropertyChanged(ZendevioPost_Constants.ZendevioPostDetail)
                    End If
                    ' Marking runs even for identical text.
                    ItemModel.MarkAsModified()

                    If Attached Then
                        ParentCollection.Modified = True
                    End If

                    Modified = True
                    ' The previous detail text is logged.
                    PropertyModified(ZendevioPost_Constants.ZendevioPostDetail, OldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ZendevioPostDetail_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The label fallback text is "Zendevio Post Detail".
            If Not UserGetLabelDsc(ZendevioPost_Constants.ZendevioPostDetail, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.ZendevioPostDetail, "Zendevio Post Detail")
            End If

            Return ReturnValue
        End Get
    End Property

    '
    ' Label: ZendevioPostDetail_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property ZendevioPostDetail_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, empty detail text hides the control.
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.ZendevioPostDetail)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If ZendevioPostDetail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: ZendevioPostDetail_ToolTip
    '
    Public ReadOnly Property ZendevioPostDetail_ToolTip As String
        Get
            ' The generic prompt applies when no custom tooltip exists.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.ZendevioPostDetail)

            If ReturnValue = "" Then
                ReturnValue = "Enter ZendevioPostDetail"
            End If

            Return ReturnValue
        End Get
    End Property
    '
    ' ZendevioPostName
    '
    <VSEditor("tblZendevioPost", ZendevioPost_Constants.ZendevioPostName, MaxLength:=100)>
    Public Property ZendevioPostName As String
        Get
            ' Design mode placeholder text.
            If Bootstrapper.IsDesignMode Then
                Return "(ZendevioPostName Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' Returned as stored, possibly Nothing, with a 100-character attribute limit.
                Return ItemModel.ZendevioPostName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so "" is the only way to blank the name.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue = ItemModel.ZendevioPostName

                    ' Only the value name is notified.
                    If ChangePropertyValue(ItemModel.ZendevioPostName, value, ZendevioPost_Constants.ZendevioPostName) Then
                        RaisePropertyChanged(ZendevioPost_Constants.ZendevioPostName)
                    End If
                    ' Marked even when the name is unchanged.
                    ItemModel.MarkAsModified()

                    If Attached Then
                        ParentCollection.Modified = True
                    End If

                    Modified = True
                    ' The previous name is logged.
                    PropertyModified(ZendevioPost_Constants.ZendevioPostName, OldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ZendevioPostName_Label As String
        Get
            Dim ReturnValue As String = ""

            ' The label fallback text is "Zendevio Post Name".
            If Not UserGetLabelDsc(ZendevioPost_Constants.ZendevioPostName, ReturnValue) Then
                ReturnValue = ZendevioLanguage.GetLanguageString(ZendevioPost_Constants.ZendevioPostName, "Zendevio Post Name")
            End If

            Return ReturnValue
        End Get
    End Property

    '
    ' Label: ZendevioPostName_Visible
    ' Purpose: Returns True if the control is to be visible
    '
    Public ReadOnly Property ZendevioPostName_Visible As Boolean
        Get
            ' Under CheckLabelDsc in ViewAll, an empty post name hides the control.
            Select Case UserCodeCheckVisibility(ZendevioPost_Constants.ZendevioPostName)
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckLabelDsc
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewAll Then
                        If ZendevioPostName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '
    ' Label: ZendevioPostName_ToolTip
    '
    Public ReadOnly Property ZendevioPostName_ToolTip As String
        Get
            ' A custom tooltip for the post name key takes precedence.
            Dim ReturnValue As String = UserDefinedToolTip(ZendevioPost_Constants.ZendevioPostName)

            If ReturnValue = "" Then
                ReturnValue = "Enter ZendevioPostName"
            End If

            Return ReturnValue
        End Get
    End Property

    '
    ' ParentUpdateableViewModel
    ' Purpose: This object is used to find the parent model
    '
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' A design-mode item has no parent collection, so this returns Nothing instead of
            ' failing.
            If ParentCollection Is Nothing Then Return Nothing
            ' Delegates to the collection, so every item in one collection reports the same
            ' updateable parent.
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property
    '
    ' ParentContainerViewModel
    '
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            ' The same null guard as above, for items built in design mode.
            If ParentCollection Is Nothing Then Return Nothing
            ' Taken from the collection, so items never store their own container reference.
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' Attach decides whether the new item joins the collection's VmList and pushes its modified
    ''' state up to the collection. Passing False gives an item that still knows its parent but
    ''' stays out of the list.
    ''' </summary>
    Public Sub New(ParentCollection As ZendevioPost_SelectByInvolvementViewModelCollection, Attach As Boolean)
        ' In design mode the parent, Attached and VmList membership are all skipped, which is why
        ' ParentCollection can be Nothing later.
        If Not Bootstrapper.IsDesignMode Then

            ' The parent is stored before Attached is set and before the list add, because
            ' ParentCollection reads this field when the item adds itself.
            ParentListCollection = ParentCollection
            Me.Attached = Attach

            ' Only attached items are added to VmList, each one once, at construction.
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        ' The item type description is set in every mode, before initialisation.
        ItemTypeDsc = "ZendevioPost_SelectByInvolvements"

        ' InitialiseViewModel runs last, so the parent, the attach state and the type description
        ' are already set when it runs.
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Each read builds a fresh item and a fresh, empty collection, so repeated reads never share
    ''' state.
    ''' </summary>
    Public Shared ReadOnly Property ZendevioPost_SelectByInvolvementViewModel_DesignMode As ZendevioPost_SelectByInvolvementViewModel
        Get
            ' In design mode the constructor skips attaching, so the new collection's VmList is
            ' not touched there. Outside design mode the item is added to it.
            Dim ReturnValue As New ZendevioPost_SelectByInvolvementViewModel(New ZendevioPost_SelectByInvolvementViewModelCollection, True)
            ' An empty model is attached so getters outside design mode read its defaults rather
            ' than hitting the no-model branches.
            Dim Model As New ZendevioPost_SelectByInvolvementModel
            ' Assigned through the base field, which is the same storage the ItemModel property
            ' uses.
            ReturnValue.ItemModelBase = Model

            Return ReturnValue
        End Get
    End Property
End Class
