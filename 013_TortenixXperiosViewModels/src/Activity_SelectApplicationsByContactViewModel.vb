' Wraps one typed item model of a list collection as a bindable view model. Each model field gets
' a property plus computed Label, Visible and ToolTip companions, and the date and nullable fields
' also get Formatted or IsChecked ones. Reads go straight to the model stored in ItemModelBase.
' Writes go through ChangePropertyValue, raise change notifications, then flag the model, the
' parent collection (only while attached) and this item as modified, and finally report the old
' value through PropertyModified. Labels, visibility, tooltips and formatted text each ask a user
' hook first and fall back to built-in rules, and design mode short-circuits reads to fixed sample
' values.
Option Strict On
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Models

''' <summary>
''' Each instance points at one parent collection through the inherited ParentListCollection. The
''' inherited Attached flag decides whether edits made here also mark that collection as modified.
''' </summary>
Public Class Activity_SelectApplicationsByContactViewModel
Inherits ListItemBaseViewModel

Public ReadOnly Property ParentCollection As Activity_SelectApplicationsByContactViewModelCollection
  Get
    ' DirectCast throws InvalidCastException if ParentListCollection holds another collection
    ' type, and it passes Nothing through unchanged. Items built in design mode have no parent
    ' link, so this returns Nothing for them and callers must be ready for that.
    Return DirectCast(ParentListCollection, Activity_SelectApplicationsByContactViewModelCollection)
  End Get
End Property

Public Property ItemModel As Models.Activity_SelectApplicationsByContactModel
  Get
    ' Every field property reads and writes through this typed view of ItemModelBase. It is
    ' Nothing until a model is assigned, which is why each getter and setter below tests it before
    ' touching a field.
    Return DirectCast(ItemModelBase, Models.Activity_SelectApplicationsByContactModel)
  End Get
  Set(value As Models.Activity_SelectApplicationsByContactModel)
    ' All field properties read whatever model is stored here, so assigning a different model
    ' switches the data behind every field at once.
    Me.ItemModelBase = value
  End Set
End Property


#Region " ActivityDsc "

''' <summary>
''' ActivityDsc
''' </summary>
''' <returns></returns>
<Tortenix.Core.VSEditor("", "ActivityDsc", MaxLength:=100)>
Public Property ActivityDsc() As String
  Get
    ' Design mode returns a fixed literal so a designer can render the text without a model. At
    ' run time a missing model yields Nothing, which the Visible rule below treats the same as an
    ' empty string.
    If Bootstrapper.IsDesignMode Then
      Return "(ActivityDsc Value)"
    Else
      If ItemModel IsNot Nothing Then
        Return ItemModel.ActivityDsc
      Else
        Return Nothing
      End If
    End If
  End Get
  Set(ByVal value As String)
    ' A Nothing value is ignored entirely, so this text can be set to "" but never back to Nothing
    ' through this setter. A missing model also turns the whole set into a no-op with no flags or
    ' notifications.
    If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
      ' The previous text is captured before ChangePropertyValue runs so PropertyModified can
      ' report it at the end. For example, changing "Old" to "New" reports "Old".
      Dim OldValue = ItemModel.ActivityDsc
      ' This call is the only place the setter hands value toward the model, and its Boolean
      ' result alone decides whether PropertyChanged fires. The modified bookkeeping after the If
      ' runs whether or not the value differed.
      If Me.ChangePropertyValue(ItemModel.ActivityDsc, value, "ActivityDsc") Then
        Me.RaisePropertyChanged("ActivityDsc")
      End If
      ' The model, then the parent collection (only while attached), then this item are flagged,
      ' so modified state shows at all three levels after any accepted set.
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      ' PropertyModified runs last, after every modified flag is set, with the property name and
      ' the value captured before the change.
      Me.PropertyModified(Of String)("ActivityDsc", OldValue, True)
    End If
  End Set
End Property

''' <summary>
''' ActivityDsc Label
''' </summary>
''' <returns></returns>
Public ReadOnly Property ActivityDsc_Label() As String
  Get
    Dim Result As String = ""
    ' The user hook gets the first chance to supply the label through Result. When it returns
    ' False the label is looked up by the property name with "Activity" as the English text, so
    ' label and property name differ for this field.
    If Not UserGetLabelDsc("ActivityDsc", Result) Then
      Result = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
    End If
    Return Result
  End Get
End Property

''' <summary>
''' ActivityDsc Visible
''' </summary>
''' <returns></returns>
Public ReadOnly Property ActivityDsc_Visible() As Boolean
  Get
    ' Hid and Vis from the user hook win outright and Def applies the built-in rule. Any other
    ' value falls through to the final Return False and hides the field.
    Select Case UserCodeCheckVisibility("ActivityDsc")
      Case TortenixCoreEnums.CheckVisibilityEnum.Hid
        Return False
      Case TortenixCoreEnums.CheckVisibilityEnum.Vis
        Return True
      Case TortenixCoreEnums.CheckVisibilityEnum.Def
        ' Outside View mode the Def rule shows the field even when it is empty.
        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          ' VB string equality treats Nothing as equal to "", so in View mode both a missing model
          ' and blank text hide the field. A description of "x" shows it.
          If ActivityDsc = "" Then
            Return False
          Else
            Return True
          End If
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

''' <summary>
''' ActivityDsc Tooltip
''' </summary>
''' <returns></returns>
Public ReadOnly Property ActivityDsc_ToolTip() As String
  Get
    ' VB "=" treats a Nothing result like "", so a hook that returns either one falls back to the
    ' fixed English prompt.
    Dim Result = UserDefinedToolTip("ActivityDsc")
    If Result = "" Then
      Result = "Enter ActivityDsc"
    End If
    Return Result
  End Get
End Property

#End Region

#Region " ActivityID "

''' <summary>
''' ActivityID
''' </summary>
''' <returns></returns>
<Tortenix.Core.VSEditor("", "ActivityID")>
Public Property ActivityID() As Guid
  Get
    ' Guid is a value type, so when the model is missing the Return Nothing below hands back the
    ' default Guid rather than a null reference. Design mode returns a fixed parsed Guid without
    ' touching any model.
    If Bootstrapper.IsDesignMode Then
      Return Guid.Parse("00000000-0000-0000-0000-000000000000")
    Else
      If ItemModel IsNot Nothing Then
        Return ItemModel.ActivityID
      Else
        Return Nothing
      End If
    End If
  End Get
  Set(ByVal value As Guid)
    ' There is no Nothing test on value because a Guid always holds one. Only a missing model
    ' makes this set a no-op.
    If ItemModel IsNot Nothing Then
      Dim OldValue = ItemModel.ActivityID
      ' Only ActivityID itself is re-announced. Its Visible companion does not depend on the
      ' value, so it needs no notification.
      If Me.ChangePropertyValue(ItemModel.ActivityID, value, "ActivityID") Then
        Me.RaisePropertyChanged("ActivityID")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      Me.PropertyModified(Of Guid)("ActivityID", OldValue, True)
    End If
  End Set
End Property

''' <summary>
''' ActivityID Label
''' </summary>
''' <returns></returns>
Public ReadOnly Property ActivityID_Label() As String
  Get
    Dim Result As String = ""
    ' Uses "Activity ID" as the English fallback text when the user hook supplies no label.
    If Not UserGetLabelDsc("ActivityID", Result) Then
      Result = XperiosLanguage.GetLanguageString("ActivityID", "Activity ID")
    End If
    Return Result
  End Get
End Property

''' <summary>
''' ActivityID Visible
''' </summary>
''' <returns></returns>
Public ReadOnly Property ActivityID_Visible() As Boolean
  Get
    Select Case UserCodeCheckVisibility("ActivityID")
      Case TortenixCoreEnums.CheckVisibilityEnum.Hid
        Return False
      Case TortenixCoreEnums.CheckVisibilityEnum.Vis
        Return True
      ' Under Def both View and edit modes show the field, so only a Hid result from the user hook
      ' can hide ActivityID.
      Case TortenixCoreEnums.CheckVisibilityEnum.Def
        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          Return True
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

''' <summary>
''' ActivityID Tooltip
''' </summary>
''' <returns></returns>
Public ReadOnly Property ActivityID_ToolTip() As String
  Get
    ' A blank or Nothing tooltip from the hook falls back to "Enter ActivityID".
    Dim Result = UserDefinedToolTip("ActivityID")
    If Result = "" Then
      Result = "Enter ActivityID"
    End If
    Return Result
  End Get
End Property

#End Region

#Region " ActivityStatus "

