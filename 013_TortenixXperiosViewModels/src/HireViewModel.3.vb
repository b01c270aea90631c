' Exposes the fields of a hire record as bindable view-model properties, each with a value, a
' label and a tooltip, and for some fields a visibility flag or formatted text. Every value getter
' resolves its value in a fixed order: design mode first, then the wrapped ItemModel, then
' LKHireViewModel looked up by the property's name as a string, and finally an empty result. Every
' value setter writes only through ItemModel, flags the item and its parent collection as
' modified, and reports the old value to PropertyModified. Labels and tooltips first ask user
' hooks for an override and fall back to localized text from XperiosLanguage.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel


    ''' <summary>
    ''' Nullable date, overriding the base activity property; the same getter and setter pattern is
    ''' repeated for every value property below.
    ''' </summary>
    Public Overrides Property LeaveRequestNotificationDate As Date?
        Get
            ' Design mode returns a constant and never touches ItemModel or LKHireViewModel, which
            ' may not exist in a designer.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else If ItemModel IsNot Nothing Then
                ' Returning the stored value when HasValue and Nothing otherwise gives the same
                ' result as returning the field directly.
                If ItemModel.LeaveRequestNotificationDate.HasValue Then
                    Return ItemModel.LeaveRequestNotificationDate
                Else
                    Return Nothing
                End If
            Else If LKHireViewModel IsNot Nothing Then
                ' Used only when no ItemModel is attached; the string key must match the field
                ' name exactly, or the lookup will not find the field.
                Return LKHireViewModel.GetValue(Of Date?)("LeaveRequestNotificationDate")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Without an ItemModel the assignment is dropped silently, and no change notification
            ' or modified flag is raised.
            If ItemModel Is Nothing Then Exit Property
            ' The old value is captured before ChangePropertyValue runs so that PropertyModified
            ' receives the value from before the change.
            Dim oldValue As Date? = ItemModel.LeaveRequestNotificationDate
            ' ChangePropertyValue returns True only when it reports a change, and only then are
            ' PropertyChanged events raised.
            If ChangePropertyValue(ItemModel.LeaveRequestNotificationDate, value, "LeaveRequestNotificationDate") Then
                RaisePropertyChanged("LeaveRequestNotificationDate")
                ' The derived formatted and visible names are notified too, so bindings to them
                ' re-read after the date changes.
                RaisePropertyChanged("LeaveRequestNotificationDate_Formatted")
                RaisePropertyChanged("LeaveRequestNotificationDate_Visible")
            End If
            ' This bookkeeping runs even when ChangePropertyValue returned False, so assigning an
            ' equal value still marks the item as modified.
            ItemModel.MarkAsModified()
            ' The parent collection is flagged only while this item is attached to it, so a
            ' detached item never touches ParentCollection.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' The property name string passed here must match the property itself, because it
            ' identifies which field changed.
            PropertyModified("LeaveRequestNotificationDate", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Label text: a user-defined label wins, and otherwise the localized string for the field key
    ''' is used, with the given English text as its default.
    ''' </summary>
    Public Overrides ReadOnly Property LeaveRequestNotificationDate_Label As String
        Get
            Dim ret As String = ""
            ' UserGetLabelDsc returns False when no user label exists, and in that case ret is
            ' replaced with the language lookup.
            If UserGetLabelDsc("LeaveRequestNotificationDate", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            End If
            Return ret
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveRequestNotificationDate_ToolTip As String
        Get
            ' A tooltip override comes from UserDefinedToolTip.
            Dim ret As String = UserDefinedToolTip("LeaveRequestNotificationDate")
            ' In VB a Nothing string compares equal to "", so a missing override and an empty one
            ' both fall through to the localized default.
            If ret = "" Then
                ret = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate_ToolTip", "Date the leave request was made")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Unlike the overridden fields above, this Boolean is declared here and tagged with VSEditor,
    ''' which carries the hire table name and the field name.
    ''' </summary>
    <VSEditor("tblHire", "LinkedHire")>
    Public Property LinkedHire As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else If ItemModel IsNot Nothing Then
                Return ItemModel.LinkedHire
            Else If LKHireViewModel IsNot Nothing Then
                ' Typed lookup on the linked view model, keyed by the field name.
                Return LKHireViewModel.GetValue(Of Boolean)("LinkedHire")
            Else
                ' With neither ItemModel nor LKHireViewModel available, the checkbox reads as
                ' unchecked.
                Return False
            End If
        End Get
        Set(value As Boolean)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As Boolean = ItemModel.LinkedHire
            If ChangePropertyValue(ItemModel.LinkedHire, value, "LinkedHire") Then
                RaisePropertyChanged("LinkedHire")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("LinkedHire", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property LinkedHire_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("LinkedHire", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("LinkedHire", "Linked Hire")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility is driven first by the UserCodeCheckVisibility hook for this field name.
    ''' </summary>
    Public ReadOnly Property LinkedHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LinkedHire")
                ' Hide and Show from the hook are returned directly, without consulting ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' When the hook leaves visibility unspecified, both ViewMode branches are empty,
                ' so the field is shown in every view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.View
                        Case Else
                    End Select
                    Return True
                ' Any other enum value returned by the hook hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LinkedHire_ToolTip As String
        Get
            ' Same override-then-localize order as the other tooltips.
            Dim ret As String = UserDefinedToolTip("LinkedHire")
            If ret = "" Then
                ret = XperiosLanguage.GetLanguageString("LinkedHire_ToolTip", "Enter Linked Hire")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' String field resolved through the same design-mode, ItemModel and LKHireViewModel order as
    ''' the date fields.
    ''' </summary>
    Public Overrides Property Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Narrative Value)"
            Else If ItemModel IsNot Nothing Then
                Return ItemModel.Narrative
            Else If LKHireViewModel IsNot Nothing Then
                Return LKHireViewModel.GetValue(Of String)("Narrative")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored before the ItemModel check, so this field cannot be
            ' cleared to Nothing through the view model.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.Narrative
            ' Only Narrative is notified, because this field has no derived formatted or visible
            ' properties raised here.
            If ChangePropertyValue(ItemModel.Narrative, value, "Narrative") Then
                RaisePropertyChanged("Narrative")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Narrative", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Narrative_Label As String
        Get
            Dim ret As String = ""
            ' The localization key and the English default are both the field name.
            If UserGetLabelDsc("Narrative", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return ret
        End Get
    End Property

    Public Overrides ReadOnly Property Narrative_ToolTip As String
        Get
            Dim ret As String = UserDefinedToolTip("Narrative")
            If ret = "" Then
                ret = XperiosLanguage.GetLanguageString("Narrative_ToolTip", "Enter Narrative")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Mirrors Narrative: string value, Nothing assignments ignored, and the same modified
    ''' bookkeeping.
    ''' </summary>
    Public Overrides Property Notes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            Else If ItemModel IsNot Nothing Then
                Return ItemModel.Notes
            Else If LKHireViewModel IsNot Nothing Then
                Return LKHireViewModel.GetValue(Of String)("Notes")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Ignoring Nothing means a binding that pushes Nothing leaves the stored notes
            ' unchanged.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.Notes
            If ChangePropertyValue(ItemModel.Notes, value, "Notes") Then
                RaisePropertyChanged("Notes")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Notes", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Notes_Label As String
        Get
            Dim ret As String = ""
            ' Falls back to the localized Notes text when no user label is defined.
            If UserGetLabelDsc("Notes", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return ret
        End Get
    End Property

    Public Overrides ReadOnly Property Notes_ToolTip As String
        Get
            Dim ret As String = UserDefinedToolTip("Notes")
            If ret = "" Then
                ret = XperiosLanguage.GetLanguageString("Notes_ToolTip", "Enter Notes")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Nullable offer date with the same resolution order and change notifications as
    ''' LeaveRequestNotificationDate.
    ''' </summary>
    Public Overrides Property OfferDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else If ItemModel IsNot Nothing Then
                If ItemModel.OfferDate.HasValue Then
                    Return ItemModel.OfferDate
                Else
                    Return Nothing
                End If
            Else If LKHireViewModel IsNot Nothing Then
                Return LKHireViewModel.GetValue(Of Date?)("OfferDate")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As Date? = ItemModel.OfferDate
            If ChangePropertyValue(ItemModel.OfferDate, value, "OfferDate") Then
                RaisePropertyChanged("OfferDate")
                ' Formatted and visible names are raised so display text and visibility bindings
                ' refresh along with the raw date.
                RaisePropertyChanged("OfferDate_Formatted")
                RaisePropertyChanged("OfferDate_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("OfferDate", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property OfferDate_Label As String
        Get
            Dim ret As String = ""
            ' The localization key is the field name and the English default is the spaced display
            ' form.
            If UserGetLabelDsc("OfferDate", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If
            Return ret
        End Get
    End Property

    Public Overrides ReadOnly Property OfferDate_ToolTip As String
        Get
            Dim ret As String = UserDefinedToolTip("OfferDate")
            If ret = "" Then
                ret = XperiosLanguage.GetLanguageString("OfferDate_ToolTip", "Enter Offer Date")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid referencing another record; it resolves the same way as the other nullable
    ''' fields.
    ''' </summary>
    Public Overrides Property ProgressedFrom As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else If ItemModel IsNot Nothing Then
                If ItemModel.ProgressedFrom.HasValue Then
                    Return ItemModel.ProgressedFrom
                Else
                    Return Nothing
                End If
            Else If LKHireViewModel IsNot Nothing Then
                Return LKHireViewModel.GetValue(Of Guid?)("ProgressedFrom")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As Guid? = ItemModel.ProgressedFrom
            If ChangePropertyValue(ItemModel.ProgressedFrom, value, "ProgressedFrom") Then
                RaisePropertyChanged("ProgressedFrom")
                RaisePropertyChanged("ProgressedFrom_Visible")
                ' Bindings on the ProgressedFrom_ProgressedFromLK name are notified so any lookup
                ' display keyed on this Guid re-reads.
                RaisePropertyChanged("ProgressedFrom_ProgressedFromLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' Records the previous Guid, which may be Nothing, as the old value.
            PropertyModified("ProgressedFrom", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property ProgressedFrom_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ProgressedFrom", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If
            Return ret
        End Get
    End Property

    Public Overrides ReadOnly Property ProgressedFrom_ToolTip As String
        Get
            Dim ret As String = UserDefinedToolTip("ProgressedFrom")
            If ret = "" Then
                ret = XperiosLanguage.GetLanguageString("ProgressedFrom_ToolTip", "Enter Progressed From")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Display text for ProgressedNotification: a user formatter wins, and otherwise the date is
    ''' formatted in the current UI culture.
    ''' </summary>
    Public ReadOnly Property ProgressedNotification_Formatted As String
        Get
            Dim ret As String = ""
            ' UserGetFormattedValue returns False when it does not handle this field, and only
            ' then is built-in formatting applied.
            If UserGetFormattedValue("ProgressedNotification", ret) = False Then
                ' The dd-MMM-yy pattern gives a two-digit day, the culture's abbreviated month
                ' name and a two-digit year joined by hyphens; with no date the result stays "".
                If ProgressedNotification.HasValue Then ret = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedNotification)
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Nullable date declared here and tagged with VSEditor; it is also driven by the
    ''' ProgressedNotification_IsChecked toggle below.
    ''' </summary>
    <VSEditor("tblHire", "ProgressedNotification")>
    Public Property ProgressedNotification As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else If ItemModel IsNot Nothing Then
                If ItemModel.ProgressedNotification.HasValue Then
                    Return ItemModel.ProgressedNotification
                Else
                    Return Nothing
                End If
            Else If LKHireViewModel IsNot Nothing Then
                Return LKHireViewModel.GetValue(Of Date?)("ProgressedNotification")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As Date? = ItemModel.ProgressedNotification
            If ChangePropertyValue(ItemModel.ProgressedNotification, value, "ProgressedNotification") Then
                RaisePropertyChanged("ProgressedNotification")
                RaisePropertyChanged("ProgressedNotification_Formatted")
                ' Raising the visible name matters here because ProgressedNotification_Visible
                ' depends on whether a date is present in View mode.
                RaisePropertyChanged("ProgressedNotification_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ProgressedNotification", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Label follows the same user-override-then-localize order as the other labels.
    ''' </summary>
    Public ReadOnly Property ProgressedNotification_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ProgressedNotification", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Checkbox projection of ProgressedNotification: it is checked exactly when the date has a
    ''' value.
    ''' </summary>
    Public Property ProgressedNotification_IsChecked As Boolean
        Get
            Return ProgressedNotification.HasValue()
        End Get
        Set(value As Boolean)
            ' The checked state is captured before the date changes so PropertyModified reports
            ' the previous state.
            Dim oldValue As Boolean = ProgressedNotification.HasValue()
            If value = True Then
                ' Checking stores the date part of the current local time, so a tick made
                ' mid-afternoon stores that day at midnight; ticking an already checked box moves
                ' the date to today.
                ProgressedNotification = Date.Now.Date
            Else
                ' Unchecking clears the date, and the assignment goes through the
                ' ProgressedNotification setter with its own notifications and bookkeeping.
                ProgressedNotification = Nothing
            End If
            ' These events and PropertyModified run even when ItemModel is Nothing and the inner
            ' setter exited without storing anything.
            RaisePropertyChanged("ProgressedNotification_IsChecked")
            RaisePropertyChanged("ProgressedNotification_Visible")
            ' The change is reported under the IsChecked name with the old Boolean, separately
            ' from the ProgressedNotification entry made by the inner setter.
            PropertyModified("ProgressedNotification_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Same hook-driven visibility as the other fields, except that View mode also checks whether a
    ''' date is present.
    ''' </summary>
    Public ReadOnly Property ProgressedNotification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.View
                            ' In View mode an empty date hides the field, so a read-only screen
                            ' shows no blank notification; in other modes it is shown.
                            If ProgressedNotification.HasValue() = False Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    ' Enum values other than Hide, Show and Notspecified hide the field.
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ProgressedNotification_ToolTip As String
        Get
            Dim ret As String = UserDefinedToolTip("ProgressedNotification")
            If ret = "" Then
                ret = XperiosLanguage.GetLanguageString("ProgressedNotification_ToolTip", "Enter Progressed Notification")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Nullable Guid identifying the pupil, overriding the base activity property with the
    ''' hire-specific resolution order.
    ''' </summary>
    Public Overrides Property PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else If ItemModel IsNot Nothing Then
                If ItemModel.PupilID.HasValue Then
                    Return ItemModel.PupilID
                Else
                    Return Nothing
                End If
            Else If LKHireViewModel IsNot Nothing Then
                Return LKHireViewModel.GetValue(Of Guid?)("PupilID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As Guid? = ItemModel.PupilID
            If ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then
                RaisePropertyChanged("PupilID")
                RaisePropertyChanged("PupilID_Visible")
                ' The PupilID_PupilIDLK name is notified so bindings keyed on this Guid refresh
                ' when it changes.
                RaisePropertyChanged("PupilID_PupilIDLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("PupilID", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property PupilID_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("PupilID", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return ret
        End Get
    End Property

    Public Overrides ReadOnly Property PupilID_ToolTip As String
        Get
            Dim ret As String = UserDefinedToolTip("PupilID")
            If ret = "" Then
                ret = XperiosLanguage.GetLanguageString("PupilID_ToolTip", "Enter Pupil ID")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Integer quantity; design mode returns 1.
    ''' </summary>
    Public Overrides Property Quantity As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else If ItemModel IsNot Nothing Then
                Return ItemModel.Quantity
            Else If LKHireViewModel IsNot Nothing Then
                Return LKHireViewModel.GetValue(Of Integer)("Quantity")
            Else
                ' Returning Nothing from an Integer property yields 0, so with no ItemModel and no
                ' LKHireViewModel the quantity reads as 0.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As Integer = ItemModel.Quantity
            ' Value types go through the same ChangePropertyValue gate, so setting an equal
            ' quantity raises no PropertyChanged but still marks the item as modified.
            If ChangePropertyValue(ItemModel.Quantity, value, "Quantity") Then
                RaisePropertyChanged("Quantity")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Quantity", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Quantity_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Quantity", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
            End If
            Return ret
        End Get
    End Property

    Public Overrides ReadOnly Property Quantity_ToolTip As String
        Get
            Dim ret As String = UserDefinedToolTip("Quantity")
            If ret = "" Then
                ret = XperiosLanguage.GetLanguageString("Quantity_ToolTip", "Enter Quantity")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid reference resolved and stored like PupilID and ProgressedFrom.
    ''' </summary>
    Public Overrides Property Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else If ItemModel IsNot Nothing Then
                If ItemModel.Remission.HasValue Then
                    Return ItemModel.Remission
                Else
                    Return Nothing
                End If
            Else If LKHireViewModel IsNot Nothing Then
                Return LKHireViewModel.GetValue(Of Guid?)("Remission")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As Guid? = ItemModel.Remission
            If ChangePropertyValue(ItemModel.Remission, value, "Remission") Then
                RaisePropertyChanged("Remission")
                RaisePropertyChanged("Remission_Visible")
                ' Bindings on the Remission_RemissionLK name are notified so they refresh with the
                ' Guid.
                RaisePropertyChanged("Remission_RemissionLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Remission", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Remission_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Remission", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return ret
        End Get
    End Property

    Public Overrides ReadOnly Property Remission_ToolTip As String
        Get
            Dim ret As String = UserDefinedToolTip("Remission")
            If ret = "" Then
                ret = XperiosLanguage.GetLanguageString("Remission_ToolTip", "Enter Remission")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid declared here with VSEditor; unlike the nullable references it always
    ''' holds some Guid value.
    ''' </summary>
    <VSEditor("tblHire", "ResourceGroup")>
    Public Property ResourceGroup As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else If ItemModel IsNot Nothing Then
                Return ItemModel.ResourceGroup
            Else If LKHireViewModel IsNot Nothing Then
                Return LKHireViewModel.GetValue(Of Guid)("ResourceGroup")
            Else
                ' Nothing converts to the default value of the Guid structure here, because the
                ' type cannot hold Nothing.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As Guid = ItemModel.ResourceGroup
            If ChangePropertyValue(ItemModel.ResourceGroup, value, "ResourceGroup") Then
                RaisePropertyChanged("ResourceGroup")
                ' Only the value and the ResourceGroup_ResourceGroupLK name are notified, because
                ' the visibility of this field does not depend on its value.
                RaisePropertyChanged("ResourceGroup_ResourceGroupLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ResourceGroup", oldValue, True)
        End Set
    End Property


    Public ReadOnly Property ResourceGroup_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ResourceGroup", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Hook-driven visibility; when the hook leaves it unspecified, the field is shown in every
    ''' view mode.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.View
                        Case Else
                    End Select
                    Return True
                ' Unrecognized hook results hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ToolTip As String
        Get
            Dim ret As String = UserDefinedToolTip("ResourceGroup")
            If ret = "" Then
                ret = XperiosLanguage.GetLanguageString("ResourceGroup_ToolTip", "Enter Resource Group")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Boolean declared here with VSEditor, following the same pattern as LinkedHire.
    ''' </summary>
    <VSEditor("tblHire", "ResourcesAssigned")>
    Public Property ResourcesAssigned As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else If ItemModel IsNot Nothing Then
                Return ItemModel.ResourcesAssigned
            Else If LKHireViewModel IsNot Nothing Then
                Return LKHireViewModel.GetValue(Of Boolean)("ResourcesAssigned")
            Else
                ' Reads as False when no source is available, consistent with the design-mode
                ' value.
                Return False
            End If
        End Get
        Set(value As Boolean)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As Boolean = ItemModel.ResourcesAssigned
            ' PropertyChanged is raised only for this name, since nothing derived from it is
            ' notified here.
            If ChangePropertyValue(ItemModel.ResourcesAssigned, value, "ResourcesAssigned") Then
                RaisePropertyChanged("ResourcesAssigned")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ResourcesAssigned", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ResourcesAssigned_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ResourcesAssigned", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("ResourcesAssigned", "Resources Assigned")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility ignores the stored value and follows only the hook, defaulting to shown.
    ''' </summary>
    Public ReadOnly Property ResourcesAssigned_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourcesAssigned")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.View
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourcesAssigned_ToolTip As String
        Get
            ' A user tooltip overrides the localized default, with empty and Nothing treated
            ' alike.
            Dim ret As String = UserDefinedToolTip("ResourcesAssigned")
            If ret = "" Then
                ret = XperiosLanguage.GetLanguageString("ResourcesAssigned_ToolTip", "Enter Resources Assigned")
            End If
            Return ret
        End Get
    End Property

End Class
