' Exposes group-member fields to a bound UI by forwarding each property to ItemModel or, when no
' item model is attached, by reading the same field by name from LKGroupMemberViewModel. Every
' editable property follows one pattern. Its getter returns a sample value in design mode. Its
' setter writes through ChangePropertyValue and raises change notifications for the property and
' the display properties that depend on it. It then flags the item, the parent collection when
' attached, and this view model as modified, and reports the old value to PropertyModified.
' Companion _Label, _ToolTip and _Visible properties apply user overrides first, then fall back to
' XperiosLanguage text or default visibility, and Subject_IsChecked adds a checkbox on top of the
' nullable Subject.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class GroupMemberViewModel

	Inherits PupilActivityViewModel

 ''' <summary>
 ''' The getter checks its sources in a fixed order: design mode first, then ItemModel, then
 ''' LKGroupMemberViewModel by the field name "Reason". With neither source present it returns
 ''' Nothing.
 ''' </summary>
 Public Overrides Property Reason As String
   Get
     If IsDesignMode Then
       Return "(Reason Value)"
     Else
       ' ItemModel takes priority over the lookup view model, so once an item model is attached
       ' its value wins even if LKGroupMemberViewModel holds a different one.
       If ItemModel IsNot Nothing Then
         Return ItemModel.Reason
       Else
         ' Values are read here by string key rather than through a typed member, so the name
         ' passed must match the field name LKGroupMemberViewModel uses.
         If LKGroupMemberViewModel IsNot Nothing Then
           Return LKGroupMemberViewModel.GetValue(Of String)("Reason")
         End If
       End If
     End If
     ' Reached only when both ItemModel and LKGroupMemberViewModel are Nothing.
     Return Nothing
   End Get
   Set(value As String)
     ' A Nothing value is dropped with no notification and no modified flag, while an empty string
     ' is not Nothing and still goes through. Assigning while ItemModel is Nothing is also
     ' ignored.
     If value IsNot Nothing Then
       If (ItemModel IsNot Nothing) Then
         ' The old value is captured before the write so PropertyModified can receive it. For
         ' example, changing "Late" to "Ill" passes "Late" as the previous value.
         Dim _Current As String = ItemModel.Reason
         Dim _IsModified = ChangePropertyValue(Of String)(ItemModel.Reason, value, "Reason")
         ' Notifications depend on what ChangePropertyValue returns, so assigning the same text
         ' again raises no PropertyChanged for "Reason".
         If _IsModified Then
           Me.RaisePropertyChanged("Reason")
         End If
         ' These flagging steps run whether or not the value actually changed. Re-assigning an
         ' equal value still marks ItemModel, the parent collection and this view model as
         ' modified.
         ItemModel.MarkAsModified()
         ' ParentCollection is touched only when Attached is True, so a detached view model sets
         ' its own Modified flag without reaching a collection.
         If Me.Attached Then ParentCollection.Modified = True
         Me.Modified = True
         ' Called last, after ItemModel already holds the new value, with the captured prior value
         ' as the second argument.
         Me.PropertyModified(Of String)("Reason", _Current, True)
       End If
     End If
   End Set
 End Property

 ''' <summary>
 ''' The label comes from UserGetLabelDsc when it reports True. Otherwise XperiosLanguage is asked
 ''' for the key "Reason", with "Reason" supplied as the accompanying text.
 ''' </summary>
 Public Overrides ReadOnly Property Reason_Label As String
   Get
     Dim _Result As String = ""
     ' _Result is passed to UserGetLabelDsc and returned unchanged when that call reports True.
     If Me.UserGetLabelDsc("Reason", _Result) = False Then _
       _Result = XperiosLanguage.GetLanguageString("Reason", "Reason")
     Return _Result
   End Get
 End Property

 ''' <summary>
 ''' The tooltip prefers UserDefinedToolTip and falls back to the XperiosLanguage key
 ''' "Reason_ToolTip" only when the user text is empty.
 ''' </summary>
 Public Overrides ReadOnly Property Reason_ToolTip As String
   Get
     Dim _Result = Me.UserDefinedToolTip("Reason")
     ' VB string equality treats Nothing as equal to "", so a Nothing from UserDefinedToolTip also
     ' triggers the language fallback.
     If _Result = "" Then _Result = XperiosLanguage.GetLanguageString("Reason_ToolTip", "Enter Reason")
     Return _Result
   End Get
 End Property

 ''' <summary>
 ''' In this nullable getter, an ItemModel with no Remission yields Nothing rather than a default
 ''' value. The lookup fallback reads a Guid?, so an absent value stays absent there too.
 ''' </summary>
 Public Overrides Property Remission As Guid?
   Get
     If IsDesignMode Then
       Return Guid.Parse("00000000-0000-0000-0000-000000000000")
     Else
       If ItemModel IsNot Nothing Then
         If ItemModel.Remission.HasValue Then
           Return ItemModel.Remission
         Else
           Return Nothing
         End If
       Else
         If LKGroupMemberViewModel IsNot Nothing Then
           Return LKGroupMemberViewModel.GetValue(Of Guid?)("Remission")
         End If
       End If
     End If
     Return Nothing
   End Get
   Set(value As Guid?)
     ' Unlike the string setters, this one accepts Nothing, which clears Remission.
     If ItemModel IsNot Nothing Then
       Dim _Current As Guid? = ItemModel.Remission
       Dim _IsModified = ChangePropertyValue(Of Guid?)(ItemModel.Remission, value, "Remission")
       ' Remission_Visible and Remission_RemissionLK are notified along with Remission so that
       ' bindings to those names re-read after Remission changes.
       If _IsModified Then
         Me.RaisePropertyChanged("Remission")
         Me.RaisePropertyChanged("Remission_Visible")
         Me.RaisePropertyChanged("Remission_RemissionLK")
       End If
       ItemModel.MarkAsModified()
       If Me.Attached Then ParentCollection.Modified = True
       Me.Modified = True
       Me.PropertyModified(Of Guid?)("Remission", _Current, True)
     End If

   End Set
 End Property

 Public Overrides ReadOnly Property Remission_Label As String
   Get
     Dim _Result As String = ""
     If Me.UserGetLabelDsc("Remission", _Result) = False Then _
       _Result = XperiosLanguage.GetLanguageString("Remission", "Remission")
     Return _Result
   End Get
 End Property

 Public Overrides ReadOnly Property Remission_ToolTip As String
   Get
     Dim _Result = Me.UserDefinedToolTip("Remission")
     If _Result = "" Then _Result = XperiosLanguage.GetLanguageString("Remission_ToolTip", "Enter Remission")
     Return _Result
   End Get
 End Property

 ''' <summary>
 ''' Decimal is a value type, so unlike Remission it has no empty state. The final Return Nothing
 ''' yields 0D when no source is present.
 ''' </summary>
 Public Overrides Property RemissionAmt As Decimal
   Get
     If IsDesignMode Then
       Return 1
     Else
       If ItemModel IsNot Nothing Then
         Return ItemModel.RemissionAmt
       Else
         If LKGroupMemberViewModel IsNot Nothing Then
           Return LKGroupMemberViewModel.GetValue(Of Decimal)("RemissionAmt")
         End If
       End If
     End If
     Return Nothing
   End Get
   Set(value As Decimal)
     If ItemModel IsNot Nothing Then
       Dim _Current As Decimal = ItemModel.RemissionAmt
       Dim _IsModified = ChangePropertyValue(Of Decimal)(ItemModel.RemissionAmt, value, "RemissionAmt")
       ' RemissionAmt_Formatted is refreshed with the raw amount so any bound formatted text
       ' re-reads it.
       If _IsModified Then
         Me.RaisePropertyChanged("RemissionAmt")
         Me.RaisePropertyChanged("RemissionAmt_Formatted")
       End If
       ItemModel.MarkAsModified()
       If Me.Attached Then ParentCollection.Modified = True
       Me.Modified = True
       Me.PropertyModified(Of Decimal)("RemissionAmt", _Current, True)
     End If

   End Set
 End Property

 Public Overrides ReadOnly Property RemissionAmt_Label As String
   Get
     Dim _Result As String = ""
     If Me.UserGetLabelDsc("RemissionAmt", _Result) = False Then _
       _Result = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
     Return _Result
   End Get
 End Property

 Public Overrides ReadOnly Property RemissionAmt_ToolTip As String
   Get
     Dim _Result = Me.UserDefinedToolTip("RemissionAmt")
     If _Result = "" Then _Result = XperiosLanguage.GetLanguageString("RemissionAmt_ToolTip", "Enter Remission Amt")
     Return _Result
   End Get
 End Property

 ''' <summary>
 ''' This property, its label, visibility and tooltip are declared without Overrides, unlike most
 ''' members here. They are new members of this class rather than replacements of base members.
 ''' </summary>
 <VSEditor("tblGroupMember", "ShareContactInfo")>
 Public Property ShareContactInfo As Boolean
   Get
     If IsDesignMode Then
       Return False
     Else
       If ItemModel IsNot Nothing Then
         Return ItemModel.ShareContactInfo
       Else
         If LKGroupMemberViewModel IsNot Nothing Then
           Return LKGroupMemberViewModel.GetValue(Of Boolean)("ShareContactInfo")
         End If
       End If
     End If
     ' Nothing converts to False for a Boolean, so a view model with no source reports False.
     Return Nothing
   End Get
   Set(value As Boolean)
     If ItemModel IsNot Nothing Then
       Dim _Current As Boolean = ItemModel.ShareContactInfo
       Dim _IsModified = ChangePropertyValue(Of Boolean)(ItemModel.ShareContactInfo, value, "ShareContactInfo")
       If _IsModified Then
         Me.RaisePropertyChanged("ShareContactInfo")
       End If
       ItemModel.MarkAsModified()
       If Me.Attached Then ParentCollection.Modified = True
       Me.Modified = True
       Me.PropertyModified(Of Boolean)("ShareContactInfo", _Current, True)
     End If

   End Set
 End Property

 Public ReadOnly Property ShareContactInfo_Label As String
   Get
     Dim _Result As String = ""
     If Me.UserGetLabelDsc("ShareContactInfo", _Result) = False Then _
       _Result = XperiosLanguage.GetLanguageString("ShareContactInfo", "Share Contact Info")
     Return _Result
   End Get
 End Property

 ''' <summary>
 ''' Visibility comes from UserCodeCheckVisibility: Hide gives False and Show gives True.
 ''' Notspecified consults ViewMode, whose only branch is Case Else, so every view mode shows the
 ''' field.
 ''' </summary>
 Public ReadOnly Property ShareContactInfo_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("ShareContactInfo")
       Case TortenixCoreEnums.CheckVisibilityEnum.Hide
         Return False
       Case TortenixCoreEnums.CheckVisibilityEnum.Show
         Return True
       Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
         Select Case Me.ViewMode

           Case Else
             Return True
         End Select
     End Select
     ' Reached only when the result is none of Hide, Show or Notspecified, which hides the field.
     Return False
   End Get
 End Property

 Public ReadOnly Property ShareContactInfo_ToolTip As String
   Get
     Dim _Result = Me.UserDefinedToolTip("ShareContactInfo")
     If _Result = "" Then _Result = XperiosLanguage.GetLanguageString("ShareContactInfo_ToolTip", "Enter Share Contact Info")
     Return _Result
   End Get
 End Property

 ''' <summary>
 ''' Same read and write pattern as RemissionAmt, and the setter also refreshes
 ''' SiblingDiscount_Formatted.
 ''' </summary>
 Public Overrides Property SiblingDiscount As Decimal
   Get
     If IsDesignMode Then
       Return 1
     Else
       If ItemModel IsNot Nothing Then
         Return ItemModel.SiblingDiscount
       Else
         If LKGroupMemberViewModel IsNot Nothing Then
           Return LKGroupMemberViewModel.GetValue(Of Decimal)("SiblingDiscount")
         End If
       End If
     End If
     Return Nothing
   End Get
   Set(value As Decimal)
     If ItemModel IsNot Nothing Then
       Dim _Current As Decimal = ItemModel.SiblingDiscount
       Dim _IsModified = ChangePropertyValue(Of Decimal)(ItemModel.SiblingDiscount, value, "SiblingDiscount")
       If _IsModified Then
         Me.RaisePropertyChanged("SiblingDiscount")
         Me.RaisePropertyChanged("SiblingDiscount_Formatted")
       End If
       ItemModel.MarkAsModified()
       If Me.Attached Then ParentCollection.Modified = True
       Me.Modified = True
       Me.PropertyModified(Of Decimal)("SiblingDiscount", _Current, True)
     End If

   End Set
 End Property

 Public Overrides ReadOnly Property SiblingDiscount_Label As String
   Get
     Dim _Result As String = ""
     If Me.UserGetLabelDsc("SiblingDiscount", _Result) = False Then _
       _Result = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
     Return _Result
   End Get
 End Property

 Public Overrides ReadOnly Property SiblingDiscount_ToolTip As String
   Get
     Dim _Result = Me.UserDefinedToolTip("SiblingDiscount")
     If _Result = "" Then _Result = XperiosLanguage.GetLanguageString("SiblingDiscount_ToolTip", "Enter Sibling Discount")
     Return _Result
   End Get
 End Property

 ''' <summary>
 ''' A string field with the same Nothing-rejecting setter as Reason. No dependent property is
 ''' notified on change.
 ''' </summary>
 Public Overrides Property SiblingDiscountType As String
   Get
     If IsDesignMode Then
       Return "(SiblingDiscountType Value)"
     Else
       If ItemModel IsNot Nothing Then
         Return ItemModel.SiblingDiscountType
       Else
         If LKGroupMemberViewModel IsNot Nothing Then
           Return LKGroupMemberViewModel.GetValue(Of String)("SiblingDiscountType")
         End If
       End If
     End If
     Return Nothing
   End Get
   Set(value As String)
     ' Same guard as Reason: Nothing is ignored, so this setter cannot clear the type to Nothing.
     If value IsNot Nothing Then
       If (ItemModel IsNot Nothing) Then
         Dim _Current As String = ItemModel.SiblingDiscountType
         Dim _IsModified = ChangePropertyValue(Of String)(ItemModel.SiblingDiscountType, value, "SiblingDiscountType")
         If _IsModified Then
           Me.RaisePropertyChanged("SiblingDiscountType")
         End If
         ItemModel.MarkAsModified()
         If Me.Attached Then ParentCollection.Modified = True
         Me.Modified = True
         Me.PropertyModified(Of String)("SiblingDiscountType", _Current, True)
       End If
     End If
   End Set
 End Property

 Public Overrides ReadOnly Property SiblingDiscountType_Label As String
   Get
     Dim _Result As String = ""
     If Me.UserGetLabelDsc("SiblingDiscountType", _Result) = False Then _
       _Result = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
     Return _Result
   End Get
 End Property

 Public Overrides ReadOnly Property SiblingDiscountType_ToolTip As String
   Get
     Dim _Result = Me.UserDefinedToolTip("SiblingDiscountType")
     If _Result = "" Then _Result = XperiosLanguage.GetLanguageString("SiblingDiscountType_ToolTip", "Enter Sibling Discount Type")
     Return _Result
   End Get
 End Property

 ''' <summary>
 ''' A single-precision value. With no source the getter returns 0 through Nothing, and in design
 ''' mode it returns 1.
 ''' </summary>
 Public Overrides Property SiblingDiscountValue As Single
   Get
     If IsDesignMode Then
       Return 1
     Else
       If ItemModel IsNot Nothing Then
         Return ItemModel.SiblingDiscountValue
       Else
         If LKGroupMemberViewModel IsNot Nothing Then
           Return LKGroupMemberViewModel.GetValue(Of Single)("SiblingDiscountValue")
         End If
       End If
     End If
     ' Nothing converts to 0 for Single, so this is what callers see when both sources are
     ' missing.
     Return Nothing
   End Get
   Set(value As Single)
     If ItemModel IsNot Nothing Then
       Dim _Current As Single = ItemModel.SiblingDiscountValue
       Dim _IsModified = ChangePropertyValue(Of Single)(ItemModel.SiblingDiscountValue, value, "SiblingDiscountValue")
       If _IsModified Then
         Me.RaisePropertyChanged("SiblingDiscountValue")
         Me.RaisePropertyChanged("SiblingDiscountValue_Formatted")
       End If
       ItemModel.MarkAsModified()
       If Me.Attached Then ParentCollection.Modified = True
       Me.Modified = True
       Me.PropertyModified(Of Single)("SiblingDiscountValue", _Current, True)
     End If

   End Set
 End Property

 Public Overrides ReadOnly Property SiblingDiscountValue_Label As String
   Get
     Dim _Result As String = ""
     If Me.UserGetLabelDsc("SiblingDiscountValue", _Result) = False Then _
       _Result = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
     Return _Result
   End Get
 End Property

 Public Overrides ReadOnly Property SiblingDiscountValue_ToolTip As String
   Get
     Dim _Result = Me.UserDefinedToolTip("SiblingDiscountValue")
     If _Result = "" Then _Result = XperiosLanguage.GetLanguageString("SiblingDiscountValue_ToolTip", "Enter Sibling Discount Value")
     Return _Result
   End Get
 End Property

 ''' <summary>
 ''' In design mode, VB's implicit string conversion turns "01-Jan-2000" into a Date, parsing with
 ''' the current culture's rules.
 ''' </summary>
 Public Overrides Property StartDate As Date?
   Get
     If IsDesignMode Then
       Return "01-Jan-2000"
     Else
       If ItemModel IsNot Nothing Then
         If ItemModel.StartDate.HasValue Then
           Return ItemModel.StartDate
         Else
           Return Nothing
         End If
       Else
         If LKGroupMemberViewModel IsNot Nothing Then
           Return LKGroupMemberViewModel.GetValue(Of Date?)("StartDate")
         End If
       End If
     End If
     Return Nothing
   End Get
   Set(value As Date?)
     If ItemModel IsNot Nothing Then
       Dim _Current As Date? = ItemModel.StartDate
       Dim _IsModified = ChangePropertyValue(Of Date?)(ItemModel.StartDate, value, "StartDate")
       ' Three names are refreshed on a real change: the raw value, StartDate_Formatted and
       ' StartDate_Visible.
       If _IsModified Then
         Me.RaisePropertyChanged("StartDate")
         Me.RaisePropertyChanged("StartDate_Formatted")
         Me.RaisePropertyChanged("StartDate_Visible")
       End If
       ItemModel.MarkAsModified()
       If Me.Attached Then ParentCollection.Modified = True
       Me.Modified = True
       Me.PropertyModified(Of Date?)("StartDate", _Current, True)
     End If

   End Set
 End Property

 Public Overrides ReadOnly Property StartDate_Label As String
   Get
     Dim _Result As String = ""
     If Me.UserGetLabelDsc("StartDate", _Result) = False Then _
       _Result = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
     Return _Result
   End Get
 End Property

 Public Overrides ReadOnly Property StartDate_ToolTip As String
   Get
     Dim _Result = Me.UserDefinedToolTip("StartDate")
     If _Result = "" Then _Result = XperiosLanguage.GetLanguageString("StartDate_ToolTip", "Enter Start Date")
     Return _Result
   End Get
 End Property

 ''' <summary>
 ''' Design mode shows "A" for this string code. As with Reason, setting Nothing is ignored, and a
 ''' real change also refreshes Status_Formatted.
 ''' </summary>
 Public Overrides Property Status As String
   Get
     If IsDesignMode Then
       Return "A"
     Else
       If ItemModel IsNot Nothing Then
         Return ItemModel.Status
       Else
         If LKGroupMemberViewModel IsNot Nothing Then
           Return LKGroupMemberViewModel.GetValue(Of String)("Status")
         End If
       End If
     End If
     Return Nothing
   End Get
   Set(value As String)
     If value IsNot Nothing Then
       If (ItemModel IsNot Nothing) Then
         Dim _Current As String = ItemModel.Status
         Dim _IsModified = ChangePropertyValue(Of String)(ItemModel.Status, value, "Status")
         If _IsModified Then
           Me.RaisePropertyChanged("Status")
           Me.RaisePropertyChanged("Status_Formatted")
         End If
         ItemModel.MarkAsModified()
         If Me.Attached Then ParentCollection.Modified = True
         Me.Modified = True
         Me.PropertyModified(Of String)("Status", _Current, True)
       End If
     End If
   End Set
 End Property

 Public Overrides ReadOnly Property Status_Label As String
   Get
     Dim _Result As String = ""
     If Me.UserGetLabelDsc("Status", _Result) = False Then _
       _Result = XperiosLanguage.GetLanguageString("Status", "Status")
     Return _Result
   End Get
 End Property

 ''' <summary>
 ''' Each Status_*_Visible property applies the same rule under its own key: Hide gives False, Show
 ''' and Notspecified give True, and any other result gives False. For example, if
 ''' UserCodeCheckVisibility("Status_Active") returns Notspecified, the Active option is shown.
 ''' </summary>
 Public ReadOnly Property Status_Active_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("Status_Active")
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
 ''' Same rule as Status_Active_Visible, keyed on "Status_Cancelled".
 ''' </summary>
 Public ReadOnly Property Status_Cancelled_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("Status_Cancelled")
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

 Public ReadOnly Property Status_OfferDeclined_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("Status_OfferDeclined")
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

 Public ReadOnly Property Status_Evaluating_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("Status_Evaluating")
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

 Public ReadOnly Property Status_Considering_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("Status_Considering")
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

 Public ReadOnly Property Status_ModificationRequested_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("Status_ModificationRequested")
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
 ''' Same rule again, keyed on "Status_Offered". Only an explicit Hide removes the option.
 ''' </summary>
 Public ReadOnly Property Status_Offered_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("Status_Offered")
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

 Public ReadOnly Property Status_RequestedCancellation_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("Status_RequestedCancellation")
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

 Public ReadOnly Property Status_SubmittedAudition_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("Status_SubmittedAudition")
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

 Public ReadOnly Property Status_ValidationRequired_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("Status_ValidationRequired")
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

 Public ReadOnly Property Status_Waiting_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("Status_Waiting")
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
 ''' The last of the status-option checks, with the same rule keyed on "Status_Progressing".
 ''' </summary>
 Public ReadOnly Property Status_Progressing_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("Status_Progressing")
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
 ''' Tooltip for Status as a whole, using the same empty-then-language fallback as the other
 ''' tooltips.
 ''' </summary>
 Public Overrides ReadOnly Property Status_ToolTip As String
   Get
     Dim _Result = Me.UserDefinedToolTip("Status")
     If _Result = "" Then _Result = XperiosLanguage.GetLanguageString("Status_ToolTip", "Enter Status")
     Return _Result
   End Get
 End Property

 ''' <summary>
 ''' A nullable Guid handled like Remission. A real change also refreshes Subject_Visible and
 ''' Subject_SubjectLK, and Subject_IsChecked is built on its HasValue.
 ''' </summary>
 <VSEditor("tblGroupMember", "Subject")>
 Public Property Subject As Guid?
   Get
     If IsDesignMode Then
       Return Guid.Parse("00000000-0000-0000-0000-000000000000")
     Else
       If ItemModel IsNot Nothing Then
         If ItemModel.Subject.HasValue Then
           Return ItemModel.Subject
         Else
           Return Nothing
         End If
       Else
         If LKGroupMemberViewModel IsNot Nothing Then
           Return LKGroupMemberViewModel.GetValue(Of Guid?)("Subject")
         End If
       End If
     End If
     Return Nothing
   End Get
   Set(value As Guid?)
     ' Nothing is a valid input here and clears the subject; Subject_IsChecked relies on this when
     ' it is unchecked.
     If ItemModel IsNot Nothing Then
       Dim _Current As Guid? = ItemModel.Subject
       Dim _IsModified = ChangePropertyValue(Of Guid?)(ItemModel.Subject, value, "Subject")
       If _IsModified Then
         Me.RaisePropertyChanged("Subject")
         Me.RaisePropertyChanged("Subject_Visible")
         Me.RaisePropertyChanged("Subject_SubjectLK")
       End If
       ItemModel.MarkAsModified()
       If Me.Attached Then ParentCollection.Modified = True
       Me.Modified = True
       Me.PropertyModified(Of Guid?)("Subject", _Current, True)
     End If

   End Set
 End Property

 Public ReadOnly Property Subject_Label As String
   Get
     Dim _Result As String = ""
     If Me.UserGetLabelDsc("Subject", _Result) = False Then _
       _Result = XperiosLanguage.GetLanguageString("Subject", "Subject")
     Return _Result
   End Get
 End Property

 ''' <summary>
 ''' Checkbox view of Subject, where checked means Subject has a value. Checking picks a default
 ''' subject and unchecking clears Subject.
 ''' </summary>
 Public Property Subject_IsChecked As Boolean
   Get
     Return Me.Subject.HasValue
   End Get
   Set(value As Boolean)
     Dim _ContainedValue As Guid?
     ' _Contained records whether a subject was set before this change, and PropertyModified
     ' receives it as the prior checkbox state.
     Dim _Contained As Boolean = Subject.HasValue
     If Not value Then
       _ContainedValue = Nothing
       ' Assigning through the Subject property rather than ItemModel means Subject's own
       ' notifications and modified flags also run.
       Subject = _ContainedValue
     Else
       ' If AvailableSubjectLK is empty, the user gets a message and Subject stays as it was. The
       ' notifications below still fire, so a bound checkbox re-reads Subject_IsChecked and shows
       ' unchecked again if no subject was set.
       If Me.AvailableSubjectLK.Count = 0 Then
         DisplayMessage("Select " & Subject_Label, "No 'Subjects' found. Please close this form and define at least one 'Subject' in order to select this option")
       Else
         ' When subjects are available, checking picks the first entry of AvailableSubjectLK. For
         ' example, with three subjects listed, index 0 is selected.
         Subject_SubjectLK = Me.AvailableSubjectLK(0)
         Me.RaisePropertyChanged("Subject_SubjectLK")
       End If
     End If
     ' These notifications run on every path, including the no-subjects one, so the checkbox and
     ' Subject_Visible re-read after any attempt.
     Me.RaisePropertyChanged("Subject_IsChecked")
     Me.RaisePropertyChanged("Subject_Visible")
     ' This reports the checkbox change without setting ItemModel or Modified flags itself. When a
     ' value is cleared, the Subject assignment above does that.
     Me.PropertyModified(Of Boolean)("Subject_IsChecked", _Contained, True)
   End Set
 End Property


End Class
