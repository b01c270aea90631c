' Wraps a ContactActivityItemModel as a bindable list item, exposing each model field as a
' property that reads from the model typed through ItemModel and writes back to it. Each field
' setter follows the same sequence. It captures the old value, hands the model field and new value
' to ChangePropertyValue, and raises notifications only when that call returns True. It then marks
' the model, the parent collection when attached, and this item as modified, and finally passes
' the old value to PropertyModified. Companion _Label, _ToolTip and _Visible properties ask user
' hooks first and fall back to localized text or a ViewMode rule. The _IsChecked properties
' present nullable fields as check boxes, and in design mode every field getter returns sample
' values instead of reading the model.
Partial Public Class ContactActivityItemViewModel
    Inherits ListModifyItemBaseViewModel

    Private m_Recipient_ContactLK As LKContactViewModel

    Private m_ContactID_ContactLK As LKContactViewModel

#Region "Properties"

    ''' <summary>
    ''' Return the parent collection for this item, typed to the correct collection
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection As ContactActivityItemViewModelCollection
        Get
            ' DirectCast throws InvalidCastException if the base list is of another collection
            ' type. A Nothing base list comes back as Nothing.
            Return DirectCast(ParentListCollection, ContactActivityItemViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Return the ItemModel for this viewmodel
    ''' </summary>
    Public Overloads Property ItemModel As Models.ContactActivityItemModel
        Get
            ' A base model of another type throws on this cast. A Nothing model passes
            ' through, and the field getters then fall back to their type's default.
            Return DirectCast(ItemModelBase, Models.ContactActivityItemModel)
        End Get
        Set(value As Models.ContactActivityItemModel)
            ' Stores the model in the base slot that the typed getter casts back, so any model
            ' assigned through this setter passes that cast.
            ItemModelBase = value
        End Set
    End Property


    ''' <summary>
    ''' The attribute records the table tblContactActivityItem, the column name and a MaxLength of
    ''' 10000; the setter below does not check the length itself.
    ''' </summary>
    <Xperios.Core.VSEditor("tblContactActivityItem", "Annotation", MaxLength:=10000)>
    Public Property Annotation As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns fixed sample values so a designer can render the field
                ' without any model.
                Return "(Annotation Value)"
            Else
                ' Without a model the getter gives Nothing rather than an empty string, which
                ' Annotation_Visible still treats as empty.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Annotation
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely, with no model change, no notifications and
            ' no modified flags. An empty string is stored, so that is the only way to blank
            ' the annotation through this setter.
            If value IsNot Nothing Then
                ' With no model present the value is dropped silently and nothing is flagged, so
                ' ItemModel must be assigned before any field is written.
                If ItemModel IsNot Nothing Then
                    ' Captures the previous value before ChangePropertyValue runs, so
                    ' PropertyModified is told what the field held.
                    Dim m = ItemModel.Annotation
                    ' Change notifications go out only when ChangePropertyValue reports a
                    ' change. The modified marks after this block run regardless, so assigning
                    ' the current value again still flags the model, this item and, when
                    ' attached, the parent list.
                    If ChangePropertyValue(Of String)(ItemModel.Annotation, value, "Annotation") Then
                        RaisePropertyChanged("Annotation")
                    End If
                    ' The model is reached through its Xperios.Core.BaseModel type to call
                    ' MarkAsModified. That flags the model object, which is separate from the
                    ' view-model's own Modified flag set a few lines later.
                    CType(ItemModel, Xperios.Core.BaseModel).MarkAsModified()
                    ' The parent list is flagged only while this item is attached.
                    If Me.Attached Then
                        ' The typed ParentCollection performs its DirectCast here. An attached
                        ' item whose base list is another collection type therefore throws at this
                        ' point, after the model has already been marked.
                        Me.ParentCollection.Modified = True
                    End If
                    ' Sets this item's own flag whether or not a parent was flagged above, so a
                    ' detached item still records its edit.
                    Me.Modified = True
                    ' Runs after every flag is set, with the field name, the value captured before
                    ' the change and True, so anything it triggers sees the item already marked.
                    Me.PropertyModified(Of String)("Annotation", m, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Annotation_Label As String
        Get
            ' s starts empty. If UserGetLabelDsc returns True without filling it, the label is an
            ' empty string, not the localized default.
            Dim s As String = ""
            ' UserGetLabelDsc fills s when user code supplies a label. On False, the language
            ' lookup is used with the key and the default text.
            If Me.UserGetLabelDsc("Annotation", s) = False Then
                Return XperiosLanguage.GetLanguageString("Annotation", "Annotation")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in two stages: a Hide or Show from UserCodeCheckVisibility wins
    ''' outright, and only Notspecified falls through to the ViewMode rule.
    ''' </summary>
    Public ReadOnly Property Annotation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Annotation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Any non-zero ViewMode shows the field. In ViewMode 0 it is shown only
                    ' when it has content.
                    If ViewMode <> 0 Then
                        Return True
                    Else
                        ' In Visual Basic, comparing Nothing to "" with = gives True, so a
                        ' null annotation hides the field the same way an empty one does.
                        If Me.Annotation = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                Case Else
                    ' Any visibility result other than Hide, Show or Notspecified hides the
                    ' field.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Follows the same override-then-default pattern as the label. It looks up a separate key with
    ''' the _ToolTip suffix, and the default text starts with "Enter".
    ''' </summary>
    Public ReadOnly Property Annotation_ToolTip As String
        Get
            ' Nothing and "" both count as no user tooltip here, so the localized "Enter ..."
            ' text is used.
            Dim s = UserDefinedToolTip("Annotation")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("Annotation_ToolTip", "Enter Annotation")
            Else
                Return s
            End If
        End Get
    End Property

    ''' <summary>
    ''' BCCopy has no MaxLength in its attribute, and a Boolean can never arrive as Nothing, so its
    ''' setter has no Nothing guard like the string setters.
    ''' </summary>
    <Xperios.Core.VSEditor("tblContactActivityItem", "BCCopy")>
    Public Property BCCopy As Boolean
        Get
            ' Design mode shows the flag unchecked.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.BCCopy
                Else
                    ' Return Nothing from a Boolean property yields False, so a missing model
                    ' reads the same as an unchecked flag.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Boolean)
            ' Every assignment, including one that repeats the current value, reaches the modified
            ' flags below. Only the BCCopy notification depends on ChangePropertyValue.
            If ItemModel IsNot Nothing Then
                Dim m = ItemModel.BCCopy
                If ChangePropertyValue(Of Boolean)(ItemModel.BCCopy, value, "BCCopy") Then
                    RaisePropertyChanged("BCCopy")
                End If
                CType(ItemModel, Xperios.Core.BaseModel).MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Boolean)("BCCopy", m, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same lookup as Annotation_Label, with BCCopy as both the key and the default text.
    ''' </summary>
    Public ReadOnly Property BCCopy_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("BCCopy", s) = False Then
                Return XperiosLanguage.GetLanguageString("BCCopy", "BCCopy")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' An unchecked BCCopy in ViewMode 0 is still shown, unlike an empty Annotation, because this
    ''' rule never reads the value.
    ''' </summary>
    Public ReadOnly Property BCCopy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BCCopy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so flag and key fields are always shown
                    ' unless user code hides them.
                    If ViewMode <> 0 Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property BCCopy_ToolTip As String
        Get
            Dim s = UserDefinedToolTip("BCCopy")
            ' The default tooltip reads "Enter BCCopy" even for a flag; user code can replace it
            ' through UserDefinedToolTip.
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("BCCopy_ToolTip", "Enter BCCopy")
            Else
                Return s
            End If
        End Get
    End Property

    ''' <summary>
    ''' CCopy follows the same get, set, label, visibility and tooltip rules as BCCopy and differs
    ''' only in the model field and the keys it uses.
    ''' </summary>
    <Xperios.Core.VSEditor("tblContactActivityItem", "CCopy")>
    Public Property CCopy As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.CCopy
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim m = ItemModel.CCopy
                If ChangePropertyValue(Of Boolean)(ItemModel.CCopy, value, "CCopy") Then
                    RaisePropertyChanged("CCopy")
                End If
                CType(ItemModel, Xperios.Core.BaseModel).MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Boolean)("CCopy", m, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CCopy_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("CCopy", s) = False Then
                Return XperiosLanguage.GetLanguageString("CCopy", "CCopy")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property CCopy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CCopy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> 0 Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CCopy_ToolTip As String
        Get
            Dim s = UserDefinedToolTip("CCopy")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("CCopy_ToolTip", "Enter CCopy")
            Else
                Return s
            End If
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Guid key, so the only case the getter and setter branch on is a missing
    ''' model.
    ''' </summary>
    <Xperios.Core.VSEditor("tblContactActivityItem", "ContactActivity")>
    Public Property ContactActivity As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ContactActivity
                Else
                    ' Return Nothing from a Guid property yields Guid.Empty rather than a
                    ' null, so callers cannot tell a missing model from an empty key.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            ' Without a model the new key is discarded, and neither ContactActivity nor its
            ' lookup-bound name is raised.
            If ItemModel IsNot Nothing Then
                Dim m = ItemModel.ContactActivity
                If ChangePropertyValue(Of Guid)(ItemModel.ContactActivity, value, "ContactActivity") Then
                    RaisePropertyChanged("ContactActivity")
                    ' The lookup-bound property name is raised too, so anything bound to it
                    ' refreshes along with the key.
                    RaisePropertyChanged("ContactActivity_ContactActivityLK")
                End If
                CType(ItemModel, Xperios.Core.BaseModel).MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Passes the key read before ChangePropertyValue, so PropertyModified gets the key
                ' that was replaced.
                Me.PropertyModified(Of Guid)("ContactActivity", m, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The default label text splits the name into words, while the lookup key stays the unspaced
    ''' property name.
    ''' </summary>
    Public ReadOnly Property ContactActivity_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("ContactActivity", s) = False Then
                Return XperiosLanguage.GetLanguageString("ContactActivity", "Contact Activity")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ContactActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> 0 Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactActivity_ToolTip As String
        Get
            Dim s = UserDefinedToolTip("ContactActivity")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("ContactActivity_ToolTip", "Enter Contact Activity")
            Else
                Return s
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unlike ContactActivity and ContactID, a change to this key raises only its own name and no
    ''' lookup-bound name.
    ''' </summary>
    <Xperios.Core.VSEditor("tblContactActivityItem", "ContactActivityItem")>
    Public Property ContactActivityItem As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ContactActivityItem
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim m = ItemModel.ContactActivityItem
                If ChangePropertyValue(Of Guid)(ItemModel.ContactActivityItem, value, "ContactActivityItem") Then
                    RaisePropertyChanged("ContactActivityItem")
                End If
                CType(ItemModel, Xperios.Core.BaseModel).MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Guid)("ContactActivityItem", m, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ContactActivityItem_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("ContactActivityItem", s) = False Then
                Return XperiosLanguage.GetLanguageString("ContactActivityItem", "Contact Activity Item")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ContactActivityItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactActivityItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> 0 Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactActivityItem_ToolTip As String
        Get
            Dim s = UserDefinedToolTip("ContactActivityItem")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("ContactActivityItem_ToolTip", "Enter Contact Activity Item")
            Else
                Return s
            End If
        End Get
    End Property

    <Xperios.Core.VSEditor("tblContactActivityItem", "ContactID")>
    Public Property ContactID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ContactID
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            ' Any Guid is accepted; nothing here checks that ContactID refers to an existing
            ' record.
            If ItemModel IsNot Nothing Then
                Dim m = ItemModel.ContactID
                If ChangePropertyValue(Of Guid)(ItemModel.ContactID, value, "ContactID") Then
                    RaisePropertyChanged("ContactID")
                    ' The lookup-bound name is raised with the key so the displayed contact
                    ' refreshes when ContactID changes.
                    RaisePropertyChanged("ContactID_ContactIDLK")
                End If
                CType(ItemModel, Xperios.Core.BaseModel).MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Guid)("ContactID", m, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ContactID_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("ContactID", s) = False Then
                Return XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> 0 Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactID_ToolTip As String
        Get
            Dim s = UserDefinedToolTip("ContactID")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("ContactID_ToolTip", "Enter Contact ID")
            Else
                Return s
            End If
        End Get
    End Property

    ''' <summary>
    ''' LinkID is nullable, so unlike the plain Guid keys it can report that no link exists.
    ''' LinkID_IsChecked and LinkID_Visible both read its HasValue.
    ''' </summary>
    <Xperios.Core.VSEditor("tblContactActivityItem", "LinkID")>
    Public Property LinkID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode a value is always returned, so LinkID_IsChecked reads as
                ' checked and LinkID_Visible as shown there.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A missing model and a model without a LinkID both come back as Nothing, so
                ' HasValue is False in either case.
                If ItemModel IsNot Nothing Then
                    If ItemModel.LinkID.HasValue Then
                        Return ItemModel.LinkID
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid?)
            ' Assigning Nothing is allowed here, unlike in the string setters, and is how
            ' LinkID_IsChecked clears the link.
            If ItemModel IsNot Nothing Then
                Dim m = ItemModel.LinkID
                If ChangePropertyValue(Of Guid?)(ItemModel.LinkID, value, "LinkID") Then
                    RaisePropertyChanged("LinkID")
                    ' LinkID_Visible depends on whether LinkID has a value, so it is refreshed
                    ' together with it.
                    RaisePropertyChanged("LinkID_Visible")
                End If
                CType(ItemModel, Xperios.Core.BaseModel).MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' PropertyModified receives the value held before the change, which may be
                ' Nothing.
                Me.PropertyModified(Of Guid?)("LinkID", m, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LinkID_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("LinkID", s) = False Then
                Return XperiosLanguage.GetLanguageString("LinkID", "Link ID")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Maps the nullable LinkID onto a check box, where checked means a LinkID is present.
    ''' </summary>
    Public Property LinkID_IsChecked As Boolean
        Get
            Return LinkID.HasValue
        End Get
        Set(value As Boolean)
            ' Captures the checked state before any change, so PropertyModified receives the old
            ' state.
            Dim m = LinkID.HasValue
            ' Only unchecking changes data. Setting True leaves LinkID as it is, so if LinkID is
            ' Nothing and True is assigned, LinkID stays Nothing and the getter still returns
            ' False until a LinkID is set.
            If value = False Then
                ' Goes through the LinkID setter, so the model, parent and item flags are set
                ' there; with no model nothing is flagged.
                LinkID = Nothing
            End If
            ' These notifications and the PropertyModified call run for both True and False, even
            ' when the data did not change.
            RaisePropertyChanged("LinkID_IsChecked")
            RaisePropertyChanged("LinkID_Visible")
            ' This setter sets no Modified flag of its own. Flags come only from the LinkID
            ' setter, which runs only when unchecking.
            Me.PropertyModified(Of Boolean)("LinkID_IsChecked", m, True)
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
                    ' Any ViewMode other than 0 shows the link field whether or not a LinkID is
                    ' set.
                    If ViewMode <> 0 Then
                        Return True
                    Else
                        ' In ViewMode 0 the link field is shown only while a LinkID is set.
                        If LinkID.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LinkID_ToolTip As String
        Get
            Dim s = UserDefinedToolTip("LinkID")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("LinkID_ToolTip", "Enter Link ID")
            Else
                Return s
            End If
        End Get
    End Property

    ''' <summary>
    ''' A plain Integer with no range check, so any value, negative ones included, is stored as
    ''' given.
    ''' </summary>
    <Xperios.Core.VSEditor("tblContactActivityItem", "LinkType")>
    Public Property LinkType As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, so when user code leaves visibility unspecified,
                ' LinkType_Visible shows the field even in ViewMode 0.
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.LinkType
                Else
                    ' Return Nothing from an Integer property yields 0, which LinkType_Visible
                    ' treats as having no link type.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim m = ItemModel.LinkType
                If ChangePropertyValue(Of Integer)(ItemModel.LinkType, value, "LinkType") Then
                    RaisePropertyChanged("LinkType")
                End If
                CType(ItemModel, Xperios.Core.BaseModel).MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Integer)("LinkType", m, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LinkType_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("LinkType", s) = False Then
                Return XperiosLanguage.GetLanguageString("LinkType", "Link Type")
            End If
            Return s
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
                    If ViewMode <> 0 Then
                        Return True
                    Else
                        ' A LinkType of 0 counts as empty and hides the field in ViewMode 0.
                        If Me.LinkType = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LinkType_ToolTip As String
        Get
            Dim s = UserDefinedToolTip("LinkType")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("LinkType_ToolTip", "Enter Link Type")
            Else
                Return s
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean pattern as BCCopy and CCopy, including always being shown unless user code
    ''' hides it.
    ''' </summary>
    <Xperios.Core.VSEditor("tblContactActivityItem", "NonDelivery")>
    Public Property NonDelivery As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.NonDelivery
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim m = ItemModel.NonDelivery
                If ChangePropertyValue(Of Boolean)(ItemModel.NonDelivery, value, "NonDelivery") Then
                    RaisePropertyChanged("NonDelivery")
                End If
                CType(ItemModel, Xperios.Core.BaseModel).MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Boolean)("NonDelivery", m, True)
            End If
        End Set
    End Property

    Public ReadOnly Property NonDelivery_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("NonDelivery", s) = False Then
                Return XperiosLanguage.GetLanguageString("NonDelivery", "Non Delivery")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property NonDelivery_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NonDelivery")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> 0 Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property NonDelivery_ToolTip As String
        Get
            Dim s = UserDefinedToolTip("NonDelivery")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("NonDelivery_ToolTip", "Enter Non Delivery")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property NonDeliveryAcknowledged_Formatted As String
        Get
            Dim s As String = ""
            ' A value supplied by user formatting code takes precedence. Otherwise an unset
            ' date yields an empty string.
            If Me.UserGetFormattedValue("NonDeliveryAcknowledged", s) = False Then
                ' HasValue is read through the NonDeliveryAcknowledged property, so in design mode
                ' the sample date is formatted.
                If Me.NonDeliveryAcknowledged.HasValue = True Then
                    ' Formats as a two-digit day, abbreviated month name and two-digit year,
                    ' joined by hyphens. The month abbreviation follows the current UI
                    ' culture, not the data culture.
                    Return (System.String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.NonDeliveryAcknowledged))
                End If
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' A nullable Date, so Nothing means not acknowledged; NonDeliveryAcknowledged_IsChecked reads
    ''' and writes this property.
    ''' </summary>
    <Xperios.Core.VSEditor("tblContactActivityItem", "NonDeliveryAcknowledged")>
    Public Property NonDeliveryAcknowledged As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses the sample text using the current culture.
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.NonDeliveryAcknowledged.HasValue Then
                        Return ItemModel.NonDeliveryAcknowledged
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Date?)
            ' Assigning Nothing clears the acknowledgement; unlike the string setters, this setter
            ' has no Nothing guard.
            If ItemModel IsNot Nothing Then
                Dim m = ItemModel.NonDeliveryAcknowledged
                If ChangePropertyValue(Of Date?)(ItemModel.NonDeliveryAcknowledged, value, "NonDeliveryAcknowledged") Then
                    RaisePropertyChanged("NonDeliveryAcknowledged")
                    ' Both the formatted text and the visibility rule derive from this date,
                    ' so they are refreshed with it.
                    RaisePropertyChanged("NonDeliveryAcknowledged_Formatted")
                    RaisePropertyChanged("NonDeliveryAcknowledged_Visible")
                End If
                CType(ItemModel, Xperios.Core.BaseModel).MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Date?)("NonDeliveryAcknowledged", m, True)
            End If
        End Set
    End Property

    Public ReadOnly Property NonDeliveryAcknowledged_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("NonDeliveryAcknowledged", s) = False Then
                Return XperiosLanguage.GetLanguageString("NonDeliveryAcknowledged", "Non Delivery Acknowledged")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Presents the nullable date as a check box that is checked exactly when a date is stored.
    ''' </summary>
    Public Property NonDeliveryAcknowledged_IsChecked As Boolean
        Get
            Return NonDeliveryAcknowledged.HasValue
        End Get
        Set(value As Boolean)
            ' The old state is read through the property, so in design mode it is always True
            ' because the sample date is present.
            Dim m = NonDeliveryAcknowledged.HasValue
            If value = False Then
                ' Clears through the date setter, which sets all the modified flags when a model
                ' exists.
                NonDeliveryAcknowledged = Nothing
            Else
                ' Checking stores today's local date with the time part at midnight, and
                ' unchecking clears it. Checking a box that is already checked replaces any
                ' earlier date with today's.
                NonDeliveryAcknowledged = Date.Now.Date
            End If
            ' These two notifications are raised on every assignment, even when the stored
            ' date ends up unchanged.
            RaisePropertyChanged("NonDeliveryAcknowledged_IsChecked")
            RaisePropertyChanged("NonDeliveryAcknowledged_Visible")
            ' Records the checked state taken before the date was assigned, so
            ' PropertyModified sees the old state.
            Me.PropertyModified(Of Boolean)("NonDeliveryAcknowledged_IsChecked", m, True)
        End Set
    End Property

    ''' <summary>
    ''' In ViewMode 0 the date is shown only once it is acknowledged. The IsChecked setter raises
    ''' this name, so the rule is evaluated again after each check or uncheck.
    ''' </summary>
    Public ReadOnly Property NonDeliveryAcknowledged_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NonDeliveryAcknowledged")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> 0 Then
                        Return True
                    Else
                        If NonDeliveryAcknowledged.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property NonDeliveryAcknowledged_ToolTip As String
        Get
            Dim s = UserDefinedToolTip("NonDeliveryAcknowledged")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("NonDeliveryAcknowledged_ToolTip", "Enter Non Delivery Acknowledged")
            Else
                Return s
            End If
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 512 appears only in the attribute; the setter stores longer text unchanged.
    ''' </summary>
    <Xperios.Core.VSEditor("tblContactActivityItem", "NonDeliveryNotes", MaxLength:=512)>
    Public Property NonDeliveryNotes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(NonDeliveryNotes Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.NonDeliveryNotes
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored here, as with Annotation, while an empty string is stored.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim m = ItemModel.NonDeliveryNotes
                    If ChangePropertyValue(Of String)(ItemModel.NonDeliveryNotes, value, "NonDeliveryNotes") Then
                        RaisePropertyChanged("NonDeliveryNotes")
                    End If
                    CType(ItemModel, Xperios.Core.BaseModel).MarkAsModified()
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    Me.PropertyModified(Of String)("NonDeliveryNotes", m, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property NonDeliveryNotes_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("NonDeliveryNotes", s) = False Then
                Return XperiosLanguage.GetLanguageString("NonDeliveryNotes", "Non Delivery Notes")
            End If
            Return s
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
                    If ViewMode <> 0 Then
                        Return True
                    Else
                        ' Nothing and "" compare equal here, so either one hides the notes in
                        ' ViewMode 0.
                        If Me.NonDeliveryNotes = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property NonDeliveryNotes_ToolTip As String
        Get
            Dim s = UserDefinedToolTip("NonDeliveryNotes")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("NonDeliveryNotes_ToolTip", "Enter Non Delivery Notes")
            Else
                Return s
            End If
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid like LinkID but with no _IsChecked companion; a change also raises
    ''' Recipient_Visible and the lookup name Recipient_RecipientLK.
    ''' </summary>
    <Xperios.Core.VSEditor("tblContactActivityItem", "Recipient")>
    Public Property Recipient As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' A model without a recipient and a missing model both yield Nothing.
                    If ItemModel.Recipient.HasValue Then
                        Return ItemModel.Recipient
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid?)
            ' Nothing may be assigned to clear the recipient; with no model the assignment is
            ' dropped.
            If ItemModel IsNot Nothing Then
                Dim m = ItemModel.Recipient
                If ChangePropertyValue(Of Guid?)(ItemModel.Recipient, value, "Recipient") Then
                    RaisePropertyChanged("Recipient")
                    ' The visibility rule and the recipient lookup name are refreshed only
                    ' when ChangePropertyValue reports an actual change.
                    RaisePropertyChanged("Recipient_Visible")
                    RaisePropertyChanged("Recipient_RecipientLK")
                End If
                CType(ItemModel, Xperios.Core.BaseModel).MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Guid?)("Recipient", m, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same label lookup as the other fields, with Recipient as both the key and the default text.
    ''' </summary>
    Public ReadOnly Property Recipient_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("Recipient", s) = False Then
                Return XperiosLanguage.GetLanguageString("Recipient", "Recipient")
            End If
            Return s
        End Get
    End Property

#End Region

End Class