''' <summary>
''' ActivityStatus
''' </summary>
''' <returns></returns>
<Tortenix.Core.VSEditor("", "ActivityStatus", MaxLength:=1)>
Public Property ActivityStatus() As String
  Get
    ' Design mode shows a literal longer than one character, although the attribute declares
    ' MaxLength 1. At run time the model's text is returned unchanged, Nothing included.
    If Bootstrapper.IsDesignMode Then
      Return "(ActivityStatus Value)"
    Else
      If ItemModel IsNot Nothing Then
        Return ItemModel.ActivityStatus
      Else
        Return Nothing
      End If
    End If
  End Get
  Set(ByVal value As String)
    ' As with the other String setters, Nothing is dropped before any comparison, so a status can
    ' only be blanked to "".
    If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
      Dim OldValue = ItemModel.ActivityStatus
      ' The return value gates only the notification. The model, collection and item flags below
      ' are set even when the new status equals the old one.
      If Me.ChangePropertyValue(ItemModel.ActivityStatus, value, "ActivityStatus") Then
        Me.RaisePropertyChanged("ActivityStatus")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      Me.PropertyModified(Of String)("ActivityStatus", OldValue, True)
    End If
  End Set
End Property

''' <summary>
''' ActivityStatus Label
''' </summary>
''' <returns></returns>
Public ReadOnly Property ActivityStatus_Label() As String
  Get
    Dim Result As String = ""
    ' The hook may override the label, and otherwise "Activity Status" is the English text.
    If Not UserGetLabelDsc("ActivityStatus", Result) Then
      Result = XperiosLanguage.GetLanguageString("ActivityStatus", "Activity Status")
    End If
    Return Result
  End Get
End Property

''' <summary>
''' ActivityStatus Visible
''' </summary>
''' <returns></returns>
Public ReadOnly Property ActivityStatus_Visible() As Boolean
  Get
    Select Case UserCodeCheckVisibility("ActivityStatus")
      Case TortenixCoreEnums.CheckVisibilityEnum.Hid
        Return False
      Case TortenixCoreEnums.CheckVisibilityEnum.Vis
        Return True
      Case TortenixCoreEnums.CheckVisibilityEnum.Def
        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          ' In View mode a status of "" or Nothing hides the field, while any non-empty code such
          ' as "A" shows it.
          If ActivityStatus = "" Then
            Return False
          Else
            Return True
          End If
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

''' <summary>
''' ActivityStatus Tooltip
''' </summary>
''' <returns></returns>
Public ReadOnly Property ActivityStatus_ToolTip() As String
  Get
    ' The hook's tooltip wins unless it is blank or Nothing.
    Dim Result = UserDefinedToolTip("ActivityStatus")
    If Result = "" Then
      Result = "Enter ActivityStatus"
    End If
    Return Result
  End Get
End Property

#End Region

#Region " ApplicantsRequireApproval "

''' <summary>
''' ApplicantsRequireApproval
''' </summary>
''' <returns></returns>
<Tortenix.Core.VSEditor("", "ApplicantsRequireApproval")>
Public Property ApplicantsRequireApproval() As Integer
  Get
    ' Design mode shows 1. At run time a missing model returns Nothing, which VB converts to 0 for
    ' Integer, so a reader can't tell a missing model from a stored 0.
    If Bootstrapper.IsDesignMode Then
      Return 1
    Else
      If ItemModel IsNot Nothing Then
        Return ItemModel.ApplicantsRequireApproval
      Else
        Return Nothing
      End If
    End If
  End Get
  Set(ByVal value As Integer)
    ' An Integer is never Nothing, so the only guard is the model check. Setting 0 is an ordinary
    ' write.
    If ItemModel IsNot Nothing Then
      Dim OldValue = ItemModel.ApplicantsRequireApproval
      ' Only ApplicantsRequireApproval itself is re-announced on change. Its Visible value also
      ' depends on it (0 hides in View mode), yet no Visible notification is raised here.
      If Me.ChangePropertyValue(ItemModel.ApplicantsRequireApproval, value, "ApplicantsRequireApproval") Then
        Me.RaisePropertyChanged("ApplicantsRequireApproval")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      Me.PropertyModified(Of Integer)("ApplicantsRequireApproval", OldValue, True)
    End If
  End Set
End Property

''' <summary>
''' ApplicantsRequireApproval Label
''' </summary>
''' <returns></returns>
Public ReadOnly Property ApplicantsRequireApproval_Label() As String
  Get
    Dim Result As String = ""
    ' The fallback English text is "Applicants Require Approval".
    If Not UserGetLabelDsc("ApplicantsRequireApproval", Result) Then
      Result = XperiosLanguage.GetLanguageString("ApplicantsRequireApproval", "Applicants Require Approval")
    End If
    Return Result
  End Get
End Property

''' <summary>
''' ApplicantsRequireApproval Visible
''' </summary>
''' <returns></returns>
Public ReadOnly Property ApplicantsRequireApproval_Visible() As Boolean
  Get
    Select Case UserCodeCheckVisibility("ApplicantsRequireApproval")
      Case TortenixCoreEnums.CheckVisibilityEnum.Hid
        Return False
      Case TortenixCoreEnums.CheckVisibilityEnum.Vis
        Return True
      Case TortenixCoreEnums.CheckVisibilityEnum.Def
        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          ' Zero counts as empty, so in View mode 0 hides the field while any other value shows
          ' it, including negatives such as -1.
          If ApplicantsRequireApproval = 0 Then
            Return False
          Else
            Return True
          End If
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

''' <summary>
''' ApplicantsRequireApproval Tooltip
''' </summary>
''' <returns></returns>
Public ReadOnly Property ApplicantsRequireApproval_ToolTip() As String
  Get
    ' Falls back to the fixed prompt when the hook yields blank or Nothing.
    Dim Result = UserDefinedToolTip("ApplicantsRequireApproval")
    If Result = "" Then
      Result = "Enter ApplicantsRequireApproval"
    End If
    Return Result
  End Get
End Property

#End Region

#Region " ApplicationDateTime "

'''' <summary>
'''' ApplicationDateTime Formatted
'''' </summary>
'''' <returns></returns>
Public ReadOnly Property ApplicationDateTime_Formatted() As String
  Get
    ' The user formatter runs first and may fill Result. When it declines and no date is stored,
    ' the result stays "", which a bound label shows as blank.
    Dim Result As String = ""
    If Not UserGetFormattedValue("ApplicationDateTime", Result) Then
      If ApplicationDateTime.HasValue Then
        ' The pattern gives a two-digit day, the month abbreviation of the current UI culture and
        ' a two-digit year, separated by hyphens. Only the UI culture decides the month name, not
        ' the formatting culture.
        Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDateTime)
      End If
    End If
    Return Result
  End Get
End Property

''' <summary>
''' ApplicationDateTime
''' </summary>
''' <returns></returns>
<Tortenix.Core.VSEditor("", "ApplicationDateTime")>
Public Property ApplicationDateTime() As Date?
  Get
    ' Design mode shows a fixed date from CDate. At run time the model's nullable value is
    ' returned, and it is Nothing when no date is stored or there is no model.
    If Bootstrapper.IsDesignMode Then
      Return CDate("01-Jan-2000")
    Else
      If ItemModel IsNot Nothing Then
        If ItemModel.ApplicationDateTime.HasValue Then
          Return ItemModel.ApplicationDateTime
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End If
  End Get
  Set(ByVal value As Date?)
    ' Nothing is a legal value here because the field is nullable. Assigning Nothing clears the
    ' stored date and still goes through the full modified bookkeeping.
    If ItemModel IsNot Nothing Then
      Dim OldValue = ItemModel.ApplicationDateTime
      If Me.ChangePropertyValue(ItemModel.ApplicationDateTime, value, "ApplicationDateTime") Then
        ' Formatted and Visible have no storage of their own and are computed from this date, so
        ' they are re-announced together with it.
        Me.RaisePropertyChanged("ApplicationDateTime")
        Me.RaisePropertyChanged("ApplicationDateTime_Formatted")
        Me.RaisePropertyChanged("ApplicationDateTime_Visible")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      ' The captured old value is a Date? and may be Nothing when the date was previously unset.
      Me.PropertyModified(Of Date?)("ApplicationDateTime", OldValue, True)
    End If
  End Set
End Property

''' <summary>
''' ApplicationDateTime Label
''' </summary>
''' <returns></returns>
Public ReadOnly Property ApplicationDateTime_Label() As String
  Get
    Dim Result As String = ""
    If Not UserGetLabelDsc("ApplicationDateTime", Result) Then
      ' "Application Date Time" is the English fallback text for the label.
      Result = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
    End If
    Return Result
  End Get
End Property

''' <summary>
''' ApplicationDateTime Is Checked
''' </summary>
''' <returns></returns>
Public Property ApplicationDateTime_IsChecked() As Boolean
  Get
    ' The check state is not stored anywhere. It simply mirrors whether a date is present.
    Return ApplicationDateTime.HasValue
  End Get
  Set(ByVal value As Boolean)
    ' This is the checked state before the change. It is reported as a Boolean, not as the old
    ' date.
    Dim OldValue = ApplicationDateTime.HasValue
    If Not value Then
      ' Unchecking goes through the ApplicationDateTime setter, so the model is marked modified
      ' and the date's own notifications fire before the IsChecked ones below.
      ApplicationDateTime = Nothing
    Else
      ' Checking always stores today's date at midnight. Ticking an already checked box therefore
      ' replaces any existing date with today.
      ApplicationDateTime = Date.Now.Date
    End If
    ' These fire even when the date setter skipped the write for lack of a model. Listeners then
    ' reread a state that did not change.
    Me.RaisePropertyChanged("ApplicationDateTime_IsChecked")
    Me.RaisePropertyChanged("ApplicationDateTime_Visible")
    Me.PropertyModified(Of Boolean)("ApplicationDateTime_IsChecked", OldValue, True)
  End Set
