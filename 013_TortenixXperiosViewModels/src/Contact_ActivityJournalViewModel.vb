Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.ComponentModel
Imports System.Globalization
Imports System.Runtime.CompilerServices

''' <summary>
''' One instance represents one journal entry. Every field follows the same pattern of value,
''' _Label, _Visible and _ToolTip members, with _Formatted for each date and _IsChecked for each
''' nullable value. A change to that pattern therefore has to be repeated for each field.
''' </summary>
Public Class Contact_ActivityJournalViewModel
    Inherits ListItemBaseViewModel

#Region " View Model Properties "

    ''' <summary>
    ''' CType on a reference type throws InvalidCastException if ParentListCollection holds some
    ''' other collection type. Nothing passes through unchanged.
    ''' </summary>
    Public ReadOnly Property ParentCollection As Contact_ActivityJournalViewModelCollection
        Get
            ' RootViewModel, ForwardVisible, the template step of HTMLBody and the setters of
            ' attached items all reach the parent through this cast.
            Return CType(ParentListCollection, Contact_ActivityJournalViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Every field property below reads through this. A Nothing model makes the getters return
    ''' Nothing and the setters do nothing.
    ''' </summary>
    Public Property ItemModel As Global.Tortenix.Xperios.Models.Contact_ActivityJournalModel
        Get
            ' Every field getter and setter goes through this cast of the base class's
            ' ItemModelBase. If the stored model has another type, the cast throws
            ' InvalidCastException on the first field access.
            Return CType(ItemModelBase, Global.Tortenix.Xperios.Models.Contact_ActivityJournalModel)
        End Get
        Set(value As Global.Tortenix.Xperios.Models.Contact_ActivityJournalModel)
            ' The new model replaces the old one in ItemModelBase. HTMLBody keeps any body it has
            ' already cached from the previous model, because nothing in this class clears that
            ' cache.
            ItemModelBase = value
        End Set
    End Property

#Region " Model Properties "


#Region " Annotation "

    ''' <summary>
    ''' Template for the string fields. Design mode shows a placeholder; with no model the value is
    ''' Nothing. MaxLength is declared on the attribute only, and the setter does not enforce it.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "Annotation", MaxLength:=10000)>
    Public Property Annotation As String
        Get
            ' The designer branch comes first, so a design surface shows readable placeholder text
            ' even though no model exists.
            If Bootstrapper.IsDesignMode Then Return ("(Annotation Value)")
            If ItemModel Is Nothing Then Return Nothing
            ' The value is read from the model on every get. A change made to the model directly
            ' therefore shows on the next read, even when no notification was raised for it.
            Return (ItemModel.Annotation)
        End Get
        Set(value As String)
            ' Nothing is ignored. A string field can be emptied here only with "", never reset to
            ' Nothing.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            ' The old value is captured before the model changes, so that PropertyModified can
            ' report both values.
            Dim pOldValue As String = ItemModel.Annotation
            ' Change notification is raised only when the value actually differs.
            If ChangePropertyValue(ItemModel.Annotation, value, "Annotation") Then
                RaisePropertyChanged("Annotation")
            End If
            ' This and the next two steps run even when the value did not change. Assigning the
            ' same value still marks the model, this item and, if attached, the parent as
            ' modified.
            ItemModel.MarkAsModified()
            ' Only an attached item pushes the modified flag up to its parent collection.
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' PropertyModified receives the property name and the value captured before the write.
            ' The new value is already in the model at this point, so a handler can compare the
            ' two.
            PropertyModified("Annotation", pOldValue, True)

        End Set
    End Property

    ''' <summary>
    ''' A user-supplied label wins. Otherwise the language string is looked up, with the property
    ''' name as key and an English fallback.
    ''' </summary>
    Public ReadOnly Property Annotation_Label As String
        Get
            ' UserGetLabelDsc takes this variable by reference and writes the label into it when
            ' it returns True.
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("Annotation", FormattedValue) = False Then
                FormattedValue = XperiosLanguage.GetLanguageString("Annotation", "Annotation")
            End If
            Return (FormattedValue)
        End Get
    End Property

    ''' <summary>
    ''' Template for the _Visible properties. A Hide or Show from user code wins in every mode. When
    ''' user code leaves it unspecified, an empty value is hidden only in View mode, so that edit
    ''' modes still offer the field for input. Any other result hides the field.
    ''' </summary>
    Public ReadOnly Property Annotation_Visible As Boolean
        Get
            ' The hook is asked with the plain property name, so user code can decide visibility
            ' for any field by that name.
            Select Case UserCodeCheckVisibility("Annotation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Nothing = "" is True in VB, so a Nothing value is hidden as well.
                            If Annotation = "" Then Return (False)
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' An empty or Nothing user tooltip falls back to the language string.
    ''' </summary>
    Public ReadOnly Property Annotation_ToolTip As String
        Get
            ' A non-empty user tooltip wins even if it is only spaces, because only Nothing and ""
            ' compare equal to "".
            Dim FormattedValue As String = UserDefinedToolTip("Annotation")
            If FormattedValue = "" Then
                ' The fallback prompt is "Enter" followed by the field's display name, looked up
                ' under the field name plus "_ToolTip".
                FormattedValue = XperiosLanguage.GetLanguageString("Annotation_ToolTip", "Enter Annotation")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " BCCMail "

    ''' <summary>
    ''' Its label is set by the UserGetLabelDsc override ("Bcc").
    ''' </summary>
    <VSEditor("tblContactActivity", "BCCMail", MaxLength:=4000)>
    Public Property BCCMail As String
        Get
            ' Design mode returns placeholder text naming the field, so the layout can be seen
            ' without a model.
            If Bootstrapper.IsDesignMode Then Return ("(BCCMail Value)")
            If ItemModel Is Nothing Then Return Nothing
            ' The BCCMail text is returned as one string, exactly as stored. Nothing here splits
            ' or checks it.
            Return (ItemModel.BCCMail)
        End Get
        Set(value As String)
            ' A Nothing value leaves the stored text as it was, so a binding that pushes Nothing
            ' cannot clear this field.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            ' The value is captured before ChangePropertyValue writes the new text, so
            ' PropertyModified sees the earlier value.
            Dim pOldValue As String = ItemModel.BCCMail
            If ChangePropertyValue(ItemModel.BCCMail, value, "BCCMail") Then
                RaisePropertyChanged("BCCMail")
            End If
            ' The model is marked on every assignment, even one that leaves the text unchanged.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("BCCMail", pOldValue, True)

        End Set
    End Property

    ''' <summary>
    ''' The label comes from the Bcc_Label language key supplied in UserGetLabelDsc, with "Bcc" as
    ''' the English fallback.
    ''' </summary>
    Public ReadOnly Property BCCMail_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("BCCMail", FormattedValue) = False Then
                ' Never reached, because the UserGetLabelDsc override always returns True for
                ' BCCMail.
                FormattedValue = XperiosLanguage.GetLanguageString("BCCMail", "BCCMail")
            End If
            Return (FormattedValue)
        End Get
    End Property

    Public ReadOnly Property BCCMail_Visible As Boolean
        Get
            ' When user code leaves it open, View mode hides the field if BCCMail is "" or
            ' Nothing; the edit modes show it so it can be filled in.
            Select Case UserCodeCheckVisibility("BCCMail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If BCCMail = "" Then Return (False)
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike the label, the tooltip is not overridden, so it uses the field name as its key and in
    ''' its prompt.
    ''' </summary>
    Public ReadOnly Property BCCMail_ToolTip As String
        Get
            Dim FormattedValue As String = UserDefinedToolTip("BCCMail")
            If FormattedValue = "" Then
                FormattedValue = XperiosLanguage.GetLanguageString("BCCMail_ToolTip", "Enter BCCMail")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " CCMail "

    ''' <summary>
    ''' Its label is set by the UserGetLabelDsc override ("Cc").
    ''' </summary>
    <VSEditor("tblContactActivity", "CCMail", MaxLength:=4000)>
    Public Property CCMail As String
        Get
            ' The designer placeholder also makes CCMail_Visible true in design mode, because the
            ' placeholder is not empty.
            If Bootstrapper.IsDesignMode Then Return ("(CCMail Value)")
            If ItemModel Is Nothing Then Return Nothing
            ' The text is returned as the model holds it, without trimming, so leading or trailing
            ' spaces reach the view.
            Return (ItemModel.CCMail)
        End Get
        Set(value As String)
            ' Both guards exit silently, and the caller gets no sign that the value was ignored.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As String = ItemModel.CCMail
            If ChangePropertyValue(ItemModel.CCMail, value, "CCMail") Then
                RaisePropertyChanged("CCMail")
            End If
            ItemModel.MarkAsModified()
            ' A detached item, created with Attach False, does not set its parent's Modified flag
            ' here, even though it holds a parent reference.
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("CCMail", pOldValue, True)

        End Set
    End Property

    ''' <summary>
    ''' The label comes from the Cc_Label language key supplied by UserGetLabelDsc, with "Cc" as the
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property CCMail_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("CCMail", FormattedValue) = False Then
                ' Never reached, because the UserGetLabelDsc override always returns True for
                ' CCMail.
                FormattedValue = XperiosLanguage.GetLanguageString("CCMail", "CCMail")
            End If
            Return (FormattedValue)
        End Get
    End Property

    Public ReadOnly Property CCMail_Visible As Boolean
        Get
            ' The user hook is asked first with "CCMail". View mode hides an empty value only when
            ' the hook leaves the choice open.
            Select Case UserCodeCheckVisibility("CCMail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If CCMail = "" Then Return (False)
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The tooltip uses UserDefinedToolTip and the field-name prompt, not the Cc label key.
    ''' </summary>
    Public ReadOnly Property CCMail_ToolTip As String
        Get
            Dim FormattedValue As String = UserDefinedToolTip("CCMail")
            If FormattedValue = "" Then
                FormattedValue = XperiosLanguage.GetLanguageString("CCMail_ToolTip", "Enter CCMail")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " Completed "

    ''' <summary>
    ''' Blank when no date is set. The default format is a two-digit day, the abbreviated month name
    ''' in CurrentUICulture, and a two-digit year.
    ''' </summary>
    Public ReadOnly Property Completed_Formatted As String
        Get
            ' The text starts empty, so an unset date with no user formatting yields "" rather
            ' than Nothing.
            Dim FormattedValue As String = ""
            ' A user formatter that returns True supplies the text even for an unset date, because
            ' the hook is asked before HasValue is checked.
            If UserGetFormattedValue("Completed", FormattedValue) = False Then
                If Completed.HasValue = True Then
                    ' HasValue has been checked, so a date always reaches the formatter here.
                    ' Under an English UI culture, the fifth day of the third month gives text
                    ' that starts "05-Mar-" and ends with the last two digits of the year.
                    FormattedValue = String.Format(CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Completed)
                End If
            End If
            Return (FormattedValue)
        End Get
    End Property

    ''' <summary>
    ''' Unlike the string setters, this has no Nothing guard, so assigning Nothing clears the date.
    ''' A change also refreshes the formatted text and the visibility.
    ''' </summary>
    <VSEditor("tblContactActivity", "Completed")>
    Public Property Completed As Date?
        Get
            ' CDate parses the design-mode literal under the current culture's date rules.
            If Bootstrapper.IsDesignMode Then Return (CDate("01-Jan-2000"))
            If ItemModel Is Nothing Then Return Nothing
            ' An unset model date comes back as an empty Date?. Completed_Formatted,
            ' Completed_IsChecked and Completed_Visible all test that with HasValue.
            If ItemModel.Completed.HasValue Then
                Return (ItemModel.Completed)
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As Date? = ItemModel.Completed
            ' Moving from unset to a date, or from a date back to unset, counts as a change, so
            ' the notifications below are raised.
            If ChangePropertyValue(ItemModel.Completed, value, "Completed") Then
                RaisePropertyChanged("Completed")
                ' Completed_Formatted and Completed_Visible are derived from this value and are
                ' raised with it. Completed_IsChecked is raised only by its own setter.
                RaisePropertyChanged("Completed_Formatted")
                RaisePropertyChanged("Completed_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' PropertyModified receives the earlier Date?, which may be empty.
            PropertyModified("Completed", pOldValue, True)

        End Set
    End Property

    ''' <summary>
    ''' The label text comes from the hook or from the "Completed" language key.
    ''' </summary>
    Public ReadOnly Property Completed_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("Completed", FormattedValue) = False Then
                FormattedValue = XperiosLanguage.GetLanguageString("Completed", "Completed")
            End If
            Return (FormattedValue)
        End Get
    End Property

    ''' <summary>
    ''' Check box view of the nullable date. Checking stamps today's local date at midnight, and
    ''' unchecking clears it. Re-checking replaces any earlier date with today.
    ''' </summary>
    Public Property Completed_IsChecked() As Boolean
        Get
            ' The box is checked exactly when a completion date is set.
            Return (Completed.HasValue = True)
        End Get
        Set(value As Boolean)
            ' The state is read through the Completed getter, so in design mode it is True because
            ' that getter returns a fixed date.
            Dim pOldValue As Boolean = Completed.HasValue

            If value Then
                ' Date.Now.Date drops the time of day. Checking twice on the same day writes an
                ' equal value, so the Completed setter raises no change notification but still
                ' marks the item modified.
                Completed = Date.Now.Date
            Else
                ' Assigning Nothing clears the stored date, because the Completed setter has no
                ' Nothing guard.
                Completed = Nothing
            End If
            ' Both notifications are raised on every assignment, even when the checked state did
            ' not change.
            RaisePropertyChanged("Completed_IsChecked")
            RaisePropertyChanged("Completed_Visible")

            ' Recorded separately from the Completed setter's own PropertyModified call, with the
            ' old checked state as a Boolean.
            PropertyModified("Completed_IsChecked", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property Completed_Visible As Boolean
        Get
            ' As for the other fields, a Hide or Show from user code overrides the View-mode rule
            ' below.
            Select Case UserCodeCheckVisibility("Completed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' An unset date hides the field in View mode.
                            If Completed.HasValue = False Then Return (False)
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Completed_ToolTip As String
        Get
            ' A user-defined tooltip wins; otherwise the Completed_ToolTip language string is
            ' used.
            Dim FormattedValue As String = UserDefinedToolTip("Completed")
            If FormattedValue = "" Then
                FormattedValue = XperiosLanguage.GetLanguageString("Completed_ToolTip", "Enter Completed")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " ContactActivity "

    ''' <summary>
    ''' A Guid field; with no model the value is Guid.Empty, the default of Nothing for a Guid.
    ''' </summary>
    <VSEditor("tblContactActivity", "ContactActivity")>
    Public Property ContactActivity As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return (System.Guid.Parse("00000000-0000-0000-0000-000000000000"))
            If ItemModel Is Nothing Then Return Nothing
            ' This is the id of the activity the entry belongs to. GetActivityAttachmentsAsync
            ' does not read this value; it fetches the item and takes the activity id from the
            ' fetched model.
            Return (ItemModel.ContactActivity)
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As Guid = ItemModel.ContactActivity
            ' Guids compare by value, so assigning an equal id returns False here and raises no
            ' notification.
            If ChangePropertyValue(ItemModel.ContactActivity, value, "ContactActivity") Then
                RaisePropertyChanged("ContactActivity")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("ContactActivity", pOldValue, True)

        End Set
    End Property

    ''' <summary>
    ''' The fallback label "Contact Activity" splits the field name into two words.
    ''' </summary>
    Public ReadOnly Property ContactActivity_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("ContactActivity", FormattedValue) = False Then
                FormattedValue = XperiosLanguage.GetLanguageString("ContactActivity", "Contact Activity")
            End If
            Return (FormattedValue)
        End Get
    End Property

    ''' <summary>
    ''' There are no View-mode rules, so the field is always shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property ContactActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has no cases, so every ViewMode reaches the Return True
                    ' below.
                    Select Case ViewMode
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactActivity_ToolTip As String
        Get
            ' The tooltip falls back to the ContactActivity_ToolTip key when user code gives no
            ' text.
            Dim FormattedValue As String = UserDefinedToolTip("ContactActivity")
            If FormattedValue = "" Then
                FormattedValue = XperiosLanguage.GetLanguageString("ContactActivity_ToolTip", "Enter Contact Activity")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " ContactActivityItem "

    ''' <summary>
    ''' The attribute places this field in tblContactActivityItem, while ContactActivity is placed
    ''' in tblContactActivity.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "ContactActivityItem")>
    Public Property ContactActivityItem As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return (System.Guid.Parse("00000000-0000-0000-0000-000000000000"))
            If ItemModel Is Nothing Then Return Nothing
            ' GetActivityAttachmentsAsync fetches the item by this id, and LoadEventsAsync fetches
            ' the item's events by it.
            Return (ItemModel.ContactActivityItem)
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As Guid = ItemModel.ContactActivityItem
            ' This is an identifier, but the setter still accepts any new value and marks the
            ' entry modified like any other field.
            If ChangePropertyValue(ItemModel.ContactActivityItem, value, "ContactActivityItem") Then
                RaisePropertyChanged("ContactActivityItem")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("ContactActivityItem", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property ContactActivityItem_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("ContactActivityItem", FormattedValue) = False Then
                FormattedValue = XperiosLanguage.GetLanguageString("ContactActivityItem", "Contact Activity Item")
            End If
            Return (FormattedValue)
        End Get
    End Property

    ''' <summary>
    ''' Always shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property ContactActivityItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactActivityItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' There is no View-mode rule, so user code alone can hide an empty id.
                    Select Case ViewMode
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactActivityItem_ToolTip As String
        Get
            Dim FormattedValue As String = UserDefinedToolTip("ContactActivityItem")
            If FormattedValue = "" Then
                FormattedValue = XperiosLanguage.GetLanguageString("ContactActivityItem_ToolTip", "Enter Contact Activity Item")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " ContactActivityType "

    ''' <summary>
    ''' The type code drives the icon, the Info tab, the Forward and Re-send buttons, and whether
    ''' HTMLBody substitutes tags. With no model it returns 0.
    ''' </summary>
    <VSEditor("tblContactActivity", "ContactActivityType")>
    Public Property ContactActivityType As Integer
        Get
            ' Design mode returns type 1, which ContactActivityTypeIconPath maps to the
            ' NoteRecorded icon.
            If Bootstrapper.IsDesignMode Then Return (CInt(1))
            ' Return Nothing in an Integer property gives 0, which ContactActivityTypeIconPath
            ' maps to an empty icon key.
            If ItemModel Is Nothing Then Return Nothing
            Return (ItemModel.ContactActivityType)
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As Integer = ItemModel.ContactActivityType
            ' Only this property is raised. The icon, button and tab members derived from the type
            ' read it again on their next get.
            If ChangePropertyValue(ItemModel.ContactActivityType, value, "ContactActivityType") Then
                RaisePropertyChanged("ContactActivityType")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("ContactActivityType", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property ContactActivityType_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("ContactActivityType", FormattedValue) = False Then
                ' The label falls back to "Contact Activity Type" when neither the hook nor the
                ' language table supplies text.
                FormattedValue = XperiosLanguage.GetLanguageString("ContactActivityType", "Contact Activity Type")
            End If
            Return (FormattedValue)
        End Get
    End Property

    Public ReadOnly Property ContactActivityType_Visible As Boolean
        Get
            ' The user hook decides first; the View-mode rule applies only when it returns
            ' Notspecified.
            Select Case UserCodeCheckVisibility("ContactActivityType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Code 0 counts as unset and is hidden in View mode.
                            If ContactActivityType = 0 Then Return (False)
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactActivityType_ToolTip As String
        Get
            ' The tooltip falls back to "Enter Contact Activity Type".
            Dim FormattedValue As String = UserDefinedToolTip("ContactActivityType")
            If FormattedValue = "" Then
                FormattedValue = XperiosLanguage.GetLanguageString("ContactActivityType_ToolTip", "Enter Contact Activity Type")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " ContactID "

    ''' <summary>
    ''' The ContactID the item is filed under.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "ContactID")>
    Public Property ContactID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return (System.Guid.Parse("00000000-0000-0000-0000-000000000000"))
            If ItemModel Is Nothing Then Return Nothing
            ' The id is returned as stored; no lookup is made here.
            Return (ItemModel.ContactID)
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As Guid = ItemModel.ContactID
            ' Setting a new contact changes only this entry's model. Nothing in this class moves
            ' the entry into another collection.
            If ChangePropertyValue(ItemModel.ContactID, value, "ContactID") Then
                RaisePropertyChanged("ContactID")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("ContactID", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property ContactID_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("ContactID", FormattedValue) = False Then
                ' The label falls back to "Contact ID" when no user label and no language entry
                ' exist.
                FormattedValue = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return (FormattedValue)
        End Get
    End Property

    ''' <summary>
    ''' Always shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactID_ToolTip As String
        Get
            ' The tooltip falls back to "Enter Contact ID".
            Dim FormattedValue As String = UserDefinedToolTip("ContactID")
            If FormattedValue = "" Then
                FormattedValue = XperiosLanguage.GetLanguageString("ContactID_ToolTip", "Enter Contact ID")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " DateStamp "

    ''' <summary>
    ''' There is no HasValue check here. An unset DateStamp formats as the minimum DateTime instead
    ''' of blank.
    ''' </summary>
    Public ReadOnly Property DateStamp_Formatted As String
        Get
            ' The text starts empty, but unlike Completed_Formatted it is always overwritten below
            ' unless the user formatter answers.
            Dim FormattedValue As String = ""
            If UserGetFormattedValue("DateStamp", FormattedValue) = False Then
                ' A default DateStamp is the first day of year 1, which under an English culture
                ' formats as "01-Jan-01".
                FormattedValue = String.Format(CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", DateStamp)
            End If
            Return (FormattedValue)
        End Get
    End Property

    <VSEditor("tblContactActivity", "DateStamp")>
    Public Property DateStamp As Date
        Get
            ' Design mode returns a fixed date, so DateStamp_Formatted and DateStamp_Visible both
            ' treat the stamp as set.
            If Bootstrapper.IsDesignMode Then Return (CDate("01-Jan-2000"))
            If ItemModel Is Nothing Then Return Nothing
            ' Date is a value type, so this getter never returns Nothing; an unset stamp is the
            ' default Date.
            Return (ItemModel.DateStamp)
        End Get
        Set(value As Date)
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As Date = ItemModel.DateStamp
            If ChangePropertyValue(ItemModel.DateStamp, value, "DateStamp") Then
                RaisePropertyChanged("DateStamp")
                ' DateStamp_Visible is not raised here; it reads the stamp again on its next get.
                RaisePropertyChanged("DateStamp_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("DateStamp", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property DateStamp_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("DateStamp", FormattedValue) = False Then
                ' The label falls back to "Date Stamp".
                FormattedValue = XperiosLanguage.GetLanguageString("DateStamp", "Date Stamp")
            End If
            Return (FormattedValue)
        End Get
    End Property

    Public ReadOnly Property DateStamp_Visible As Boolean
        Get
            ' The user hook is asked with "DateStamp" before the default-date rule below.
            Select Case UserCodeCheckVisibility("DateStamp")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Nothing compares equal to the default DateTime, so an unset stamp is
                            ' hidden in View mode.
                            If DateStamp = Nothing Then Return (False)
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DateStamp_ToolTip As String
        Get
            ' The tooltip falls back to "Enter Date Stamp".
            Dim FormattedValue As String = UserDefinedToolTip("DateStamp")
            If FormattedValue = "" Then
                FormattedValue = XperiosLanguage.GetLanguageString("DateStamp_ToolTip", "Enter Date Stamp")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " EmailTemplate "

    ''' <summary>
    ''' Nullable; the setter accepts Nothing to clear it.
    ''' </summary>
    <VSEditor("tblContactActivity", "EmailTemplate")>
    Public Property EmailTemplate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return (System.Guid.Parse("00000000-0000-0000-0000-000000000000"))
            If ItemModel Is Nothing Then Return Nothing
            ' An unset template id returns an empty Guid?, which EmailTemplate_IsChecked reports
            ' as unchecked and View mode hides.
            If ItemModel.EmailTemplate.HasValue Then
                Return (ItemModel.EmailTemplate)
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As Guid? = ItemModel.EmailTemplate
            ' Moving between set and unset counts as a change, so EmailTemplate_Visible is raised
            ' together with the value.
            If ChangePropertyValue(ItemModel.EmailTemplate, value, "EmailTemplate") Then
                RaisePropertyChanged("EmailTemplate")
                RaisePropertyChanged("EmailTemplate_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("EmailTemplate", pOldValue, True)

        End Set
    End Property

    ''' <summary>
    ''' The label falls back to "Email Template".
    ''' </summary>
    Public ReadOnly Property EmailTemplate_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("EmailTemplate", FormattedValue) = False Then
                FormattedValue = XperiosLanguage.GetLanguageString("EmailTemplate", "Email Template")
            End If
            Return (FormattedValue)
        End Get
    End Property

    Public Property EmailTemplate_IsChecked() As Boolean
        Get
            ' The box is checked when a template id is present.
            Return (EmailTemplate.HasValue = True)
        End Get
        Set(value As Boolean)
            Dim pOldValue As Boolean = EmailTemplate.HasValue

            If value Then
                EmailTemplate = Nothing
            Else
                EmailTemplate = Nothing
            End If
            RaisePropertyChanged("EmailTemplate_IsChecked")
            RaisePropertyChanged("EmailTemplate_Visible")

            PropertyModified("EmailTemplate_IsChecked", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property EmailTemplate_Visible As Boolean
        Get
            ' View mode hides the field when no template id is set, unless user code decides
            ' otherwise.
            Select Case UserCodeCheckVisibility("EmailTemplate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If EmailTemplate.HasValue = False Then Return (False)
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property EmailTemplate_ToolTip As String
        Get
            ' The tooltip falls back to "Enter Email Template".
            Dim FormattedValue As String = UserDefinedToolTip("EmailTemplate")
            If FormattedValue = "" Then
                FormattedValue = XperiosLanguage.GetLanguageString("EmailTemplate_ToolTip", "Enter Email Template")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " EmailTemplateType "

    ''' <summary>
    ''' A non-zero value makes HTMLBody wrap type 4 bodies in the master template, unless the body
    ''' is already a full document.
    ''' </summary>
    <VSEditor("tblContactActivity", "EmailTemplateType")>
    Public Property EmailTemplateType As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return (CInt(1))
            If ItemModel Is Nothing Then Return Nothing
            ' HTMLBody reads this value only while it builds its cache, so a later change does not
            ' rewrap a body that was already built.
            Return (ItemModel.EmailTemplateType)
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As Integer = ItemModel.EmailTemplateType
            ' Only EmailTemplateType is raised; HTMLBody is not recomputed.
            If ChangePropertyValue(ItemModel.EmailTemplateType, value, "EmailTemplateType") Then
                RaisePropertyChanged("EmailTemplateType")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("EmailTemplateType", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property EmailTemplateType_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("EmailTemplateType", FormattedValue) = False Then
                ' The label falls back to "Email Template Type".
                FormattedValue = XperiosLanguage.GetLanguageString("EmailTemplateType", "Email Template Type")
            End If
            Return (FormattedValue)
        End Get
    End Property

    Public ReadOnly Property EmailTemplateType_Visible As Boolean
        Get
            ' The user hook decides first; otherwise a zero type is hidden in View mode.
            Select Case UserCodeCheckVisibility("EmailTemplateType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Type 0 counts as unset and is hidden in View mode.
                            If EmailTemplateType = 0 Then Return (False)
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property EmailTemplateType_ToolTip As String
        Get
            ' The tooltip falls back to "Enter Email Template Type".
            Dim FormattedValue As String = UserDefinedToolTip("EmailTemplateType")
            If FormattedValue = "" Then
                FormattedValue = XperiosLanguage.GetLanguageString("EmailTemplateType_ToolTip", "Enter Email Template Type")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " EventDateTime "

    ''' <summary>
    ''' As with DateStamp, a default value formats as the minimum DateTime instead of blank.
    ''' </summary>
    Public ReadOnly Property EventDateTime_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If UserGetFormattedValue("EventDateTime", FormattedValue) = False Then
                ' Only the date part is shown here; LatestEventDsc shows the same value with hours
                ' and minutes.
                FormattedValue = String.Format(CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", EventDateTime)
            End If
            Return (FormattedValue)
        End Get
    End Property

    ''' <summary>
    ''' LatestEventDsc treats the default value as meaning no events.
    ''' </summary>
    <VSEditor("tblContactActivityEvent", "EventDateTime")>
    Public Property EventDateTime As Date
        Get
            ' Design mode returns a fixed date, so LatestEventDsc shows an event line rather than
            ' "No Events" in the designer.
            If Bootstrapper.IsDesignMode Then Return (CDate("01-Jan-2000"))
            If ItemModel Is Nothing Then Return Nothing
            ' The date of the entry's event as held on the model. A default value is read
            ' elsewhere in this class as "no event loaded".
            Return (ItemModel.EventDateTime)
        End Get
        Set(value As Date)
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As Date = ItemModel.EventDateTime
            ' EventDateTime_Visible and LatestEventDsc are not raised; both read the value again
            ' on their next get.
            If ChangePropertyValue(ItemModel.EventDateTime, value, "EventDateTime") Then
                RaisePropertyChanged("EventDateTime")
                RaisePropertyChanged("EventDateTime_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("EventDateTime", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property EventDateTime_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("EventDateTime", FormattedValue) = False Then
                ' The label falls back to "Event Date Time".
                FormattedValue = XperiosLanguage.GetLanguageString("EventDateTime", "Event Date Time")
            End If
            Return (FormattedValue)
        End Get
    End Property

    Public ReadOnly Property EventDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' This is the same default-date test that LatestEventDsc uses to
                            ' choose "No Events".
                            If EventDateTime = Nothing Then Return (False)
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property EventDateTime_ToolTip As String
        Get
            ' The tooltip falls back to "Enter Event Date Time".
            Dim FormattedValue As String = UserDefinedToolTip("EventDateTime")
            If FormattedValue = "" Then
                FormattedValue = XperiosLanguage.GetLanguageString("EventDateTime_ToolTip", "Enter Event Date Time")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " EventType "

    ''' <summary>
    ''' A one-character event code.
    ''' </summary>
    <VSEditor("tblContactActivityEvent", "EventType", MaxLength:=1)>
    Public Property EventType As String
        Get
            ' The design-mode placeholder is longer than the one-character limit on the attribute;
            ' the getter does not apply that limit.
            If Bootstrapper.IsDesignMode Then Return ("(EventType Value)")
            If ItemModel Is Nothing Then Return Nothing
            ' The code is returned as stored; nothing in this class interprets EventType.
            Return (ItemModel.EventType)
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so the code can be emptied only with "".
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As String = ItemModel.EventType
            If ChangePropertyValue(ItemModel.EventType, value, "EventType") Then
                RaisePropertyChanged("EventType")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("EventType", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property EventType_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("EventType", FormattedValue) = False Then
                ' The label falls back to "Event Type".
                FormattedValue = XperiosLanguage.GetLanguageString("EventType", "Event Type")
            End If
            Return (FormattedValue)
        End Get
    End Property

    Public ReadOnly Property EventType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' An empty or Nothing code hides the field in View mode.
                            If EventType = "" Then Return (False)
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property EventType_ToolTip As String
        Get
            Dim FormattedValue As String = UserDefinedToolTip("EventType")
            If FormattedValue = "" Then
                ' The tooltip falls back to "Enter Event Type".
                FormattedValue = XperiosLanguage.GetLanguageString("EventType_ToolTip", "Enter Event Type")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " FromAddress "

    ''' <summary>
    ''' The attribute records a 255-character limit for the editor.
    ''' </summary>
    <VSEditor("tblContactActivity", "FromAddress", MaxLength:=255)>
    Public Property FromAddress As String
        Get
            If Bootstrapper.IsDesignMode Then Return ("(FromAddress Value)")
            If ItemModel Is Nothing Then Return Nothing
            ' The sender text is returned as stored, with no trimming or parsing.
            Return (ItemModel.FromAddress)
        End Get
        Set(value As String)
            ' A Nothing value is dropped before the model check.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As String = ItemModel.FromAddress
            ' A notification is raised only for a real change; the modified flags below are set
            ' regardless.
            If ChangePropertyValue(ItemModel.FromAddress, value, "FromAddress") Then
                RaisePropertyChanged("FromAddress")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("FromAddress", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property FromAddress_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("FromAddress", FormattedValue) = False Then
                ' The label falls back to "From Address".
                FormattedValue = XperiosLanguage.GetLanguageString("FromAddress", "From Address")
            End If
            Return (FormattedValue)
        End Get
    End Property

    Public ReadOnly Property FromAddress_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FromAddress")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' An empty sender hides the field in View mode unless user code shows
                            ' it.
                            If FromAddress = "" Then Return (False)
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property FromAddress_ToolTip As String
        Get
            Dim FormattedValue As String = UserDefinedToolTip("FromAddress")
            If FormattedValue = "" Then
                ' The tooltip falls back to "Enter From Address".
                FormattedValue = XperiosLanguage.GetLanguageString("FromAddress_ToolTip", "Enter From Address")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " FromUserName "

    ''' <summary>
    ''' The attribute gives no table name.
    ''' </summary>
    <VSEditor("", "FromUserName", MaxLength:=61)>
    Public Property FromUserName As String
        Get
            ' The placeholder starts with "(", so FromUserName_Formatted shows it unchanged in
            ' design mode.
            If Bootstrapper.IsDesignMode Then Return ("(FromUserName Value)")
            If ItemModel Is Nothing Then Return Nothing
            ' FromUserName_Formatted is built from this value with its leading whitespace removed.
            Return (ItemModel.FromUserName)
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As String = ItemModel.FromUserName
            ' FromUserName_Formatted is not raised here; it reads this value again on its next
            ' get.
            If ChangePropertyValue(ItemModel.FromUserName, value, "FromUserName") Then
                RaisePropertyChanged("FromUserName")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("FromUserName", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property FromUserName_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("FromUserName", FormattedValue) = False Then
                ' The label falls back to "From User Name".
                FormattedValue = XperiosLanguage.GetLanguageString("FromUserName", "From User Name")
            End If
            Return (FormattedValue)
        End Get
    End Property

    Public ReadOnly Property FromUserName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FromUserName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' An empty name hides the field in View mode.
                            If FromUserName = "" Then Return (False)
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property FromUserName_ToolTip As String
        Get
            Dim FormattedValue As String = UserDefinedToolTip("FromUserName")
            If FormattedValue = "" Then
                ' The tooltip falls back to "Enter From User Name".
                FormattedValue = XperiosLanguage.GetLanguageString("FromUserName_ToolTip", "Enter From User Name")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " HTMLContent "

    ''' <summary>
    ''' The raw source for HTMLBody. Since HTMLBody is cached, setting this after the first read of
    ''' HTMLBody does not change the displayed body.
    ''' </summary>
    <VSEditor("tblContactActivity", "HTMLContent", MaxLength:=10000)>
    Public Property HTMLContent As String
        Get
            ' In design mode the placeholder is also the source that HTMLBody caches. The
            ' design-mode type is 1, not 4, so the designer shows it unchanged as the body.
            If Bootstrapper.IsDesignMode Then Return ("(HTMLContent Value)")
            If ItemModel Is Nothing Then Return Nothing
            ' HTMLBody reads this value on its first build to produce the displayed body.
            Return (ItemModel.HTMLContent)
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As String = ItemModel.HTMLContent
            ' Only HTMLContent itself is raised, not HTMLBody.
            If ChangePropertyValue(ItemModel.HTMLContent, value, "HTMLContent") Then
                RaisePropertyChanged("HTMLContent")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("HTMLContent", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property HTMLContent_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("HTMLContent", FormattedValue) = False Then
                ' The label fallback is the field name unchanged, with no space added.
                FormattedValue = XperiosLanguage.GetLanguageString("HTMLContent", "HTMLContent")
            End If
            Return (FormattedValue)
        End Get
    End Property

    Public ReadOnly Property HTMLContent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HTMLContent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Empty content hides the raw field in View mode. HTMLBody still
                            ' yields its stub element in that case.
                            If HTMLContent = "" Then Return (False)
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property HTMLContent_ToolTip As String
        Get
            Dim FormattedValue As String = UserDefinedToolTip("HTMLContent")
            If FormattedValue = "" Then
                ' The tooltip falls back to "Enter HTMLContent".
                FormattedValue = XperiosLanguage.GetLanguageString("HTMLContent_ToolTip", "Enter HTMLContent")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " LinkID "

    ''' <summary>
    ''' The attribute places LinkID in tblContactActivityItem.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "LinkID")>
    Public Property LinkID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return (System.Guid.Parse("00000000-0000-0000-0000-000000000000"))
            If ItemModel Is Nothing Then Return Nothing
            ' An unset link returns an empty Guid?, which LinkID_IsChecked and LinkID_Visible test
            ' with HasValue.
            If ItemModel.LinkID.HasValue Then
                Return (ItemModel.LinkID)
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As Guid? = ItemModel.LinkID
            ' Going from set to unset, or back, is a change, so LinkID_Visible is raised with the
            ' value.
            If ChangePropertyValue(ItemModel.LinkID, value, "LinkID") Then
                RaisePropertyChanged("LinkID")
                RaisePropertyChanged("LinkID_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("LinkID", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property LinkID_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("LinkID", FormattedValue) = False Then
                ' The label falls back to "Link ID".
                FormattedValue = XperiosLanguage.GetLanguageString("LinkID", "Link ID")
            End If
            Return (FormattedValue)
        End Get
    End Property

    Public Property LinkID_IsChecked() As Boolean
        Get
            ' The box is checked when a link id is present.
            Return (LinkID.HasValue = True)
        End Get
        Set(value As Boolean)
            Dim pOldValue As Boolean = LinkID.HasValue

            If value Then
                LinkID = Nothing
            Else
                LinkID = Nothing
            End If
            RaisePropertyChanged("LinkID_IsChecked")
            RaisePropertyChanged("LinkID_Visible")

            PropertyModified("LinkID_IsChecked", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property LinkID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LinkID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' A missing link id hides the field in View mode.
                            If LinkID.HasValue = False Then Return (False)
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property LinkID_ToolTip As String
        Get
            Dim FormattedValue As String = UserDefinedToolTip("LinkID")
            If FormattedValue = "" Then
                ' The tooltip falls back to "Enter Link ID".
                FormattedValue = XperiosLanguage.GetLanguageString("LinkID_ToolTip", "Enter Link ID")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " LinkType "

    <VSEditor("tblContactActivityItem", "LinkType")>
    Public Property LinkType As Integer
        Get
            ' Design mode returns 1, so the field counts as set and is shown.
            If Bootstrapper.IsDesignMode Then Return (CInt(1))
            If ItemModel Is Nothing Then Return Nothing
            ' The link type is returned as stored; this class does not interpret the number.
            Return (ItemModel.LinkType)
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As Integer = ItemModel.LinkType
            ' Only LinkType is raised; LinkType_Visible reads the value again on its next get.
            If ChangePropertyValue(ItemModel.LinkType, value, "LinkType") Then
                RaisePropertyChanged("LinkType")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("LinkType", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property LinkType_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("LinkType", FormattedValue) = False Then
                ' The label falls back to "Link Type".
                FormattedValue = XperiosLanguage.GetLanguageString("LinkType", "Link Type")
            End If
            Return (FormattedValue)
        End Get
    End Property

    Public ReadOnly Property LinkType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LinkType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' A link type of 0 counts as unset and is hidden in View mode.
                            If LinkType = 0 Then Return (False)
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property LinkType_ToolTip As String
        Get
            Dim FormattedValue As String = UserDefinedToolTip("LinkType")
            If FormattedValue = "" Then
                ' The tooltip falls back to "Enter Link Type".
                FormattedValue = XperiosLanguage.GetLanguageString("LinkType_ToolTip", "Enter Link Type")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " NonDelivery "

    ''' <summary>
    ''' With no model the getter returns False, the default of Nothing for a Boolean.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "NonDelivery")>
    Public Property NonDelivery As Boolean
        Get
            ' Design mode shows the flag as not set.
            If Bootstrapper.IsDesignMode Then Return (False)
            If ItemModel Is Nothing Then Return Nothing
            ' The flag is returned as stored.
            Return (ItemModel.NonDelivery)
        End Get
        Set(value As Boolean)
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As Boolean = ItemModel.NonDelivery
            ' Booleans compare by value, so setting the same state raises no notification but
            ' still marks the item modified.
            If ChangePropertyValue(ItemModel.NonDelivery, value, "NonDelivery") Then
                RaisePropertyChanged("NonDelivery")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("NonDelivery", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property NonDelivery_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("NonDelivery", FormattedValue) = False Then
                ' The label falls back to "Non Delivery".
                FormattedValue = XperiosLanguage.GetLanguageString("NonDelivery", "Non Delivery")
            End If
            Return (FormattedValue)
        End Get
    End Property

    ''' <summary>
    ''' Always shown unless user code hides it, since a False value still carries meaning.
    ''' </summary>
    Public ReadOnly Property NonDelivery_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NonDelivery")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property NonDelivery_ToolTip As String
        Get
            Dim FormattedValue As String = UserDefinedToolTip("NonDelivery")
            If FormattedValue = "" Then
                ' The tooltip falls back to "Enter Non Delivery".
                FormattedValue = XperiosLanguage.GetLanguageString("NonDelivery_ToolTip", "Enter Non Delivery")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " NonDeliveryAcknowledged "

    ''' <summary>
    ''' Blank when there is no acknowledgement date.
    ''' </summary>
    Public ReadOnly Property NonDeliveryAcknowledged_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' A user formatter that returns True supplies the text even when no acknowledgement
            ' date exists.
            If UserGetFormattedValue("NonDeliveryAcknowledged", FormattedValue) = False Then
                If NonDeliveryAcknowledged.HasValue = True Then
                    ' HasValue has been checked, so the formatter always receives a date here, in
                    ' dd-MMM-yy form under the UI culture.
                    FormattedValue = String.Format(CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", NonDeliveryAcknowledged)
                End If
            End If
            Return (FormattedValue)
        End Get
    End Property

    <VSEditor("tblContactActivityItem", "NonDeliveryAcknowledged")>
    Public Property NonDeliveryAcknowledged As Date?
        Get
            ' Design mode returns a fixed date, so the check box appears checked in the designer.
            If Bootstrapper.IsDesignMode Then Return (CDate("01-Jan-2000"))
            If ItemModel Is Nothing Then Return Nothing
            ' An unset acknowledgement comes back as an empty Date?.
            If ItemModel.NonDeliveryAcknowledged.HasValue Then
                Return (ItemModel.NonDeliveryAcknowledged)
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As Date? = ItemModel.NonDeliveryAcknowledged
            ' The formatted text and visibility depend on this value and are raised with it.
            ' NonDeliveryAcknowledged_IsChecked is raised only by its own setter.
            If ChangePropertyValue(ItemModel.NonDeliveryAcknowledged, value, "NonDeliveryAcknowledged") Then
                RaisePropertyChanged("NonDeliveryAcknowledged")
                RaisePropertyChanged("NonDeliveryAcknowledged_Formatted")
                RaisePropertyChanged("NonDeliveryAcknowledged_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("NonDeliveryAcknowledged", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property NonDeliveryAcknowledged_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("NonDeliveryAcknowledged", FormattedValue) = False Then
                ' The label falls back to "Non Delivery Acknowledged".
                FormattedValue = XperiosLanguage.GetLanguageString("NonDeliveryAcknowledged", "Non Delivery Acknowledged")
            End If
            Return (FormattedValue)
        End Get
    End Property

    ''' <summary>
    ''' Checking stamps today's local date at midnight, and unchecking clears it. Re-checking
    ''' replaces an earlier date.
    ''' </summary>
    Public Property NonDeliveryAcknowledged_IsChecked() As Boolean
        Get
            ' The box is checked exactly when an acknowledgement date is stored.
            Return (NonDeliveryAcknowledged.HasValue = True)
        End Get
        Set(value As Boolean)
            ' The old state is read through the getter, so it is True in design mode.
            Dim pOldValue As Boolean = NonDeliveryAcknowledged.HasValue

            If value Then
                ' Only the date part of the current local time is stored. Checking again on the
                ' same day writes an equal value.
                NonDeliveryAcknowledged = Date.Now.Date
            Else
                ' Nothing clears the date, because the setter has no Nothing guard.
                NonDeliveryAcknowledged = Nothing
            End If
            ' These notifications are raised on every assignment, even when the checked state did
            ' not change.
            RaisePropertyChanged("NonDeliveryAcknowledged_IsChecked")
            RaisePropertyChanged("NonDeliveryAcknowledged_Visible")

            PropertyModified("NonDeliveryAcknowledged_IsChecked", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property NonDeliveryAcknowledged_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NonDeliveryAcknowledged")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' An unset acknowledgement hides the field in View mode.
                            If NonDeliveryAcknowledged.HasValue = False Then Return (False)
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property NonDeliveryAcknowledged_ToolTip As String
        Get
            Dim FormattedValue As String = UserDefinedToolTip("NonDeliveryAcknowledged")
            If FormattedValue = "" Then
                ' The tooltip falls back to "Enter Non Delivery Acknowledged".
                FormattedValue = XperiosLanguage.GetLanguageString("NonDeliveryAcknowledged_ToolTip", "Enter Non Delivery Acknowledged")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " NonDeliveryNotes "

    ''' <summary>
    ''' The attribute records a 512-character limit for the editor.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "NonDeliveryNotes", MaxLength:=512)>
    Public Property NonDeliveryNotes As String
        Get
            ' A design-mode placeholder is shown so the notes area has content in the designer.
            If Bootstrapper.IsDesignMode Then Return ("(NonDeliveryNotes Value)")
            If ItemModel Is Nothing Then Return Nothing
            ' The notes are returned as stored.
            Return (ItemModel.NonDeliveryNotes)
        End Get
        Set(value As String)
            ' A Nothing value leaves the notes unchanged; "" empties them.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As String = ItemModel.NonDeliveryNotes
            ' A notification is raised only when the notes differ.
            If ChangePropertyValue(ItemModel.NonDeliveryNotes, value, "NonDeliveryNotes") Then
                RaisePropertyChanged("NonDeliveryNotes")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("NonDeliveryNotes", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property NonDeliveryNotes_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("NonDeliveryNotes", FormattedValue) = False Then
                ' The label falls back to "Non Delivery Notes".
                FormattedValue = XperiosLanguage.GetLanguageString("NonDeliveryNotes", "Non Delivery Notes")
            End If
            Return (FormattedValue)
        End Get
    End Property

    Public ReadOnly Property NonDeliveryNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NonDeliveryNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Empty notes are hidden in View mode.
                            If NonDeliveryNotes = "" Then Return (False)
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property NonDeliveryNotes_ToolTip As String
        Get
            Dim FormattedValue As String = UserDefinedToolTip("NonDeliveryNotes")
            If FormattedValue = "" Then
                ' The tooltip falls back to "Enter Non Delivery Notes".
                FormattedValue = XperiosLanguage.GetLanguageString("NonDeliveryNotes_ToolTip", "Enter Non Delivery Notes")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " NoOfMessageCredits "

    ''' <summary>
    ''' The attribute places NoOfMessageCredits in tblContactActivity.
    ''' </summary>
    <VSEditor("tblContactActivity", "NoOfMessageCredits")>
    Public Property NoOfMessageCredits As Integer
        Get
            ' Design mode returns 1, so the field is shown.
            If Bootstrapper.IsDesignMode Then Return (CInt(1))
            If ItemModel Is Nothing Then Return Nothing
            ' Return Nothing in an Integer property gives 0 when there is no model, which View
            ' mode then hides.
            Return (ItemModel.NoOfMessageCredits)
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As Integer = ItemModel.NoOfMessageCredits
            ' Only this value is raised; NoOfMessageCredits_Visible reads it again on its next
            ' get.
            If ChangePropertyValue(ItemModel.NoOfMessageCredits, value, "NoOfMessageCredits") Then
                RaisePropertyChanged("NoOfMessageCredits")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("NoOfMessageCredits", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property NoOfMessageCredits_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("NoOfMessageCredits", FormattedValue) = False Then
                ' The label falls back to "No Of Message Credits".
                FormattedValue = XperiosLanguage.GetLanguageString("NoOfMessageCredits", "No Of Message Credits")
            End If
            Return (FormattedValue)
        End Get
    End Property

    Public ReadOnly Property NoOfMessageCredits_Visible As Boolean
        Get
            ' The user hook can show a zero count in View mode by returning Show.
            Select Case UserCodeCheckVisibility("NoOfMessageCredits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Zero credits is hidden in View mode.
                            If NoOfMessageCredits = 0 Then Return (False)
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property NoOfMessageCredits_ToolTip As String
        Get
            Dim FormattedValue As String = UserDefinedToolTip("NoOfMessageCredits")
            If FormattedValue = "" Then
                ' The tooltip falls back to "Enter No Of Message Credits".
                FormattedValue = XperiosLanguage.GetLanguageString("NoOfMessageCredits_ToolTip", "Enter No Of Message Credits")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " PlainContent "

    ''' <summary>
    ''' The attribute records a 10000-character limit for the editor.
    ''' </summary>
    <VSEditor("tblContactActivity", "PlainContent", MaxLength:=10000)>
    Public Property PlainContent As String
        Get
            ' The placeholder is shown in design mode.
            If Bootstrapper.IsDesignMode Then Return ("(PlainContent Value)")
            If ItemModel Is Nothing Then Return Nothing
            ' HTMLBody builds only from HTMLContent and does not read this plain text.
            Return (ItemModel.PlainContent)
        End Get
        Set(value As String)
            ' A Nothing value leaves the plain text unchanged.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As String = ItemModel.PlainContent
            If ChangePropertyValue(ItemModel.PlainContent, value, "PlainContent") Then
                RaisePropertyChanged("PlainContent")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("PlainContent", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property PlainContent_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("PlainContent", FormattedValue) = False Then
                ' The label falls back to "Plain Content".
                FormattedValue = XperiosLanguage.GetLanguageString("PlainContent", "Plain Content")
            End If
            Return (FormattedValue)
        End Get
    End Property

    Public ReadOnly Property PlainContent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PlainContent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Empty plain text hides the field in View mode.
                            If PlainContent = "" Then Return (False)
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PlainContent_ToolTip As String
        Get
            Dim FormattedValue As String = UserDefinedToolTip("PlainContent")
            If FormattedValue = "" Then
                ' The tooltip falls back to "Enter Plain Content".
                FormattedValue = XperiosLanguage.GetLanguageString("PlainContent_ToolTip", "Enter Plain Content")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " PrimaryContactName "

    ''' <summary>
    ''' Its label is set by the UserGetLabelDsc override as fixed text.
    ''' </summary>
    <VSEditor("", "PrimaryContactName", MaxLength:=100)>
    Public Property PrimaryContactName As String
        Get
            ' The placeholder is returned in design mode.
            If Bootstrapper.IsDesignMode Then Return ("(PrimaryContactName Value)")
            If ItemModel Is Nothing Then Return Nothing
            ' The name is returned as stored.
            Return (ItemModel.PrimaryContactName)
        End Get
        Set(value As String)
            ' A Nothing value is ignored.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As String = ItemModel.PrimaryContactName
            If ChangePropertyValue(ItemModel.PrimaryContactName, value, "PrimaryContactName") Then
                RaisePropertyChanged("PrimaryContactName")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("PrimaryContactName", pOldValue, True)

        End Set
    End Property

    ''' <summary>
    ''' The label is the fixed text "Primary Contact" from UserGetLabelDsc; it is not translated.
    ''' </summary>
    Public ReadOnly Property PrimaryContactName_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("PrimaryContactName", FormattedValue) = False Then
                ' Never reached, because the UserGetLabelDsc override always returns True for
                ' PrimaryContactName.
                FormattedValue = XperiosLanguage.GetLanguageString("PrimaryContactName", "Primary Contact Name")
            End If
            Return (FormattedValue)
        End Get
    End Property

    Public ReadOnly Property PrimaryContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' An empty name hides the field in View mode.
                            If PrimaryContactName = "" Then Return (False)
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PrimaryContactName_ToolTip As String
        Get
            Dim FormattedValue As String = UserDefinedToolTip("PrimaryContactName")
            If FormattedValue = "" Then
                ' The tooltip is not overridden and falls back to "Enter Primary Contact Name".
                FormattedValue = XperiosLanguage.GetLanguageString("PrimaryContactName_ToolTip", "Enter Primary Contact Name")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " ProviderMessageID "

    ''' <summary>
    ''' The attribute records a 100-character limit for the editor.
    ''' </summary>
    <VSEditor("tblContactActivity", "ProviderMessageID", MaxLength:=100)>
    Public Property ProviderMessageID As String
        Get
            ' The placeholder is returned in design mode.
            If Bootstrapper.IsDesignMode Then Return ("(ProviderMessageID Value)")
            If ItemModel Is Nothing Then Return Nothing
            ' The id is returned as stored; nothing in this class interprets it.
            Return (ItemModel.ProviderMessageID)
        End Get
        Set(value As String)
            ' A Nothing value is ignored.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As String = ItemModel.ProviderMessageID
            ' A notification is raised only when the id differs.
            If ChangePropertyValue(ItemModel.ProviderMessageID, value, "ProviderMessageID") Then
                RaisePropertyChanged("ProviderMessageID")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("ProviderMessageID", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property ProviderMessageID_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("ProviderMessageID", FormattedValue) = False Then
                ' The label falls back to "Provider Message ID".
                FormattedValue = XperiosLanguage.GetLanguageString("ProviderMessageID", "Provider Message ID")
            End If
            Return (FormattedValue)
        End Get
    End Property

    Public ReadOnly Property ProviderMessageID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProviderMessageID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' An empty id hides the field in View mode.
                            If ProviderMessageID = "" Then Return (False)
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ProviderMessageID_ToolTip As String
        Get
            Dim FormattedValue As String = UserDefinedToolTip("ProviderMessageID")
            If FormattedValue = "" Then
                ' The tooltip falls back to "Enter Provider Message ID".
                FormattedValue = XperiosLanguage.GetLanguageString("ProviderMessageID_ToolTip", "Enter Provider Message ID")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " Recipient "

    ''' <summary>
    ''' Nullable; the setter accepts Nothing to clear it.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "Recipient")>
    Public Property Recipient As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return (System.Guid.Parse("00000000-0000-0000-0000-000000000000"))
            If ItemModel Is Nothing Then Return Nothing
            ' An unset recipient returns an empty Guid?, which Recipient_IsChecked and
            ' Recipient_Visible test with HasValue.
            If ItemModel.Recipient.HasValue Then
                Return (ItemModel.Recipient)
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As Guid? = ItemModel.Recipient
            ' Moving between set and unset is a change, so Recipient_Visible is raised with the
            ' value.
            If ChangePropertyValue(ItemModel.Recipient, value, "Recipient") Then
                RaisePropertyChanged("Recipient")
                RaisePropertyChanged("Recipient_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("Recipient", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property Recipient_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("Recipient", FormattedValue) = False Then
                ' The label falls back to "Recipient".
                FormattedValue = XperiosLanguage.GetLanguageString("Recipient", "Recipient")
            End If
            Return (FormattedValue)
        End Get
    End Property

    Public Property Recipient_IsChecked() As Boolean
        Get
            ' The box is checked when a recipient id is present.
            Return (Recipient.HasValue = True)
        End Get
        Set(value As Boolean)
            Dim pOldValue As Boolean = Recipient.HasValue

            If value Then
                Recipient = Nothing
            Else
                Recipient = Nothing
            End If
            RaisePropertyChanged("Recipient_IsChecked")
            RaisePropertyChanged("Recipient_Visible")

            PropertyModified("Recipient_IsChecked", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property Recipient_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' A missing recipient id hides the field in View mode.
                            If Recipient.HasValue = False Then Return (False)
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Recipient_ToolTip As String
        Get
            Dim FormattedValue As String = UserDefinedToolTip("Recipient")
            If FormattedValue = "" Then
                ' The tooltip falls back to "Enter Recipient".
                FormattedValue = XperiosLanguage.GetLanguageString("Recipient_ToolTip", "Enter Recipient")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " RecpiantName "

    ''' <summary>
    ''' The setter also refreshes RecpiantName_Visible, which depends on whether the name is empty.
    ''' Its label is set by the UserGetLabelDsc override.
    ''' </summary>
    <VSEditor("", "RecpiantName", MaxLength:=61)>
    Public Property RecpiantName As String
        Get
            ' The placeholder is returned in design mode.
            If Bootstrapper.IsDesignMode Then Return ("(RecpiantName Value)")
            If ItemModel Is Nothing Then Return Nothing
            ' The name is returned as stored.
            Return (ItemModel.RecpiantName)
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so the name can be emptied only with "".
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As String = ItemModel.RecpiantName
            If ChangePropertyValue(ItemModel.RecpiantName, value, "RecpiantName") Then
                RaisePropertyChanged("RecpiantName")
                RaisePropertyChanged("RecpiantName_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("RecpiantName", pOldValue, True)

        End Set
    End Property

    ''' <summary>
    ''' The label comes from the Recipient_Label key in UserGetLabelDsc, with "Recipient Name" as
    ''' the fallback.
    ''' </summary>
    Public ReadOnly Property RecpiantName_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("RecpiantName", FormattedValue) = False Then
                ' Never reached, because the UserGetLabelDsc override always returns True for
                ' RecpiantName.
                FormattedValue = XperiosLanguage.GetLanguageString("RecpiantName", "Recpiant Name")
            End If
            Return (FormattedValue)
        End Get
    End Property

    Public ReadOnly Property RecpiantName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RecpiantName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' An empty name hides the field in View mode.
                            If RecpiantName = "" Then Return (False)
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property RecpiantName_ToolTip As String
        Get
            Dim FormattedValue As String = UserDefinedToolTip("RecpiantName")
            If FormattedValue = "" Then
                ' The tooltip is not overridden and uses the field name as its key.
                FormattedValue = XperiosLanguage.GetLanguageString("RecpiantName_ToolTip", "Enter Recpiant Name")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " Status "

    ''' <summary>
    ''' A one-character code that StatusDsc turns into display text.
    ''' </summary>
    <VSEditor("", "Status", MaxLength:=1)>
    Public Property Status As String
        Get
            ' The design-mode placeholder is not P, S or F, so StatusDsc shows Other in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return ("(Status Value)")
            If ItemModel Is Nothing Then Return Nothing
            ' The code is returned as stored; StatusDsc turns it into text.
            Return (ItemModel.Status)
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so the status can be emptied only with "".
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As String = ItemModel.Status
            If ChangePropertyValue(ItemModel.Status, value, "Status") Then
                ' StatusDsc and LatestEventDsc are not raised; they read the code again on their
                ' next get.
                RaisePropertyChanged("Status")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("Status", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property Status_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("Status", FormattedValue) = False Then
                ' The label falls back to "Status".
                FormattedValue = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return (FormattedValue)
        End Get
    End Property

    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' An empty code hides the field in View mode. StatusDsc would show
                            ' Other for it.
                            If Status = "" Then Return (False)
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Status_ToolTip As String
        Get
            Dim FormattedValue As String = UserDefinedToolTip("Status")
            If FormattedValue = "" Then
                ' The tooltip falls back to "Enter Status".
                FormattedValue = XperiosLanguage.GetLanguageString("Status_ToolTip", "Enter Status")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " Subject "

    ''' <summary>
    ''' The attribute records a 150-character limit for the editor.
    ''' </summary>
    <VSEditor("tblContactActivity", "Subject", MaxLength:=150)>
    Public Property Subject As String
        Get
            ' The placeholder is returned in design mode.
            If Bootstrapper.IsDesignMode Then Return ("(Subject Value)")
            If ItemModel Is Nothing Then Return Nothing
            ' The subject is returned as stored.
            Return (ItemModel.Subject)
        End Get
        Set(value As String)
            ' A Nothing value is ignored.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As String = ItemModel.Subject
            If ChangePropertyValue(ItemModel.Subject, value, "Subject") Then
                RaisePropertyChanged("Subject")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("Subject", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property Subject_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("Subject", FormattedValue) = False Then
                ' The label falls back to "Subject".
                FormattedValue = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return (FormattedValue)
        End Get
    End Property

    Public ReadOnly Property Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' An empty subject hides the field in View mode.
                            If Subject = "" Then Return (False)
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Subject_ToolTip As String
        Get
            Dim FormattedValue As String = UserDefinedToolTip("Subject")
            If FormattedValue = "" Then
                ' The tooltip falls back to "Enter Subject".
                FormattedValue = XperiosLanguage.GetLanguageString("Subject_ToolTip", "Enter Subject")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " SubstitutionTags "

    ''' <summary>
    ''' Pipe-separated tag names kept on the activity. HTMLBody pairs them by position with this
    ''' item's SubstitutionValues.
    ''' </summary>
    <VSEditor("tblContactActivity", "SubstitutionTags", MaxLength:=10000)>
    Public Property SubstitutionTags As String
        Get
            ' The placeholder is returned in design mode. HTMLBody does not use it there, because
            ' the design-mode type is not 4.
            If Bootstrapper.IsDesignMode Then Return ("(SubstitutionTags Value)")
            If ItemModel Is Nothing Then Return Nothing
            ' HTMLBody splits this value on "|" during its first build.
            Return (ItemModel.SubstitutionTags)
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As String = ItemModel.SubstitutionTags
            ' HTMLBody is not rebuilt, so new tags do not reach a body that was already cached.
            If ChangePropertyValue(ItemModel.SubstitutionTags, value, "SubstitutionTags") Then
                RaisePropertyChanged("SubstitutionTags")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("SubstitutionTags", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property SubstitutionTags_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("SubstitutionTags", FormattedValue) = False Then
                ' The label falls back to "Substitution Tags".
                FormattedValue = XperiosLanguage.GetLanguageString("SubstitutionTags", "Substitution Tags")
            End If
            Return (FormattedValue)
        End Get
    End Property

    Public ReadOnly Property SubstitutionTags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubstitutionTags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Empty tags hide the field in View mode.
                            If SubstitutionTags = "" Then Return (False)
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property SubstitutionTags_ToolTip As String
        Get
            Dim FormattedValue As String = UserDefinedToolTip("SubstitutionTags")
            If FormattedValue = "" Then
                ' The tooltip falls back to "Enter Substitution Tags".
                FormattedValue = XperiosLanguage.GetLanguageString("SubstitutionTags_ToolTip", "Enter Substitution Tags")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " SubstitutionValues "

    ''' <summary>
    ''' Pipe-separated values kept per item, in the same order as SubstitutionTags. Line breaks in a
    ''' value are shown as &lt;br&gt; in HTMLBody.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "SubstitutionValues", MaxLength:=10000)>
    Public Property SubstitutionValues As String
        Get
            ' The placeholder is returned in design mode.
            If Bootstrapper.IsDesignMode Then Return ("(SubstitutionValues Value)")
            If ItemModel Is Nothing Then Return Nothing
            ' HTMLBody reads this value during its first build and replaces each platform line
            ' break with a break element.
            Return (ItemModel.SubstitutionValues)
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so "" is the only way to empty the values.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As String = ItemModel.SubstitutionValues
            ' HTMLBody is not raised or rebuilt when the values change.
            If ChangePropertyValue(ItemModel.SubstitutionValues, value, "SubstitutionValues") Then
                RaisePropertyChanged("SubstitutionValues")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("SubstitutionValues", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property SubstitutionValues_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("SubstitutionValues", FormattedValue) = False Then
                ' The label falls back to "Substitution Values".
                FormattedValue = XperiosLanguage.GetLanguageString("SubstitutionValues", "Substitution Values")
            End If
            Return (FormattedValue)
        End Get
    End Property

    Public ReadOnly Property SubstitutionValues_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubstitutionValues")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Empty values hide the field in View mode.
                            If SubstitutionValues = "" Then Return (False)
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property SubstitutionValues_ToolTip As String
        Get
            Dim FormattedValue As String = UserDefinedToolTip("SubstitutionValues")
            If FormattedValue = "" Then
                ' The tooltip falls back to "Enter Substitution Values".
                FormattedValue = XperiosLanguage.GetLanguageString("SubstitutionValues_ToolTip", "Enter Substitution Values")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " ToAddress "

    ''' <summary>
    ''' The attribute records a 512-character limit for the editor.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "ToAddress", MaxLength:=512)>
    Public Property ToAddress As String
        Get
            ' The placeholder is returned in design mode.
            If Bootstrapper.IsDesignMode Then Return ("(ToAddress Value)")
            If ItemModel Is Nothing Then Return Nothing
            ' The recipient text is returned as stored.
            Return (ItemModel.ToAddress)
        End Get
        Set(value As String)
            ' A Nothing value is ignored.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As String = ItemModel.ToAddress
            If ChangePropertyValue(ItemModel.ToAddress, value, "ToAddress") Then
                RaisePropertyChanged("ToAddress")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("ToAddress", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property ToAddress_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("ToAddress", FormattedValue) = False Then
                ' The label falls back to "To Address".
                FormattedValue = XperiosLanguage.GetLanguageString("ToAddress", "To Address")
            End If
            Return (FormattedValue)
        End Get
    End Property

    Public ReadOnly Property ToAddress_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ToAddress")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' An empty recipient hides the field in View mode.
                            If ToAddress = "" Then Return (False)
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ToAddress_ToolTip As String
        Get
            Dim FormattedValue As String = UserDefinedToolTip("ToAddress")
            If FormattedValue = "" Then
                ' The tooltip falls back to "Enter To Address".
                FormattedValue = XperiosLanguage.GetLanguageString("ToAddress_ToolTip", "Enter To Address")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " UserID "

    ''' <summary>
    ''' The attribute places UserID in tblContactActivity.
    ''' </summary>
    <VSEditor("tblContactActivity", "UserID")>
    Public Property UserID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return (System.Guid.Parse("00000000-0000-0000-0000-000000000000"))
            If ItemModel Is Nothing Then Return Nothing
            ' The id is returned as stored; with no model, Return Nothing gives Guid.Empty.
            Return (ItemModel.UserID)
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As Guid = ItemModel.UserID
            ' Guids compare by value, so an equal id raises no notification.
            If ChangePropertyValue(ItemModel.UserID, value, "UserID") Then
                RaisePropertyChanged("UserID")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("UserID", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property UserID_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("UserID", FormattedValue) = False Then
                ' The label falls back to "User ID".
                FormattedValue = XperiosLanguage.GetLanguageString("UserID", "User ID")
            End If
            Return (FormattedValue)
        End Get
    End Property

    ''' <summary>
    ''' Always shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property UserID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has no cases, so every ViewMode reaches Return True.
                    Select Case ViewMode
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property UserID_ToolTip As String
        Get
            Dim FormattedValue As String = UserDefinedToolTip("UserID")
            If FormattedValue = "" Then
                ' The tooltip falls back to "Enter User ID".
                FormattedValue = XperiosLanguage.GetLanguageString("UserID_ToolTip", "Enter User ID")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#Region " ViewedDate "

    ''' <summary>
    ''' Blank when the item has no viewed date.
    ''' </summary>
    Public ReadOnly Property ViewedDate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' A user formatter that returns True supplies the text even for an unset date.
            If UserGetFormattedValue("ViewedDate", FormattedValue) = False Then
                If ViewedDate.HasValue = True Then
                    ' HasValue has been checked, so a date always reaches the dd-MMM-yy format
                    ' here.
                    FormattedValue = String.Format(CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", ViewedDate)
                End If
            End If
            Return (FormattedValue)
        End Get
    End Property

    <VSEditor("tblContactActivityItem", "ViewedDate")>
    Public Property ViewedDate As Date?
        Get
            ' Design mode returns a fixed date, so the viewed check box appears checked.
            If Bootstrapper.IsDesignMode Then Return (CDate("01-Jan-2000"))
            If ItemModel Is Nothing Then Return Nothing
            ' An unset viewed date comes back as an empty Date?.
            If ItemModel.ViewedDate.HasValue Then
                Return (ItemModel.ViewedDate)
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel Is Nothing Then Exit Property
            Dim pOldValue As Date? = ItemModel.ViewedDate
            ' The formatted text and visibility are raised with the value; ViewedDate_IsChecked is
            ' raised only by its own setter.
            If ChangePropertyValue(ItemModel.ViewedDate, value, "ViewedDate") Then
                RaisePropertyChanged("ViewedDate")
                RaisePropertyChanged("ViewedDate_Formatted")
                RaisePropertyChanged("ViewedDate_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("ViewedDate", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property ViewedDate_Label As String
        Get
            Dim FormattedValue As String = ""
            If UserGetLabelDsc("ViewedDate", FormattedValue) = False Then
                ' The label falls back to "Viewed Date".
                FormattedValue = XperiosLanguage.GetLanguageString("ViewedDate", "Viewed Date")
            End If
            Return (FormattedValue)
        End Get
    End Property

    ''' <summary>
    ''' Checking stamps today's local date at midnight, and unchecking clears it. Re-checking
    ''' replaces an earlier date.
    ''' </summary>
    Public Property ViewedDate_IsChecked() As Boolean
        Get
            ' The box is checked exactly when a viewed date is stored.
            Return (ViewedDate.HasValue = True)
        End Get
        Set(value As Boolean)
            ' The old state is read through the getter, so it is True in design mode.
            Dim pOldValue As Boolean = ViewedDate.HasValue

            If value Then
                ' Only today's date is stored, with the time part dropped.
                ViewedDate = Date.Now.Date
            Else
                ViewedDate = Nothing
            End If
            ' These notifications are raised on every assignment, even when the state did not
            ' change.
            RaisePropertyChanged("ViewedDate_IsChecked")
            RaisePropertyChanged("ViewedDate_Visible")

            PropertyModified("ViewedDate_IsChecked", pOldValue, True)

        End Set
    End Property

    Public ReadOnly Property ViewedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ViewedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' An unset viewed date hides the field in View mode.
                            If ViewedDate.HasValue = False Then Return (False)
                    End Select
                    Return (True)
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ViewedDate_ToolTip As String
        Get
            Dim FormattedValue As String = UserDefinedToolTip("ViewedDate")
            If FormattedValue = "" Then
                ' The tooltip falls back to "Enter Viewed Date".
                FormattedValue = XperiosLanguage.GetLanguageString("ViewedDate_ToolTip", "Enter Viewed Date")
            End If
            Return (FormattedValue)
        End Get
    End Property

#End Region

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Delegates to the parent collection and returns Nothing when there is no parent, as in design
    ''' mode.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            ' LoadEventsAsync passes this root to the event collection it creates.
            Return ParentCollection.RootViewModel
        End Get
    End Property

    ''' <summary>
    ''' In design mode the item gets no parent and stays detached. ParentCollection and
    ''' RootViewModel are then Nothing. ItemTypeDsc is set before InitialiseViewModel runs.
    ''' </summary>
    Public Sub New(ParentCollection As Contact_ActivityJournalViewModelCollection, Attach As Boolean)
        If Not Bootstrapper.IsDesignMode Then
            ' The parent is stored before the Add below, because Me.ParentCollection is read from
            ' this field.
            Me.ParentListCollection = ParentCollection
            Attached = Attach
            ' An attached item is added to the parent's VmList. A detached item still has a parent
            ' but is not in its list. Its setters also do not flag the parent as modified.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        Me.ItemTypeDsc = "Contact_ActivityJournals"
        ' This also runs in design mode, where the item has no parent and is not attached.
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Decodes the one-letter Status code. Under the default binary comparison the match is
    ''' case-sensitive. Anything other than "P", "S" or "F", including "" and Nothing, is reported
    ''' as Other.
    ''' </summary>
    Public ReadOnly Property StatusDsc As String
        Get
            ' Each status name is looked up under a key ending in "_Status", with an English
            ' fallback.
            Select Case Me.Status
                Case "P"
                    Return (XperiosLanguage.GetLanguageString("Pending_Status", "Pending"))
                Case "S"
                    Return (XperiosLanguage.GetLanguageString("Success_Status", "Success"))
                Case "F"
                    Return (XperiosLanguage.GetLanguageString("Failed_Status", "Failed"))
                Case Else
                    Return (XperiosLanguage.GetLanguageString("Other_Status", "Other"))
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A default EventDateTime, meaning no event was loaded into the model, gives the fixed text
    ''' "No Events". Otherwise the output is the event time followed by the status text. The format
    ''' uses the current culture for month names.
    ''' </summary>
    Public ReadOnly Property LatestEventDsc As String
        Get
            ' Comparing a Date with Nothing compares it with the default Date, the value of an
            ' unloaded event.
            If EventDateTime = Nothing Then
                ' This text is returned as is, not through XperiosLanguage.
                Return ("No Events")
            Else
                ' The date is followed by a 24-hour time and then the status text. For example, an
                ' event at five past two in the afternoon with status "S" ends in "14:05 Success".
                Return (String.Format("{0:dd-MMM-yy HH:mm} {1}", EventDateTime, StatusDsc))
            End If
        End Get
    End Property

    ''' <summary>
    ''' Maps the activity type code to an icon key. Types 11 and 13 share one icon. Any other code,
    ''' including 0 and 12, gives "", so bindings must tolerate an empty key.
    ''' </summary>
    Public ReadOnly Property ContactActivityTypeIconPath As String
        Get
            Select Case ContactActivityType
                Case 1 'Note Recorded
                    Return ("NoteRecorded")
                Case 2 'Phone Call
                    Return ("PhoneCall")
                Case 3 'PhoneCall Received
                    Return ("PhoneCallReceived")
                Case 4 'Email Sent
                    Return ("EmailSent")
                Case 5 'Email Received
                    Return ("EmailReceived")
                Case 6 'Text Sent
                    Return ("TextSent")
                Case 7 'Text Received
                    Return ("TextReceived")
                Case 8 'Letter Sent
                    Return ("LetterSent")
                Case 9 'Letter Received
                    Return ("LetterReceived")
                Case 10 'Task scheduled
                    Return ("TaskScheduled")
                Case 11, 13
                    Return ("SecureMessageSent")

                Case Else
                    Return ("")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The hover text for the activity icon comes from the type enum's description, not from
    ''' XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property ContactActivityTypeIconPath_ToolTip As String
        Get
            ' The integer is cast to ContactActivityTypeEnum without a range check; the text for
            ' an undefined value is whatever GetEnumDescription returns.
            Return (CType(ContactActivityType, ContactActivityModel.ContactActivityTypeEnum).GetEnumDescription)
        End Get
    End Property

    ''' <summary>
    ''' Cache behind HTMLBody. It is filled on the first read and never cleared anywhere in this
    ''' class.
    ''' </summary>
    Private m_HTMLBody As String
    ''' <summary>
    ''' This is the body shown for the entry. It starts from HTMLContent. For sent emails it also
    ''' fills in substitution tags and wraps the result in the parent collection's master template.
    ''' </summary>
    Public ReadOnly Property HTMLBody As String
        Get
            ' Nothing and "" both count as not built yet, because VB's = "" treats Nothing as
            ' empty. A built body is never empty; at worst it is the stub element. So the body is
            ' built once per instance, and later changes to HTMLContent, the tags or the values do
            ' not show here.
            If m_HTMLBody = "" Then
                ' The cache is tested again on each read. A failure that leaves it empty is
                ' retried on the next read; once it holds text, that text is kept.
                Try

                    If HTMLContent = "" Then
                        ' An empty HTMLContent still yields a minimal XHTML root element. This
                        ' keeps the cache non-empty and gives an HTML viewer a document to load.
                        m_HTMLBody = "<html xmlns='http://www.w3.org/1999/xhtml'/>"
                    Else
                        ' The raw content is stored first, so a failure in the steps below still
                        ' leaves the unsubstituted content cached.
                        m_HTMLBody = HTMLContent

                        ' Only type 4 gets tag substitution and the master template; the icon map
                        ' below names it Email Sent. Every other type shows HTMLContent unchanged.
                        If Me.ContactActivityType = 4 Then
                            ' Tags and values pair up by position after splitting on "|". With
                            ' tags "Name|City" and values "Ann|Leeds", "{Name}" becomes "Ann" and
                            ' "{City}" becomes "Leeds". An empty SubstitutionTags yields one empty
                            ' tag, which is looked up as "{}".
                            Dim SubTags As String() = Me.SubstitutionTags.Split("|")
                            ' With no values at all, no tag is replaced, but the master template
                            ' wrap below still applies.
                            If Me.SubstitutionValues <> "" Then
                                ' Line breaks in values become <br> so that multi-line values
                                ' render as separate lines in HTML. "Line one" + NewLine + "Line
                                ' two" becomes "Line one<br>Line two". A bare LF or CR that is not
                                ' the platform NewLine is left as it is.
                                Dim SubValues As String() = Me.SubstitutionValues.Replace(Environment.NewLine, "<br>").Split("|")

                                ' The loop runs once per tag, and ix pairs each tag with the value
                                ' at the same position.
                                For ix = 0 To SubTags.Count - 1
                                    Dim Tag As String = SubTags(ix)
                                    ' Bare names are wrapped in braces. Only the first character
                                    ' is checked: "{Name}" is used as given, "Name" becomes
                                    ' "{Name}", and "{Name" is also used as given.
                                    If Not Tag.StartsWith("{") Then
                                        ' A bare tag name gains braces, so both "Name" and
                                        ' "{Name}" in SubstitutionTags target "{Name}" in the
                                        ' body.
                                        Tag = "{" & Tag & "}"
                                    End If
                                    ' With more tags than values, the extra tags stay in the body
                                    ' as literal text. Values beyond the last tag are ignored. For
                                    ' example, three tags and two values leave the third tag
                                    ' unreplaced.
                                    If ix < SubValues.Count Then
                                        ' Every occurrence is replaced, case-sensitively, in tag
                                        ' order. A value that contains a later tag's text is
                                        ' itself replaced when that later tag is processed.
                                        m_HTMLBody = m_HTMLBody.Replace(Tag, SubValues(ix))
                                    End If
                                Next
                            End If

                            ' The template is applied only when a template type is set and the
                            ' body is not already a full document. The prefix check ignores
                            ' case, so a body starting "<!DOCTYPE html>" is not wrapped.
                            If Me.EmailTemplateType <> 0 AndAlso Not m_HTMLBody.StartsWith("<!doctype html>", StringComparison.OrdinalIgnoreCase) Then
                                ' {Content} is replaced first. Any "{Template}" text inside the
                                ' message itself is therefore also replaced by the next step. This
                                ' reads MasterTemplateContent from ParentCollection. With no
                                ' parent, the exception is caught and the unwrapped body is kept.
                                m_HTMLBody = ParentCollection.MasterTemplateContent.Replace("{Content}", m_HTMLBody)
                                ' The {Template} placeholder receives the description of
                                ' EmailTemplateType read as a MessageContentTypeEnum value.
                                m_HTMLBody = m_HTMLBody.Replace("{Template}",
                                                    CType(Me.EmailTemplateType,
                                                          MessageContentTemplateModel.MessageContentTypeEnum).GetEnumDescription)
                            End If
                        End If
                    End If
                Catch ex As Exception

                End Try
            End If

            ' Returns what the cache holds. It is Nothing only when an exception came before the
            ' first assignment.
            Return (m_HTMLBody)
        End Get
    End Property

    ''' <summary>
    ''' Only leading whitespace is removed; trailing whitespace is kept.
    ''' </summary>
    Public ReadOnly Property FromUserName_Formatted As String
        Get
            ' If(FromUserName, "") turns Nothing into "" before trimming, so no model gives "".
            ' For example, "  Sales Desk " becomes "Sales Desk ".
            Return (If(FromUserName, "").TrimStart)
        End Get
    End Property

    ''' <summary>
    ''' This label and the five below use fixed language keys with English fallbacks and have no
    ''' user hook.
    ''' </summary>
    Public ReadOnly Property Text_Label As String
        Get
            Return (XperiosLanguage.GetLanguageString("Text", "Text"))
        End Get
    End Property

    Public ReadOnly Property From_Label As String
        Get
            Return (XperiosLanguage.GetLanguageString("From_Label", "From"))
        End Get
    End Property

    Public ReadOnly Property Activity_Label As String
        Get
            Return (XperiosLanguage.GetLanguageString("Activity", "Activity"))
        End Get
    End Property

    Public ReadOnly Property Info_Label As String
        Get
            ' The key is Information_Label, but the fallback reads "Additional Info".
            Return (XperiosLanguage.GetLanguageString("Information_Label", "Additional Info"))
        End Get
    End Property

    Public ReadOnly Property ContactActivityEvents_Label As String
        Get
            ' The events tab heading falls back to "Events".
            Return (XperiosLanguage.GetLanguageString("ContactActivityEvents_Label", "Events"))
        End Get
    End Property

    Public ReadOnly Property Attachments_Label As String
        Get
            ' The attachments tab heading falls back to "Attachments".
            Return (XperiosLanguage.GetLanguageString("Attachments_Label", "Attachments"))
        End Get
    End Property

    Public ReadOnly Property ReplyVisible As Boolean
        Get
            Return (((ContactActivityType = 5) Or (ContactActivityType = 4)) AndAlso False)
        End Get
    End Property

    ''' <summary>
    ''' Forward is shown for every type 5 entry, but for type 4 only when the parent's ShowLKContact
    ''' is set. AndAlso means ParentCollection is read only for type 4 entries.
    ''' </summary>
    Public ReadOnly Property ForwardVisible As Boolean
        Get
            Return ((ContactActivityType = 5) Or ((ContactActivityType = 4) AndAlso ParentCollection.ShowLKContact))
        End Get
    End Property

    ''' <summary>
    ''' Re-send is offered for types 4 and 6 only.
    ''' </summary>
    Public ReadOnly Property ReSendVisible As Boolean
        Get
            ' This is independent of the parent, so it needs no ParentCollection.
            Return ((ContactActivityType = 4) OrElse (ContactActivityType = 6))
        End Get
    End Property

    ''' <summary>
    ''' Stays False until GetActivityAttachmentsAsync has created the collection and it holds at
    ''' least one attachment in VmList.
    ''' </summary>
    Public ReadOnly Property AttachmentViewVisible As Boolean
        Get
            Return (Me.ContactActivityAttachmentViewModelCollection IsNot Nothing AndAlso
                    Me.ContactActivityAttachmentViewModelCollection.VmFilteredList IsNot Nothing AndAlso
                    Me.ContactActivityAttachmentViewModelCollection.VmList.Count > 0)
        End Get
    End Property

    ''' <summary>
    ''' The Info tab applies only to types 4 and 5.
    ''' </summary>
    Public ReadOnly Property InfoTab_Visible As Boolean
        Get
            ' It matches the types, 4 and 5, for which the Forward button can show.
            Return (Me.ContactActivityType = 5 OrElse Me.ContactActivityType = 4)
        End Get
    End Property

    ''' <summary>
    ''' The backing field is Nothing until GetActivityAttachmentsAsync creates a collection, and it
    ''' is set back to Nothing when that load fails.
    ''' </summary>
    Private m_ContactActivityAttachmentViewModelCollection As ContactActivityAttachmentViewModelCollection
    ''' <summary>
    ''' Set by GetActivityAttachmentsAsync. Notification is raised only when a different collection
    ''' is assigned.
    ''' </summary>
    Public Property ContactActivityAttachmentViewModelCollection As ContactActivityAttachmentViewModelCollection
        Get
            Return m_ContactActivityAttachmentViewModelCollection
        End Get
        Set(value As ContactActivityAttachmentViewModelCollection)
            ' An empty name is passed to ChangePropertyValue, and the notification below names the
            ' property explicitly.
            If ChangePropertyValue(m_ContactActivityAttachmentViewModelCollection, value, "") Then
                RaisePropertyChanged("ContactActivityAttachmentViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A plain property that raises no notification of its own. LoadEventsAsync announces it
    ''' explicitly.
    ''' </summary>
    Public Property ContactActivityEventViewModelCollection As ContactActivityEventViewModelCollection

    ''' <summary>
    ''' Supplies the labels for four fields. Returning True makes the field's _Label getter use
    ''' FormattedValue and skip its own language lookup. The PrimaryContactName label is fixed text
    ''' and is not passed through XperiosLanguage. All other fields defer to the base class.
    ''' </summary>
    Public Overrides Function UserGetLabelDsc(ByVal PropertyName As String, ByRef FormattedValue As String) As Boolean

        ' NameOf gives the bare property name, which matches the string literals the _Label
        ' getters pass. Renaming a property keeps the match only if those literals change too.
        Select Case PropertyName
            Case NameOf(PrimaryContactName)
                FormattedValue = "Primary Contact"
                Return (True)
            Case NameOf(CCMail)
                FormattedValue = XperiosLanguage.GetLanguageString("Cc_Label", "Cc")
                Return (True)
            Case NameOf(BCCMail)
                FormattedValue = XperiosLanguage.GetLanguageString("Bcc_Label", "Bcc")
                Return (True)
            Case NameOf(RecpiantName)
                FormattedValue = XperiosLanguage.GetLanguageString("Recipient_Label", "Recipient Name")
                Return (True)
            Case Else
                ' For every other field the base class decides. If it returns True, the caller
                ' still skips its own language lookup.
                Return (MyBase.UserGetLabelDsc(PropertyName, FormattedValue))
        End Select
    End Function


#End Region

#Region "DetailView Properties"

    ''' <summary>
    ''' Loads this entry's attachments the first time the Attachments tab opens. Attachments belong
    ''' to the activity, not to the item, so the item is fetched first to learn its ContactActivity.
    ''' </summary>
    Friend Async Function GetActivityAttachmentsAsync() As Task
        ' Once the collection exists this method does nothing. A failed load clears it again, so
        ' a later visit tries again.
        If ContactActivityAttachmentViewModelCollection Is Nothing Then
            ' The id stays Guid.Empty unless the item fetch succeeds with a model.
            Dim ContactActivityID As Guid = Guid.Empty
            ' Using disposes the proxy once the item reply is read, before the attachment fetch
            ' starts.
            Using ItemProxy As New ContactActivityItemProxy
                ' The item is fetched by its ContactActivityItem id to learn which activity it
                ' belongs to.
                Dim ItemReply = Await ItemProxy.GetContactActivityItemModelAsync(ContactActivityItem)
                If ItemReply.Success Then
                    ' With a successful reply but no model, this returns without raising
                    ' AttachmentViewVisible.
                    If ItemReply.Model Is Nothing Then Exit Function
                    ContactActivityID = ItemReply.Model.ContactActivity
                End If
            End Using
            ' If the lookup failed or returned an empty activity id, no collection is created. The
            ' next visit to the Attachments tab then tries again.
            If ContactActivityID <> Guid.Empty Then
                ' The collection is assigned before its fetch is awaited. A call arriving during
                ' the load therefore already sees it set and skips.
                ContactActivityAttachmentViewModelCollection = New ContactActivityAttachmentViewModelCollection(Me, Nothing, True)
                ' Attachments are fetched by the activity id taken from the fetched item, not by
                ' this entry's ContactActivity property.
                Dim AttachmentReply = Await ContactActivityAttachmentViewModelCollection.GetItemsByContactActivityAsync(ContactActivityID, False)
                If Not AttachmentReply.Success Then
                    ' The error is shown to the user before the collection is dropped, so the next
                    ' tab visit retries.
                    BaseViewModel.DisplayErrorMessage("Load Attachments", AttachmentReply.ErrorContext, True, Nothing)
                    ContactActivityAttachmentViewModelCollection = Nothing
                End If
            End If
            ' AttachmentViewVisible depends on the collection and its count, and nothing else
            ' announces a change to it. It is raised after every load attempt that reaches this
            ' point.
            RaisePropertyChanged("AttachmentViewVisible")
        End If
    End Function

    ''' <summary>
    ''' Loads delivery events for this item the first time the Events tab opens or the event panel
    ''' expands. Later calls only re-announce the existing collection.
    ''' </summary>
    Friend Async Function LoadEventsAsync() As Task
        ' The first call creates and fills the collection; later calls skip to the re-raise below.
        If ContactActivityEventViewModelCollection Is Nothing Then
            ' The collection is assigned before the fetch. A failed load is therefore not retried
            ' on later calls; they only re-raise the change.
            ContactActivityEventViewModelCollection = New ContactActivityEventViewModelCollection(RootViewModel, Me, False) With {.ComplexViewModel = False}
            ' Events are fetched by this item's ContactActivityItem id. The collection is created
            ' with RootViewModel and this item as arguments, and with ComplexViewModel off.
            Dim Reply = Await ContactActivityEventViewModelCollection.GetItemsByContactActivityItemAsync(ContactActivityItem, False)
            If Not Reply.Success Then
                ' On failure the error is shown to the user and no change notification is raised.
                BaseViewModel.DisplayErrorMessage("Load Events", Reply.ErrorContext, True, Nothing)
            Else
                ' Success announces the collection so that a bound event list picks up its items.
                RaisePropertyChanged("ContactActivityEventViewModelCollection")
            End If
        Else
            ' Re-raised so that a view bound to this collection, which may only now be shown,
            ' picks up the already loaded list.
            RaisePropertyChanged("ContactActivityEventViewModelCollection")
        End If
    End Function

    ''' <summary>
    ''' Only the Attachments and Events tabs trigger loading. The Activity and Info tabs load
    ''' nothing here.
    ''' </summary>
    Public Overrides Async Function TabIndexChangedAsync(NewTabIndex As Integer) As Task
        ' Only Attachments and Events trigger a load. Activity, Info and any index outside the
        ' enum do nothing.
        Select Case NewTabIndex
            Case TabIndexEnum.Attachments
                Await GetActivityAttachmentsAsync()
            Case TabIndexEnum.Events
                Await LoadEventsAsync()
        End Select
    End Function

    ''' <summary>
    ''' The backing field starts False, so the panel starts collapsed.
    ''' </summary>
    Private m_IsEventExpanded As Boolean
    ''' <summary>
    ''' Expanding the event panel starts the event load. Collapsing it does nothing.
    ''' </summary>
    Public Property IsEventExpanded As Boolean
        Get
            Return m_IsEventExpanded
        End Get
        Set(value As Boolean)
            ' An empty name is passed to ChangePropertyValue, and the notification below names the
            ' property explicitly.
            If ChangePropertyValue(m_IsEventExpanded, value, "") Then
                RaisePropertyChanged("IsEventExpanded")
                ' The load runs through Task.Run and is not awaited, so the setter returns before
                ' any events arrive. Repeat expansions rely on the guard in LoadEventsAsync.
                If value Then
                    ' The task returned by Task.Run is discarded, so any exception from the load
                    ' ends up in that task and is never seen by this setter.
                    Task.Run(Async Function()
                                 Await LoadEventsAsync()
                             End Function)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' These numbers are compared directly with the tab index passed to TabIndexChangedAsync. They
    ''' must keep the order Activity = 0, Info = 1, Attachments = 2, Events = 3.
    ''' </summary>
    Private Enum TabIndexEnum As Integer
        Activity = 0
        Info = 1
        Attachments = 2
        Events = 3
    End Enum

#End Region

#End Region

    End Class
