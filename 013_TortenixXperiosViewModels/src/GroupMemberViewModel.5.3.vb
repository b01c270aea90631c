#Region " Imports "

Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

#End Region

#Region " GroupMemberViewModel Class "

Partial Public Class GroupMemberViewModel

#Region " Properties "

#Region " LeaveRequestInfo "

    ''' <summary>
    ''' Visibility rule shared by every field in this class. HiddenReadonly and any unlisted
    ''' setting hide the field. VisibleReadonly always shows it, even when empty.
    ''' VisibleEditable shows it, except in ViewMode when the value is empty.
    ''' </summary>
    Public Overrides ReadOnly Property LeaveRequestInfo_Visible As Boolean
        Get
            ' can the user see this property
            Select Case UserCodeCheckVisibility("LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.HiddenReadonly : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleReadonly : Return True
                ' This case has no Return of its own. When the value is present, or the screen
                ' is not in ViewMode, it falls through to the Return True after End Select.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditable
                    ' only hide empty values when viewing
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' In Visual Basic, comparing Nothing with "" gives True, so a missing
                        ' value is hidden the same way as an empty one.
                        If LeaveRequestInfo = "" Then
                            Return False
                        End If
                    End If
                Case Else : Return False
            End Select
            ' show this property
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Unlike LeaveRequestNotificationDate, this field has no language-string fallback, so
    ''' without a user tooltip the result is "".
    ''' </summary>
    Public Overrides ReadOnly Property LeaveRequestInfo_ToolTip As String
        Get
            ' return tooltip from user variables if available
            Dim sToolTip As String = UserDefinedToolTip("LeaveRequestInfo")
            ' The assignment looks like it does nothing, but in Visual Basic Nothing compares
            ' equal to "", so a Nothing tooltip becomes "". This getter never returns Nothing.
            If sToolTip = "" Then sToolTip = ""
            ' return tooltip
            Return sToolTip
        End Get
    End Property

#End Region

#Region " LeaveRequestNotificationDate "

    ''' <summary>
    ''' Returns "" for a missing date rather than Nothing, so bindings always receive a string.
    ''' </summary>
    Public ReadOnly Property LeaveRequestNotificationDate_Formatted As String
        Get
            ' does the user want to format this value
            Dim sValue As String = ""
            ' When UserGetFormattedValue returns True, its text is used as it is, even if
            ' empty, and the built-in format is skipped.
            If UserGetFormattedValue("LeaveRequestNotificationDate", sValue) = False Then
                ' format the date for display
                If LeaveRequestNotificationDate.HasValue Then
                    ' Uses the UI culture for the month name. For example, the design-mode
                    ' value shows as "01-Jan-00" under an English UI culture. When no date is
                    ' set, the text stays "".
                    sValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LeaveRequestNotificationDate)
                End If
            End If
            ' return formatted value
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' Reading falls back in order: a design-mode placeholder, then ItemModel, then
    ''' LKGroupMemberViewModel. Only ItemModel can be written, so values shown from
    ''' LKGroupMemberViewModel are read-only through this property.
    ''' </summary>
    Public Overloads Overrides Property LeaveRequestNotificationDate As Nullable(Of Date)
        Get
            ' default the display value while in design mode
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            ' get the value from the item model
            If ItemModel IsNot Nothing Then Return ItemModel.LeaveRequestNotificationDate
            ' get the value from the key person
            If LKGroupMemberViewModel IsNot Nothing Then Return LKGroupMemberViewModel.GetValue(Of Nullable(Of Date))("LeaveRequestNotificationDate")
            ' no value to return
            Return Nothing
        End Get
        Set(ByVal value As Nullable(Of Date))
            ' have we got an item model -- we cannot change the value if not
            If ItemModel IsNot Nothing Then
                ' store original value
                Dim oOriginalValue As Nullable(Of Date) = ItemModel.LeaveRequestNotificationDate
                ' set value
                If ChangePropertyValue(ItemModel.LeaveRequestNotificationDate, value, "LeaveRequestNotificationDate") = True Then
                    ' Change events are raised only when ChangePropertyValue reports a change.
                    ' The visibility event is needed because visibility depends on whether the
                    ' date has a value.
                    RaisePropertyChanged("LeaveRequestNotificationDate")
                    RaisePropertyChanged("LeaveRequestNotificationDate_Formatted")
                    ' The collection is marked as changed only while Attached is True. Changes
                    ' to a detached view model set Modified only on itself and on its model.
                    RaisePropertyChanged("LeaveRequestNotificationDate_Visible")
                End If
                ' mark the model as modified
                ItemModel.MarkAsModified()
                ' mark the collection as modified
                If Attached = True Then ParentCollection.Modified = True
                ' mark as modified
                Modified = True
                ' fire the modified event
                PropertyModified("LeaveRequestNotificationDate", oOriginalValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveRequestNotificationDate_Label As String
        Get
            ' does the user want to override this label
            Dim sLabel As String = ""
            ' A True result returns the override label even if it is empty, so an override can
            ' blank the label.
            If UserGetLabelDsc("LeaveRequestNotificationDate", sLabel) = True Then Return sLabel
            ' return the default label instead
            Return XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
        End Get
    End Property

    ''' <summary>
    ''' Checked means the notice date has a value. The getter reads the same source chain as
    ''' LeaveRequestNotificationDate.
    ''' </summary>
    Public Overrides Property LeaveRequestNotificationDate_IsChecked As Boolean
        Get
            Return LeaveRequestNotificationDate.HasValue
        End Get
        Set

            ' The old checked state is read before the assignment so PropertyModified receives
            ' the state from before the change.
            Dim oOriginalValue As Boolean = LeaveRequestNotificationDate.HasValue
            ' Checking the box always stores today's date with the time removed, even when a
            ' date is already set, so re-checking replaces an earlier notice date with today.
            ' Unchecking clears it to no value.
            LeaveRequestNotificationDate = If(value = True, New Nullable(Of Date)(DateTime.Now.Date), Nothing)

            ' The date setter raises change events for the date, its text and its visibility,
            ' but never for this checkbox, so the checkbox raises its own here.
            RaisePropertyChanged("LeaveRequestNotificationDate_IsChecked")
            RaisePropertyChanged("LeaveRequestNotificationDate_Visible")
            ' These events and PropertyModified fire even when there is no ItemModel, because
            ' the date setter then ignores the assignment and leaves the value as it was.
            PropertyModified("LeaveRequestNotificationDate_IsChecked", oOriginalValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveRequestNotificationDate_Visible As Boolean
        Get
            ' can the user see this property
            Select Case UserCodeCheckVisibility("LeaveRequestNotificationDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.HiddenReadonly : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleReadonly : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditable
                    ' only hide empty values when viewing
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' A date with no value counts as empty and is hidden in ViewMode. Any
                        ' stored date, however old, is shown.
                        If LeaveRequestNotificationDate.HasValue = False Then
                            Return False
                        End If
                    End If
                Case Else : Return False
            End Select
            ' show this property
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveRequestNotificationDate_ToolTip As String
        Get
            ' return tooltip from user variables if available
            Dim sToolTip As String = UserDefinedToolTip("LeaveRequestNotificationDate")
            ' Only this field falls back to a language string for its tooltip. The key is the
            ' property name plus "_ToolTip", with "" as the default.
            If sToolTip = "" Then sToolTip = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate_ToolTip", "")
            ' return tooltip
            Return sToolTip
        End Get
    End Property
#End Region

#Region " MemberNo "

    ''' <summary>
    ''' Links the editor to the MemberNo column of tblGroupMember with a 20-character limit. The
    ''' setter below accepts any length.
    ''' </summary>
    <VSEditor("tblGroupMember", "MemberNo", MaxLength:=20)>
    Public Property MemberNo As String
        Get
            ' default the display value while in design mode
            If Bootstrapper.IsDesignMode = True Then Return "(MemberNo Value)"
            ' get the value from the item model
            If ItemModel IsNot Nothing Then Return ItemModel.MemberNo
            ' get the value from the key person
            If LKGroupMemberViewModel IsNot Nothing Then Return LKGroupMemberViewModel.GetValue(Of String)("MemberNo")
            ' no value to return
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' have we got an item model -- we cannot change the value if not
            If value IsNot Nothing Then
                ' Assigning Nothing to this string is ignored entirely. Nothing is stored,
                ' marked or reported, so to clear the field a caller must assign "".
                If ItemModel IsNot Nothing Then
                    ' store original value
                    Dim oOriginalValue As String = ItemModel.MemberNo
                    ' set value
                    If ChangePropertyValue(ItemModel.MemberNo, value, "MemberNo") = True Then
                        ' Marking the model, the collection and this view model as changed
                        ' happens after every assignment, whether or not ChangePropertyValue
                        ' reported a change. Only the change events depend on its result.
                        RaisePropertyChanged("MemberNo")
                    End If
                    ' mark the model as modified
                    ItemModel.MarkAsModified()
                    ' mark the collection as modified
                    If Attached = True Then ParentCollection.Modified = True
                    ' mark as modified
                    Modified = True
                    ' fire the modified event
                    PropertyModified("MemberNo", oOriginalValue, True)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The default English label is used only when no user label override exists.
    ''' </summary>
    Public ReadOnly Property MemberNo_Label As String
        Get
            ' does the user want to override this label
            Dim sLabel As String = ""
            If UserGetLabelDsc("MemberNo", sLabel) = True Then Return sLabel
            ' return the default label instead
            Return XperiosLanguage.GetLanguageString("MemberNo", "Member No")
        End Get
    End Property

    Public ReadOnly Property MemberNo_Visible As Boolean
        Get
            ' can the user see this property
            Select Case UserCodeCheckVisibility("MemberNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.HiddenReadonly : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleReadonly : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditable
                    ' only hide empty values when viewing
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' In Visual Basic, Nothing equals "" here, so a MemberNo of Nothing is
                        ' hidden as well.
                        If MemberNo = "" Then
                            Return False
                        End If
                    End If
                Case Else : Return False
            End Select
            ' show this property
            Return True
        End Get
    End Property

    Public ReadOnly Property MemberNo_ToolTip As String
        Get
            ' return tooltip from user variables if available
            Dim sToolTip As String = UserDefinedToolTip("MemberNo")
            ' Turns a Nothing tooltip into "" because Visual Basic treats the two as equal, so
            ' callers always get a string.
            If sToolTip = "" Then sToolTip = ""
            ' return tooltip
            Return sToolTip
        End Get
    End Property

#End Region

#Region " MultiDiscount "

    ''' <summary>
    ''' The built-in currency text is used only when no user-defined format applies.
    ''' </summary>
    Public ReadOnly Property MultiDiscount_Formatted As String
        Get
            ' does the user want to format this value
            Dim sValue As String = ""
            If UserGetFormattedValue("MultiDiscount", sValue) = False Then
                ' format the value as currency
                sValue = String.Format("{0:c}", MultiDiscount)
            End If
            ' return formatted value
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' When neither source exists, Return Nothing becomes 0 for a Decimal, so a missing record
    ''' reads as a zero discount and is hidden in ViewMode.
    ''' </summary>
    Public Overloads Overrides Property MultiDiscount As Decimal
        Get
            ' default the display value while in design mode
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' get the value from the item model
            If ItemModel IsNot Nothing Then Return ItemModel.MultiDiscount
            ' get the value from the key person
            If LKGroupMemberViewModel IsNot Nothing Then Return LKGroupMemberViewModel.GetValue(Of Decimal)("MultiDiscount")
            ' no value to return
            Return Nothing
        End Get
        Set(ByVal value As Decimal)
            ' have we got an item model -- we cannot change the value if not
            If ItemModel IsNot Nothing Then
                ' store original value
                Dim oOriginalValue As Decimal = ItemModel.MultiDiscount
                ' set value
                If ChangePropertyValue(ItemModel.MultiDiscount, value, "MultiDiscount") = True Then
                    ' The model and the collection are marked as changed after every
                    ' assignment, including one that repeats the current discount.
                    RaisePropertyChanged("MultiDiscount")
                    RaisePropertyChanged("MultiDiscount_Formatted")
                End If
                ' mark the model as modified
                ItemModel.MarkAsModified()
                ' mark the collection as modified
                If Attached = True Then ParentCollection.Modified = True
                ' mark as modified
                Modified = True
                ' fire the modified event
                PropertyModified("MultiDiscount", oOriginalValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property MultiDiscount_Label As String
        Get
            ' does the user want to override this label
            Dim sLabel As String = ""
            If UserGetLabelDsc("MultiDiscount", sLabel) = True Then Return sLabel
            ' return the default label instead
            Return XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscount_Visible As Boolean
        Get
            ' can the user see this property
            Select Case UserCodeCheckVisibility("MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.HiddenReadonly : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleReadonly : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditable
                    ' only hide empty values when viewing
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' The Decimal value is compared with zero, so a zero discount is
                        ' hidden in ViewMode and a negative one is still shown.
                        If MultiDiscount = 0 Then
                            Return False
                        End If
                    End If
                Case Else : Return False
            End Select
            ' show this property
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscount_ToolTip As String
        Get
            ' return tooltip from user variables if available
            Dim sToolTip As String = UserDefinedToolTip("MultiDiscount")
            If sToolTip = "" Then sToolTip = ""
            ' return tooltip
            Return sToolTip
        End Get
    End Property

#End Region

#Region " MultiDiscountType "

    ''' <summary>
    ''' A user-defined format is the only source of non-empty text for this field.
    ''' </summary>
    Public ReadOnly Property MultiDiscountType_Formatted As String
        Get
            ' does the user want to format this value
            Dim sValue As String = ""
            If UserGetFormattedValue("MultiDiscountType", sValue) = False Then
                ' Without a user format this text is always "", whatever MultiDiscountType
                ' holds.
                sValue = ""
            End If
            ' return formatted value
            Return sValue
        End Get
    End Property

    Public Overloads Overrides Property MultiDiscountType As String
        Get
            ' default the display value while in design mode
            If Bootstrapper.IsDesignMode = True Then Return "(MultiDiscountType Value)"
            ' get the value from the item model
            If ItemModel IsNot Nothing Then Return ItemModel.MultiDiscountType
            ' get the value from the key person
            If LKGroupMemberViewModel IsNot Nothing Then Return LKGroupMemberViewModel.GetValue(Of String)("MultiDiscountType")
            ' no value to return
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' have we got an item model -- we cannot change the value if not
            If value IsNot Nothing Then
                ' A Nothing assignment is skipped without marking anything, so the type can
                ' only be cleared by assigning "".
                If ItemModel IsNot Nothing Then
                    ' store original value
                    Dim oOriginalValue As String = ItemModel.MultiDiscountType
                    ' set value
                    If ChangePropertyValue(ItemModel.MultiDiscountType, value, "MultiDiscountType") = True Then
                        RaisePropertyChanged("MultiDiscountType")
                        RaisePropertyChanged("MultiDiscountType_Formatted")
                    End If
                    ' mark the model as modified
                    ItemModel.MarkAsModified()
                    ' mark the collection as modified
                    If Attached = True Then ParentCollection.Modified = True
                    ' mark as modified
                    Modified = True
                    ' fire the modified event
                    PropertyModified("MultiDiscountType", oOriginalValue, True)
                End If
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property MultiDiscountType_Label As String
        Get
            ' does the user want to override this label
            Dim sLabel As String = ""
            If UserGetLabelDsc("MultiDiscountType", sLabel) = True Then Return sLabel
            ' return the default label instead
            Return XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscountType_Visible As Boolean
        Get
            ' can the user see this property
            Select Case UserCodeCheckVisibility("MultiDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.HiddenReadonly : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleReadonly : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditable
                    ' only hide empty values when viewing
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If MultiDiscountType = "" Then
                            Return False
                        End If
                    End If
                Case Else : Return False
            End Select
            ' show this property
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscountType_ToolTip As String
        Get
            ' return tooltip from user variables if available
            Dim sToolTip As String = UserDefinedToolTip("MultiDiscountType")
            If sToolTip = "" Then sToolTip = ""
            ' return tooltip
            Return sToolTip
        End Get
    End Property

#End Region

#Region " MultiDiscountValue "

    Public ReadOnly Property MultiDiscountValue_Formatted As String
        Get
            ' does the user want to format this value
            Dim sValue As String = ""
            If UserGetFormattedValue("MultiDiscountValue", sValue) = False Then
                ' Default Single text under the current culture. For example, 1.5 shows as
                ' "1.5" under en-GB and "1,5" under de-DE.
                sValue = String.Format("{0}", MultiDiscountValue)
            End If
            ' return formatted value
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' Return Nothing on a Single gives 0, so with no ItemModel and no LKGroupMemberViewModel
    ''' the value reads as 0.
    ''' </summary>
    Public Overloads Overrides Property MultiDiscountValue As Single
        Get
            ' default the display value while in design mode
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' get the value from the item model
            If ItemModel IsNot Nothing Then Return ItemModel.MultiDiscountValue
            ' get the value from the key person
            If LKGroupMemberViewModel IsNot Nothing Then Return LKGroupMemberViewModel.GetValue(Of Single)("MultiDiscountValue")
            ' no value to return
            Return Nothing
        End Get
        Set(ByVal value As Single)
            ' have we got an item model -- we cannot change the value if not
            If ItemModel IsNot Nothing Then
                ' store original value
                Dim oOriginalValue As Single = ItemModel.MultiDiscountValue
                ' set value
                If ChangePropertyValue(ItemModel.MultiDiscountValue, value, "MultiDiscountValue") = True Then
                    ' The setter marks the record as changed even when the new value equals
                    ' the old one.
                    RaisePropertyChanged("MultiDiscountValue")
                    RaisePropertyChanged("MultiDiscountValue_Formatted")
                End If
                ' mark the model as modified
                ItemModel.MarkAsModified()
                ' mark the collection as modified
                If Attached = True Then ParentCollection.Modified = True
                ' mark as modified
                Modified = True
                ' fire the modified event
                PropertyModified("MultiDiscountValue", oOriginalValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property MultiDiscountValue_Label As String
        Get
            ' does the user want to override this label
            Dim sLabel As String = ""
            If UserGetLabelDsc("MultiDiscountValue", sLabel) = True Then Return sLabel
            ' return the default label instead
            Return XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscountValue_Visible As Boolean
        Get
            ' can the user see this property
            Select Case UserCodeCheckVisibility("MultiDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.HiddenReadonly : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleReadonly : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditable
                    ' only hide empty values when viewing
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' A discount value of exactly 0 is hidden in ViewMode. Any other
                        ' Single value, including a negative one, is shown.
                        If MultiDiscountValue = 0 Then
                            Return False
                        End If
                    End If
                Case Else : Return False
            End Select
            ' show this property
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscountValue_ToolTip As String
        Get
            ' return tooltip from user variables if available
            Dim sToolTip As String = UserDefinedToolTip("MultiDiscountValue")
            If sToolTip = "" Then sToolTip = ""
            ' return tooltip
            Return sToolTip
        End Get
    End Property

#End Region


#Region " Narrative "

    Public Overloads Overrides Property Narrative As String
        Get
            ' default the display value while in design mode
            If Bootstrapper.IsDesignMode = True Then Return "(Narrative Value)"
            ' get the value from the item model
            If ItemModel IsNot Nothing Then Return ItemModel.Narrative
            ' get the value from the key person
            If LKGroupMemberViewModel IsNot Nothing Then Return LKGroupMemberViewModel.GetValue(Of String)("Narrative")
            ' no value to return
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' have we got an item model -- we cannot change the value if not
            If value IsNot Nothing Then
                ' Nothing is ignored here. Clearing the narrative needs "", not Nothing.
                If ItemModel IsNot Nothing Then
                    ' store original value
                    Dim oOriginalValue As String = ItemModel.Narrative
                    ' set value
                    If ChangePropertyValue(ItemModel.Narrative, value, "Narrative") = True Then
                        RaisePropertyChanged("Narrative")
                    End If
                    ' mark the model as modified
                    ItemModel.MarkAsModified()
                    ' mark the collection as modified
                    If Attached = True Then ParentCollection.Modified = True
                    ' mark as modified
                    Modified = True
                    ' fire the modified event
                    PropertyModified("Narrative", oOriginalValue, True)
                End If
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Narrative_Label As String
        Get
            ' does the user want to override this label
            Dim sLabel As String = ""
            If UserGetLabelDsc("Narrative", sLabel) = True Then Return sLabel
            ' return the default label instead
            Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
        End Get
    End Property

    Public Overrides ReadOnly Property Narrative_Visible As Boolean
        Get
            ' can the user see this property
            Select Case UserCodeCheckVisibility("Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.HiddenReadonly : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleReadonly : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditable
                    ' only hide empty values when viewing
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Narrative = "" Then
                            Return False
                        End If
                    End If
                Case Else : Return False
            End Select
            ' show this property
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property Narrative_ToolTip As String
        Get
            ' return tooltip from user variables if available
            Dim sToolTip As String = UserDefinedToolTip("Narrative")
            If sToolTip = "" Then sToolTip = ""
            ' return tooltip
            Return sToolTip
        End Get
    End Property

#End Region

#Region " Notes "

    Public Overloads Overrides Property Notes As String
        Get
            ' default the display value while in design mode
            If Bootstrapper.IsDesignMode = True Then Return "(Notes Value)"
            ' get the value from the item model
            If ItemModel IsNot Nothing Then Return ItemModel.Notes
            ' get the value from the key person
            If LKGroupMemberViewModel IsNot Nothing Then Return LKGroupMemberViewModel.GetValue(Of String)("Notes")
            ' no value to return
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' have we got an item model -- we cannot change the value if not
            If value IsNot Nothing Then
                ' Nothing is ignored here. Clearing the notes needs "", not Nothing.
                If ItemModel IsNot Nothing Then
                    ' store original value
                    Dim oOriginalValue As String = ItemModel.Notes
                    ' set value
                    If ChangePropertyValue(ItemModel.Notes, value, "Notes") = True Then
                        RaisePropertyChanged("Notes")
                    End If
                    ' mark the model as modified
                    ItemModel.MarkAsModified()
                    ' mark the collection as modified
                    If Attached = True Then ParentCollection.Modified = True
                    ' mark as modified
                    Modified = True
                    ' fire the modified event
                    PropertyModified("Notes", oOriginalValue, True)
                End If
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Notes_Label As String
        Get
            ' does the user want to override this label
            Dim sLabel As String = ""
            If UserGetLabelDsc("Notes", sLabel) = True Then Return sLabel
            ' return the default label instead
            Return XperiosLanguage.GetLanguageString("Notes", "Notes")
        End Get
    End Property

    Public Overrides ReadOnly Property Notes_Visible As Boolean
        Get
            ' can the user see this property
            Select Case UserCodeCheckVisibility("Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.HiddenReadonly : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleReadonly : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditable
                    ' only hide empty values when viewing
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Notes = "" Then
                            Return False
                        End If
                    End If
                Case Else : Return False
            End Select
            ' show this property
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property Notes_ToolTip As String
        Get
            ' return tooltip from user variables if available
            Dim sToolTip As String = UserDefinedToolTip("Notes")
            If sToolTip = "" Then sToolTip = ""
            ' return tooltip
            Return sToolTip
        End Get
    End Property

#End Region


#Region " OfferDate "

    Public ReadOnly Property OfferDate_Formatted As String
        Get
            ' does the user want to format this value
            Dim sValue As String = ""
            If UserGetFormattedValue("OfferDate", sValue) = False Then
                ' format the date for display
                If OfferDate.HasValue Then
                    ' Two-digit day and year with an abbreviated month from the UI culture. An
                    ' empty OfferDate gives "".
                    sValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OfferDate)
                End If
            End If
            ' return formatted value
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' With no source the date has no value, so OfferDate_IsChecked reads False and the field
    ''' is hidden in ViewMode.
    ''' </summary>
    Public Overrides Property OfferDate As Nullable(Of Date)
        Get
            ' default the display value while in design mode
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            ' get the value from the item model
            If ItemModel IsNot Nothing Then Return ItemModel.OfferDate
            ' get the value from the key person
            If LKGroupMemberViewModel IsNot Nothing Then Return LKGroupMemberViewModel.GetValue(Of Nullable(Of Date))("OfferDate")
            ' no value to return
            Return Nothing
        End Get
        Set(ByVal value As Nullable(Of Date))
            ' have we got an item model -- we cannot change the value if not
            If ItemModel IsNot Nothing Then
                ' store original value
                Dim oOriginalValue As Nullable(Of Date) = ItemModel.OfferDate
                ' set value
                If ChangePropertyValue(ItemModel.OfferDate, value, "OfferDate") = True Then
                    ' Visibility is refreshed with the date because an offer date with no
                    ' value hides the field in ViewMode.
                    RaisePropertyChanged("OfferDate")
                    RaisePropertyChanged("OfferDate_Formatted")
                    RaisePropertyChanged("OfferDate_Visible")
                End If
                ' mark the model as modified
                ItemModel.MarkAsModified()
                ' mark the collection as modified
                If Attached = True Then ParentCollection.Modified = True
                ' mark as modified
                Modified = True
                ' fire the modified event
                PropertyModified("OfferDate", oOriginalValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property OfferDate_Label As String
        Get
            ' does the user want to override this label
            Dim sLabel As String = ""
            If UserGetLabelDsc("OfferDate", sLabel) = True Then Return sLabel
            ' return the default label instead
            Return XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
        End Get
    End Property

    ''' <summary>
    ''' Checked means OfferDate has a value.
    ''' </summary>
    Public Overrides Property OfferDate_IsChecked As Boolean
        Get
            Return OfferDate.HasValue
        End Get
        Set

            ' The old checked state is read first so PropertyModified reports the state from
            ' before the change.
            Dim oOriginalValue As Boolean = OfferDate.HasValue
            ' Checking always stores today's date without a time part, replacing any earlier
            ' offer date. Unchecking clears it to no value.
            OfferDate = If(value = True, New Nullable(Of Date)(DateTime.Now.Date), Nothing)

            RaisePropertyChanged("OfferDate_IsChecked")
            RaisePropertyChanged("OfferDate_Visible")
            ' These events fire even without an ItemModel, in which case the date setter
            ' leaves OfferDate unchanged.
            PropertyModified("OfferDate_IsChecked", oOriginalValue, True)
        End Set
    End Property

    Public Overloads Overrides ReadOnly Property OfferDate_Visible As Boolean
        Get
            ' can the user see this property
            Select Case UserCodeCheckVisibility("OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.HiddenReadonly : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleReadonly : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditable
                    ' only hide empty values when viewing
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' An offer date with no value is hidden in ViewMode.
                        If OfferDate.HasValue = False Then
                            Return False
                        End If
                    End If
                Case Else : Return False
            End Select
            ' show this property
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property OfferDate_ToolTip As String
        Get
            ' return tooltip from user variables if available
            Dim sToolTip As String = UserDefinedToolTip("OfferDate")
            If sToolTip = "" Then sToolTip = ""
            ' return tooltip
            Return sToolTip
        End Get
    End Property

#End Region

#End Region

End Class

#End Region