End Property

''' <summary>
''' ApplicationDateTime Visible
''' </summary>
''' <returns></returns>
Public ReadOnly Property ApplicationDateTime_Visible() As Boolean
  Get
    Select Case UserCodeCheckVisibility("ApplicationDateTime")
      Case TortenixCoreEnums.CheckVisibilityEnum.Hid
        Return False
      Case TortenixCoreEnums.CheckVisibilityEnum.Vis
        Return True
      Case TortenixCoreEnums.CheckVisibilityEnum.Def
        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          ' A missing date hides the field only in View mode, and edit modes show it under Def
          ' either way.
          If Not ApplicationDateTime.HasValue Then
            Return False
          Else
            Return True
          End If
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

''' <summary>
''' ApplicationDateTime Tooltip
''' </summary>
''' <returns></returns>
Public ReadOnly Property ApplicationDateTime_ToolTip() As String
  Get
    ' The English prompt is used when the hook yields blank or Nothing.
    Dim Result = UserDefinedToolTip("ApplicationDateTime")
    If Result = "" Then
      Result = "Enter ApplicationDateTime"
    End If
    Return Result
  End Get
End Property

#End Region

#Region " ApplicationRef "

''' <summary>
''' ApplicationRef
''' </summary>
''' <returns></returns>
<Tortenix.Core.VSEditor("", "ApplicationRef", MaxLength:=20)>
Public Property ApplicationRef() As String
  Get
    ' Returns the reference text unchanged. Nothing means either no model or a model with no
    ' reference.
    If Bootstrapper.IsDesignMode Then
      Return "(ApplicationRef Value)"
    Else
      If ItemModel IsNot Nothing Then
        Return ItemModel.ApplicationRef
      Else
        Return Nothing
      End If
    End If
  End Get
  Set(ByVal value As String)
    ' Nothing is rejected before the model is touched, so the reference can only be emptied to "".
    If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
      Dim OldValue = ItemModel.ApplicationRef
      If Me.ChangePropertyValue(ItemModel.ApplicationRef, value, "ApplicationRef") Then
        Me.RaisePropertyChanged("ApplicationRef")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      ' The old reference is reported after the model, collection and item flags are set.
      Me.PropertyModified(Of String)("ApplicationRef", OldValue, True)
    End If
  End Set
End Property

''' <summary>
''' ApplicationRef Label
''' </summary>
''' <returns></returns>
Public ReadOnly Property ApplicationRef_Label() As String
  Get
    Dim Result As String = ""
    If Not UserGetLabelDsc("ApplicationRef", Result) Then
      ' "Application Ref" is the English fallback text.
      Result = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
    End If
    Return Result
  End Get
End Property

''' <summary>
''' ApplicationRef Visible
''' </summary>
''' <returns></returns>
Public ReadOnly Property ApplicationRef_Visible() As Boolean
  Get
    Select Case UserCodeCheckVisibility("ApplicationRef")
      Case TortenixCoreEnums.CheckVisibilityEnum.Hid
        Return False
      Case TortenixCoreEnums.CheckVisibilityEnum.Vis
        Return True
      Case TortenixCoreEnums.CheckVisibilityEnum.Def
        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          ' Blank or Nothing hides the reference in View mode, and any other text shows it.
          If ApplicationRef = "" Then
            Return False
          Else
            Return True
          End If
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

''' <summary>
''' ApplicationRef Tooltip
''' </summary>
''' <returns></returns>
Public ReadOnly Property ApplicationRef_ToolTip() As String
  Get
    ' The hook's tooltip wins unless it is blank or Nothing.
    Dim Result = UserDefinedToolTip("ApplicationRef")
    If Result = "" Then
      Result = "Enter ApplicationRef"
    End If
    Return Result
  End Get
End Property

#End Region

#Region " AssociatedHireID "

''' <summary>
''' AssociatedHireID
''' </summary>
''' <returns></returns>
<Tortenix.Core.VSEditor("", "AssociatedHireID")>
Public Property AssociatedHireID() As Guid?
  Get
    ' Nothing here means no associated hire is recorded. The getter returns the model's nullable
    ' value as is, and design mode returns a fixed parsed Guid.
    If Bootstrapper.IsDesignMode Then
      Return Guid.Parse("00000000-0000-0000-0000-000000000000")
    Else
      If ItemModel IsNot Nothing Then
        If ItemModel.AssociatedHireID.HasValue Then
          Return ItemModel.AssociatedHireID
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End If
  End Get
  Set(ByVal value As Guid?)
    ' Unlike the String setters this one accepts Nothing, which is how the ID is cleared, and the
    ' IsChecked setter relies on that.
    If ItemModel IsNot Nothing Then
      Dim OldValue = ItemModel.AssociatedHireID
      If Me.ChangePropertyValue(ItemModel.AssociatedHireID, value, "AssociatedHireID") Then
        ' Visible depends on HasValue, so it is re-announced together with the ID.
        Me.RaisePropertyChanged("AssociatedHireID")
        Me.RaisePropertyChanged("AssociatedHireID_Visible")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      ' The old value passed on may be Nothing when no hire was linked before.
      Me.PropertyModified(Of Guid?)("AssociatedHireID", OldValue, True)
    End If
  End Set
End Property

''' <summary>
''' AssociatedHireID Label
''' </summary>
''' <returns></returns>
Public ReadOnly Property AssociatedHireID_Label() As String
  Get
    Dim Result As String = ""
    If Not UserGetLabelDsc("AssociatedHireID", Result) Then
      ' "Associated Hire ID" is the English fallback text.
      Result = XperiosLanguage.GetLanguageString("AssociatedHireID", "Associated Hire ID")
    End If
    Return Result
  End Get
End Property

''' <summary>
''' AssociatedHireID Is Checked
''' </summary>
''' <returns></returns>
Public Property AssociatedHireID_IsChecked() As Boolean
  Get
    ' The check state mirrors HasValue and has no storage of its own.
    Return AssociatedHireID.HasValue
  End Get
  Set(ByVal value As Boolean)
    Dim OldValue = AssociatedHireID.HasValue
    ' Only unchecking has an effect: it clears the ID. Setting True assigns nothing, so the getter
    ' keeps reporting False until an ID is set through AssociatedHireID.
    If Not value Then
      AssociatedHireID = Nothing
    End If
    ' Raised whatever the outcome, so listeners reread the getter and get the real HasValue, even
    ' after a True that stored nothing.
    Me.RaisePropertyChanged("AssociatedHireID_IsChecked")
    Me.RaisePropertyChanged("AssociatedHireID_Visible")
    Me.PropertyModified(Of Boolean)("AssociatedHireID_IsChecked", OldValue, True)
  End Set
End Property

''' <summary>
''' AssociatedHireID Visible
''' </summary>
''' <returns></returns>
Public ReadOnly Property AssociatedHireID_Visible() As Boolean
  Get
    Select Case UserCodeCheckVisibility("AssociatedHireID")
      Case TortenixCoreEnums.CheckVisibilityEnum.Hid
        Return False
      Case TortenixCoreEnums.CheckVisibilityEnum.Vis
        Return True
      Case TortenixCoreEnums.CheckVisibilityEnum.Def
        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          ' In View mode a missing ID hides the field, and edit modes show it under Def either
          ' way.
          If Not AssociatedHireID.HasValue Then
            Return False
          Else
            Return True
          End If
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

''' <summary>
''' AssociatedHireID Tooltip
''' </summary>
''' <returns></returns>
Public ReadOnly Property AssociatedHireID_ToolTip() As String
  Get
    ' Falls back to the fixed English prompt when the hook's text is blank or Nothing.
    Dim Result = UserDefinedToolTip("AssociatedHireID")
    If Result = "" Then
      Result = "Enter AssociatedHireID"
    End If
    Return Result
  End Get
End Property

#End Region

#Region " Booker "

''' <summary>
''' Booker
''' </summary>
''' <returns></returns>
<Tortenix.Core.VSEditor("", "Booker")>
Public Property Booker() As Guid?
  Get
    ' The nullable Guid from the model is returned as is, and Nothing means no booker is recorded.
    If Bootstrapper.IsDesignMode Then
      Return Guid.Parse("00000000-0000-0000-0000-000000000000")
    Else
      If ItemModel IsNot Nothing Then
        If ItemModel.Booker.HasValue Then
          Return ItemModel.Booker
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End If
  End Get
  Set(ByVal value As Guid?)
    ' Accepts Nothing as a real value that clears the booker. Only a missing model skips the set.
    If ItemModel IsNot Nothing Then
      Dim OldValue = ItemModel.Booker
      If Me.ChangePropertyValue(ItemModel.Booker, value, "Booker") Then
        ' The booker and its Visible flag are re-announced together because visibility follows
        ' HasValue.
        Me.RaisePropertyChanged("Booker")
        Me.RaisePropertyChanged("Booker_Visible")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      Me.PropertyModified(Of Guid?)("Booker", OldValue, True)
    End If
  End Set
