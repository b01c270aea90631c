' Wraps one post record from a group listing as a bindable row, with each field exposed as a typed
' property plus companion _Label, _ToolTip and _Visible properties, and _Formatted for dates and
' scores. Every field getter reads through the ItemModel view of ItemModelBase, and falls back to
' a fixed sample in design mode and to an empty or default value when no model is set. Every field
' setter changes the model through ChangePropertyValue, then flags the model, the attached parent
' collection and the row as modified, and reports the old value to PropertyModified. The date and
' nullable-key fields also have _IsChecked properties that derive their state from HasValue and
' write back through the field setters. Construction links the row to its collection and, when
' attaching, adds it to VmList before InitialiseViewModel runs, and the model is assigned
' afterwards.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Zendevio.Models
Partial Public Class ZendevioPost_SelectByGroupViewModel
  Inherits ListItemBaseViewModel
  ''' <summary>
  ''' Binding wrapper for one post row of a group listing. Each field comes with _Label, _ToolTip,
  ''' _Visible and, for dates and scores, _Formatted, and every setter feeds the row's change
  ''' tracking. This property is a typed view of the base's ParentListCollection. Shadows hides the
  ''' base member only when the row is reached through this type.
  ''' </summary>
  Public Shadows ReadOnly Property ParentCollection As ZendevioPost_SelectByGroupViewModelCollection
    Get
      ' ParentListCollection is converted implicitly to the typed collection, which needs Option
      ' Strict Off. A base value of another collection type fails at run time with an
      ' InvalidCastException, while Nothing passes through as Nothing.
      Return ParentListCollection
    End Get
  End Property
  ''' <summary>
  ''' Typed view over ItemModelBase. Every field getter and setter checks it for Nothing before
  ''' reading or writing.
  ''' </summary>
  Public Shadows Property ItemModel As ZendevioPost_SelectByGroupModel
    Get
      ' The same implicit conversion applies to ItemModelBase. When the base holds Nothing, every
      ' field getter takes its no-model branch and every field setter does nothing.
      Return ItemModelBase
    End Get
    Set(value As ZendevioPost_SelectByGroupModel)
      ' This writes the same storage that the design-mode factory at the end of the class fills
      ' through ItemModelBase directly, so both routes give every field accessor the same model.
      ItemModelBase = value
    End Set
  End Property

  Public ReadOnly Property AdultClassificationScore_Formatted() As String
    Get
      ' Worked example: in design mode the score getter returns 1, so with no user format this
      ' property yields "1". With no model the getter returns 0, so it yields "0" and not an empty
      ' string.
      Dim sFormatted As String = ""
      ' A user-supplied format wins. The built-in text is used only when UserGetFormattedValue
      ' returns False.
      If Not UserGetFormattedValue("AdultClassificationScore", sFormatted) Then
        ' Interpolation formats with the current culture, not the UI culture the date fields use.
        ' A score of 0.25 shows as "0.25" or "0,25" depending on that culture, with no rounding
        ' applied.
        sFormatted = $"{AdultClassificationScore}"
      End If
      ' The text is built from the public getter, not from the model, so the design-mode sample
      ' and the no-model zero reach the display through the same path.
      Return sFormatted
    End Get
  End Property
  ''' <summary>
  ''' The attribute names the table and column for the editor. The setter itself checks no range.
  ''' </summary>
  <VSEditor("tblZendevioPost", "AdultClassificationScore")>
  Public Property AdultClassificationScore As Single
    Get
      ' A Single starts at 0, so every branch below leaves a defined number.
      Dim Result As Single
      ' In design mode the getter returns a fixed sample value instead of model data, so designers
      ' see a filled row.
      If Bootstrapper.IsDesignMode Then
        ' The sample of 1 is nonzero, so under MasterDetail the Detail view shows this field while
        ' designing.
        Result = 1
      ElseIf IsNotNothing(ItemModel) Then
        ' The model's score is passed through unchanged, with no rounding or range clamp.
        Result = ItemModel.AdultClassificationScore
      Else
        ' Nothing assigned to a Single gives 0, so a row with no model reads as a zero score, and
        ' the MasterDetail rule below then hides it in Detail view.
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As Single)
      ' With no model loaded the setter does nothing, so it raises no notification and sets no
      ' modified flag.
      If IsNotNothing(ItemModel) Then
        ' Read before ChangePropertyValue so that PropertyModified receives the value from before
        ' the change.
        Dim OldValue As Single = ItemModel.AdultClassificationScore
        ' Notifications fire only when ChangePropertyValue reports a change. The modified flags
        ' and PropertyModified below run either way, so assigning the same value still marks the
        ' row and the collection as modified.
        If ChangePropertyValue(ItemModel.AdultClassificationScore, value, "AdultClassificationScore") Then
          ' The value is announced by name so that bindings reread this property, which then reads
          ' back from the model.
          RaisePropertyChanged("AdultClassificationScore")
          ' The formatted text is derived from the score, so it is announced together with the
          ' score, and bindings to the _Formatted text refresh without a separate call.
          RaisePropertyChanged("AdultClassificationScore_Formatted")
        End If
        ' MarkAsModified flags the model itself. This is separate from the collection and row
        ' flags set next, and all three are set on every assignment that reaches this point.
        ItemModel.MarkAsModified()
        ' Only an attached row flags its collection. A row built with Attach False was never added
        ' to VmList and leaves the collection's Modified untouched.
        If Attached Then ParentCollection.Modified = True
        Modified = True
        ' PropertyModified runs last, so any handler it reaches already sees the model, the row
        ' and an attached collection marked modified.
        PropertyModified("AdultClassificationScore", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property AdultClassificationScore_Label() As String
    Get
      ' Worked example: with no user label, GetLanguageString receives the key
      ' "AdultClassificationScore" and the fallback "Adult Classification Score", and its result
      ' is what this property returns.
      Dim Result As String = ""
      ' A user-defined label wins. Otherwise ZendevioLanguage is asked with the field key and the
      ' English text given here.
      If Not UserGetLabelDsc("AdultClassificationScore", Result) Then
        Result = ZendevioLanguage.GetLanguageString("AdultClassificationScore", "Adult Classification Score")
      End If
      Return Result
    End Get
  End Property
  ''' <summary>
  ''' Worked example: under MasterDetail in Detail view a score of 0.001 returns True and 0 returns
  ''' False. In List or any other view both return True.
  ''' </summary>
  Public ReadOnly Property AdultClassificationScore_Visible() As Boolean
    Get
      ' Hide and Show override everything else. MasterDetail shows the field in every view but
      ' hides it in Detail view when it is empty. Any other value returned by
      ' UserCodeCheckVisibility falls through to False.
      Select Case UserCodeCheckVisibility("AdultClassificationScore")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' This is an exact comparison on a Single, so any nonzero score, however small,
              ' counts as present.
              If AdultClassificationScore = 0.0 Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      ' This is reached only when UserCodeCheckVisibility returns a value other than Hide, Show or
      ' MasterDetail.
      Return False
    End Get
  End Property
  Public ReadOnly Property AdultClassificationScore_ToolTip() As String
    Get
      ' The tooltip key is the field's own name here, unlike the LastReply date and name fields,
      ' which borrow other keys.
      Dim Result As String = UserDefinedToolTip("AdultClassificationScore")
      ' This test is also True when UserDefinedToolTip returns Nothing, because VB compares a
      ' Nothing string as empty, so both cases fall back to the default text below.
      If Result = "" Then
        ' The default tooltip is fixed English text. Unlike the label, it is not passed through
        ' ZendevioLanguage.
        Result = "Enter AdultClassificationScore"
      End If
      Return Result
    End Get
  End Property
  <VSEditor("tblZendevioPost", "LastReply")>
  Public Property LastReply As Guid?
    Get
      ' A Guid? starts as Nothing, so a path that skips assignment would still return no value.
      Dim Result As Guid?
      If Bootstrapper.IsDesignMode Then
        ' A fixed sample key is used in design mode only.
        Result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf IsNotNothing(ItemModel) Then
        ' Both branches give the same result as copying the model's nullable value directly: the
        ' key when it has one, otherwise Nothing.
        If ItemModel.LastReply.HasValue Then
          Result = ItemModel.LastReply
        Else
          Result = Nothing
        End If
      Else
        ' With no model the result is Nothing, so LastReply_IsChecked reads False and MasterDetail
        ' hides the field in Detail view.
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As Guid?)
      If IsNotNothing(ItemModel) Then
        ' The old key is captured before ChangePropertyValue can replace it, and it may itself be
        ' Nothing.
        Dim OldValue As Guid? = ItemModel.LastReply
        If ChangePropertyValue(ItemModel.LastReply, value, "LastReply") Then
          ' Only the value and its visibility are announced for this key. It has no _Formatted
          ' companion.
          RaisePropertyChanged("LastReply")
          ' The visibility notification is raised here because Detail view hides this field while
          ' it has no value.
          RaisePropertyChanged("LastReply_Visible")
        End If
        ' The model is flagged even when ChangePropertyValue found no difference, because this
        ' call sits outside the If.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        ' PropertyModified receives the nullable old key, so a handler must allow for Nothing when
        ' the field was empty before.
        PropertyModified("LastReply", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property LastReply_Label() As String
    Get
      ' Worked example: with no user label, the text comes from GetLanguageString with the key
      ' "LastReply" and the fallback "Last Reply".
      Dim Result As String = ""
      If Not UserGetLabelDsc("LastReply", Result) Then
        Result = ZendevioLanguage.GetLanguageString("LastReply", "Last Reply")
      End If
      Return Result
    End Get
  End Property
  Public Property LastReply_IsChecked() As Boolean
    Get
      ' The checked state is derived from HasValue alone.
      Return LastReply.HasValue
    End Get
    Set(value As Boolean)
      ' OldValue is read through the getter, so with no model loaded it is False.
      Dim OldValue As Boolean = LastReply.HasValue
      If value = False Then
        ' Unchecking assigns Nothing through the LastReply setter, so with a model present the key
        ' is cleared and that setter's flags and PropertyModified run there.
        LastReply = Nothing
      Else
        LastReply = Nothing
      End If
      ' These notifications are raised on every set, even when no model is loaded and nothing
      ' changed.
      RaisePropertyChanged("LastReply_IsChecked")
      RaisePropertyChanged("LastReply_Visible")
      ' Unlike the field setters, this call has no model check, so it records the checked change
      ' even for a row without a model.
      PropertyModified("LastReply_IsChecked", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property LastReply_Visible() As Boolean
    Get
      ' The same Hide, Show and MasterDetail rule is used for every field, and only the Detail
      ' emptiness test differs.
      Select Case UserCodeCheckVisibility("LastReply")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' A missing value hides the field in Detail view. In any other view it stays
              ' visible.
              If LastReply.HasValue = False Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      ' Values outside the three handled cases hide the field.
      Return False
    End Get
  End Property
  Public ReadOnly Property LastReply_ToolTip() As String
    Get
      ' An empty or Nothing result from UserDefinedToolTip both lead to the default text below.
      Dim Result As String = UserDefinedToolTip("LastReply")
      If Result = "" Then
        Result = "Enter LastReply"
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property LastReplyPostDateTime_Formatted() As String
    Get
      ' Worked example: if the design-mode sample parses to the first of January 2000, it formats
      ' as "01-Jan-00" under an English UI culture.
      Dim sFormatted As String = ""
      If Not UserGetFormattedValue("LastReplyPostDateTime", sFormatted) Then
        ' When the date has no value the text stays empty.
        If LastReplyPostDateTime.HasValue Then
          ' "dd-MMM-yy" gives a two-digit day, the month abbreviation from CurrentUICulture and a
          ' two-digit year, so month names follow the UI language and the century is dropped.
          sFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastReplyPostDateTime)
        End If
      End If
      ' When UserGetFormattedValue supplies the text, no date check is made, so a user format can
      ' return text even when the date is missing.
      Return sFormatted
    End Get
  End Property
  <VSEditor("tblZendevioPost", "LastReplyPostDateTime")>
  Public Property LastReplyPostDateTime As Date?
    Get
      ' A Date? starts as Nothing, which the formatted and visible properties read as a missing
      ' date.
      Dim Result As Date?
      If Bootstrapper.IsDesignMode Then
        ' The sample value relies on implicit String-to-Date conversion, which is done at run time
        ' under the current culture and compiles only with Option Strict Off.
        Result = "01-Jan-2000"
      ElseIf IsNotNothing(ItemModel) Then
        ' The HasValue branch and the Else branch together return exactly the model's nullable
        ' date.
        If ItemModel.LastReplyPostDateTime.HasValue Then
          Result = ItemModel.LastReplyPostDateTime
        Else
          Result = Nothing
        End If
      Else
        ' With no model the date is missing, so the formatted text is "" and IsChecked reads
        ' False.
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As Date?)
      If IsNotNothing(ItemModel) Then
        ' The previous nullable date is kept for PropertyModified before the model is changed.
        Dim OldValue As Date? = ItemModel.LastReplyPostDateTime
        If ChangePropertyValue(ItemModel.LastReplyPostDateTime, value, "LastReplyPostDateTime") Then
          ' The value, its formatted text and its visibility are the three bound properties that
          ' depend on this date.
          RaisePropertyChanged("LastReplyPostDateTime")
          RaisePropertyChanged("LastReplyPostDateTime_Formatted")
          ' Formatted text and visibility both depend on this value, so they are refreshed
          ' together.
          RaisePropertyChanged("LastReplyPostDateTime_Visible")
        End If
        ' The model is flagged even when the same date was assigned again.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        ' The old date handed over here may be Nothing when the field was unchecked before.
        PropertyModified("LastReplyPostDateTime", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property LastReplyPostDateTime_Label() As String
    Get
      Dim Result As String = ""
      ' A user label takes precedence over the language lookup, as for every field.
      If Not UserGetLabelDsc("LastReplyPostDateTime", Result) Then
        Result = ZendevioLanguage.GetLanguageString("LastReplyPostDateTime", "Last Reply Post Date Time")
      End If
      Return Result
    End Get
  End Property
  Public Property LastReplyPostDateTime_IsChecked() As Boolean
    Get
      ' The checked state is derived from HasValue alone and is not stored separately.
      Return LastReplyPostDateTime.HasValue
    End Get
    Set(value As Boolean)
      ' The previous checked state comes from the getter, so with no model it is False and in
      ' design mode it reflects the sample.
      Dim OldValue As Boolean = LastReplyPostDateTime.HasValue
      If value = False Then
        ' Unchecking writes Nothing through the date setter. With no model that setter does
        ' nothing, but the notifications below still fire.
        LastReplyPostDateTime = Nothing
      Else
        ' Checking sets today's local date with the time cut to midnight. The assignment goes
        ' through the date property's own setter, so the model change, both modified flags and
        ' PropertyModified for the date run there as well.
        LastReplyPostDateTime = Date.Now.Date
      End If
      ' These notifications are raised on every set, even when the checked state did not change,
      ' and PropertyModified records the previous checked state each time.
      RaisePropertyChanged("LastReplyPostDateTime_IsChecked")
      ' Visibility is announced because Detail view hides this field while the date is missing.
      RaisePropertyChanged("LastReplyPostDateTime_Visible")
      ' This runs even when no model is loaded, because it sits outside any model check.
      PropertyModified("LastReplyPostDateTime_IsChecked", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property LastReplyPostDateTime_Visible() As Boolean
    Get
      ' Hide and Show from UserCodeCheckVisibility decide this before the view mode is looked at.
      Select Case UserCodeCheckVisibility("LastReplyPostDateTime")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' A missing date hides the field in Detail view.
              If LastReplyPostDateTime.HasValue = False Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      ' Only values outside the three handled cases reach this False.
      Return False
    End Get
  End Property
  Public ReadOnly Property LastReplyPostDateTime_ToolTip() As String
    Get
      ' The lookup uses the "PostDateTime" key, so this field shares whatever tooltip is defined
      ' for PostDateTime.
      Dim Result As String = UserDefinedToolTip("PostDateTime")
      ' The default text names PostDateTime, matching the borrowed tooltip key.
      If Result = "" Then
        Result = "Enter PostDateTime"
      End If
      Return Result
    End Get
  End Property
  ''' <summary>
  ''' The attribute points at tblZendevioContact, not tblZendevioPost like most fields, and declares
  ''' MaxLength 50. The setter itself does not enforce that length.
  ''' </summary>
  <VSEditor("tblZendevioContact", "LastReplyZendevioName", MaxLength:=50)>
  Public Property LastReplyZendevioName As String
    Get
      ' Result is assigned on every branch, so no path returns an unassigned string.
      Dim Result As String
      If Bootstrapper.IsDesignMode Then
        ' The placeholder text shows in the designer only. It is never written to a model.
        Result = "(ZendevioName Value)"
      ElseIf IsNotNothing(ItemModel) Then
        ' The model's string is returned as is, and it may be Nothing or longer than the declared
        ' length.
        Result = ItemModel.LastReplyZendevioName
      Else
        ' With no model the name is Nothing, which the visibility test treats like "" and hides in
        ' Detail view.
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As String)
      ' A Nothing value is dropped without touching the model or any modified flag, so a binding
      ' must send "" to clear the name.
      If value IsNot Nothing AndAlso IsNotNothing(ItemModel) Then
        ' The old name may be Nothing and is passed on as it stands to PropertyModified.
        Dim OldValue As String = ItemModel.LastReplyZendevioName
        If ChangePropertyValue(ItemModel.LastReplyZendevioName, value, "LastReplyZendevioName") Then
          RaisePropertyChanged("LastReplyZendevioName")
          ' Visibility is announced with the value because Detail view hides an empty name.
          RaisePropertyChanged("LastReplyZendevioName_Visible")
        End If
        ' The model is flagged even when the same text was assigned.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        ' The collection flag above is set only for an attached row, but this call runs for any
        ' row with a model.
        PropertyModified("LastReplyZendevioName", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property LastReplyZendevioName_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("LastReplyZendevioName", Result) Then
        ' Worked example: with no user label, the key "LastReplyZendevioName" and the fallback
        ' "Last Reply Zendevio Name" are passed to GetLanguageString.
        Result = ZendevioLanguage.GetLanguageString("LastReplyZendevioName", "Last Reply Zendevio Name")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property LastReplyZendevioName_Visible() As Boolean
    Get
      ' Hide and Show override the emptiness rule, so an empty name can still be shown.
      Select Case UserCodeCheckVisibility("LastReplyZendevioName")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' VB compares a Nothing string as equal to "", so a name that is Nothing or empty
              ' both hide the field in Detail view.
              If LastReplyZendevioName = "" Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      ' Any other visibility value hides the field.
      Return False
    End Get
  End Property
  Public ReadOnly Property LastReplyZendevioName_ToolTip() As String
    Get
      ' The lookup uses the "ZendevioName" key, so this field shares whatever tooltip is defined
      ' for ZendevioName.
      Dim Result As String = UserDefinedToolTip("ZendevioName")
      ' Both Nothing and "" from UserDefinedToolTip fall back to the default.
      If Result = "" Then
        Result = "Enter ZendevioName"
      End If
      Return Result
    End Get
  End Property
  ''' <summary>
  ''' The attribute gives an empty table name and declares MaxLength 10000. The setter passes
  ''' through any non-null string whatever its length.
  ''' </summary>
  <VSEditor("", "MediaHeaders", MaxLength:=10000)>
  Public Property MediaHeaders As String
    Get
      ' Result is assigned on every branch below.
      Dim Result As String
      If Bootstrapper.IsDesignMode Then
        ' This placeholder is shown only while designing and is never written to a model.
        Result = "(MediaHeaders Value)"
      ElseIf IsNotNothing(ItemModel) Then
        ' The headers text is returned unchanged from the model, whatever its length.
        Result = ItemModel.MediaHeaders
      Else
        ' With no model the value is Nothing, and the Detail view then hides the field.
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As String)
      ' A Nothing value is ignored entirely, so clearing needs "".
      If value IsNot Nothing AndAlso IsNotNothing(ItemModel) Then
        ' The old text is kept for PropertyModified before ChangePropertyValue runs.
        Dim OldValue As String = ItemModel.MediaHeaders
        If ChangePropertyValue(ItemModel.MediaHeaders, value, "MediaHeaders") Then
          RaisePropertyChanged("MediaHeaders")
          ' Visibility is announced because Detail view depends on whether this text is empty.
          RaisePropertyChanged("MediaHeaders_Visible")
        End If
        ' The model is flagged even when the text did not change.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        ' The old text may be Nothing when the model had no headers before.
        PropertyModified("MediaHeaders", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property MediaHeaders_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("MediaHeaders", Result) Then
        ' Worked example: without a user label the key "MediaHeaders" and the fallback "Media
        ' Headers" are looked up.
        Result = ZendevioLanguage.GetLanguageString("MediaHeaders", "Media Headers")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property MediaHeaders_Visible() As Boolean
    Get
      ' Hide and Show take precedence over the emptiness test.
      Select Case UserCodeCheckVisibility("MediaHeaders")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' Nothing or "" hides the field in Detail view.
              If MediaHeaders = "" Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      ' Values other than Hide, Show and MasterDetail hide the field.
      Return False
    End Get
  End Property
  Public ReadOnly Property MediaHeaders_ToolTip() As String
    Get
      Dim Result As String = UserDefinedToolTip("MediaHeaders")
      ' The fallback is used for both a Nothing and an empty tooltip.
      If Result = "" Then
        Result = "Enter MediaHeaders"
      End If
      Return Result
    End Get
  End Property
  <VSEditor("tblZendevioGroupMember", "MemberRole")>
  Public Property MemberRole As Integer
    Get
      ' An Integer starts at 0, which the visibility rule treats as empty.
      Dim Result As Integer
      If Bootstrapper.IsDesignMode Then
        ' The sample of 1 is nonzero, so in design mode Detail view under MasterDetail shows this
        ' field.
        Result = 1
      ElseIf IsNotNothing(ItemModel) Then
        ' The model's role value is returned as stored, with no mapping to names.
        Result = ItemModel.MemberRole
      Else
        ' Nothing assigned to an Integer gives 0, which the visibility rule treats as empty.
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As Integer)
      If IsNotNothing(ItemModel) Then
        ' The old role is captured before the model changes.
        Dim OldValue As Integer = ItemModel.MemberRole
        If ChangePropertyValue(ItemModel.MemberRole, value, "MemberRole") Then
          ' Only the value itself is announced. This field has no _Formatted property, and its
          ' visibility is not announced here.
          RaisePropertyChanged("MemberRole")
        End If
        ' The model is flagged even when the same role was assigned.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        ' The old Integer goes to PropertyModified after all modified flags are set.
        PropertyModified("MemberRole", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property MemberRole_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("MemberRole", Result) Then
        ' Worked example: with no user label, the key "MemberRole" and the fallback "Member Role"
        ' go to GetLanguageString.
        Result = ZendevioLanguage.GetLanguageString("MemberRole", "Member Role")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property MemberRole_Visible() As Boolean
    Get
      ' Hide and Show override the zero test below.
      Select Case UserCodeCheckVisibility("MemberRole")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' A value of 0 counts as empty and hides the field in Detail view.
              If MemberRole = 0 Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      ' Any value outside the three handled cases hides the field.
      Return False
    End Get
  End Property
  Public ReadOnly Property MemberRole_ToolTip() As String
    Get
      Dim Result As String = UserDefinedToolTip("MemberRole")
      ' A Nothing or empty tooltip falls back to the default text.
      If Result = "" Then
        Result = "Enter MemberRole"
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property MembershipStarted_Formatted() As String
    Get
      ' The text starts empty, and a missing date keeps it empty.
      Dim sFormatted As String = ""
      If Not UserGetFormattedValue("MembershipStarted", sFormatted) Then
        If MembershipStarted.HasValue Then
          ' The month name follows CurrentUICulture and the year has two digits. A missing date
          ' yields "".
          sFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", MembershipStarted)
        End If
      End If
      ' A user-supplied format is returned as given, even when the date is missing.
      Return sFormatted
    End Get
  End Property
  <VSEditor("tblZendevioGroupMember", "MembershipStarted")>
  Public Property MembershipStarted As Date?
    Get
      ' A Date? starts as Nothing, meaning no date.
      Dim Result As Date?
      If Bootstrapper.IsDesignMode Then
        ' The sample string is converted to a date at run time under the current culture. The
        ' getter does this only in design mode.
        Result = "01-Jan-2000"
      ElseIf IsNotNothing(ItemModel) Then
        ' The two branches together return exactly the model's nullable date.
        If ItemModel.MembershipStarted.HasValue Then
          Result = ItemModel.MembershipStarted
        Else
          Result = Nothing
        End If
      Else
        ' With no model the date is missing, so the formatted text is "" and IsChecked reads
        ' False.
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As Date?)
      If IsNotNothing(ItemModel) Then
        ' The previous date may be Nothing and is kept for PropertyModified.
        Dim OldValue As Date? = ItemModel.MembershipStarted
        If ChangePropertyValue(ItemModel.MembershipStarted, value, "MembershipStarted") Then
          ' The value, formatted text and visibility depend on this date, so all three are
          ' announced together.
          RaisePropertyChanged("MembershipStarted")
          RaisePropertyChanged("MembershipStarted_Formatted")
          RaisePropertyChanged("MembershipStarted_Visible")
        End If
        ' The model is flagged even when the date did not change.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        ' PropertyModified runs after all modified flags are set.
        PropertyModified("MembershipStarted", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property MembershipStarted_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("MembershipStarted", Result) Then
        ' Worked example: with no user label, the key "MembershipStarted" and the fallback
        ' "Membership Started" are used.
        Result = ZendevioLanguage.GetLanguageString("MembershipStarted", "Membership Started")
      End If
      Return Result
    End Get
  End Property
  Public Property MembershipStarted_IsChecked() As Boolean
    Get
      ' Worked example: a model with a start date reads True, and a row with no model reads False.
      Return MembershipStarted.HasValue
    End Get
    Set(value As Boolean)
      ' The previous state is read through the getter before the date is changed.
      Dim OldValue As Boolean = MembershipStarted.HasValue
      If value = False Then
        ' Clearing goes through the date setter, so with a model present that setter also flags
        ' the row and notifies.
        MembershipStarted = Nothing
      Else
        ' Checking stores today's local date at midnight, and unchecking clears the date.
        MembershipStarted = Date.Now.Date
      End If
      ' These run on every set, including a set to the current state.
      RaisePropertyChanged("MembershipStarted_IsChecked")
      RaisePropertyChanged("MembershipStarted_Visible")
      ' This runs even without a model, because it is outside any model check.
      PropertyModified("MembershipStarted_IsChecked", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property MembershipStarted_Visible() As Boolean
    Get
      ' Hide and Show decide first, and the view mode matters only under MasterDetail.
      Select Case UserCodeCheckVisibility("MembershipStarted")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' A missing date hides the field in Detail view.
              If MembershipStarted.HasValue = False Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      ' Only unhandled visibility values reach this False.
      Return False
    End Get
  End Property
  Public ReadOnly Property MembershipStarted_ToolTip() As String
    Get
      Dim Result As String = UserDefinedToolTip("MembershipStarted")
      ' Both Nothing and "" fall back to the default text.
      If Result = "" Then
        Result = "Enter MembershipStarted"
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property PostDateTime_Formatted() As String
    Get
      ' The text starts empty and is replaced unless a user format is supplied.
      Dim sFormatted As String = ""
      If Not UserGetFormattedValue("PostDateTime", sFormatted) Then
        ' Unlike the nullable dates there is no HasValue guard, so with no model the getter yields
        ' Date.MinValue and that value is formatted instead of an empty string.
        sFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PostDateTime)
      End If
      ' Worked example: with no model, the getter's Date.MinValue gives day "01", the month
      ' abbreviation for January and the year "01" under an English UI culture.
      Return sFormatted
    End Get
  End Property
  <VSEditor("tblZendevioPost", "PostDateTime")>
  Public Property PostDateTime As Date
    Get
      ' A Date starts at Date.MinValue, not a missing value, since this property is not nullable.
      Dim Result As Date
      If Bootstrapper.IsDesignMode Then
        ' The sample string is converted to a Date at run time under the current culture, and only
        ' in design mode.
        Result = "01-Jan-2000"
      ElseIf IsNotNothing(ItemModel) Then
        ' The model's date is returned including its time of day, although the formatted text
        ' shows only day, month and year.
        Result = ItemModel.PostDateTime
      Else
        ' Nothing assigned to a Date gives Date.MinValue, and the formatted and visible properties
        ' then see that value.
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As Date)
      If IsNotNothing(ItemModel) Then
        ' The old date is captured before the model changes.
        Dim OldValue As Date = ItemModel.PostDateTime
        If ChangePropertyValue(ItemModel.PostDateTime, value, "PostDateTime") Then
          ' The value and its formatted text are announced, since the text is derived from the
          ' date.
          RaisePropertyChanged("PostDateTime")
          RaisePropertyChanged("PostDateTime_Formatted")
        End If
        ' The model is flagged even when the same date was assigned.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        ' PropertyModified receives a non-nullable Date here, unlike the nullable date fields.
        PropertyModified("PostDateTime", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property PostDateTime_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("PostDateTime", Result) Then
        ' Worked example: with no user label, the key "PostDateTime" and the fallback "Post Date
        ' Time" are passed to GetLanguageString.
        Result = ZendevioLanguage.GetLanguageString("PostDateTime", "Post Date Time")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property PostDateTime_Visible() As Boolean
    Get
      ' Hide and Show override the MinValue test below.
      Select Case UserCodeCheckVisibility("PostDateTime")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' Nothing for a Date is Date.MinValue, which is also what the getter returns when no
              ' model is loaded, so such a row hides in Detail view.
              If PostDateTime = Nothing Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      ' Values outside the three handled cases hide the field.
      Return False
    End Get
  End Property
  Public ReadOnly Property PostDateTime_ToolTip() As String
    Get
      ' Other date fields borrow this PostDateTime key, so a tooltip defined for it shows on those
      ' fields too.
      Dim Result As String = UserDefinedToolTip("PostDateTime")
      If Result = "" Then
        Result = "Enter PostDateTime"
      End If
      Return Result
    End Get
  End Property
  <VSEditor("tblZendevioPost", "PostDislikesCnt")>
  Public Property PostDislikesCnt As Integer
    Get
      ' An Integer starts at 0.
      Dim Result As Integer
      If Bootstrapper.IsDesignMode Then
        ' The sample of 1 makes the field visible in Detail view under MasterDetail while
        ' designing.
        Result = 1
      ElseIf IsNotNothing(ItemModel) Then
        ' The count is returned as stored, and nothing here stops a negative value.
        Result = ItemModel.PostDislikesCnt
      Else
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As Integer)
      If IsNotNothing(ItemModel) Then
        ' The old count is kept for PropertyModified.
        Dim OldValue As Integer = ItemModel.PostDislikesCnt
        If ChangePropertyValue(ItemModel.PostDislikesCnt, value, "PostDislikesCnt") Then
          ' Only the count itself is announced, since no other property here derives text from it.
          RaisePropertyChanged("PostDislikesCnt")
        End If
        ' The model is flagged even when the count did not change.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        ' PropertyModified runs after the modified flags are set.
        PropertyModified("PostDislikesCnt", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property PostDislikesCnt_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("PostDislikesCnt", Result) Then
        ' Worked example: with no user label, the key "PostDislikesCnt" and the fallback "Post
        ' Dislikes Cnt" are used.
        Result = ZendevioLanguage.GetLanguageString("PostDislikesCnt", "Post Dislikes Cnt")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property PostDislikesCnt_Visible() As Boolean
    Get
      ' Hide and Show override the zero-count test below.
      Select Case UserCodeCheckVisibility("PostDislikesCnt")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' A count of 0 hides the field in Detail view, and so does a row with no model,
              ' whose getter returns 0.
              If PostDislikesCnt = 0 Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      ' Any unhandled visibility value hides the field.
      Return False
    End Get
  End Property
  Public ReadOnly Property PostDislikesCnt_ToolTip() As String
    Get
      Dim Result As String = UserDefinedToolTip("PostDislikesCnt")
      ' Both Nothing and "" from UserDefinedToolTip fall back to the default.
      If Result = "" Then
        Result = "Enter PostDislikesCnt"
      End If
      Return Result
    End Get
  End Property
  ''' <summary>
  ''' MaxLength 1 is declared only in the attribute. The setter passes through any non-null string.
  ''' </summary>
  <VSEditor("", "PostLiked", MaxLength:=1)>
  Public Property PostLiked As String
    Get
      ' Result is assigned on every branch.
      Dim Result As String
      If Bootstrapper.IsDesignMode Then
        ' The placeholder is longer than the declared MaxLength of 1, and it appears only in
        ' design mode.
        Result = "(PostLiked Value)"
      ElseIf IsNotNothing(ItemModel) Then
        ' The model's value is returned as stored.
        Result = ItemModel.PostLiked
      Else
        ' With no model the value is Nothing, which the visibility test treats as empty.
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As String)
      ' A Nothing value is ignored entirely, so clearing needs "".
      If value IsNot Nothing AndAlso IsNotNothing(ItemModel) Then
        ' The old text may be Nothing and is kept for PropertyModified.
        Dim OldValue As String = ItemModel.PostLiked
        If ChangePropertyValue(ItemModel.PostLiked, value, "PostLiked") Then
          ' Only the value is announced, and its visibility is not announced here.
          RaisePropertyChanged("PostLiked")
        End If
        ' The model is flagged even when the same text was assigned.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        ' PropertyModified runs after all flags are set.
        PropertyModified("PostLiked", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property PostLiked_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("PostLiked", Result) Then
        ' Worked example: with no user label, the key "PostLiked" and the fallback "Post Liked" go
        ' to GetLanguageString.
        Result = ZendevioLanguage.GetLanguageString("PostLiked", "Post Liked")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property PostLiked_Visible() As Boolean
    Get
      ' Hide and Show override the emptiness test.
      Select Case UserCodeCheckVisibility("PostLiked")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' Nothing or "" hides the field in Detail view.
              If PostLiked = "" Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      ' Unhandled visibility values hide the field.
      Return False
    End Get
  End Property
  Public ReadOnly Property PostLiked_ToolTip() As String
    Get
      Dim Result As String = UserDefinedToolTip("PostLiked")
      ' A Nothing or empty tooltip uses the default text.
      If Result = "" Then
        Result = "Enter PostLiked"
      End If
      Return Result
    End Get
  End Property
  <VSEditor("tblZendevioPost", "PostLikesCnt")>
  Public Property PostLikesCnt As Integer
    Get
      ' An Integer starts at 0.
      Dim Result As Integer
      If Bootstrapper.IsDesignMode Then
        ' The nonzero sample keeps the field visible in Detail view while designing.
        Result = 1
      ElseIf IsNotNothing(ItemModel) Then
        ' The count is returned as stored.
        Result = ItemModel.PostLikesCnt
      Else
        ' Worked example: with no model this returns 0, so the field hides in Detail view under
        ' MasterDetail.
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As Integer)
      If IsNotNothing(ItemModel) Then
        ' The old count is kept for PropertyModified.
        Dim OldValue As Integer = ItemModel.PostLikesCnt
        If ChangePropertyValue(ItemModel.PostLikesCnt, value, "PostLikesCnt") Then
          ' Only the count is announced.
          RaisePropertyChanged("PostLikesCnt")
        End If
        ' The model is flagged even when the count did not change.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        ' PropertyModified runs after all flags are set.
        PropertyModified("PostLikesCnt", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property PostLikesCnt_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("PostLikesCnt", Result) Then
        ' Worked example: with no user label, the key "PostLikesCnt" and the fallback "Post Likes
        ' Cnt" are used.
        Result = ZendevioLanguage.GetLanguageString("PostLikesCnt", "Post Likes Cnt")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property PostLikesCnt_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PostLikesCnt")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' A count of 0 hides the field in Detail view, and so does a row with no model,
              ' whose getter returns 0.
              If PostLikesCnt = 0 Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      ' Values other than Hide, Show and MasterDetail hide the field.
      Return False
    End Get
  End Property
  Public ReadOnly Property PostLikesCnt_ToolTip() As String
    Get
      Dim Result As String = UserDefinedToolTip("PostLikesCnt")
      If Result = "" Then
        Result = "Enter PostLikesCnt"
      End If
      Return Result
    End Get
  End Property
  <VSEditor("tblZendevioPost", "PostParent")>
  Public Property PostParent As Guid?
    Get
      ' A Guid? starts as Nothing.
      Dim Result As Guid?
      If Bootstrapper.IsDesignMode Then
        Result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf IsNotNothing(ItemModel) Then
        ' The two branches together return exactly the model's nullable key.
        If ItemModel.PostParent.HasValue Then
          Result = ItemModel.PostParent
        Else
          Result = Nothing
        End If
      Else
        ' With no model this returns Nothing, so IsChecked reads False and Detail view hides the
        ' field.
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As Guid?)
      If IsNotNothing(ItemModel) Then
        ' The old key may be Nothing and is kept for PropertyModified.
        Dim OldValue As Guid? = ItemModel.PostParent
        If ChangePropertyValue(ItemModel.PostParent, value, "PostParent") Then
          ' The value and its visibility are announced, since Detail view hides a missing key.
          RaisePropertyChanged("PostParent")
          RaisePropertyChanged("PostParent_Visible")
        End If
        ' The model is flagged even when the key did not change.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        ' PropertyModified runs after all flags are set.
        PropertyModified("PostParent", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property PostParent_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("PostParent", Result) Then
        ' Worked example: with no user label, the key "PostParent" and the fallback "Post Parent"
        ' are used.
        Result = ZendevioLanguage.GetLanguageString("PostParent", "Post Parent")
      End If
      Return Result
    End Get
  End Property
  Public Property PostParent_IsChecked() As Boolean
    Get
      ' The checked state is derived from HasValue and is not stored anywhere.
      Return PostParent.HasValue
    End Get
    Set(value As Boolean)
      ' The previous state is read through the getter, so it is False when no model is loaded.
      Dim OldValue As Boolean = PostParent.HasValue
      If value = False Then
        ' Unchecking goes through the PostParent setter, which clears the model key when a model
        ' exists.
        PostParent = Nothing
      Else
        PostParent = Nothing
      End If
      ' These notifications fire on every set, whether or not anything changed.
      RaisePropertyChanged("PostParent_IsChecked")
      RaisePropertyChanged("PostParent_Visible")
      ' This runs even without a model, because it is outside any model check.
      PropertyModified("PostParent_IsChecked", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property PostParent_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PostParent")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' A missing value hides the field in Detail view.
              If PostParent.HasValue = False Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      ' Any unhandled visibility value hides the field.
      Return False
    End Get
  End Property
  Public ReadOnly Property PostParent_ToolTip() As String
    Get
      Dim Result As String = UserDefinedToolTip("PostParent")
      ' A Nothing or empty tooltip falls back to the default text.
      If Result = "" Then
        Result = "Enter PostParent"
      End If
      Return Result
    End Get
  End Property
  <VSEditor("tblZendevioPost", "PostStatus")>
  Public Property PostStatus As Integer
    Get
      ' An Integer starts at 0.
      Dim Result As Integer
      If Bootstrapper.IsDesignMode Then
        ' The sample of 1 is nonzero, so the field shows in Detail view while designing.
        Result = 1
      ElseIf IsNotNothing(ItemModel) Then
        ' The status number is returned as stored, with no mapping to text.
        Result = ItemModel.PostStatus
      Else
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As Integer)
      If IsNotNothing(ItemModel) Then
        ' The old status is kept for PropertyModified.
        Dim OldValue As Integer = ItemModel.PostStatus
        If ChangePropertyValue(ItemModel.PostStatus, value, "PostStatus") Then
          ' Only the value is announced.
          RaisePropertyChanged("PostStatus")
        End If
        ' The model is flagged even when the same status was assigned.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        ' PropertyModified runs after all flags are set.
        PropertyModified("PostStatus", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property PostStatus_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("PostStatus", Result) Then
        ' Worked example: with no user label, the key "PostStatus" and the fallback "Post Status"
        ' are used.
        Result = ZendevioLanguage.GetLanguageString("PostStatus", "Post Status")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property PostStatus_Visible() As Boolean
    Get
      ' Hide and Show override the zero test.
      Select Case UserCodeCheckVisibility("PostStatus")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' A value of 0 counts as empty and hides the field in Detail view.
              If PostStatus = 0 Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      ' Unhandled visibility values hide the field.
      Return False
    End Get
  End Property
  Public ReadOnly Property PostStatus_ToolTip() As String
    Get
      Dim Result As String = UserDefinedToolTip("PostStatus")
      ' A Nothing or empty tooltip uses the default text.
      If Result = "" Then
        Result = "Enter PostStatus"
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property RacyClassificationScore_Formatted() As String
    Get
      ' The text starts empty, but the default path always replaces it with the score's text.
      Dim sFormatted As String = ""
      If Not UserGetFormattedValue("RacyClassificationScore", sFormatted) Then
        ' This uses the current culture for the decimal separator, so 0.5 may show as "0,5".
        sFormatted = $"{RacyClassificationScore}"
      End If
      ' Worked example: in design mode the score is 1, so this returns "1" unless a user format
      ' applies.
      Return sFormatted
    End Get
  End Property
  <VSEditor("tblZendevioPost", "RacyClassificationScore")>
  Public Property RacyClassificationScore As Single
    Get
      ' A Single starts at 0.
      Dim Result As Single
      If Bootstrapper.IsDesignMode Then
        ' The nonzero sample keeps the field visible in Detail view while designing.
        Result = 1
      ElseIf IsNotNothing(ItemModel) Then
        ' The model's score is returned without rounding.
        Result = ItemModel.RacyClassificationScore
      Else
        ' With no model this yields 0, so the formatted text is "0" and Detail view hides the
        ' field.
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As Single)
      If IsNotNothing(ItemModel) Then
        ' The old score is kept for PropertyModified.
        Dim OldValue As Single = ItemModel.RacyClassificationScore
        If ChangePropertyValue(ItemModel.RacyClassificationScore, value, "RacyClassificationScore") Then
          ' The value and its formatted text are announced together because the text is derived
          ' from it.
          RaisePropertyChanged("RacyClassificationScore")
          RaisePropertyChanged("RacyClassificationScore_Formatted")
        End If
        ' The model is flagged even when the same score was assigned.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        ' PropertyModified runs after the flags are set.
        PropertyModified("RacyClassificationScore", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property RacyClassificationScore_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("RacyClassificationScore", Result) Then
        ' Worked example: with no user label, the key "RacyClassificationScore" and the fallback
        ' "Racy Classification Score" are used.
        Result = ZendevioLanguage.GetLanguageString("RacyClassificationScore", "Racy Classification Score")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property RacyClassificationScore_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("RacyClassificationScore")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' This is an exact Single comparison, so only a score of exactly 0 hides the field.
              If RacyClassificationScore = 0.0 Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      ' Any unhandled visibility value hides the field.
      Return False
    End Get
  End Property
  Public ReadOnly Property RacyClassificationScore_ToolTip() As String
    Get
      Dim Result As String = UserDefinedToolTip("RacyClassificationScore")
      ' A Nothing or empty tooltip falls back to the default.
      If Result = "" Then
        Result = "Enter RacyClassificationScore"
      End If
      Return Result
    End Get
  End Property
  <VSEditor("tblZendevioPost", "Rating1Cnt")>
  Public Property Rating1Cnt As Integer
    Get
      ' An Integer starts at 0.
      Dim Result As Integer
      If Bootstrapper.IsDesignMode Then
        Result = 1
      ElseIf IsNotNothing(ItemModel) Then
        ' The count is returned as stored, and nothing here relates it to the other rating counts.
        Result = ItemModel.Rating1Cnt
      Else
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As Integer)
      If IsNotNothing(ItemModel) Then
        ' The old count is kept for PropertyModified.
        Dim OldValue As Integer = ItemModel.Rating1Cnt
        If ChangePropertyValue(ItemModel.Rating1Cnt, value, "Rating1Cnt") Then
          RaisePropertyChanged("Rating1Cnt")
        End If
        ' The model is flagged even when the count did not change.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("Rating1Cnt", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property Rating1Cnt_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("Rating1Cnt", Result) Then
        ' Worked example: with no user label, the key "Rating1Cnt" and the fallback "Rating 1Cnt"
        ' go to GetLanguageString.
        Result = ZendevioLanguage.GetLanguageString("Rating1Cnt", "Rating 1Cnt")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property Rating1Cnt_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Rating1Cnt")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' A count of 0 hides the field in Detail view. The same rule applies to the other
              ' rating counts.
              If Rating1Cnt = 0 Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      ' Unhandled visibility values hide the field.
      Return False
    End Get
  End Property
  Public ReadOnly Property Rating1Cnt_ToolTip() As String
    Get
      Dim Result As String = UserDefinedToolTip("Rating1Cnt")
      If Result = "" Then
        Result = "Enter Rating1Cnt"
      End If
      Return Result
    End Get
  End Property
  <VSEditor("tblZendevioPost", "Rating2Cnt")>
  Public Property Rating2Cnt As Integer
    Get
      Dim Result As Integer
      If Bootstrapper.IsDesignMode Then
        ' The sample of 1 keeps the field visible in Detail view while designing, as for the other
        ' rating counts.
        Result = 1
      ElseIf IsNotNothing(ItemModel) Then
        Result = ItemModel.Rating2Cnt
      Else
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As Integer)
      If IsNotNothing(ItemModel) Then
        Dim OldValue As Integer = ItemModel.Rating2Cnt
        ' ChangePropertyValue decides whether the value and notification change. The flags below
        ' are set either way.
        If ChangePropertyValue(ItemModel.Rating2Cnt, value, "Rating2Cnt") Then
          RaisePropertyChanged("Rating2Cnt")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("Rating2Cnt", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property Rating2Cnt_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("Rating2Cnt", Result) Then
        ' The fallback label is "Rating 2Cnt" when neither a user label nor a translation replaces
        ' it.
        Result = ZendevioLanguage.GetLanguageString("Rating2Cnt", "Rating 2Cnt")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property Rating2Cnt_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Rating2Cnt")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' A count of 0, including the 0 returned when no model is loaded, hides this field
              ' in Detail view.
              If Rating2Cnt = 0 Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property Rating2Cnt_ToolTip() As String
    Get
      Dim Result As String = UserDefinedToolTip("Rating2Cnt")
      If Result = "" Then
        Result = "Enter Rating2Cnt"
      End If
      Return Result
    End Get
  End Property
  <VSEditor("tblZendevioPost", "Rating3Cnt")>
  Public Property Rating3Cnt As Integer
    Get
      Dim Result As Integer
      If Bootstrapper.IsDesignMode Then
        Result = 1
      ElseIf IsNotNothing(ItemModel) Then
        Result = ItemModel.Rating3Cnt
      Else
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As Integer)
      If IsNotNothing(ItemModel) Then
        Dim OldValue As Integer = ItemModel.Rating3Cnt
        ' The old count is kept before the model changes.
        If ChangePropertyValue(ItemModel.Rating3Cnt, value, "Rating3Cnt") Then
          RaisePropertyChanged("Rating3Cnt")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("Rating3Cnt", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property Rating3Cnt_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("Rating3Cnt", Result) Then
        ' The fallback label is "Rating 3Cnt".
        Result = ZendevioLanguage.GetLanguageString("Rating3Cnt", "Rating 3Cnt")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property Rating3Cnt_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Rating3Cnt")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' Zero hides the field in Detail view, and any other count shows it.
              If Rating3Cnt = 0 Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property Rating3Cnt_ToolTip() As String
    Get
      Dim Result As String = UserDefinedToolTip("Rating3Cnt")
      If Result = "" Then
        Result = "Enter Rating3Cnt"
      End If
      Return Result
    End Get
  End Property
  <VSEditor("tblZendevioPost", "Rating4Cnt")>
  Public Property Rating4Cnt As Integer
    Get
      Dim Result As Integer
      If Bootstrapper.IsDesignMode Then
        Result = 1
      ElseIf IsNotNothing(ItemModel) Then
        Result = ItemModel.Rating4Cnt
      Else
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As Integer)
      If IsNotNothing(ItemModel) Then
        Dim OldValue As Integer = ItemModel.Rating4Cnt
        ' Only the count is announced when ChangePropertyValue reports a change.
        If ChangePropertyValue(ItemModel.Rating4Cnt, value, "Rating4Cnt") Then
          RaisePropertyChanged("Rating4Cnt")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("Rating4Cnt", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property Rating4Cnt_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("Rating4Cnt", Result) Then
        ' The fallback label is "Rating 4Cnt".
        Result = ZendevioLanguage.GetLanguageString("Rating4Cnt", "Rating 4Cnt")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property Rating4Cnt_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Rating4Cnt")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' Zero hides the field in Detail view, and any other count shows it.
              If Rating4Cnt = 0 Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property Rating4Cnt_ToolTip() As String
    Get
      Dim Result As String = UserDefinedToolTip("Rating4Cnt")
      If Result = "" Then
        Result = "Enter Rating4Cnt"
      End If
      Return Result
    End Get
  End Property
  <VSEditor("tblZendevioPost", "Rating5Cnt")>
  Public Property Rating5Cnt As Integer
    Get
      Dim Result As Integer
      If Bootstrapper.IsDesignMode Then
        Result = 1
      ElseIf IsNotNothing(ItemModel) Then
        Result = ItemModel.Rating5Cnt
      Else
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As Integer)
      If IsNotNothing(ItemModel) Then
        Dim OldValue As Integer = ItemModel.Rating5Cnt
        ' Only the count is announced when ChangePropertyValue reports a change.
        If ChangePropertyValue(ItemModel.Rating5Cnt, value, "Rating5Cnt") Then
          RaisePropertyChanged("Rating5Cnt")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("Rating5Cnt", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property Rating5Cnt_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("Rating5Cnt", Result) Then
        ' The fallback label is "Rating 5Cnt".
        Result = ZendevioLanguage.GetLanguageString("Rating5Cnt", "Rating 5Cnt")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property Rating5Cnt_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Rating5Cnt")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' Zero hides the field in Detail view, and any other count shows it.
              If Rating5Cnt = 0 Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property Rating5Cnt_ToolTip() As String
    Get
      Dim Result As String = UserDefinedToolTip("Rating5Cnt")
      If Result = "" Then
        Result = "Enter Rating5Cnt"
      End If
      Return Result
    End Get
  End Property
  <VSEditor("tblZendevioPost", "RepliesCnt")>
  Public Property RepliesCnt As Integer
    Get
      Dim Result As Integer
      If Bootstrapper.IsDesignMode Then
        ' The nonzero sample keeps the field visible in Detail view while designing.
        Result = 1
      ElseIf IsNotNothing(ItemModel) Then
        Result = ItemModel.RepliesCnt
      Else
        ' Worked example: with no model this returns 0, so the field hides in Detail view under
        ' MasterDetail.
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As Integer)
      If IsNotNothing(ItemModel) Then
        ' The old count is kept for PropertyModified.
        Dim OldValue As Integer = ItemModel.RepliesCnt
        If ChangePropertyValue(ItemModel.RepliesCnt, value, "RepliesCnt") Then
          RaisePropertyChanged("RepliesCnt")
        End If
        ' The model is flagged even when the count did not change.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("RepliesCnt", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property RepliesCnt_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("RepliesCnt", Result) Then
        ' Worked example: with no user label, the key "RepliesCnt" and the fallback "Replies Cnt"
        ' are used.
        Result = ZendevioLanguage.GetLanguageString("RepliesCnt", "Replies Cnt")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property RepliesCnt_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("RepliesCnt")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' A count of 0 hides the field in Detail view.
              If RepliesCnt = 0 Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      ' Any unhandled visibility value hides the field.
      Return False
    End Get
  End Property
  Public ReadOnly Property RepliesCnt_ToolTip() As String
    Get
      Dim Result As String = UserDefinedToolTip("RepliesCnt")
      If Result = "" Then
        Result = "Enter RepliesCnt"
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property ReplyPostDateTime_Formatted() As String
    Get
      ' The text starts empty, and a missing date keeps it empty.
      Dim sFormatted As String = ""
      If Not UserGetFormattedValue("ReplyPostDateTime", sFormatted) Then
        If ReplyPostDateTime.HasValue Then
          ' The month name follows CurrentUICulture and the year has two digits. A missing date
          ' yields "".
          sFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReplyPostDateTime)
        End If
      End If
      ' A user-supplied format is returned as given, even when the date is missing.
      Return sFormatted
    End Get
  End Property
  <VSEditor("tblZendevioPost", "ReplyPostDateTime")>
  Public Property ReplyPostDateTime As Date?
    Get
      ' A Date? starts as Nothing.
      Dim Result As Date?
      If Bootstrapper.IsDesignMode Then
        Result = "01-Jan-2000"
      ElseIf IsNotNothing(ItemModel) Then
        ' The two branches together return exactly the model's nullable date.
        If ItemModel.ReplyPostDateTime.HasValue Then
          Result = ItemModel.ReplyPostDateTime
        Else
          Result = Nothing
        End If
      Else
        ' With no model the date is missing, so IsChecked reads False and the formatted text is
        ' "".
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As Date?)
      If IsNotNothing(ItemModel) Then
        ' The previous date may be Nothing and is kept for PropertyModified.
        Dim OldValue As Date? = ItemModel.ReplyPostDateTime
        If ChangePropertyValue(ItemModel.ReplyPostDateTime, value, "ReplyPostDateTime") Then
          ' The value, its formatted text and its visibility all depend on this date, so all three
          ' are announced together.
          RaisePropertyChanged("ReplyPostDateTime")
          RaisePropertyChanged("ReplyPostDateTime_Formatted")
          RaisePropertyChanged("ReplyPostDateTime_Visible")
        End If
        ' The model is flagged even when the date did not change.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("ReplyPostDateTime", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property ReplyPostDateTime_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("ReplyPostDateTime", Result) Then
        ' Worked example: with no user label, the key "ReplyPostDateTime" and the fallback "Reply
        ' Post Date Time" are used.
        Result = ZendevioLanguage.GetLanguageString("ReplyPostDateTime", "Reply Post Date Time")
      End If
      Return Result
    End Get
  End Property
  Public Property ReplyPostDateTime_IsChecked() As Boolean
    Get
      Return ReplyPostDateTime.HasValue
    End Get
    Set(value As Boolean)
      ' The previous state comes from the getter before the date is changed.
      Dim OldValue As Boolean = ReplyPostDateTime.HasValue
      If value = False Then
        ' Clearing goes through the date setter, which also flags the row when a model is loaded.
        ReplyPostDateTime = Nothing
      Else
        ' Checking stores today's local date at midnight, and unchecking clears the date.
        ReplyPostDateTime = Date.Now.Date
      End If
      RaisePropertyChanged("ReplyPostDateTime_IsChecked")
      RaisePropertyChanged("ReplyPostDateTime_Visible")
      ' This runs even without a model, because it is outside any model check.
      PropertyModified("ReplyPostDateTime_IsChecked", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property ReplyPostDateTime_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ReplyPostDateTime")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' A missing date hides the field in Detail view.
              If ReplyPostDateTime.HasValue = False Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      ' Unhandled visibility values hide the field.
      Return False
    End Get
  End Property
  Public ReadOnly Property ReplyPostDateTime_ToolTip() As String
    Get
      ' The lookup uses the "PostDateTime" key, so this field shares whatever tooltip is defined
      ' for PostDateTime.
      Dim Result As String = UserDefinedToolTip("PostDateTime")
      ' The default text names PostDateTime, matching the borrowed key.
      If Result = "" Then
        Result = "Enter PostDateTime"
      End If
      Return Result
    End Get
  End Property
  <VSEditor("tblZendevioPost", "ReplyZendevioID")>
  Public Property ReplyZendevioID As Guid?
    Get
      ' A Guid? starts as Nothing.
      Dim Result As Guid?
      If Bootstrapper.IsDesignMode Then
        Result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf IsNotNothing(ItemModel) Then
        ' The two branches together return exactly the model's nullable key.
        If ItemModel.ReplyZendevioID.HasValue Then
          Result = ItemModel.ReplyZendevioID
        Else
          Result = Nothing
        End If
      Else
        ' With no model this returns Nothing, so IsChecked reads False.
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As Guid?)
      If IsNotNothing(ItemModel) Then
        ' The old key may be Nothing and is kept for PropertyModified.
        Dim OldValue As Guid? = ItemModel.ReplyZendevioID
        If ChangePropertyValue(ItemModel.ReplyZendevioID, value, "ReplyZendevioID") Then
          ' The value and its visibility are announced, since Detail view hides a missing key.
          RaisePropertyChanged("ReplyZendevioID")
          RaisePropertyChanged("ReplyZendevioID_Visible")
        End If
        ' The model is flagged even when the key did not change.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("ReplyZendevioID", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property ReplyZendevioID_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("ReplyZendevioID", Result) Then
        ' Worked example: with no user label, the key "ReplyZendevioID" and the fallback "Reply
        ' Zendevio ID" are used.
        Result = ZendevioLanguage.GetLanguageString("ReplyZendevioID", "Reply Zendevio ID")
      End If
      Return Result
    End Get
  End Property
  Public Property ReplyZendevioID_IsChecked() As Boolean
    Get
      ' The checked state is derived from HasValue alone.
      Return ReplyZendevioID.HasValue
    End Get
    Set(value As Boolean)
      ' The previous state is read through the getter, so it is False with no model.
      Dim OldValue As Boolean = ReplyZendevioID.HasValue
      If value = False Then
        ' Unchecking clears the key through the ReplyZendevioID setter when a model is loaded.
        ReplyZendevioID = Nothing
      Else
        ReplyZendevioID = Nothing
      End If
      RaisePropertyChanged("ReplyZendevioID_IsChecked")
      RaisePropertyChanged("ReplyZendevioID_Visible")
      ' This runs even without a model, because it is outside any model check.
      PropertyModified("ReplyZendevioID_IsChecked", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property ReplyZendevioID_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ReplyZendevioID")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' A missing value hides the field in Detail view.
              If ReplyZendevioID.HasValue = False Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      ' Any unhandled visibility value hides the field.
      Return False
    End Get
  End Property
  Public ReadOnly Property ReplyZendevioID_ToolTip() As String
    Get
      ' The lookup uses the "ZendevioID" key, so this field shares whatever tooltip is defined for
      ' ZendevioID.
      Dim Result As String = UserDefinedToolTip("ZendevioID")
      If Result = "" Then
        ' The default text names ZendevioID, matching the borrowed key.
        Result = "Enter ZendevioID"
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property ReportDateTime_Formatted() As String
    Get
      ' The text starts empty, and a missing date keeps it empty.
      Dim sFormatted As String = ""
      If Not UserGetFormattedValue("ReportDateTime", sFormatted) Then
        If ReportDateTime.HasValue Then
          ' The month name follows CurrentUICulture and the year has two digits. A missing date
          ' yields "".
          sFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReportDateTime)
        End If
      End If
      Return sFormatted
    End Get
  End Property
  <VSEditor("tblZendevioPost", "ReportDateTime")>
  Public Property ReportDateTime As Date?
    Get
      ' A Date? starts as Nothing.
      Dim Result As Date?
      If Bootstrapper.IsDesignMode Then
        Result = "01-Jan-2000"
      ElseIf IsNotNothing(ItemModel) Then
        ' The two branches together return exactly the model's nullable date.
        If ItemModel.ReportDateTime.HasValue Then
          Result = ItemModel.ReportDateTime
        Else
          Result = Nothing
        End If
      Else
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As Date?)
      If IsNotNothing(ItemModel) Then
        ' The previous date may be Nothing and is kept for PropertyModified.
        Dim OldValue As Date? = ItemModel.ReportDateTime
        If ChangePropertyValue(ItemModel.ReportDateTime, value, "ReportDateTime") Then
          ' The value, formatted text and visibility are announced together, since all three
          ' depend on this date.
          RaisePropertyChanged("ReportDateTime")
          RaisePropertyChanged("ReportDateTime_Formatted")
          RaisePropertyChanged("ReportDateTime_Visible")
        End If
        ' The model is flagged even when the same date was assigned.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("ReportDateTime", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property ReportDateTime_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("ReportDateTime", Result) Then
        ' Worked example: with no user label, the key "ReportDateTime" and the fallback "Report
        ' Date Time" are used.
        Result = ZendevioLanguage.GetLanguageString("ReportDateTime", "Report Date Time")
      End If
      Return Result
    End Get
  End Property
  Public Property ReportDateTime_IsChecked() As Boolean
    Get
      Return ReportDateTime.HasValue
    End Get
    Set(value As Boolean)
      ' The previous state is read through the getter before any change.
      Dim OldValue As Boolean = ReportDateTime.HasValue
      If value = False Then
        ' Clearing goes through the date setter, so its own flags and notifications run when a
        ' model is loaded.
        ReportDateTime = Nothing
      Else
        ' Checking stores today's local date at midnight, and unchecking clears the date.
        ReportDateTime = Date.Now.Date
      End If
      RaisePropertyChanged("ReportDateTime_IsChecked")
      RaisePropertyChanged("ReportDateTime_Visible")
      ' This runs even without a model, because it is outside any model check.
      PropertyModified("ReportDateTime_IsChecked", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property ReportDateTime_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ReportDateTime")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' A missing date hides the field in Detail view.
              If ReportDateTime.HasValue = False Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      ' Unhandled visibility values hide the field.
      Return False
    End Get
  End Property
  Public ReadOnly Property ReportDateTime_ToolTip() As String
    Get
      Dim Result As String = UserDefinedToolTip("ReportDateTime")
      If Result = "" Then
        Result = "Enter ReportDateTime"
      End If
      Return Result
    End Get
  End Property
  ''' <summary>
  ''' MaxLength 255 is declared in the attribute only. The setter does not trim or check the length.
  ''' </summary>
  <VSEditor("tblZendevioPost", "ReportDsc", MaxLength:=255)>
  Public Property ReportDsc As String
    Get
      ' Result is assigned on every branch.
      Dim Result As String
      If Bootstrapper.IsDesignMode Then
        Result = "(ReportDsc Value)"
      ElseIf IsNotNothing(ItemModel) Then
        ' The description is returned as stored, whatever its length.
        Result = ItemModel.ReportDsc
      Else
        ' With no model this returns Nothing, which the Detail view treats like "".
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As String)
      ' A Nothing value is ignored entirely, so clearing needs "".
      If value IsNot Nothing AndAlso IsNotNothing(ItemModel) Then
        ' The old text may be Nothing and is kept for PropertyModified.
        Dim OldValue As String = ItemModel.ReportDsc
        If ChangePropertyValue(ItemModel.ReportDsc, value, "ReportDsc") Then
          ' Only the value is announced, and its visibility is not announced here.
          RaisePropertyChanged("ReportDsc")
        End If
        ' The model is flagged even when the text did not change.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("ReportDsc", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property ReportDsc_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("ReportDsc", Result) Then
        ' The fallback label is "Report", not a spaced copy of the key like most fields.
        Result = ZendevioLanguage.GetLanguageString("ReportDsc", "Report")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property ReportDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ReportDsc")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' Nothing or "" hides the field in Detail view.
              If ReportDsc = "" Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      ' Unhandled visibility values hide the field.
      Return False
    End Get
  End Property
  Public ReadOnly Property ReportDsc_ToolTip() As String
    Get
      Dim Result As String = UserDefinedToolTip("ReportDsc")
      If Result = "" Then
        Result = "Enter ReportDsc"
      End If
      Return Result
    End Get
  End Property
  <VSEditor("tblZendevioPost", "ReportedBy")>
  Public Property ReportedBy As Guid?
    Get
      ' A Guid? starts as Nothing.
      Dim Result As Guid?
      If Bootstrapper.IsDesignMode Then
        Result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf IsNotNothing(ItemModel) Then
        ' The two branches together return exactly the model's nullable key.
        If ItemModel.ReportedBy.HasValue Then
          Result = ItemModel.ReportedBy
        Else
          Result = Nothing
        End If
      Else
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As Guid?)
      If IsNotNothing(ItemModel) Then
        ' The old key may be Nothing and is kept for PropertyModified.
        Dim OldValue As Guid? = ItemModel.ReportedBy
        If ChangePropertyValue(ItemModel.ReportedBy, value, "ReportedBy") Then
          ' The value and its visibility are announced, since Detail view hides a missing key.
          RaisePropertyChanged("ReportedBy")
          RaisePropertyChanged("ReportedBy_Visible")
        End If
        ' The model is flagged even when the key did not change.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("ReportedBy", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property ReportedBy_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("ReportedBy", Result) Then
        ' Worked example: with no user label, the key "ReportedBy" and the fallback "Reported By"
        ' are used.
        Result = ZendevioLanguage.GetLanguageString("ReportedBy", "Reported By")
      End If
      Return Result
    End Get
  End Property
  Public Property ReportedBy_IsChecked() As Boolean
    Get
      ' The checked state is derived from HasValue alone.
      Return ReportedBy.HasValue
    End Get
    Set(value As Boolean)
      ' The previous state is read through the getter, so it is False with no model.
      Dim OldValue As Boolean = ReportedBy.HasValue
      If value = False Then
        ' Unchecking clears the key through the ReportedBy setter when a model is loaded.
        ReportedBy = Nothing
      Else
        ReportedBy = Nothing
      End If
      RaisePropertyChanged("ReportedBy_IsChecked")
      RaisePropertyChanged("ReportedBy_Visible")
      ' This runs even without a model, because it is outside any model check.
      PropertyModified("ReportedBy_IsChecked", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property ReportedBy_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ReportedBy")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' A missing value hides the field in Detail view.
              If ReportedBy.HasValue = False Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      ' Unhandled visibility values hide the field.
      Return False
    End Get
  End Property
  Public ReadOnly Property ReportedBy_ToolTip() As String
    Get
      Dim Result As String = UserDefinedToolTip("ReportedBy")
      If Result = "" Then
        Result = "Enter ReportedBy"
      End If
      Return Result
    End Get
  End Property
  <VSEditor("tblZendevioPost", "ReportReviewComments", MaxLength:=255)>
  Public Property ReportReviewComments As String
    Get
      ' Result is assigned on every branch.
      Dim Result As String
      If Bootstrapper.IsDesignMode Then
        Result = "(ReportReviewComments Value)"
      ElseIf IsNotNothing(ItemModel) Then
        ' The comments are returned as stored. The declared MaxLength of 255 is not applied here.
        Result = ItemModel.ReportReviewComments
      Else
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As String)
      ' A Nothing value is ignored entirely, so clearing needs "".
      If value IsNot Nothing AndAlso IsNotNothing(ItemModel) Then
        ' The old text may be Nothing and is kept for PropertyModified.
        Dim OldValue As String = ItemModel.ReportReviewComments
        If ChangePropertyValue(ItemModel.ReportReviewComments, value, "ReportReviewComments") Then
          ' Only the value is announced.
          RaisePropertyChanged("ReportReviewComments")
        End If
        ' The model is flagged even when the text did not change.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("ReportReviewComments", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property ReportReviewComments_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("ReportReviewComments", Result) Then
        ' Worked example: with no user label, the key "ReportReviewComments" and the fallback
        ' "Report Review Comments" are used.
        Result = ZendevioLanguage.GetLanguageString("ReportReviewComments", "Report Review Comments")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property ReportReviewComments_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ReportReviewComments")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' Nothing or "" hides the field in Detail view.
              If ReportReviewComments = "" Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      ' Unhandled visibility values hide the field.
      Return False
    End Get
  End Property
  Public ReadOnly Property ReportReviewComments_ToolTip() As String
    Get
      Dim Result As String = UserDefinedToolTip("ReportReviewComments")
      If Result = "" Then
        Result = "Enter ReportReviewComments"
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property ReportReviewedDateTime_Formatted() As String
    Get
      ' The text starts empty, and a missing date keeps it empty.
      Dim sFormatted As String = ""
      If Not UserGetFormattedValue("ReportReviewedDateTime", sFormatted) Then
        If ReportReviewedDateTime.HasValue Then
          ' The month name follows CurrentUICulture and the year has two digits. A missing date
          ' yields "".
          sFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReportReviewedDateTime)
        End If
      End If
      Return sFormatted
    End Get
  End Property
  <VSEditor("tblZendevioPost", "ReportReviewedDateTime")>
  Public Property ReportReviewedDateTime As Date?
    Get
      ' A Date? starts as Nothing.
      Dim Result As Date?
      If Bootstrapper.IsDesignMode Then
        Result = "01-Jan-2000"
      ElseIf IsNotNothing(ItemModel) Then
        ' The two branches together return exactly the model's nullable date.
        If ItemModel.ReportReviewedDateTime.HasValue Then
          Result = ItemModel.ReportReviewedDateTime
        Else
          Result = Nothing
        End If
      Else
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As Date?)
      If IsNotNothing(ItemModel) Then
        ' The previous date may be Nothing and is kept for PropertyModified.
        Dim OldValue As Date? = ItemModel.ReportReviewedDateTime
        If ChangePropertyValue(ItemModel.ReportReviewedDateTime, value, "ReportReviewedDateTime") Then
          ' The value, formatted text and visibility are announced together, since all three
          ' depend on this date.
          RaisePropertyChanged("ReportReviewedDateTime")
          RaisePropertyChanged("ReportReviewedDateTime_Formatted")
          RaisePropertyChanged("ReportReviewedDateTime_Visible")
        End If
        ' The model is flagged even when the same date was assigned.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("ReportReviewedDateTime", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property ReportReviewedDateTime_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("ReportReviewedDateTime", Result) Then
        ' Worked example: with no user label, the key "ReportReviewedDateTime" and the fallback
        ' "Report Reviewed Date Time" are used.
        Result = ZendevioLanguage.GetLanguageString("ReportReviewedDateTime", "Report Reviewed Date Time")
      End If
      Return Result
    End Get
  End Property
  Public Property ReportReviewedDateTime_IsChecked() As Boolean
    Get
      Return ReportReviewedDateTime.HasValue
    End Get
    Set(value As Boolean)
      ' The previous state is read through the getter before any change.
      Dim OldValue As Boolean = ReportReviewedDateTime.HasValue
      If value = False Then
        ' Clearing goes through the date setter, so its flags and notifications run when a model
        ' is loaded.
        ReportReviewedDateTime = Nothing
      Else
        ' Checking stores today's local date at midnight, and unchecking clears the date.
        ReportReviewedDateTime = Date.Now.Date
      End If
      RaisePropertyChanged("ReportReviewedDateTime_IsChecked")
      RaisePropertyChanged("ReportReviewedDateTime_Visible")
      ' This runs even without a model, because it is outside any model check.
      PropertyModified("ReportReviewedDateTime_IsChecked", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property ReportReviewedDateTime_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ReportReviewedDateTime")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' A missing date hides the field in Detail view.
              If ReportReviewedDateTime.HasValue = False Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      ' Unhandled visibility values hide the field.
      Return False
    End Get
  End Property
  Public ReadOnly Property ReportReviewedDateTime_ToolTip() As String
    Get
      Dim Result As String = UserDefinedToolTip("ReportReviewedDateTime")
      If Result = "" Then
        Result = "Enter ReportReviewedDateTime"
      End If
      Return Result
    End Get
  End Property
  <VSEditor("tblZendevioPost", "ZendevioGroup")>
  Public Property ZendevioGroup As Guid?
    Get
      ' A Guid? starts as Nothing.
      Dim Result As Guid?
      If Bootstrapper.IsDesignMode Then
        Result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf IsNotNothing(ItemModel) Then
        ' The two branches together return exactly the model's nullable group key.
        If ItemModel.ZendevioGroup.HasValue Then
          Result = ItemModel.ZendevioGroup
        Else
          Result = Nothing
        End If
      Else
        ' With no model this returns Nothing, so IsChecked reads False and Detail view hides the
        ' field.
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As Guid?)
      If IsNotNothing(ItemModel) Then
        ' The old key may be Nothing and is kept for PropertyModified.
        Dim OldValue As Guid? = ItemModel.ZendevioGroup
        If ChangePropertyValue(ItemModel.ZendevioGroup, value, "ZendevioGroup") Then
          ' The value and its visibility are announced together.
          RaisePropertyChanged("ZendevioGroup")
          RaisePropertyChanged("ZendevioGroup_Visible")
        End If
        ' The model is flagged even when the key did not change.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("ZendevioGroup", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property ZendevioGroup_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("ZendevioGroup", Result) Then
        ' Worked example: with no user label, the key "ZendevioGroup" and the fallback "Zendevio
        ' Group" are used.
        Result = ZendevioLanguage.GetLanguageString("ZendevioGroup", "Zendevio Group")
      End If
      Return Result
    End Get
  End Property
  Public Property ZendevioGroup_IsChecked() As Boolean
    Get
      ' The checked state is derived from HasValue alone.
      Return ZendevioGroup.HasValue
    End Get
    Set(value As Boolean)
      ' The previous state is read through the getter, so it is False with no model.
      Dim OldValue As Boolean = ZendevioGroup.HasValue
      If value = False Then
        ' Unchecking clears the key through the ZendevioGroup setter when a model is loaded.
        ZendevioGroup = Nothing
      Else
        ZendevioGroup = Nothing
      End If
      RaisePropertyChanged("ZendevioGroup_IsChecked")
      RaisePropertyChanged("ZendevioGroup_Visible")
      ' This runs even without a model, because it is outside any model check.
      PropertyModified("ZendevioGroup_IsChecked", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property ZendevioGroup_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ZendevioGroup")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' A missing value hides the field in Detail view.
              If ZendevioGroup.HasValue = False Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      ' Unhandled visibility values hide the field.
      Return False
    End Get
  End Property
  Public ReadOnly Property ZendevioGroup_ToolTip() As String
    Get
      Dim Result As String = UserDefinedToolTip("ZendevioGroup")
      If Result = "" Then
        Result = "Enter ZendevioGroup"
      End If
      Return Result
    End Get
  End Property
  <VSEditor("tblZendevioPost", "ZendevioID")>
  Public Property ZendevioID As Guid
    Get
      Dim Result As Guid
      If Bootstrapper.IsDesignMode Then
        Result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf IsNotNothing(ItemModel) Then
        ' The key is returned as stored in the model.
        Result = ItemModel.ZendevioID
      Else
        ' Nothing assigned to a Guid gives its default value rather than a null, since this
        ' property is not nullable.
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As Guid)
      If IsNotNothing(ItemModel) Then
        ' The old key is captured before the model changes.
        Dim OldValue As Guid = ItemModel.ZendevioID
        If ChangePropertyValue(ItemModel.ZendevioID, value, "ZendevioID") Then
          ' Only the value is announced, since visibility does not depend on this key.
          RaisePropertyChanged("ZendevioID")
        End If
        ' The model is flagged even when the same key was assigned.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("ZendevioID", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property ZendevioID_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("ZendevioID", Result) Then
        Result = ZendevioLanguage.GetLanguageString("ZendevioID", "Zendevio ID")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property ZendevioID_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ZendevioID")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' Under MasterDetail both branches return True, so this field never hides for being
              ' empty. Only Hide or an unhandled visibility value hides it.
              Return True
            Case Else
              Return True
          End Select
      End Select
      ' Only values outside Hide, Show and MasterDetail reach this False.
      Return False
    End Get
  End Property
  Public ReadOnly Property ZendevioID_ToolTip() As String
    Get
      Dim Result As String = UserDefinedToolTip("ZendevioID")
      ' A Nothing or empty tooltip uses the default text, which the ReplyZendevioID tooltip also
      ' shows.
      If Result = "" Then
        Result = "Enter ZendevioID"
      End If
      Return Result
    End Get
  End Property
  ''' <summary>
  ''' Like LastReplyZendevioName, the attribute names tblZendevioContact and declares MaxLength 50,
  ''' and the setter below does not enforce that length.
  ''' </summary>
  <VSEditor("tblZendevioContact", "ZendevioName", MaxLength:=50)>
  Public Property ZendevioName As String
    Get
      Dim Result As String
      If Bootstrapper.IsDesignMode Then
        Result = "(ZendevioName Value)"
      ElseIf IsNotNothing(ItemModel) Then
        ' The name is returned as stored and may be Nothing.
        Result = ItemModel.ZendevioName
      Else
        ' With no model this returns Nothing, which the Detail view treats like "".
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As String)
      ' A Nothing value is ignored entirely, so clearing needs "".
      If value IsNot Nothing AndAlso IsNotNothing(ItemModel) Then
        ' The old name may be Nothing and is kept for PropertyModified.
        Dim OldValue As String = ItemModel.ZendevioName
        If ChangePropertyValue(ItemModel.ZendevioName, value, "ZendevioName") Then
          RaisePropertyChanged("ZendevioName")
          ' Visibility is announced because Detail view hides an empty name.
          RaisePropertyChanged("ZendevioName_Visible")
        End If
        ' The model is flagged even when the same name was assigned.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("ZendevioName", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property ZendevioName_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("ZendevioName", Result) Then
        ' Worked example: with no user label, the key "ZendevioName" and the fallback "Zendevio
        ' Name" are used.
        Result = ZendevioLanguage.GetLanguageString("ZendevioName", "Zendevio Name")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property ZendevioName_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ZendevioName")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' VB treats Nothing and "" alike here, so a row without a model hides this field in
              ' Detail view.
              If ZendevioName = "" Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property ZendevioName_ToolTip() As String
    Get
      ' Other name fields borrow this key, so a tooltip defined for ZendevioName shows on them
      ' too.
      Dim Result As String = UserDefinedToolTip("ZendevioName")
      If Result = "" Then
        Result = "Enter ZendevioName"
      End If
      Return Result
    End Get
  End Property
  <VSEditor("tblZendevioPost", "ZendevioPost")>
  Public Property ZendevioPost As Guid
    Get
      Dim Result As Guid
      If Bootstrapper.IsDesignMode Then
        Result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf IsNotNothing(ItemModel) Then
        ' The post key is returned as stored in the model.
        Result = ItemModel.ZendevioPost
      Else
        ' Nothing assigned to a Guid gives its default value rather than a null, since this
        ' property is not nullable.
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As Guid)
      If IsNotNothing(ItemModel) Then
        ' The old key is captured before the model changes.
        Dim OldValue As Guid = ItemModel.ZendevioPost
        If ChangePropertyValue(ItemModel.ZendevioPost, value, "ZendevioPost") Then
          ' Only the value is announced, since visibility does not depend on this key.
          RaisePropertyChanged("ZendevioPost")
        End If
        ' The model is flagged even when the same key was assigned.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("ZendevioPost", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property ZendevioPost_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("ZendevioPost", Result) Then
        ' Worked example: with no user label, the key "ZendevioPost" and the fallback "Zendevio
        ' Post" are used.
        Result = ZendevioLanguage.GetLanguageString("ZendevioPost", "Zendevio Post")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property ZendevioPost_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ZendevioPost")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' Under MasterDetail both branches return True, so this key field never hides for
              ' being empty.
              Return True
            Case Else
              Return True
          End Select
      End Select
      ' Only unhandled visibility values reach this False.
      Return False
    End Get
  End Property
  Public ReadOnly Property ZendevioPost_ToolTip() As String
    Get
      Dim Result As String = UserDefinedToolTip("ZendevioPost")
      If Result = "" Then
        Result = "Enter ZendevioPost"
      End If
      Return Result
    End Get
  End Property
  ''' <summary>
  ''' MaxLength 4000 is declared in the attribute only. The setter accepts any non-null string.
  ''' </summary>
  <VSEditor("tblZendevioPost", "ZendevioPostDetail", MaxLength:=4000)>
  Public Property ZendevioPostDetail As String
    Get
      Dim Result As String
      If Bootstrapper.IsDesignMode Then
        ' This placeholder appears only while designing.
        Result = "(ZendevioPostDetail Value)"
      ElseIf IsNotNothing(ItemModel) Then
        ' The detail text is returned as stored, whatever its length.
        Result = ItemModel.ZendevioPostDetail
      Else
        ' With no model this returns Nothing, which the Detail view treats as empty.
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As String)
      ' A Nothing value is ignored entirely, so clearing needs "".
      If value IsNot Nothing AndAlso IsNotNothing(ItemModel) Then
        ' The old text may be Nothing and is kept for PropertyModified.
        Dim OldValue As String = ItemModel.ZendevioPostDetail
        If ChangePropertyValue(ItemModel.ZendevioPostDetail, value, "ZendevioPostDetail") Then
          ' Only the value is announced, and its visibility is not announced here.
          RaisePropertyChanged("ZendevioPostDetail")
        End If
        ' The model is flagged even when the text did not change.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("ZendevioPostDetail", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property ZendevioPostDetail_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("ZendevioPostDetail", Result) Then
        ' Worked example: with no user label, the key "ZendevioPostDetail" and the fallback
        ' "Zendevio Post Detail" are used.
        Result = ZendevioLanguage.GetLanguageString("ZendevioPostDetail", "Zendevio Post Detail")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property ZendevioPostDetail_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ZendevioPostDetail")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' Nothing or "" hides the field in Detail view.
              If ZendevioPostDetail = "" Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      ' Unhandled visibility values hide the field.
      Return False
    End Get
  End Property
  Public ReadOnly Property ZendevioPostDetail_ToolTip() As String
    Get
      Dim Result As String = UserDefinedToolTip("ZendevioPostDetail")
      If Result = "" Then
        Result = "Enter ZendevioPostDetail"
      End If
      Return Result
    End Get
  End Property
  <VSEditor("tblZendevioPost", "ZendevioPostName", MaxLength:=100)>
  Public Property ZendevioPostName As String
    Get
      Dim Result As String
      If Bootstrapper.IsDesignMode Then
        Result = "(ZendevioPostName Value)"
      ElseIf IsNotNothing(ItemModel) Then
        ' The name is returned as stored. The declared MaxLength of 100 is not applied here.
        Result = ItemModel.ZendevioPostName
      Else
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As String)
      ' A Nothing value is ignored entirely, so clearing needs "".
      If value IsNot Nothing AndAlso IsNotNothing(ItemModel) Then
        ' The old name may be Nothing and is kept for PropertyModified.
        Dim OldValue As String = ItemModel.ZendevioPostName
        If ChangePropertyValue(ItemModel.ZendevioPostName, value, "ZendevioPostName") Then
          ' Only the value is announced.
          RaisePropertyChanged("ZendevioPostName")
        End If
        ' The model is flagged even when the same name was assigned.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("ZendevioPostName", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property ZendevioPostName_Label() As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("ZendevioPostName", Result) Then
        ' Worked example: with no user label, the key "ZendevioPostName" and the fallback
        ' "Zendevio Post Name" are used.
        Result = ZendevioLanguage.GetLanguageString("ZendevioPostName", "Zendevio Post Name")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property ZendevioPostName_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ZendevioPostName")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.MasterDetail
          Select Case ViewMode
            Case ViewModeEnum.Detail
              ' Nothing or "" hides the field in Detail view.
              If ZendevioPostName = "" Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      ' Unhandled visibility values hide the field.
      Return False
    End Get
  End Property
  Public ReadOnly Property ZendevioPostName_ToolTip() As String
    Get
      Dim Result As String = UserDefinedToolTip("ZendevioPostName")
      If Result = "" Then
        Result = "Enter ZendevioPostName"
      End If
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' This forwards to the collection's parent, so it only makes sense once the row has a parent
  ''' collection.
  ''' </summary>
  Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
      ' Without a parent collection this returns Nothing rather than throwing.
      If ParentCollection Is Nothing Then Return Nothing
      ' The row holds no updateable parent of its own. This asks the collection each time, so it
      ' follows whatever the collection reports.
      Return ParentCollection.ParentUpdateableViewModel
    End Get
  End Property
  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      ' Without a parent collection this returns Nothing rather than throwing.
      If ParentCollection Is Nothing Then Return Nothing
      ' Like the updateable parent, the container is looked up through the collection on each read
      ' and not cached on the row.
      Return ParentCollection.ParentContainerViewModel
    End Get
  End Property
  Public Sub New(ParentCollection As ZendevioPost_SelectByGroupViewModelCollection, Attach As Boolean)
    ' In design mode ParentListCollection is not assigned here and Attached keeps its default.
    ' ParentUpdateableViewModel and ParentContainerViewModel then depend on whatever
    ' ParentCollection returns.
    If Bootstrapper.IsDesignMode = False Then
      ' Assigning the base's collection first means the typed ParentCollection used on the next
      ' lines already returns this collection.
      ParentListCollection = ParentCollection
      ' Attached decides whether the field setters set the collection's Modified flag. A row built
      ' with Attach False still updates its own and its model's flags.
      Me.Attached = Attach
      If Attach Then
        ' Attaching registers the row in the collection's VmList before InitialiseViewModel runs.
        Me.ParentCollection.VmList.Add(Me)
      End If
    End If
    ' This is set in both modes, before InitialiseViewModel runs.
    ItemTypeDsc = "ZendevioPost_SelectByGroups"
    ' This runs in both modes and before any item model is set, since callers assign the model
    ' afterwards, as the design-mode factory below does.
    InitialiseViewModel()
  End Sub
  Public Shared ReadOnly Property ZendevioPost_SelectByGroupViewModel_DesignMode As ZendevioPost_SelectByGroupViewModel
    Get
      ' Outside design mode this attaches the new row to a fresh collection created only for this
      ' call.
      Dim NewVM As New ZendevioPost_SelectByGroupViewModel(New ZendevioPost_SelectByGroupViewModelCollection, True)
      ' The model is assigned after construction, so InitialiseViewModel has already run without
      ' one.
      NewVM.ItemModelBase = New ZendevioPost_SelectByGroupModel
      ' The row is returned with a fresh empty model, so in design mode the getters show samples,
      ' while outside design mode they read the model's defaults.
      Return NewVM
    End Get
  End Property
End Class
