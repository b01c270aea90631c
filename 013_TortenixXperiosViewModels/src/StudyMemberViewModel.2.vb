' Exposes the study-member record's fields to data binding: each value property reads from the
' item model when one is loaded, otherwise from the lookup view model by field name, and writes
' only through the item model. A write goes through ChangePropertyValue and raises change
' notifications for the property and any display properties derived from it. It then flags the
' item model, the parent collection when attached, and this view model as modified, and finally
' reports the old value through PropertyModified. Companion _Label and _ToolTip properties prefer
' user-defined text and fall back to the language table, while _Visible properties let
' UserCodeCheckVisibility decide before any rule of their own. Every value getter returns a fixed
' sample value in design mode before touching any model.
Option Strict On
Option Explicit On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Runtime.CompilerServices

Partial Public Class StudyMemberViewModel
   Inherits PupilActivityViewModel
   Implements ITaskPanelViewModel

   ''' <summary>
   ''' Reads follow a fixed order: the design-time placeholder, then the loaded item model, then the
   ''' lookup view model, else Nothing. Because the ItemModel branch wins, a value held by the
   ''' lookup view model is never read while an item model is present, even when the item model's
   ''' field is Nothing.
   ''' </summary>
   Public Overrides Property LeaveReasonInfo As String
       Get
           Dim result As String
           If Bootstrapper.IsDesignMode Then
               result = "(LeaveReasonInfo Value)"
           ElseIf ItemModel IsNot Nothing Then
               result = ItemModel.LeaveReasonInfo
           ElseIf Me.LKStudyMemberViewModel IsNot Nothing Then
               ' The string key, not the property name, selects the field on the lookup view
               ' model, so it has to be kept in step if the property is renamed.
               result = Me.LKStudyMemberViewModel.GetValue(Of String)("LeaveReasonInfo")
           Else
               result = Nothing
           End If
           Return result
       End Get
       Set(value As String)
           ' A Nothing value is ignored entirely, so a binding that pushes Nothing cannot clear
           ' the text or mark anything modified; an empty string is accepted and stored. Without
           ' an item model the write is also dropped, even though the getter may be showing a
           ' value from the lookup view model.
           If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
               ' Captured before the change, because after ChangePropertyValue the model field may
               ' already hold the new value and PropertyModified needs what was replaced.
               Dim oldValue As String = ItemModel.LeaveReasonInfo
               ' Only the notification depends on ChangePropertyValue returning True; the marking
               ' steps below run either way, so assigning the value already stored still flags the
               ' record and the collection as modified.
               If Me.ChangePropertyValue(Of String)(ItemModel.LeaveReasonInfo, value, "LeaveReasonInfo") Then
                   RaisePropertyChanged("LeaveReasonInfo")
               End If
               ItemModel.MarkAsModified()
               ' When attached, the parent collection is flagged too. DirectCast requires
               ' ParentCollection to be a ListBaseViewModelCollection(Of IPupilActivityViewModel)
               ' and throws InvalidCastException for any other type.
               If Attached Then
                   DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
               End If
               Modified = True
               ' Called last, after every flag is set, so whatever handles it already sees the
               ' record, the collection and this view model marked modified.
               PropertyModified(Of String)("LeaveReasonInfo", oldValue, True)
           End If
       End Set
   End Property

   ''' <summary>
   ''' A user-supplied label wins; only when UserGetLabelDsc returns False is the language table
   ''' consulted, keyed by the bare field name with the English caption as the default.
   ''' </summary>
   Public Overrides ReadOnly Property LeaveReasonInfo_Label As String
       Get
           Dim result As String = ""
           If Not UserGetLabelDsc("LeaveReasonInfo", result) Then
               result = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
           End If
           Return result
       End Get
   End Property

   ''' <summary>
   ''' An empty user-defined tooltip triggers the language lookup. VB string equality treats Nothing
   ''' as equal to an empty string, so a Nothing result falls back as well.
   ''' </summary>
   Public Overrides ReadOnly Property LeaveReasonInfo_ToolTip As String
       Get
           Dim result As String = UserDefinedToolTip("LeaveReasonInfo")
           If result = "" Then
               ' Tooltip keys carry a _ToolTip suffix, so they never collide with the label key
               ' for the same field in the language table.
               result = XperiosLanguage.GetLanguageString("LeaveReasonInfo_ToolTip", "Enter Leave Reason Info")
           End If
           Return result
       End Get
   End Property

   ''' <summary>
   ''' Unlike the string fields, this nullable date can be cleared: its setter accepts Nothing and
   ''' stores it.
   ''' </summary>
   Public Overrides Property LeaveRequestDate As Date?
       Get
           Dim result As Date?
           If Bootstrapper.IsDesignMode Then
               result = CDate("01-Jan-2000")
           ElseIf ItemModel IsNot Nothing Then
               ' Both branches return the model's own value; a missing date comes back as Nothing
               ' rather than as a default date.
               If ItemModel.LeaveRequestDate.HasValue Then
                   result = ItemModel.LeaveRequestDate
               Else
                   result = Nothing
               End If
           ElseIf Me.LKStudyMemberViewModel IsNot Nothing Then
               result = Me.LKStudyMemberViewModel.GetValue(Of Date?)("LeaveRequestDate")
           Else
               result = Nothing
           End If
           Return result
       End Get
       Set(value As Date?)
           ' Only the item model gates this write. Example: with a date stored, assigning Nothing
           ' passes Nothing to ChangePropertyValue, then marks everything modified and hands the
           ' old date to PropertyModified.
           If ItemModel IsNot Nothing Then
               Dim oldValue As Date? = ItemModel.LeaveRequestDate
               If Me.ChangePropertyValue(Of Date?)(ItemModel.LeaveRequestDate, value, "LeaveRequestDate") Then
                   RaisePropertyChanged("LeaveRequestDate")
                   ' The formatted and visibility forms are derived from this date, so bindings to
                   ' them are told to re-read along with the raw value.
                   RaisePropertyChanged("LeaveRequestDate_Formatted")
                   RaisePropertyChanged("LeaveRequestDate_Visible")
               End If
               ItemModel.MarkAsModified()
               If Attached Then
                   DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
               End If
               Modified = True
               PropertyModified(Of Date?)("LeaveRequestDate", oldValue, True)
           End If
       End Set
   End Property

   Public Overrides ReadOnly Property LeaveRequestDate_Label As String
       Get
           Dim result As String = ""
           If Not UserGetLabelDsc("LeaveRequestDate", result) Then
               result = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
           End If
           Return result
       End Get
   End Property

   Public Overrides ReadOnly Property LeaveRequestDate_ToolTip As String
       Get
           Dim result As String = UserDefinedToolTip("LeaveRequestDate")
           If result = "" Then
               result = XperiosLanguage.GetLanguageString("LeaveRequestDate_ToolTip", "Enter Leave Request Date")
           End If
           Return result
       End Get
   End Property

   ''' <summary>
   ''' Same read order and Nothing-ignoring write rule as LeaveReasonInfo, keyed on the
   ''' LeaveRequestInfo field name throughout.
   ''' </summary>
   Public Overrides Property LeaveRequestInfo As String
       Get
           Dim result As String
           If Bootstrapper.IsDesignMode Then
               result = "(LeaveRequestInfo Value)"
           ElseIf ItemModel IsNot Nothing Then
               result = ItemModel.LeaveRequestInfo
           ElseIf Me.LKStudyMemberViewModel IsNot Nothing Then
               result = Me.LKStudyMemberViewModel.GetValue(Of String)("LeaveRequestInfo")
           Else
               result = Nothing
           End If
           Return result
       End Get
       Set(value As String)
           ' Example: assigning Nothing over stored text changes nothing at all, while assigning
           ' an empty string replaces the text and marks the record modified.
           If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
               Dim oldValue As String = ItemModel.LeaveRequestInfo
               If Me.ChangePropertyValue(Of String)(ItemModel.LeaveRequestInfo, value, "LeaveRequestInfo") Then
                   RaisePropertyChanged("LeaveRequestInfo")
               End If
               ItemModel.MarkAsModified()
               If Attached Then
                   DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
               End If
               Modified = True
               PropertyModified(Of String)("LeaveRequestInfo", oldValue, True)
           End If
       End Set
   End Property

   Public Overrides ReadOnly Property LeaveRequestInfo_Label As String
       Get
           Dim result As String = ""
           If Not UserGetLabelDsc("LeaveRequestInfo", result) Then
               result = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
           End If
           Return result
       End Get
   End Property

   Public Overrides ReadOnly Property LeaveRequestInfo_ToolTip As String
       Get
           Dim result As String = UserDefinedToolTip("LeaveRequestInfo")
           If result = "" Then
               result = XperiosLanguage.GetLanguageString("LeaveRequestInfo_ToolTip", "Enter Leave Request Info")
           End If
           Return result
       End Get
   End Property

   ''' <summary>
   ''' Notes follows the string-field pattern: it reads through the same three sources, and its
   ''' setter ignores Nothing.
   ''' </summary>
   Public Overrides Property Notes As String
       Get
           Dim result As String
           If Bootstrapper.IsDesignMode Then
               result = "(Notes Value)"
           ElseIf ItemModel IsNot Nothing Then
               result = ItemModel.Notes
           ElseIf Me.LKStudyMemberViewModel IsNot Nothing Then
               result = Me.LKStudyMemberViewModel.GetValue(Of String)("Notes")
           Else
               result = Nothing
           End If
           Return result
       End Get
       Set(value As String)
           ' An item model must be loaded for any edit to stick; with only the lookup view model
           ' present, edits are silently discarded.
           If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
               Dim oldValue As String = ItemModel.Notes
               If Me.ChangePropertyValue(Of String)(ItemModel.Notes, value, "Notes") Then
                   RaisePropertyChanged("Notes")
               End If
               ItemModel.MarkAsModified()
               If Attached Then
                   DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
               End If
               Modified = True
               PropertyModified(Of String)("Notes", oldValue, True)
           End If
       End Set
   End Property

   Public Overrides ReadOnly Property Notes_Label As String
       Get
           Dim result As String = ""
           If Not UserGetLabelDsc("Notes", result) Then
               ' Here the label key and its English default are the same word, so a missing
               ' language entry and a present one may look alike on screen.
               result = XperiosLanguage.GetLanguageString("Notes", "Notes")
           End If
           Return result
       End Get
   End Property

   Public Overrides ReadOnly Property Notes_ToolTip As String
       Get
           Dim result As String = UserDefinedToolTip("Notes")
           If result = "" Then
               result = XperiosLanguage.GetLanguageString("Notes_ToolTip", "Enter Notes")
           End If
           Return result
       End Get
   End Property

   ''' <summary>
   ''' Same shape as LeaveRequestDate: it is nullable, Nothing clears it, and a change refreshes its
   ''' formatted and visibility forms.
   ''' </summary>
   Public Overrides Property OfferDate As Date?
       Get
           Dim result As Date?
           If Bootstrapper.IsDesignMode Then
               result = CDate("01-Jan-2000")
           ElseIf ItemModel IsNot Nothing Then
               If ItemModel.OfferDate.HasValue Then
                   result = ItemModel.OfferDate
               Else
                   result = Nothing
               End If
           ElseIf Me.LKStudyMemberViewModel IsNot Nothing Then
               result = Me.LKStudyMemberViewModel.GetValue(Of Date?)("OfferDate")
           Else
               result = Nothing
           End If
           Return result
       End Get
       Set(value As Date?)
           If ItemModel IsNot Nothing Then
               Dim oldValue As Date? = ItemModel.OfferDate
               If Me.ChangePropertyValue(Of Date?)(ItemModel.OfferDate, value, "OfferDate") Then
                   RaisePropertyChanged("OfferDate")
                   RaisePropertyChanged("OfferDate_Formatted")
                   RaisePropertyChanged("OfferDate_Visible")
               End If
               ItemModel.MarkAsModified()
               If Attached Then
                   DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
               End If
               Modified = True
               PropertyModified(Of Date?)("OfferDate", oldValue, True)
           End If
       End Set
   End Property

   Public Overrides ReadOnly Property OfferDate_Label As String
       Get
           Dim result As String = ""
           If Not UserGetLabelDsc("OfferDate", result) Then
               result = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
           End If
           Return result
       End Get
   End Property

   Public Overrides ReadOnly Property OfferDate_ToolTip As String
       Get
           Dim result As String = UserDefinedToolTip("OfferDate")
           If result = "" Then
               result = XperiosLanguage.GetLanguageString("OfferDate_ToolTip", "Enter Offer Date")
           End If
           Return result
       End Get
   End Property

   ''' <summary>
   ''' Not an override, unlike the fields above. The VSEditor attribute names the OfferInfo column
   ''' of tblStudyMember and a MaxLength of 10000, which this setter does not check itself.
   ''' </summary>
   <VSEditor("tblStudyMember", "OfferInfo", MaxLength:=10000)>
   Public Property OfferInfo As String
       Get
           Dim result As String
           If Bootstrapper.IsDesignMode Then
               result = "(OfferInfo Value)"
           ElseIf ItemModel IsNot Nothing Then
               result = ItemModel.OfferInfo
           ElseIf Me.LKStudyMemberViewModel IsNot Nothing Then
               result = Me.LKStudyMemberViewModel.GetValue(Of String)("OfferInfo")
           Else
               result = Nothing
           End If
           Return result
       End Get
       Set(value As String)
           If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
               Dim oldValue As String = ItemModel.OfferInfo
               If Me.ChangePropertyValue(Of String)(ItemModel.OfferInfo, value, "OfferInfo") Then
                   RaisePropertyChanged("OfferInfo")
                   ' OfferInfo_Visible depends on whether the text is empty, so it is re-notified
                   ' whenever the text changes.
                   RaisePropertyChanged("OfferInfo_Visible")
               End If
               ItemModel.MarkAsModified()
               If Attached Then
                   DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
               End If
               Modified = True
               PropertyModified(Of String)("OfferInfo", oldValue, True)
           End If
       End Set
   End Property

   Public ReadOnly Property OfferInfo_Label As String
       Get
           Dim result As String = ""
           If Not UserGetLabelDsc("OfferInfo", result) Then
               result = XperiosLanguage.GetLanguageString("OfferInfo", "Offer Info")
           End If
           Return result
       End Get
   End Property

   ''' <summary>
   ''' User code decides first, and the stored value only matters when it returns Notspecified and
   ''' ViewMode is 0. Example: with ViewMode 0 and OfferInfo Nothing, the comparison with an empty
   ''' string is True, so the field is hidden. In any other ViewMode the field shows even when it is
   ''' empty.
   ''' </summary>
   Public ReadOnly Property OfferInfo_Visible As Boolean
       Get
           Dim result As Boolean
           Select Case UserCodeCheckVisibility("OfferInfo")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                   result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                   result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                   If ViewMode = 0 Then
                       If OfferInfo = "" Then
                           result = False
                       Else
                           result = True
                       End If
                   Else
                       result = True
                   End If
               ' Any enum value other than the three handled above hides the field.
               Case Else
                   result = False
           End Select
           Return result
       End Get
   End Property

   Public ReadOnly Property OfferInfo_ToolTip As String
       Get
           Dim result As String = UserDefinedToolTip("OfferInfo")
           If result = "" Then
               result = XperiosLanguage.GetLanguageString("OfferInfo_ToolTip", "Enter Offer Info")
           End If
           Return result
       End Get
   End Property

   ''' <summary>
   ''' A nullable link field in which Nothing means no previous member; both _IsChecked and _Visible
   ''' derive from its HasValue.
   ''' </summary>
   <VSEditor("tblStudyMember", "PreviousStudyMember")>
   Public Property PreviousStudyMember As Guid?
       Get
           Dim result As Guid?
           If Bootstrapper.IsDesignMode Then
               result = Guid.Parse("00000000-0000-0000-0000-000000000000")
           ElseIf ItemModel IsNot Nothing Then
               If ItemModel.PreviousStudyMember.HasValue Then
                   ' The lookup view model is only consulted when no item model exists, so an
                   ' unset link on a loaded model reads as Nothing.
                   result = ItemModel.PreviousStudyMember
               Else
                   result = Nothing
               End If
           ElseIf Me.LKStudyMemberViewModel IsNot Nothing Then
               result = Me.LKStudyMemberViewModel.GetValue(Of Guid?)("PreviousStudyMember")
           Else
               result = Nothing
           End If
           Return result
       End Get
       Set(value As Guid?)
           ' Nothing is accepted and clears the link, which is how unchecking
           ' PreviousStudyMember_IsChecked removes it.
           If ItemModel IsNot Nothing Then
               Dim oldValue As Guid? = ItemModel.PreviousStudyMember
               If Me.ChangePropertyValue(Of Guid?)(ItemModel.PreviousStudyMember, value, "PreviousStudyMember") Then
                   RaisePropertyChanged("PreviousStudyMember")
                   RaisePropertyChanged("PreviousStudyMember_Visible")
                   ' PreviousStudyMember_PreviousStudyMemberLK is derived from this Guid, so it is
                   ' re-notified whenever the Guid changes.
                   RaisePropertyChanged("PreviousStudyMember_PreviousStudyMemberLK")
               End If
               ItemModel.MarkAsModified()
               If Attached Then
                   DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
               End If
               Modified = True
               PropertyModified(Of Guid?)("PreviousStudyMember", oldValue, True)
           End If
       End Set
   End Property

   Public ReadOnly Property PreviousStudyMember_Label As String
       Get
           Dim result As String = ""
           If Not UserGetLabelDsc("PreviousStudyMember", result) Then
               result = XperiosLanguage.GetLanguageString("PreviousStudyMember", "Previous Study Member")
           End If
           Return result
       End Get
   End Property

   ''' <summary>
   ''' Checked simply mirrors HasValue. Checking assigns nothing, so the property reads False again
   ''' until a Guid is set, although the notifications and PropertyModified still run, with the
   ''' pre-change HasValue as the old value.
   ''' </summary>
   Public Property PreviousStudyMember_IsChecked As Boolean
       Get
           Return PreviousStudyMember.HasValue
       End Get
       Set(value As Boolean)
           Dim oldValue As Boolean = PreviousStudyMember.HasValue
           ' Clearing goes through the public setter rather than through ItemModel, so the usual
           ' notifications and modified flags apply; without an item model it has no effect.
           If Not value Then
               PreviousStudyMember = Nothing
           End If
           RaisePropertyChanged("PreviousStudyMember_IsChecked")
           RaisePropertyChanged("PreviousStudyMember_Visible")
           PropertyModified(Of Boolean)("PreviousStudyMember_IsChecked", oldValue, True)
       End Set
   End Property

   ''' <summary>
   ''' Uses the same user-code-first rule as OfferInfo_Visible, except that empty here means the
   ''' Guid has no value.
   ''' </summary>
   Public ReadOnly Property PreviousStudyMember_Visible As Boolean
       Get
           Dim result As Boolean
           Select Case UserCodeCheckVisibility("PreviousStudyMember")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                   result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                   result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                   If ViewMode = 0 Then
                       If Not PreviousStudyMember.HasValue Then
                           result = False
                       Else
                           result = True
                       End If
                   Else
                       result = True
                   End If
               Case Else
                   result = False
           End Select
           Return result
       End Get
   End Property

   Public ReadOnly Property PreviousStudyMember_ToolTip As String
       Get
           Dim result As String = UserDefinedToolTip("PreviousStudyMember")
           If result = "" Then
               result = XperiosLanguage.GetLanguageString("PreviousStudyMember_ToolTip", "Enter Previous Study Member")
           End If
           Return result
       End Get
   End Property

   ''' <summary>
   ''' Overrides the base PupilID and behaves like PreviousStudyMember: Nothing is accepted and
   ''' clears it, and a change re-notifies PupilID_Visible and PupilID_PupilIDLK.
   ''' </summary>
   Public Overrides Property PupilID As Guid?
       Get
           Dim result As Guid?
           If Bootstrapper.IsDesignMode Then
               result = Guid.Parse("00000000-0000-0000-0000-000000000000")
           ElseIf ItemModel IsNot Nothing Then
               If ItemModel.PupilID.HasValue Then
                   result = ItemModel.PupilID
               Else
                   result = Nothing
               End If
           ElseIf Me.LKStudyMemberViewModel IsNot Nothing Then
               result = Me.LKStudyMemberViewModel.GetValue(Of Guid?)("PupilID")
           Else
               result = Nothing
           End If
           Return result
       End Get
       Set(value As Guid?)
           If ItemModel IsNot Nothing Then
               Dim oldValue As Guid? = ItemModel.PupilID
               ' The notifications fire only on a reported change, but the modified flags below
               ' are set on every write while an item model is present.
               If Me.ChangePropertyValue(Of Guid?)(ItemModel.PupilID, value, "PupilID") Then
                   RaisePropertyChanged("PupilID")
                   RaisePropertyChanged("PupilID_Visible")
                   RaisePropertyChanged("PupilID_PupilIDLK")
               End If
               ItemModel.MarkAsModified()
               If Attached Then
                   DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
               End If
               Modified = True
               PropertyModified(Of Guid?)("PupilID", oldValue, True)
           End If
       End Set
   End Property

   Public Overrides ReadOnly Property PupilID_Label As String
       Get
           Dim result As String = ""
           If Not UserGetLabelDsc("PupilID", result) Then
               result = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
           End If
           Return result
       End Get
   End Property

   Public Overrides ReadOnly Property PupilID_ToolTip As String
       Get
           Dim result As String = UserDefinedToolTip("PupilID")
           If result = "" Then
               result = XperiosLanguage.GetLanguageString("PupilID_ToolTip", "Enter Pupil ID")
           End If
           Return result
       End Get
   End Property

   ''' <summary>
   ''' Status is a string code. Design mode returns a fixed short code instead of a bracketed
   ''' placeholder, and writes of Nothing are ignored, as with the other string fields.
   ''' </summary>
   Public Overrides Property Status As String
       Get
           Dim result As String
           If Bootstrapper.IsDesignMode Then
               result = "A"
           ElseIf ItemModel IsNot Nothing Then
               result = ItemModel.Status
           ElseIf Me.LKStudyMemberViewModel IsNot Nothing Then
               result = Me.LKStudyMemberViewModel.GetValue(Of String)("Status")
           Else
               result = Nothing
           End If
           Return result
       End Get
       Set(value As String)
           If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
               Dim oldValue As String = ItemModel.Status
               If Me.ChangePropertyValue(Of String)(ItemModel.Status, value, "Status") Then
                   RaisePropertyChanged("Status")
                   ' Status_Formatted is derived from the stored code, so it is re-notified
                   ' together with it.
                   RaisePropertyChanged("Status_Formatted")
               End If
               ItemModel.MarkAsModified()
               If Attached Then
                   DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
               End If
               Modified = True
               PropertyModified(Of String)("Status", oldValue, True)
           End If
       End Set
   End Property

   Public Overrides ReadOnly Property Status_Label As String
       Get
           Dim result As String = ""
           If Not UserGetLabelDsc("Status", result) Then
               result = XperiosLanguage.GetLanguageString("Status", "Status")
           End If
           Return result
       End Get
   End Property

   ''' <summary>
   ''' Each status option has its own visibility key. Unlike the field visibilities, this rule
   ''' ignores ViewMode and the current value: an option shows unless user code returns Hide or an
   ''' unhandled enum value.
   ''' </summary>
   Public ReadOnly Property Status_Active_Visible As Boolean
       Get
           Dim result As Boolean
           Select Case UserCodeCheckVisibility("Status_Active")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                   result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                   result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                   result = True
               Case Else
                   result = False
           End Select
           Return result
       End Get
   End Property

   Public ReadOnly Property Status_Cancelled_Visible As Boolean
       Get
           Dim result As Boolean
           Select Case UserCodeCheckVisibility("Status_Cancelled")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                   result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                   result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                   result = True
               Case Else
                   result = False
           End Select
           Return result
       End Get
   End Property

   ''' <summary>
   ''' The same per-option rule is repeated below for each remaining status, each under its own
   ''' Status_ key, so user code can hide options one at a time.
   ''' </summary>
   Public ReadOnly Property Status_OfferDeclined_Visible As Boolean
       Get
           Dim result As Boolean
           Select Case UserCodeCheckVisibility("Status_OfferDeclined")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                   result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                   result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                   result = True
               Case Else
                   result = False
           End Select
           Return result
       End Get
   End Property

   Public ReadOnly Property Status_Evaluating_Visible As Boolean
       Get
           Dim result As Boolean
           Select Case UserCodeCheckVisibility("Status_Evaluating")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                   result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                   result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                   result = True
               Case Else
                   result = False
           End Select
           Return result
       End Get
   End Property

   Public ReadOnly Property Status_ModificationRequested_Visible As Boolean
       Get
           Dim result As Boolean
           Select Case UserCodeCheckVisibility("Status_ModificationRequested")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                   result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                   result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                   result = True
               Case Else
                   result = False
           End Select
           Return result
       End Get
   End Property

   Public ReadOnly Property Status_OfferPlaced_Visible As Boolean
       Get
           Dim result As Boolean
           Select Case UserCodeCheckVisibility("Status_OfferPlaced")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                   result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                   result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                   result = True
               Case Else
                   result = False
           End Select
           Return result
       End Get
   End Property

   Public ReadOnly Property Status_ProgressedToNextStudy_Visible As Boolean
       Get
           Dim result As Boolean
           Select Case UserCodeCheckVisibility("Status_ProgressedToNextStudy")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                   result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                   result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                   result = True
               Case Else
                   result = False
           End Select
           Return result
       End Get
   End Property

   ''' <summary>
   ''' As with the other options, Notspecified shows this option, so it stays visible unless user
   ''' code hides it.
   ''' </summary>
   Public ReadOnly Property Status_RequestedCancellation_Visible As Boolean
       Get
           Dim result As Boolean
           Select Case UserCodeCheckVisibility("Status_RequestedCancellation")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                   result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                   result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                   result = True
               Case Else
                   result = False
           End Select
           Return result
       End Get
   End Property

   Public Overrides ReadOnly Property Status_ToolTip As String
       Get
           Dim result As String = UserDefinedToolTip("Status")
           If result = "" Then
               result = XperiosLanguage.GetLanguageString("Status_ToolTip", "Enter Status")
           End If
           Return result
       End Get
   End Property

   ''' <summary>
   ''' A non-nullable Guid over a nullable model field. A missing study reads as the default Guid
   ''' through GetValueOrDefault, and the final Else assigns Nothing, which for a Guid is also its
   ''' default value.
   ''' </summary>
   <VSEditor("tblStudyMember", "Study")>
   Public Property Study As Guid
       Get
           Dim result As Guid
           If Bootstrapper.IsDesignMode Then
               result = Guid.Parse("00000000-0000-0000-0000-000000000000")
           ElseIf ItemModel IsNot Nothing Then
               result = ItemModel.Study.GetValueOrDefault()
           ElseIf Me.LKStudyMemberViewModel IsNot Nothing Then
               ' The lookup view model is asked for a Guid rather than a Guid?, matching this
               ' property's non-nullable type.
               result = Me.LKStudyMemberViewModel.GetValue(Of Guid)("Study")
           Else
               result = Nothing
           End If
           Return result
       End Get
       Set(value As Guid)
           If ItemModel IsNot Nothing Then
               ' The old value is flattened the same way, so an unset study is reported to
               ' PropertyModified as the default Guid, the same as a stored default.
               Dim oldValue As Guid = ItemModel.Study.GetValueOrDefault()
               ' The value is wrapped in a Guid?, so this setter never passes Nothing and cannot
               ' return the model field to having no value.
               If Me.ChangePropertyValue(Of Guid?)(ItemModel.Study, New Guid?(value), "Study") Then
                   RaisePropertyChanged("Study")
                   ' Study_StudyLK is derived from this Guid, so it is re-notified when the study
                   ' changes.
                   RaisePropertyChanged("Study_StudyLK")
               End If
               ItemModel.MarkAsModified()
               If Attached Then
                   DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
               End If
               Modified = True
               PropertyModified(Of Guid)("Study", oldValue, True)
           End If
       End Set
   End Property

   Public ReadOnly Property Study_Label As String
       Get
           Dim result As String = ""
           If Not UserGetLabelDsc("Study", result) Then
               result = XperiosLanguage.GetLanguageString("Study", "Study")
           End If
           Return result
       End Get
   End Property

   ''' <summary>
   ''' Study has no rule based on its value: it shows whenever user code does not hide it, whatever
   ''' the ViewMode or stored Guid.
   ''' </summary>
   Public ReadOnly Property Study_Visible As Boolean
       Get
           Dim result As Boolean
           Select Case UserCodeCheckVisibility("Study")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                   result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                   result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                   result = True
               Case Else
                   result = False
           End Select
           Return result
       End Get
   End Property

   Public ReadOnly Property Study_ToolTip As String
       Get
           ' Same tooltip precedence as the other fields: user-defined text first, then the
           ' Study_ToolTip language entry.
           Dim result As String = UserDefinedToolTip("Study")
           If result = "" Then
               result = XperiosLanguage.GetLanguageString("Study_ToolTip", "Enter Study")
           End If
           Return result
       End Get
   End Property
End Class