End Property

''' <summary>
''' Booker Label
''' </summary>
''' <returns></returns>
Public ReadOnly Property Booker_Label() As String
  Get
    Dim Result As String = ""
    If Not UserGetLabelDsc("Booker", Result) Then
      ' The label key and the English fallback are both "Booker".
      Result = XperiosLanguage.GetLanguageString("Booker", "Booker")
    End If
    Return Result
  End Get
End Property

''' <summary>
''' Booker Is Checked
''' </summary>
''' <returns></returns>
Public Property Booker_IsChecked() As Boolean
  Get
    ' Reports True exactly when a booker Guid is stored.
    Return Booker.HasValue
  End Get
  Set(ByVal value As Boolean)
    Dim OldValue = Booker.HasValue
    ' Checking does not create a booker, and only unchecking changes data, by clearing it through
    ' the Booker setter and its bookkeeping.
    If Not value Then
      Booker = Nothing
    End If
    ' Raised even when the value did not change, so a check box bound here snaps back to the real
    ' state.
    Me.RaisePropertyChanged("Booker_IsChecked")
    Me.RaisePropertyChanged("Booker_Visible")
    Me.PropertyModified(Of Boolean)("Booker_IsChecked", OldValue, True)
  End Set
End Property

''' <summary>
''' Booker Visible
''' </summary>
''' <returns></returns>
Public ReadOnly Property Booker_Visible() As Boolean
  Get
    Select Case UserCodeCheckVisibility("Booker")
      Case TortenixCoreEnums.CheckVisibilityEnum.Hid
        Return False
      Case TortenixCoreEnums.CheckVisibilityEnum.Vis
        Return True
      Case TortenixCoreEnums.CheckVisibilityEnum.Def
        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          ' In View mode no booker means hidden, and edit modes show the field regardless.
          If Not Booker.HasValue Then
            Return False
          Else
            Return True
          End If
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

''' <summary>
''' Booker Tooltip
''' </summary>
''' <returns></returns>
Public ReadOnly Property Booker_ToolTip() As String
  Get
    ' The fixed English prompt is used when the hook supplies nothing.
    Dim Result = UserDefinedToolTip("Booker")
    If Result = "" Then
      Result = "Enter Booker"
    End If
    Return Result
  End Get
End Property

#End Region

#Region " Debtor "

''' <summary>
''' Debtor
''' </summary>
''' <returns></returns>
<Tortenix.Core.VSEditor("", "Debtor")>
Public Property Debtor() As Guid?
  Get
    ' Returns the model's nullable debtor Guid, and Nothing when unset or when there is no model.
    If Bootstrapper.IsDesignMode Then
      Return Guid.Parse("00000000-0000-0000-0000-000000000000")
    Else
      If ItemModel IsNot Nothing Then
        If ItemModel.Debtor.HasValue Then
          Return ItemModel.Debtor
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End If
  End Get
  Set(ByVal value As Guid?)
    ' Nothing is written through like any other value, which clears the debtor and flags
    ' everything modified.
    If ItemModel IsNot Nothing Then
      Dim OldValue = ItemModel.Debtor
      If Me.ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then
        ' Visible is re-announced alongside Debtor because it depends on HasValue.
        Me.RaisePropertyChanged("Debtor")
        Me.RaisePropertyChanged("Debtor_Visible")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      Me.PropertyModified(Of Guid?)("Debtor", OldValue, True)
    End If
  End Set
End Property

''' <summary>
''' Debtor Label
''' </summary>
''' <returns></returns>
Public ReadOnly Property Debtor_Label() As String
  Get
    Dim Result As String = ""
    If Not UserGetLabelDsc("Debtor", Result) Then
      ' "Debtor" serves as both the key and the English fallback.
      Result = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
    End If
    Return Result
  End Get
End Property

''' <summary>
''' Debtor Is Checked
''' </summary>
''' <returns></returns>
Public Property Debtor_IsChecked() As Boolean
  Get
    ' The check state is derived from HasValue alone.
    Return Debtor.HasValue
  End Get
  Set(ByVal value As Boolean)
    Dim OldValue = Debtor.HasValue
    ' Setting False clears the debtor through its own setter, while setting True leaves the data
    ' untouched.
    If Not value Then
      Debtor = Nothing
    End If
    ' The IsChecked and Visible notifications follow the setter's own, and PropertyModified gets
    ' the prior Boolean state.
    Me.RaisePropertyChanged("Debtor_IsChecked")
    Me.RaisePropertyChanged("Debtor_Visible")
    Me.PropertyModified(Of Boolean)("Debtor_IsChecked", OldValue, True)
  End Set
End Property

''' <summary>
''' Debtor Visible
''' </summary>
''' <returns></returns>
Public ReadOnly Property Debtor_Visible() As Boolean
  Get
    Select Case UserCodeCheckVisibility("Debtor")
      Case TortenixCoreEnums.CheckVisibilityEnum.Hid
        Return False
      Case TortenixCoreEnums.CheckVisibilityEnum.Vis
        Return True
      Case TortenixCoreEnums.CheckVisibilityEnum.Def
        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          ' A missing debtor is hidden only in View mode.
          If Not Debtor.HasValue Then
            Return False
          Else
            Return True
          End If
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

''' <summary>
''' Debtor Tooltip
''' </summary>
''' <returns></returns>
Public ReadOnly Property Debtor_ToolTip() As String
  Get
    ' Hook text wins, and otherwise the fixed English prompt is used.
    Dim Result = UserDefinedToolTip("Debtor")
    If Result = "" Then
      Result = "Enter Debtor"
    End If
    Return Result
  End Get
End Property

#End Region

#Region " EndDate "

'''' <summary>
'''' EndDate Formatted
'''' </summary>
'''' <returns></returns>
Public ReadOnly Property EndDate_Formatted() As String
  Get
    ' Mirrors ApplicationDateTime_Formatted: a user formatter first, then the dd-MMM-yy pattern in
    ' the UI culture, and "" when no end date is stored.
    Dim Result As String = ""
    If Not UserGetFormattedValue("EndDate", Result) Then
      If EndDate.HasValue Then
        ' HasValue was tested just above, so the nullable passed here always carries a date.
        Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
      End If
    End If
    Return Result
  End Get
End Property

''' <summary>
''' EndDate
''' </summary>
''' <returns></returns>
<Tortenix.Core.VSEditor("", "EndDate")>
Public Property EndDate() As Date?
  Get
    ' Design mode shows the same fixed date as the other date fields, and at run time the stored
    ' nullable end date passes through.
    If Bootstrapper.IsDesignMode Then
      Return CDate("01-Jan-2000")
    Else
      If ItemModel IsNot Nothing Then
        If ItemModel.EndDate.HasValue Then
          Return ItemModel.EndDate
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End If
  End Get
  Set(ByVal value As Date?)
    ' Nothing clears the end date, and the model check is the only guard.
    If ItemModel IsNot Nothing Then
      Dim OldValue = ItemModel.EndDate
      If Me.ChangePropertyValue(ItemModel.EndDate, value, "EndDate") Then
        ' EndDate_Formatted and EndDate_Visible are both computed from this value, so all three
        ' names are raised on a change.
        Me.RaisePropertyChanged("EndDate")
        Me.RaisePropertyChanged("EndDate_Formatted")
        Me.RaisePropertyChanged("EndDate_Visible")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      Me.PropertyModified(Of Date?)("EndDate", OldValue, True)
    End If
  End Set
End Property

''' <summary>
''' EndDate Label
''' </summary>
''' <returns></returns>
Public ReadOnly Property EndDate_Label() As String
  Get
    Dim Result As String = ""
    If Not UserGetLabelDsc("EndDate", Result) Then
      ' "End Date" is the English fallback text.
      Result = XperiosLanguage.GetLanguageString("EndDate", "End Date")
    End If
    Return Result
  End Get
End Property

''' <summary>
''' EndDate Is Checked
''' </summary>
''' <returns></returns>
Public Property EndDate_IsChecked() As Boolean
  Get
    Return EndDate.HasValue
  End Get
  Set(ByVal value As Boolean)
    Dim OldValue = EndDate.HasValue
    ' Unchecking routes Nothing through the EndDate setter so that the usual flags and
    ' notifications happen.
    If Not value Then
      EndDate = Nothing
    Else
      ' Checking always writes today's date at midnight, even over an existing end date.
      EndDate = Date.Now.Date
    End If
    Me.RaisePropertyChanged("EndDate_IsChecked")
    ' Fired even if the EndDate setter did nothing because no model was loaded.
    Me.RaisePropertyChanged("EndDate_Visible")
    Me.PropertyModified(Of Boolean)("EndDate_IsChecked", OldValue, True)
  End Set
End Property

