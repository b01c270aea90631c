' Exposes the fields of a group-member record as bindable view-model properties, each paired with
' a label, tooltip and, for some, a visibility flag. Every getter picks its value in a fixed
' order: a design-mode placeholder, then the loaded ItemModel, then a by-name lookup on
' LKGroupMemberViewModel, then an empty default. Every setter writes only to ItemModel. It then
' raises change notifications for the property and any derived properties that depend on it. It
' marks the model, the containing collection and this view model as modified, and reports the old
' value through PropertyModified. Label and tooltip text first asks a user hook and falls back to
' a language-string lookup with a built-in English default.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel


#Region "Private Variables..."


#End Region

#Region "Initialise Methods..."


#End Region

#Region "Debugging and Testing..."


#End Region

#Region "Access Properties..."

    ''' <summary>
    ''' Ties this property to the MemberNo column of tblGroupMember with a 20-character limit. The
    ''' setter below does no length check of its own.
    ''' </summary>
    <VSEditor("tblGroupMember", "MemberNo", MaxLength:=20)>
    Public Property MemberNo As String
        Get
            ' The getter is read-only in practice when only LKGroupMemberViewModel is present,
            ' because the setter needs ItemModel.
            Dim result As String
            ' Design mode is checked first so designers see a fixed placeholder string even when a
            ' model is loaded.
            If Bootstrapper.IsDesignMode Then
                result = "(MemberNo Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.MemberNo
            ElseIf LKGroupMemberViewModel IsNot Nothing Then
                ' Fallback lookup by field name. The string key must match the name the lookup
                ' view model stores, or this branch returns whatever GetValue gives for an unknown
                ' key.
                result = LKGroupMemberViewModel.GetValue(Of String)("MemberNo")
            Else
                ' With neither source present the getter returns Nothing. In the visibility check
                ' below, VB's string equality treats Nothing as equal to "", so that case counts
                ' as empty.
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' A Nothing string is ignored, so this setter can set "" but never clear the field to
            ' Nothing. Without a loaded ItemModel the assignment is dropped silently.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, because afterwards
                ' the model already holds the new value and PropertyModified would get the wrong
                ' one.
                Dim oldValue As String = ItemModel.MemberNo
                ' ChangePropertyValue receives the model property as the target. The notification
                ' is raised only when it returns True.
                If ChangePropertyValue(ItemModel.MemberNo, value, "MemberNo") Then
                    RaisePropertyChanged("MemberNo")
                End If
                ' The dirty-marking steps from here on run on every accepted assignment, even when
                ' ChangePropertyValue reported no change. Assigning the same value again still
                ' flags the record as modified.
                ItemModel.MarkAsModified()
                If Attached Then
                    ' The dirty flag is pushed up to the owning collection only while attached.
                    ' The DirectCast throws if ParentCollection is not a
                    ' ListBaseViewModelCollection(Of IPupilActivityViewModel).
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                ' Reports the property name and the pre-change value. The final True argument is
                ' passed the same way by every setter here.
                PropertyModified("MemberNo", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property MemberNo_Label As String
        Get
            ' UserGetLabelDsc fills result and returns True when a user-defined label exists.
            ' Otherwise the language string keyed by the field name is used, defaulting to the
            ' English text.
            Dim result As String = ""
            If Not UserGetLabelDsc("MemberNo", result) Then
                result = XperiosLanguage.GetLanguageString("MemberNo", "Member No")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property MemberNo_Visible As Boolean
        Get
            Dim result As Boolean
            ' The user visibility hook overrides everything. Only Notspecified leaves the decision
            ' to the view mode and the current value.
            Select Case UserCodeCheckVisibility("MemberNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In view mode 0 an empty field is hidden, while every other view mode shows
                    ' it. For example, with ViewMode 0 and MemberNo "", the result is False; with
                    ' ViewMode 1 and MemberNo "", the result is True.
                    If ViewMode = 0 Then
                        If MemberNo = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                ' Any enum value other than Hide, Show or Notspecified hides the field.
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property MemberNo_ToolTip As String
        Get
            ' UserDefinedToolTip supplies a custom tooltip. An empty result, which in VB also
            ' covers Nothing, falls back to the language string.
            Dim result As String = UserDefinedToolTip("MemberNo")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("MemberNo_ToolTip", "Enter Member No")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base pupil-activity property but reads and writes this record's ItemModel, so
    ''' the base behavior is fully replaced here.
    ''' </summary>
    Public Overrides Property MultiDiscount As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                ' Design-mode placeholder of one, so numeric bindings show a non-zero sample.
                result = 1D
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.MultiDiscount
            ElseIf LKGroupMemberViewModel IsNot Nothing Then
                result = LKGroupMemberViewModel.GetValue(Of Decimal)("MultiDiscount")
            Else
                result = 0D
            End If
            Return result
        End Get
        Set(value As Decimal)
            ' Value-type setter with no null guard. Any Decimal, including zero, is accepted
            ' whenever ItemModel is loaded.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.MultiDiscount
                If ChangePropertyValue(ItemModel.MultiDiscount, value, "MultiDiscount") Then
                    RaisePropertyChanged("MultiDiscount")
                    ' MultiDiscount_Formatted is also notified so a bound formatted view refreshes
                    ' along with the raw value.
                    RaisePropertyChanged("MultiDiscount_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified("MultiDiscount", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property MultiDiscount_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("MultiDiscount", result) Then
                result = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscount_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("MultiDiscount")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("MultiDiscount_ToolTip", "Enter Multi Discount")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same read order as the other string fields. The setter also notifies
    ''' MultiDiscountType_Formatted when the value changes.
    ''' </summary>
    Public Overrides Property MultiDiscountType As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(MultiDiscountType Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.MultiDiscountType
            ElseIf LKGroupMemberViewModel IsNot Nothing Then
                result = LKGroupMemberViewModel.GetValue(Of String)("MultiDiscountType")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' As with the other strings, Nothing is rejected, so the discount type can be blanked
            ' only by assigning "".
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.MultiDiscountType
                If ChangePropertyValue(ItemModel.MultiDiscountType, value, "MultiDiscountType") Then
                    RaisePropertyChanged("MultiDiscountType")
                    RaisePropertyChanged("MultiDiscountType_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified("MultiDiscountType", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property MultiDiscountType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("MultiDiscountType", result) Then
                result = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If
            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscountType_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("MultiDiscountType")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("MultiDiscountType_ToolTip", "Enter Multi Discount Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Single-precision field. The design-mode sample is 1.0 and the fallback when no source is
    ''' loaded is 0.0.
    ''' </summary>
    Public Overrides Property MultiDiscountValue As Single
        Get
            Dim result As Single
            If Bootstrapper.IsDesignMode Then
                result = 1.0F
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.MultiDiscountValue
            ElseIf LKGroupMemberViewModel IsNot Nothing Then
                result = LKGroupMemberViewModel.GetValue(Of Single)("MultiDiscountValue")
            Else
                result = 0.0F
            End If
            Return result
        End Get
        Set(value As Single)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Single = ItemModel.MultiDiscountValue
                ' ChangePropertyValue decides equality for Single values. A value that compares
                ' equal raises no notification but still falls through to the dirty-marking below.
                If ChangePropertyValue(ItemModel.MultiDiscountValue, value, "MultiDiscountValue") Then
                    RaisePropertyChanged("MultiDiscountValue")
                    RaisePropertyChanged("MultiDiscountValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified("MultiDiscountValue", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property MultiDiscountValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("MultiDiscountValue", result) Then
                result = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If
            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscountValue_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("MultiDiscountValue")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("MultiDiscountValue_ToolTip", "Enter Multi Discount Value")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Narrative uses the plain string pattern with no derived properties, so only its own name is
    ''' notified on change.
    ''' </summary>
    Public Overrides Property Narrative As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(Narrative Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.Narrative
            ElseIf LKGroupMemberViewModel IsNot Nothing Then
                result = LKGroupMemberViewModel.GetValue(Of String)("Narrative")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' Nothing is rejected here too. Clearing the narrative from a binding must pass "" to
            ' reach the model.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.Narrative
                If ChangePropertyValue(ItemModel.Narrative, value, "Narrative") Then
                    RaisePropertyChanged("Narrative")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified("Narrative", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Narrative_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Narrative", result) Then
                result = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property Narrative_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Narrative")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Narrative_ToolTip", "Enter Narrative")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Notes follows the same string pattern as Narrative, with the same lookup order and the same
    ''' Nothing rule in the setter.
    ''' </summary>
    Public Overrides Property Notes As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(Notes Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.Notes
            ElseIf LKGroupMemberViewModel IsNot Nothing Then
                result = LKGroupMemberViewModel.GetValue(Of String)("Notes")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' When ItemModel is missing the assignment is dropped and nothing is marked modified.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.Notes
                If ChangePropertyValue(ItemModel.Notes, value, "Notes") Then
                    RaisePropertyChanged("Notes")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified("Notes", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Notes_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Notes", result) Then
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
    ''' Nullable date field. The getter maps a model date without a value to Nothing and leaves the
    ''' LK lookup to return Date? directly.
    ''' </summary>
    Public Overrides Property OfferDate As Date?
        Get
            Dim result As Date?
            If Bootstrapper.IsDesignMode Then
                result = CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                ' Returns Nothing when the model holds no offer date, so bindings see an empty
                ' value rather than a default date.
                If ItemModel.OfferDate.HasValue Then
                    result = ItemModel.OfferDate
                Else
                    result = Nothing
                End If
            ElseIf LKGroupMemberViewModel IsNot Nothing Then
                result = LKGroupMemberViewModel.GetValue(Of Date?)("OfferDate")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Date?)
            ' Nullable setter with no null guard. Assigning Nothing clears the offer date on the
            ' model.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date? = ItemModel.OfferDate
                If ChangePropertyValue(ItemModel.OfferDate, value, "OfferDate") Then
                    RaisePropertyChanged("OfferDate")
                    RaisePropertyChanged("OfferDate_Formatted")
                    ' OfferDate_Visible is notified because visibility rules may depend on whether
                    ' a date is present.
                    RaisePropertyChanged("OfferDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified("OfferDate", oldValue, True)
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
    ''' Ties Part to the Part column of tblGroupMember with a 50-character limit. The property is
    ''' declared here rather than overriding a base member.
    ''' </summary>
    <VSEditor("tblGroupMember", "Part", MaxLength:=50)>
    Public Property Part As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(Part Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.Part
            ElseIf LKGroupMemberViewModel IsNot Nothing Then
                result = LKGroupMemberViewModel.GetValue(Of String)("Part")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.Part
                If ChangePropertyValue(ItemModel.Part, value, "Part") Then
                    RaisePropertyChanged("Part")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified("Part", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Part_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Part", result) Then
                result = XperiosLanguage.GetLanguageString("Part", "Part")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' In view mode 0, visibility for Part depends on the value being non-empty, and a Nothing
    ''' value also hides it. A Hide or Show answer from the hook wins regardless of the value.
    ''' </summary>
    Public ReadOnly Property Part_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Part")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Part = "" Then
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

    Public ReadOnly Property Part_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Part")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Part_ToolTip", "Enter Part")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Ties PartLevel to the PartLevel column of tblGroupMember with a 50-character limit.
    ''' </summary>
    <VSEditor("tblGroupMember", "PartLevel", MaxLength:=50)>
    Public Property PartLevel As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(PartLevel Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.PartLevel
            ElseIf LKGroupMemberViewModel IsNot Nothing Then
                result = LKGroupMemberViewModel.GetValue(Of String)("PartLevel")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.PartLevel
                If ChangePropertyValue(ItemModel.PartLevel, value, "PartLevel") Then
                    RaisePropertyChanged("PartLevel")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified("PartLevel", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PartLevel_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PartLevel", result) Then
                result = XperiosLanguage.GetLanguageString("PartLevel", "Part Level")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PartLevel_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PartLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' A PartLevel of Nothing or "" hides the field in view mode 0. Any other
                        ' text, even whitespace, shows it.
                        If PartLevel = "" Then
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

    Public ReadOnly Property PartLevel_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("PartLevel")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("PartLevel_ToolTip", "Enter Part Level")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid link field. The design-mode sample is a fixed placeholder Guid rather than a
    ''' real key.
    ''' </summary>
    Public Overrides Property ProgressedFrom As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ProgressedFrom.HasValue Then
                    result = ItemModel.ProgressedFrom
                Else
                    result = Nothing
                End If
            ElseIf LKGroupMemberViewModel IsNot Nothing Then
                result = LKGroupMemberViewModel.GetValue(Of Guid?)("ProgressedFrom")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ProgressedFrom
                ' Beyond the raw value, the Visible flag and the ProgressedFrom_ProgressedFromLK
                ' lookup property are notified so a bound display of the linked record refreshes.
                If ChangePropertyValue(ItemModel.ProgressedFrom, value, "ProgressedFrom") Then
                    RaisePropertyChanged("ProgressedFrom")
                    RaisePropertyChanged("ProgressedFrom_Visible")
                    RaisePropertyChanged("ProgressedFrom_ProgressedFromLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified("ProgressedFrom", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property ProgressedFrom_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressedFrom", result) Then
                result = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If
            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property ProgressedFrom_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("ProgressedFrom")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("ProgressedFrom_ToolTip", "Enter Progressed From")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Read-only text form of ProgressedNotification. It is empty when there is no date and no user
    ''' formatting applies.
    ''' </summary>
    Public ReadOnly Property ProgressedNotification_Formatted As String
        Get
            Dim result As String = ""
            ' A user formatting hook gets first chance. Only when it declines is the built-in
            ' format used.
            If Not UserGetFormattedValue("ProgressedNotification", result) Then
                If ProgressedNotification.HasValue Then
                    ' Formats with the current UI culture as a two-digit day, the culture's
                    ' abbreviated month name and a two-digit year, joined by hyphens.
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedNotification)
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Ties ProgressedNotification to its tblGroupMember column. No MaxLength applies since the
    ''' value is a date.
    ''' </summary>
    <VSEditor("tblGroupMember", "ProgressedNotification")>
    Public Property ProgressedNotification As Date?
        Get
            Dim result As Date?
            If Bootstrapper.IsDesignMode Then
                result = CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ProgressedNotification.HasValue Then
                    result = ItemModel.ProgressedNotification
                Else
                    result = Nothing
                End If
            ElseIf LKGroupMemberViewModel IsNot Nothing Then
                result = LKGroupMemberViewModel.GetValue(Of Date?)("ProgressedNotification")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Date?)
            ' Assigning Nothing clears the notification date. Both the formatted text and the
            ' visibility flag are refreshed when the value changes.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date? = ItemModel.ProgressedNotification
                If ChangePropertyValue(ItemModel.ProgressedNotification, value, "ProgressedNotification") Then
                    RaisePropertyChanged("ProgressedNotification")
                    RaisePropertyChanged("ProgressedNotification_Formatted")
                    RaisePropertyChanged("ProgressedNotification_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified("ProgressedNotification", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ProgressedNotification_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressedNotification", result) Then
                result = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Checkbox-style view of ProgressedNotification. It is checked exactly when a notification
    ''' date is present.
    ''' </summary>
    Public Property ProgressedNotification_IsChecked As Boolean
        Get
            Return ProgressedNotification.HasValue
        End Get
        Set(value As Boolean)
            ' Captured from the date's presence before the change, because the assignment below
            ' alters HasValue.
            Dim oldValue As Boolean = ProgressedNotification.HasValue
            ' Checking stamps today's date with the time removed, and unchecking clears it.
            ' Checking an already-checked box overwrites any earlier date with today.
            ProgressedNotification = If(value, New Date?(DateTime.Now.Date), Nothing)
            ' Raised unconditionally, even when the state did not change or ItemModel was missing
            ' and the date assignment was ignored.
            RaisePropertyChanged("ProgressedNotification_IsChecked")
            RaisePropertyChanged("ProgressedNotification_Visible")
            ' The change is reported under the IsChecked name with the old Boolean. The underlying
            ' date setter separately reports its own old date.
            PropertyModified("ProgressedNotification_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Same visibility rules as the text fields, but emptiness is judged by whether the nullable
    ''' date has a value.
    ''' </summary>
    Public ReadOnly Property ProgressedNotification_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ProgressedNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' With ViewMode 0 and no notification date the field is hidden. Once
                        ' IsChecked stamps a date, it becomes visible.
                        If Not ProgressedNotification.HasValue Then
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

    Public ReadOnly Property ProgressedNotification_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("ProgressedNotification")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("ProgressedNotification_ToolTip", "Enter Progressed Notification")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid link to the pupil. Setting it refreshes the visibility flag and the
    ''' PupilID_PupilIDLK lookup property.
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
            ElseIf LKGroupMemberViewModel IsNot Nothing Then
                result = LKGroupMemberViewModel.GetValue(Of Guid?)("PupilID")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            ' No null guard here. Assigning Nothing unlinks the pupil on the model and still marks
            ' the record modified.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.PupilID
                If ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then
                    RaisePropertyChanged("PupilID")
                    RaisePropertyChanged("PupilID_Visible")
                    ' The lookup-display property is notified so any bound pupil description
                    ' follows the new ID.
                    RaisePropertyChanged("PupilID_PupilIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified("PupilID", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label resolution for PupilID follows the same user-hook-then-language-string order as every
    ''' other field here.
    ''' </summary>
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

#End Region

#Region "Methods..."

#End Region

End Class