''' <summary>
''' EndDate Visible
''' </summary>
''' <returns></returns>
Public ReadOnly Property EndDate_Visible() As Boolean
  Get
    Select Case UserCodeCheckVisibility("EndDate")
      Case TortenixCoreEnums.CheckVisibilityEnum.Hid
        Return False
      Case TortenixCoreEnums.CheckVisibilityEnum.Vis
        Return True
      Case TortenixCoreEnums.CheckVisibilityEnum.Def
        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          ' A missing end date hides the field only in View mode.
          If Not EndDate.HasValue Then
            Return False
          Else
            Return True
          End If
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

''' <summary>
''' EndDate Tooltip
''' </summary>
''' <returns></returns>
Public ReadOnly Property EndDate_ToolTip() As String
  Get
    ' The fixed English prompt replaces a blank or Nothing hook result.
    Dim Result = UserDefinedToolTip("EndDate")
    If Result = "" Then
      Result = "Enter EndDate"
    End If
    Return Result
  End Get
End Property

#End Region

#Region " HireAvailable "

''' <summary>
''' HireAvailable
''' </summary>
''' <returns></returns>
<Tortenix.Core.VSEditor("", "HireAvailable")>
Public Property HireAvailable() As Integer?
  Get
    ' Design mode shows 1. Otherwise the model's nullable value passes through, and Nothing means
    ' no value is recorded.
    If Bootstrapper.IsDesignMode Then
      Return 1
    Else
      If ItemModel IsNot Nothing Then
        If ItemModel.HireAvailable.HasValue Then
          Return ItemModel.HireAvailable
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End If
  End Get
  Set(ByVal value As Integer?)
    ' Nothing is accepted and stored, so HireAvailable can be cleared as well as set to a number.
    If ItemModel IsNot Nothing Then
      Dim OldValue = ItemModel.HireAvailable
      If Me.ChangePropertyValue(ItemModel.HireAvailable, value, "HireAvailable") Then
        ' Visible follows both HasValue and zero, so it is re-announced with the value.
        Me.RaisePropertyChanged("HireAvailable")
        Me.RaisePropertyChanged("HireAvailable_Visible")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      Me.PropertyModified(Of Integer?)("HireAvailable", OldValue, True)
    End If
  End Set
End Property

''' <summary>
''' HireAvailable Label
''' </summary>
''' <returns></returns>
Public ReadOnly Property HireAvailable_Label() As String
  Get
    Dim Result As String = ""
    If Not UserGetLabelDsc("HireAvailable", Result) Then
      ' "Hire Available" is the English fallback text.
      Result = XperiosLanguage.GetLanguageString("HireAvailable", "Hire Available")
    End If
    Return Result
  End Get
End Property

''' <summary>
''' HireAvailable Is Checked
''' </summary>
''' <returns></returns>
Public Property HireAvailable_IsChecked() As Boolean
  Get
    ' True for any stored number, including 0, even though the Visible rule treats 0 as empty.
    Return HireAvailable.HasValue
  End Get
  Set(ByVal value As Boolean)
    Dim OldValue = HireAvailable.HasValue
    If Not value Then
      ' Unchecking stores Nothing, and checking leaves the current value in place. A box checked
      ' over Nothing therefore reads back False.
      HireAvailable = Nothing
    End If
    ' Listeners are told to reread IsChecked and Visible whether or not the value changed.
    Me.RaisePropertyChanged("HireAvailable_IsChecked")
    Me.RaisePropertyChanged("HireAvailable_Visible")
    Me.PropertyModified(Of Boolean)("HireAvailable_IsChecked", OldValue, True)
  End Set
End Property

''' <summary>
''' HireAvailable Visible
''' </summary>
''' <returns></returns>
Public ReadOnly Property HireAvailable_Visible() As Boolean
  Get
    Select Case UserCodeCheckVisibility("HireAvailable")
      Case TortenixCoreEnums.CheckVisibilityEnum.Hid
        Return False
      Case TortenixCoreEnums.CheckVisibilityEnum.Vis
        Return True
      Case TortenixCoreEnums.CheckVisibilityEnum.Def
        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          ' A missing HireAvailable and an explicit zero both count as empty and are hidden
          ' in View mode.
          If HireAvailable.GetValueOrDefault() = 0 Then
            Return False
          Else
            Return True
          End If
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

''' <summary>
''' HireAvailable Tooltip
''' </summary>
''' <returns></returns>
Public ReadOnly Property HireAvailable_ToolTip() As String
  Get
    ' Hook text is used unless it is blank or Nothing.
    Dim Result = UserDefinedToolTip("HireAvailable")
    If Result = "" Then
      Result = "Enter HireAvailable"
    End If
    Return Result
  End Get
End Property

#End Region

#Region " InvoiceTransID "

''' <summary>
''' InvoiceTransID
''' </summary>
''' <returns></returns>
<Tortenix.Core.VSEditor("", "InvoiceTransID")>
Public Property InvoiceTransID() As Guid?
  Get
    ' Returns the model's nullable invoice transaction Guid, Nothing when unset or with no model.
    If Bootstrapper.IsDesignMode Then
      Return Guid.Parse("00000000-0000-0000-0000-000000000000")
    Else
      If ItemModel IsNot Nothing Then
        If ItemModel.InvoiceTransID.HasValue Then
          Return ItemModel.InvoiceTransID
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End If
  End Get
  Set(ByVal value As Guid?)
    ' Nothing is a normal value here and clears the link, with full modified bookkeeping.
    If ItemModel IsNot Nothing Then
      Dim OldValue = ItemModel.InvoiceTransID
      If Me.ChangePropertyValue(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
        ' Visible is computed from HasValue, so it is raised together with the ID.
        Me.RaisePropertyChanged("InvoiceTransID")
        Me.RaisePropertyChanged("InvoiceTransID_Visible")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      Me.PropertyModified(Of Guid?)("InvoiceTransID", OldValue, True)
    End If
  End Set
End Property

''' <summary>
''' InvoiceTransID Label
''' </summary>
''' <returns></returns>
Public ReadOnly Property InvoiceTransID_Label() As String
  Get
    Dim Result As String = ""
    If Not UserGetLabelDsc("InvoiceTransID", Result) Then
      ' "Invoice Trans ID" is the English fallback text.
      Result = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
    End If
    Return Result
  End Get
End Property

''' <summary>
''' InvoiceTransID Is Checked
''' </summary>
''' <returns></returns>
Public Property InvoiceTransID_IsChecked() As Boolean
  Get
    ' Derived from HasValue, with no stored flag.
    Return InvoiceTransID.HasValue
  End Get
  Set(ByVal value As Boolean)
    Dim OldValue = InvoiceTransID.HasValue
    ' Only False changes data, by clearing the ID through its setter. True stores nothing.
    If Not value Then
      InvoiceTransID = Nothing
    End If
    ' These always fire, so bound controls reread the derived values.
    Me.RaisePropertyChanged("InvoiceTransID_IsChecked")
    Me.RaisePropertyChanged("InvoiceTransID_Visible")
    Me.PropertyModified(Of Boolean)("InvoiceTransID_IsChecked", OldValue, True)
  End Set
End Property

''' <summary>
''' InvoiceTransID Visible
''' </summary>
''' <returns></returns>
Public ReadOnly Property InvoiceTransID_Visible() As Boolean
  Get
    Select Case UserCodeCheckVisibility("InvoiceTransID")
      Case TortenixCoreEnums.CheckVisibilityEnum.Hid
        Return False
      Case TortenixCoreEnums.CheckVisibilityEnum.Vis
        Return True
      Case TortenixCoreEnums.CheckVisibilityEnum.Def
        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          ' In View mode the field hides when no invoice transaction is linked.
          If Not InvoiceTransID.HasValue Then
            Return False
          Else
            Return True
          End If
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

''' <summary>
''' InvoiceTransID Tooltip
''' </summary>
''' <returns></returns>
Public ReadOnly Property InvoiceTransID_ToolTip() As String
  Get
    ' Falls back to the fixed English prompt.
    Dim Result = UserDefinedToolTip("InvoiceTransID")
    If Result = "" Then
      Result = "Enter InvoiceTransID"
    End If
    Return Result
  End Get
End Property

#End Region

#Region " LeaveReasonInfo "

''' <summary>
''' LeaveReasonInfo
''' </summary>
''' <returns></returns>
<Tortenix.Core.VSEditor("", "LeaveReasonInfo", MaxLength:=1000)>
Public Property LeaveReasonInfo() As String
  Get
    ' Returns the free text unchanged, and Nothing stands for no model or no stored text.
    If Bootstrapper.IsDesignMode Then
      Return "(LeaveReasonInfo Value)"
    Else
      If ItemModel IsNot Nothing Then
        Return ItemModel.LeaveReasonInfo
      Else
        Return Nothing
      End If
    End If
  End Get
  Set(ByVal value As String)
    ' Nothing is ignored, so the text can only be cleared to "". Long text is passed on as given,
    ' because this setter applies no length handling of its own.
    If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
      Dim OldValue = ItemModel.LeaveReasonInfo
      ' Only a reported change raises PropertyChanged, while the flags below are set on every
      ' accepted call.
      If Me.ChangePropertyValue(ItemModel.LeaveReasonInfo, value, "LeaveReasonInfo") Then
        Me.RaisePropertyChanged("LeaveReasonInfo")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      Me.PropertyModified(Of String)("LeaveReasonInfo", OldValue, True)
    End If
  End Set
End Property

''' <summary>
''' LeaveReasonInfo Label
''' </summary>
''' <returns></returns>
Public ReadOnly Property LeaveReasonInfo_Label() As String
  Get
    Dim Result As String = ""
    If Not UserGetLabelDsc("LeaveReasonInfo", Result) Then
      ' "Leave Reason Info" is the English fallback text.
      Result = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
    End If
    Return Result
  End Get
End Property

''' <summary>
''' LeaveReasonInfo Visible
''' </summary>
''' <returns></returns>
Public ReadOnly Property LeaveReasonInfo_Visible() As Boolean
  Get
    Select Case UserCodeCheckVisibility("LeaveReasonInfo")
      Case TortenixCoreEnums.CheckVisibilityEnum.Hid
        Return False
      Case TortenixCoreEnums.CheckVisibilityEnum.Vis
        Return True
      Case TortenixCoreEnums.CheckVisibilityEnum.Def
        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          ' Blank or Nothing text hides the field in View mode, and any other text shows it.
          If LeaveReasonInfo = "" Then
            Return False
          Else
            Return True
          End If
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

''' <summary>
''' LeaveReasonInfo Tooltip
''' </summary>
''' <returns></returns>
Public ReadOnly Property LeaveReasonInfo_ToolTip() As String
  Get
    ' The hook's tooltip wins unless blank or Nothing.
    Dim Result = UserDefinedToolTip("LeaveReasonInfo")
    If Result = "" Then
      Result = "Enter LeaveReasonInfo"
    End If
    Return Result
  End Get
End Property

#End Region

#Region " ParentArchive "

''' <summary>
''' ParentArchive
''' </summary>
''' <returns></returns>
<Tortenix.Core.VSEditor("", "ParentArchive")>
Public Property ParentArchive() As Integer
  Get
    ' Design mode shows 1. At run time a missing model returns Nothing, which becomes 0 for
    ' Integer.
    If Bootstrapper.IsDesignMode Then
      Return 1
    Else
      If ItemModel IsNot Nothing Then
        Return ItemModel.ParentArchive
      Else
        Return Nothing
      End If
    End If
  End Get
  Set(ByVal value As Integer)
    ' Integer input needs no Nothing test, and only a missing model skips the write.
    If ItemModel IsNot Nothing Then
      Dim OldValue = ItemModel.ParentArchive
      ' Only ParentArchive is re-announced. Its Visible value also depends on whether it is zero,
      ' yet no Visible notification is raised here.
      If Me.ChangePropertyValue(ItemModel.ParentArchive, value, "ParentArchive") Then
        Me.RaisePropertyChanged("ParentArchive")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      Me.PropertyModified(Of Integer)("ParentArchive", OldValue, True)
    End If
  End Set
End Property

''' <summary>
''' ParentArchive Label
''' </summary>
''' <returns></returns>
Public ReadOnly Property ParentArchive_Label() As String
  Get
    Dim Result As String = ""
    If Not UserGetLabelDsc("ParentArchive", Result) Then
      ' "Parent Archive" is the English fallback text.
      Result = XperiosLanguage.GetLanguageString("ParentArchive", "Parent Archive")
    End If
    Return Result
  End Get
End Property

''' <summary>
''' ParentArchive Visible
''' </summary>
''' <returns></returns>
Public ReadOnly Property ParentArchive_Visible() As Boolean
  Get
    Select Case UserCodeCheckVisibility("ParentArchive")
      Case TortenixCoreEnums.CheckVisibilityEnum.Hid
        Return False
      Case TortenixCoreEnums.CheckVisibilityEnum.Vis
        Return True
      Case TortenixCoreEnums.CheckVisibilityEnum.Def
        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          ' In View mode 0 hides the field while any other value, for example 2, shows it.
          If ParentArchive = 0 Then
            Return False
          Else
            Return True
          End If
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

''' <summary>
''' ParentArchive Tooltip
''' </summary>
''' <returns></returns>
Public ReadOnly Property ParentArchive_ToolTip() As String
  Get
    ' Uses the fixed English prompt when the hook has none.
    Dim Result = UserDefinedToolTip("ParentArchive")
    If Result = "" Then
      Result = "Enter ParentArchive"
    End If
    Return Result
  End Get
End Property

#End Region

#Region " ParentStatus "

''' <summary>
''' ParentStatus
''' </summary>
''' <returns></returns>
<Tortenix.Core.VSEditor("", "ParentStatus", MaxLength:=1)>
Public Property ParentStatus() As String
  Get
    ' Returns the stored status text, Nothing when there is no model or no stored text.
    If Bootstrapper.IsDesignMode Then
      Return "(ParentStatus Value)"
    Else
      If ItemModel IsNot Nothing Then
        Return ItemModel.ParentStatus
      Else
        Return Nothing
      End If
    End If
  End Get
  Set(ByVal value As String)
    ' Nothing is dropped, so the status can be blanked to "" but not nulled through here.
    If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
      Dim OldValue = ItemModel.ParentStatus
      If Me.ChangePropertyValue(ItemModel.ParentStatus, value, "ParentStatus") Then
        Me.RaisePropertyChanged("ParentStatus")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      ' The previous status, possibly Nothing, is reported last.
      Me.PropertyModified(Of String)("ParentStatus", OldValue, True)
    End If
  End Set
End Property

''' <summary>
''' ParentStatus Label
''' </summary>
''' <returns></returns>
Public ReadOnly Property ParentStatus_Label() As String
  Get
    Dim Result As String = ""
    If Not UserGetLabelDsc("ParentStatus", Result) Then
      ' "Parent Status" is the English fallback text.
      Result = XperiosLanguage.GetLanguageString("ParentStatus", "Parent Status")
    End If
    Return Result
  End Get
End Property

''' <summary>
''' ParentStatus Visible
''' </summary>
''' <returns></returns>
Public ReadOnly Property ParentStatus_Visible() As Boolean
  Get
    Select Case UserCodeCheckVisibility("ParentStatus")
      Case TortenixCoreEnums.CheckVisibilityEnum.Hid
        Return False
      Case TortenixCoreEnums.CheckVisibilityEnum.Vis
        Return True
      Case TortenixCoreEnums.CheckVisibilityEnum.Def
        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          ' Nothing and "" both hide in View mode under VB string equality.
          If ParentStatus = "" Then
            Return False
          Else
            Return True
          End If
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

''' <summary>
''' ParentStatus Tooltip
''' </summary>
''' <returns></returns>
Public ReadOnly Property ParentStatus_ToolTip() As String
  Get
    ' The fixed prompt is used when the hook's text is blank.
    Dim Result = UserDefinedToolTip("ParentStatus")
    If Result = "" Then
      Result = "Enter ParentStatus"
    End If
    Return Result
  End Get
End Property

#End Region

#Region " PupilFirstName "

''' <summary>
''' PupilFirstName
''' </summary>
''' <returns></returns>
<Tortenix.Core.VSEditor("", "PupilFirstName", MaxLength:=30)>
Public Property PupilFirstName() As String
  Get
    ' Returns the stored first name unchanged, or Nothing without a model.
    If Bootstrapper.IsDesignMode Then
      Return "(PupilFirstName Value)"
    Else
      If ItemModel IsNot Nothing Then
        Return ItemModel.PupilFirstName
      Else
        Return Nothing
      End If
    End If
  End Get
  Set(ByVal value As String)
    ' Nothing is ignored, which keeps an existing first name in place. Use "" to blank it.
    If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
      Dim OldValue = ItemModel.PupilFirstName
      If Me.ChangePropertyValue(ItemModel.PupilFirstName, value, "PupilFirstName") Then
        Me.RaisePropertyChanged("PupilFirstName")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      ' PropertyModified gets the first name as it was before this call.
      Me.PropertyModified(Of String)("PupilFirstName", OldValue, True)
    End If
  End Set
End Property

''' <summary>
''' PupilFirstName Label
''' </summary>
''' <returns></returns>
Public ReadOnly Property PupilFirstName_Label() As String
  Get
    Dim Result As String = ""
    If Not UserGetLabelDsc("PupilFirstName", Result) Then
      ' "Pupil First Name" is the English fallback text.
      Result = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
    End If
    Return Result
  End Get
End Property

''' <summary>
''' PupilFirstName Visible
''' </summary>
''' <returns></returns>
Public ReadOnly Property PupilFirstName_Visible() As Boolean
  Get
    Select Case UserCodeCheckVisibility("PupilFirstName")
      Case TortenixCoreEnums.CheckVisibilityEnum.Hid
        Return False
      Case TortenixCoreEnums.CheckVisibilityEnum.Vis
        Return True
      Case TortenixCoreEnums.CheckVisibilityEnum.Def
        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          ' A blank or Nothing first name hides the field in View mode.
          If PupilFirstName = "" Then
            Return False
          Else
            Return True
          End If
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

''' <summary>
''' PupilFirstName Tooltip
''' </summary>
''' <returns></returns>
Public ReadOnly Property PupilFirstName_ToolTip() As String
  Get
    ' Hook text wins, and otherwise the fixed English prompt is used.
    Dim Result = UserDefinedToolTip("PupilFirstName")
    If Result = "" Then
      Result = "Enter PupilFirstName"
    End If
    Return Result
  End Get
End Property

#End Region

#Region " PupilID "

''' <summary>
''' PupilID
''' </summary>
''' <returns></returns>
<Tortenix.Core.VSEditor("", "PupilID")>
Public Property PupilID() As Guid?
  Get
    ' Returns the nullable pupil Guid as stored, and Nothing when none is linked or there is no
    ' model.
    If Bootstrapper.IsDesignMode Then
      Return Guid.Parse("00000000-0000-0000-0000-000000000000")
    Else
      If ItemModel IsNot Nothing Then
        If ItemModel.PupilID.HasValue Then
          Return ItemModel.PupilID
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End If
  End Get
  Set(ByVal value As Guid?)
    ' Nothing is accepted and clears the pupil link.
    If ItemModel IsNot Nothing Then
      Dim OldValue = ItemModel.PupilID
      If Me.ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then
        ' Visible depends on HasValue, so it is raised with PupilID.
        Me.RaisePropertyChanged("PupilID")
        Me.RaisePropertyChanged("PupilID_Visible")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      Me.PropertyModified(Of Guid?)("PupilID", OldValue, True)
    End If
  End Set
End Property

''' <summary>
''' PupilID Label
''' </summary>
''' <returns></returns>
Public ReadOnly Property PupilID_Label() As String
  Get
    Dim Result As String = ""
    If Not UserGetLabelDsc("PupilID", Result) Then
      ' "Pupil ID" is the English fallback text.
      Result = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
    End If
    Return Result
  End Get
End Property

''' <summary>
''' PupilID Is Checked
''' </summary>
''' <returns></returns>
Public Property PupilID_IsChecked() As Boolean
  Get
    ' Reports whether a pupil Guid is stored.
    Return PupilID.HasValue
  End Get
  Set(ByVal value As Boolean)
    Dim OldValue = PupilID.HasValue
    ' Unchecking clears PupilID through its setter, while checking changes nothing, so the box
    ' reads False again until an ID is assigned.
    If Not value Then
      PupilID = Nothing
    End If
    ' Always raised, so bound controls reread IsChecked and Visible.
    Me.RaisePropertyChanged("PupilID_IsChecked")
    Me.RaisePropertyChanged("PupilID_Visible")
    Me.PropertyModified(Of Boolean)("PupilID_IsChecked", OldValue, True)
  End Set
End Property

''' <summary>
''' PupilID Visible
''' </summary>
''' <returns></returns>
Public ReadOnly Property PupilID_Visible() As Boolean
  Get
    Select Case UserCodeCheckVisibility("PupilID")
      Case TortenixCoreEnums.CheckVisibilityEnum.Hid
        Return False
      Case TortenixCoreEnums.CheckVisibilityEnum.Vis
        Return True
      Case TortenixCoreEnums.CheckVisibilityEnum.Def
        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          ' In View mode a missing pupil hides the field.
          If Not PupilID.HasValue Then
            Return False
          Else
            Return True
          End If
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

''' <summary>
''' PupilID Tooltip
''' </summary>
''' <returns></returns>
Public ReadOnly Property PupilID_ToolTip() As String
  Get
    ' The fixed English prompt replaces a blank or Nothing hook result.
    Dim Result = UserDefinedToolTip("PupilID")
    If Result = "" Then
      Result = "Enter PupilID"
    End If
    Return Result
  End Get
End Property

#End Region

#Region " PupilLastName "

''' <summary>
''' PupilLastName
''' </summary>
''' <returns></returns>
<Tortenix.Core.VSEditor("", "PupilLastName", MaxLength:=30)>
Public Property PupilLastName() As String
  Get
    ' Returns the stored last name, Nothing when there is no model or no stored text.
    If Bootstrapper.IsDesignMode Then
      Return "(PupilLastName Value)"
    Else
      If ItemModel IsNot Nothing Then
        Return ItemModel.PupilLastName
      Else
        Return Nothing
      End If
    End If
  End Get
  Set(ByVal value As String)
    ' Nothing never reaches the model, and only a non-Nothing string is compared and stored.
    If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
      Dim OldValue = ItemModel.PupilLastName
      If Me.ChangePropertyValue(ItemModel.PupilLastName, value, "PupilLastName") Then
        Me.RaisePropertyChanged("PupilLastName")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      ' The earlier last name is handed to PropertyModified after all flags are set.
      Me.PropertyModified(Of String)("PupilLastName", OldValue, True)
    End If
  End Set
End Property

''' <summary>
''' PupilLastName Label
''' </summary>
''' <returns></returns>
Public ReadOnly Property PupilLastName_Label() As String
  Get
    Dim Result As String = ""
    If Not UserGetLabelDsc("PupilLastName", Result) Then
      ' "Pupil Last Name" is the English fallback text.
      Result = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
    End If
    Return Result
  End Get
End Property

''' <summary>
''' PupilLastName Visible
''' </summary>
''' <returns></returns>
Public ReadOnly Property PupilLastName_Visible() As Boolean
  Get
    Select Case UserCodeCheckVisibility("PupilLastName")
      Case TortenixCoreEnums.CheckVisibilityEnum.Hid
        Return False
      Case TortenixCoreEnums.CheckVisibilityEnum.Vis
        Return True
      Case TortenixCoreEnums.CheckVisibilityEnum.Def
        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          ' Blank or Nothing hides the last name in View mode.
          If PupilLastName = "" Then
            Return False
          Else
            Return True
          End If
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

''' <summary>
''' PupilLastName Tooltip
''' </summary>
''' <returns></returns>
Public ReadOnly Property PupilLastName_ToolTip() As String
  Get
    ' Hook text wins unless blank or Nothing.
    Dim Result = UserDefinedToolTip("PupilLastName")
    If Result = "" Then
      Result = "Enter PupilLastName"
    End If
    Return Result
  End Get
End Property

#End Region

#Region " ServiceType "

''' <summary>
''' ServiceType
''' </summary>
''' <returns></returns>
<Tortenix.Core.VSEditor("", "ServiceType")>
Public Property ServiceType() As Guid
  Get
    ' Non-nullable Guid: a missing model yields the default Guid through Return Nothing, and
    ' design mode returns a fixed parsed Guid.
    If Bootstrapper.IsDesignMode Then
      Return Guid.Parse("00000000-0000-0000-0000-000000000000")
    Else
      If ItemModel IsNot Nothing Then
        Return ItemModel.ServiceType
      Else
        Return Nothing
      End If
    End If
  End Get
  Set(ByVal value As Guid)
    ' A Guid always carries a value, so only the model check can stop the write.
    If ItemModel IsNot Nothing Then
      Dim OldValue = ItemModel.ServiceType
      ' Only ServiceType itself is re-announced, since its Visible value never depends on it.
      If Me.ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") Then
        Me.RaisePropertyChanged("ServiceType")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      Me.PropertyModified(Of Guid)("ServiceType", OldValue, True)
    End If
  End Set
End Property

''' <summary>
''' ServiceType Label
''' </summary>
''' <returns></returns>
Public ReadOnly Property ServiceType_Label() As String
  Get
    Dim Result As String = ""
    If Not UserGetLabelDsc("ServiceType", Result) Then
      ' "Service Type" is the English fallback text.
      Result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
    End If
    Return Result
  End Get
End Property

''' <summary>
''' ServiceType Visible
''' </summary>
''' <returns></returns>
Public ReadOnly Property ServiceType_Visible() As Boolean
  Get
    Select Case UserCodeCheckVisibility("ServiceType")
      Case TortenixCoreEnums.CheckVisibilityEnum.Hid
        Return False
      Case TortenixCoreEnums.CheckVisibilityEnum.Vis
        Return True
      Case TortenixCoreEnums.CheckVisibilityEnum.Def
        ' Under Def the field shows in every view mode, so only the user hook can hide it.
        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          Return True
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

''' <summary>
''' ServiceType Tooltip
''' </summary>
''' <returns></returns>
Public ReadOnly Property ServiceType_ToolTip() As String
  Get
    ' Falls back to the fixed English prompt.
    Dim Result = UserDefinedToolTip("ServiceType")
    If Result = "" Then
      Result = "Enter ServiceType"
    End If
    Return Result
  End Get
End Property

#End Region

#Region " ServiceTypeCategory "

''' <summary>
''' ServiceTypeCategory
''' </summary>
''' <returns></returns>
<Tortenix.Core.VSEditor("", "ServiceTypeCategory")>
Public Property ServiceTypeCategory() As Integer
  Get
    ' Design mode shows 1, and at run time a missing model gives 0 through the Integer conversion
    ' of Nothing.
    If Bootstrapper.IsDesignMode Then
      Return 1
    Else
      If ItemModel IsNot Nothing Then
        Return ItemModel.ServiceTypeCategory
      Else
        Return Nothing
      End If
    End If
  End Get
  Set(ByVal value As Integer)
    ' Integer input needs no Nothing test, so only a missing model makes this a no-op.
    If ItemModel IsNot Nothing Then
      Dim OldValue = ItemModel.ServiceTypeCategory
      ' Visible depends on whether the category is zero, but only ServiceTypeCategory is
      ' re-announced on change.
      If Me.ChangePropertyValue(ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") Then
        Me.RaisePropertyChanged("ServiceTypeCategory")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      Me.PropertyModified(Of Integer)("ServiceTypeCategory", OldValue, True)
    End If
  End Set
End Property

''' <summary>
''' ServiceTypeCategory Label
''' </summary>
''' <returns></returns>
Public ReadOnly Property ServiceTypeCategory_Label() As String
  Get
    Dim Result As String = ""
    If Not UserGetLabelDsc("ServiceTypeCategory", Result) Then
      ' "Service Type Category" is the English fallback text.
      Result = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
    End If
    Return Result
  End Get
End Property

''' <summary>
''' ServiceTypeCategory Visible
''' </summary>
''' <returns></returns>
Public ReadOnly Property ServiceTypeCategory_Visible() As Boolean
  Get
    Select Case UserCodeCheckVisibility("ServiceTypeCategory")
      Case TortenixCoreEnums.CheckVisibilityEnum.Hid
        Return False
      Case TortenixCoreEnums.CheckVisibilityEnum.Vis
        Return True
      Case TortenixCoreEnums.CheckVisibilityEnum.Def
        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          ' A category of 0 hides the field in View mode, and any other number, for example 3,
          ' shows it.
          If ServiceTypeCategory = 0 Then
            Return False
          Else
            Return True
          End If
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

''' <summary>
''' ServiceTypeCategory Tooltip
''' </summary>
''' <returns></returns>
Public ReadOnly Property ServiceTypeCategory_ToolTip() As String
  Get
    ' The fixed English prompt is used when the hook yields nothing.
    Dim Result = UserDefinedToolTip("ServiceTypeCategory")
    If Result = "" Then
      Result = "Enter ServiceTypeCategory"
    End If
    Return Result
  End Get
End Property

#End Region

#Region " StartDate "

'''' <summary>
'''' StartDate Formatted
'''' </summary>
'''' <returns></returns>
Public ReadOnly Property StartDate_Formatted() As String
  Get
    ' Like the other Formatted properties, a user formatter comes first, then the dd-MMM-yy
    ' pattern in the UI culture, and "" stays when no start date exists.
    Dim Result As String = ""
    If Not UserGetFormattedValue("StartDate", Result) Then
      If StartDate.HasValue Then
        Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
      End If
    End If
    Return Result
  End Get
End Property

''' <summary>
''' StartDate
''' </summary>
''' <returns></returns>
<Tortenix.Core.VSEditor("", "StartDate")>
Public Property StartDate() As Date?
  Get
    ' Design mode shows the fixed date, and at run time the stored nullable start date is returned
    ' as is.
    If Bootstrapper.IsDesignMode Then
      Return CDate("01-Jan-2000")
    Else
      If ItemModel IsNot Nothing Then
        If ItemModel.StartDate.HasValue Then
          Return ItemModel.StartDate
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End If
  End Get
  Set(ByVal value As Date?)
    ' Nothing clears the start date, and all writes require a loaded model.
    If ItemModel IsNot Nothing Then
      Dim OldValue = ItemModel.StartDate
      If Me.ChangePropertyValue(ItemModel.StartDate, value, "StartDate") Then
        ' StartDate_Formatted and StartDate_Visible are derived from this value, so they are
        ' raised with it.
        Me.RaisePropertyChanged("StartDate")
        Me.RaisePropertyChanged("StartDate_Formatted")
        Me.RaisePropertyChanged("StartDate_Visible")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True
      Me.PropertyModified(Of Date?)("StartDate", OldValue, True)
    End If
  End Set
End Property

''' <summary>
''' StartDate Label
''' </summary>
''' <returns></returns>
Public ReadOnly Property StartDate_Label() As String
  Get
    Dim Result As String = ""
    If Not UserGetLabelDsc("StartDate", Result) Then
      ' "Start Date" is the English fallback text.
      Result = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
    End If
    Return Result
  End Get
End Property

''' <summary>
''' StartDate Is Checked
''' </summary>
''' <returns></returns>
Public Property StartDate_IsChecked() As Boolean
  Get
    Return StartDate.HasValue
  End Get
  Set(ByVal value As Boolean)
    Dim OldValue = StartDate.HasValue
    If Not value Then
      ' Unchecking clears the start date through its setter, with the usual bookkeeping.
      StartDate = Nothing
    Else
      ' Checking always stores today's date at midnight, even over an existing start date.
      StartDate = Date.Now.Date
    End If
    ' Fired even when the StartDate setter skipped its write for lack of a model.
    Me.RaisePropertyChanged("StartDate_IsChecked")
    Me.RaisePropertyChanged("StartDate_Visible")
    Me.PropertyModified(Of Boolean)("StartDate_IsChecked", OldValue, True)
  End Set
End Property

''' <summary>
''' StartDate Visible
''' </summary>
''' <returns></returns>
Public ReadOnly Property StartDate_Visible() As Boolean
  Get
    Select Case UserCodeCheckVisibility("StartDate")
      Case TortenixCoreEnums.CheckVisibilityEnum.Hid
        Return False
      Case TortenixCoreEnums.CheckVisibilityEnum.Vis
        Return True
      Case TortenixCoreEnums.CheckVisibilityEnum.Def
        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          ' A missing start date hides the field only in View mode.
          If Not StartDate.HasValue Then
            Return False
          Else
            Return True
          End If
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

''' <summary>
''' StartDate Tooltip
''' </summary>
''' <returns></returns>
Public ReadOnly Property StartDate_ToolTip() As String
  Get
    ' The hook's tooltip wins unless blank or Nothing.
    Dim Result = UserDefinedToolTip("StartDate")
    If Result = "" Then
      Result = "Enter StartDate"
    End If
    Return Result
  End Get
End Property

#End Region


#Region " Linked Properties "


Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
  Get
    ' Items without a parent collection get Nothing here. Every item built in design mode falls in
    ' that group, because the constructor skips the parent link then.
    If ParentCollection Is Nothing Then
      Return Nothing
    End If
    ' Passes straight through to the collection, so every item of one collection reports whatever
    ' that collection reports.
    Return ParentCollection.ParentUpdateableViewModel
  End Get
End Property

Public ReadOnly Property ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel
  Get
    ' The same Nothing guard as above protects detached or design-mode items from a null
    ' dereference.
    If ParentCollection Is Nothing Then
      Return Nothing
    End If
    Return ParentCollection.ParentContainerViewModel
  End Get
End Property

#End Region


#Region " Constructors "

''' <summary>
''' Constructor, when called as a grid item will receive the parent viewmodel collection
''' </summary>
''' <param name="ParentCollection">Parent CRUD View Model Collection</param>
''' <remarks>Initialises a new Activity_SelectApplicationsByContact</remarks>
Public Sub New(ByVal ParentCollection As Activity_SelectApplicationsByContactViewModelCollection, ByVal Attach As Boolean)
  ' The base constructor runs first, before any parent link exists.
  MyBase.New()
  ' In design mode the parent link and Attached are left unset, so ParentCollection stays Nothing
  ' and the item joins no list.
  If Not Bootstrapper.IsDesignMode Then
    ParentListCollection = ParentCollection
    ' Attached must be set before any property is edited, because every setter reads it to decide
    ' whether to flag the parent collection.
    Attached = Attach
    If Attach Then
      ' Attaching adds the item to the collection's VmList at once. Passing False gives an item
      ' that can reach its parent without appearing in that list.
      Me.ParentCollection.VmList.Add(Me)
    End If
  End If
  ' ItemTypeDsc is set to the plural of the model name before initialisation runs.
  ItemTypeDsc = "Activity_SelectApplicationsByContacts"
  ' InitialiseViewModel and then DefineMenuToolBar run last, after the parent link, Attached and
  ' ItemTypeDsc are in place.
  InitialiseViewModel()
  DefineMenuToolBar()
End Sub

''' <summary>
''' Design View Model Data
''' </summary>
''' <returns></returns>
Public Shared ReadOnly Property Activity_SelectApplicationsByContactViewModel_DesignMode() As Activity_SelectApplicationsByContactViewModel
  Get
    ' Each read builds a new collection and a new item. Because Attach is True, outside design
    ' mode the item would also be added to that new collection's VmList.
    Dim VM As New Activity_SelectApplicationsByContactViewModel(New Activity_SelectApplicationsByContactViewModelCollection, True)
    Dim ItemModel As New Models.Activity_SelectApplicationsByContactModel()
    ' An empty model is stored directly in ItemModelBase, so the ItemModel checks in every getter
    ' and setter pass once design mode is off.
    VM.ItemModelBase = ItemModel
    Return VM
  End Get
End Property

#End Region


End Class
