' Wraps one row of a group-member-with-contact model as a bindable list item. Each column is
' exposed as a property, with companion _Label, _Visible and _ToolTip properties, plus _Formatted
' and _IsChecked for the date, that a view binds to. Getters read from ItemModel, which is the
' base ItemModelBase cast to the concrete model, and return fixed sample values while Bootstrapper
' reports design mode. Each column setter follows the same sequence: skip when there is no model,
' capture the old value, let ChangePropertyValue apply the new one, raise notifications, then mark
' the model, the parent collection (only when attached) and this item as modified, and report the
' old value through PropertyModified. Labels, visibility and tooltips ask the base-class user
' hooks first and use built-in defaults only when those hooks give nothing.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

Partial Public Class ZendevioGroupMember_SelectContactByZendevioGroupViewModel
    Inherits ListItemBaseViewModel

#Region "Public Property"

    ''' <summary>
    ''' Hides the base member with the concrete collection type. DirectCast throws if
    ''' ParentListCollection holds any other collection type, and it yields Nothing when none was
    ''' set, as in design mode, where the constructor never assigns it.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As ZendevioGroupMember_SelectContactByZendevioGroupViewModelCollection
        Get
            Return DirectCast(ParentListCollection, ZendevioGroupMember_SelectContactByZendevioGroupViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view of ItemModelBase. The setter stores into the base member, so both properties
    ''' refer to the same model object, and the getter's DirectCast throws if the base holds a
    ''' different model type.
    ''' </summary>
    Public Shadows Property ItemModel As Zendevio.Models.ZendevioGroupMember_SelectContactByZendevioGroupModel
        Get
            Return DirectCast(ItemModelBase, Zendevio.Models.ZendevioGroupMember_SelectContactByZendevioGroupModel)
        End Get
        Set(value As Zendevio.Models.ZendevioGroupMember_SelectContactByZendevioGroupModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' The attribute ties this property to a table and column for the editor tooling. The role
    ''' itself is kept as a plain Integer.
    ''' </summary>
    <VSEditor("tblZendevioGroupMember", "MemberRole")>
    Public Property MemberRole As Integer
        Get
            ' Design-time sample so bound controls have a value to show in the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Return Nothing in an Integer property yields 0, so a missing model reads as role 0.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.MemberRole
        End Get
        Set(value As Integer)
            ' With no model the assignment is dropped silently, and no notification or modified
            ' flag is raised.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.MemberRole
            ' ChangePropertyValue is given the model field, the new value and the field name. The
            ' view is notified only when it reports a change.
            If ChangePropertyValue(ItemModel.MemberRole, value, NameOf(ItemModel.MemberRole)) Then
                RaisePropertyChanged(NameOf(MemberRole))
            End If
            ' These steps run whether or not ChangePropertyValue reported a change. Assigning the
            ' current value again therefore still flags the model, the item and, when attached,
            ' the collection as modified.
            ItemModel.MarkAsModified()
            ' An item constructed with Attach set to False does not flag its parent collection.
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            ' OldValue was captured before ChangePropertyValue ran, so the hook receives the
            ' pre-change value rather than the new one.
            PropertyModified(NameOf(ItemModel.MemberRole), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property MemberRole_Label As String
        Get
            Dim s As String = ""
            ' UserGetLabelDsc fills s and returns True when user code supplies a label. Otherwise
            ' the language lookup is asked, with the English text as its fallback.
            If Not UserGetLabelDsc(NameOf(MemberRole), s) Then
                s = ZendevioLanguage.GetLanguageString(NameOf(MemberRole), "Member Role")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property MemberRole_Visible As Boolean
        Get
            ' Hidden and Visible force the result. Automatic always shows the field in editable
            ' modes, but in ReadOnly mode only when it holds a value. Any other result hides it.
            Select Case UserCodeCheckVisibility(NameOf(MemberRole))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Automatic
                    If MyBase.ViewMode = ViewModeEnum.ReadOnly Then
                        ' Nothing compares as 0 here. In read-only mode a role of 0, or no model
                        ' at all, hides the field.
                        If MemberRole = Nothing Then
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

    Public ReadOnly Property MemberRole_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip(NameOf(MemberRole))
            ' Fallback tooltip when user code supplies none. VB string equality treats Nothing
            ' like "", so a Nothing result also falls back.
            If s = "" Then
                s = "Enter MemberRole"
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property MembershipStarted_Formatted As String
        Get
            Dim s As String = ""
            If Not UserGetFormattedValue(NameOf(MembershipStarted), s) Then
                ' The result is empty when no date is set. Otherwise it holds the day as two
                ' digits, the abbreviated month name from the current UI culture, and a two-digit
                ' year, joined by hyphens.
                If MembershipStarted.HasValue Then s = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", MembershipStarted)
            End If
            Return s
        End Get
    End Property

    <VSEditor("tblZendevioGroupMember", "MembershipStarted")>
    Public Property MembershipStarted As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel Is Nothing Then Return Nothing
            ' The If expression returns the model value unchanged in both branches, so a null date
            ' stays null.
            Return If(ItemModel.MembershipStarted.HasValue, ItemModel.MembershipStarted, Nothing)
        End Get
        Set(value As Date?)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.MembershipStarted
            If ChangePropertyValue(ItemModel.MembershipStarted, value, NameOf(ItemModel.MembershipStarted)) Then
                ' _Formatted and _Visible are derived from this value, so they are re-raised for
                ' the view to refresh. This happens only when ChangePropertyValue reports a
                ' change.
                RaisePropertyChanged(NameOf(MembershipStarted))
                RaisePropertyChanged(NameOf(MembershipStarted_Formatted))
                RaisePropertyChanged(NameOf(MembershipStarted_Visible))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ItemModel.MembershipStarted), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property MembershipStarted_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc(NameOf(MembershipStarted), s) Then
                s = ZendevioLanguage.GetLanguageString(NameOf(MembershipStarted), "Membership Started")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Checkbox-style switch for the optional date, where checked means a date is present.
    ''' </summary>
    Public Property MembershipStarted_IsChecked As Boolean
        Get
            Return MembershipStarted.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue = MembershipStarted.HasValue
            Dim v As Date? = MembershipStarted
            ' Unchecking clears the date. Checking sets today's date with the time removed,
            ' replacing any date already stored. Both paths go through the MembershipStarted
            ' setter, so the model, collection and item modified flags are set there.
            If value = False Then
                v = Nothing
                MembershipStarted = v
            Else
                MembershipStarted = Date.Now.Date
            End If
            ' Raised unconditionally, even when the checked state did not actually change.
            RaisePropertyChanged(NameOf(MembershipStarted_IsChecked))
            RaisePropertyChanged(NameOf(MembershipStarted_Visible))
            ' Records the old checked state, not the old date. The date change itself was already
            ' reported by the MembershipStarted setter.
            PropertyModified(NameOf(MembershipStarted_IsChecked), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property MembershipStarted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(MembershipStarted))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Automatic
                    If MyBase.ViewMode = ViewModeEnum.ReadOnly Then
                        ' In read-only mode an unset date hides the field.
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

    Public ReadOnly Property MembershipStarted_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip(NameOf(MembershipStarted))
            If s = "" Then
                s = "Enter MembershipStarted"
            End If
            Return s
        End Get
    End Property

    <VSEditor("tblZendevioGroupMember", "ZendevioGroup")>
    Public Property ZendevioGroup As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Return Nothing in a Guid property gives the default Guid when no model is attached.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ZendevioGroup
        End Get
        Set(value As Guid)
            ' Same setter sequence as the other columns, so equal assignments still set the
            ' modified flags.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.ZendevioGroup
            If ChangePropertyValue(ItemModel.ZendevioGroup, value, NameOf(ItemModel.ZendevioGroup)) Then
                RaisePropertyChanged(NameOf(ZendevioGroup))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ItemModel.ZendevioGroup), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ZendevioGroup_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc(NameOf(ZendevioGroup), s) Then
                s = ZendevioLanguage.GetLanguageString(NameOf(ZendevioGroup), "Zendevio Group")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ZendevioGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ZendevioGroup))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Automatic
                    ' Only a Case Else branch exists, so in Automatic mode the field is visible in
                    ' every view mode.
                    Select Case MyBase.ViewMode
                        Case Else
                            '
                            '   Remove this line if you want to specifiy different automatic visibility logic based on view mode
                            '
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioGroup_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip(NameOf(ZendevioGroup))
            If s = "" Then
                s = "Enter ZendevioGroup"
            End If
            Return s
        End Get
    End Property

    <VSEditor("tblZendevioGroupMember", "ZendevioGroupMember")>
    Public Property ZendevioGroupMember As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Return Nothing gives the default Guid when no model is attached.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ZendevioGroupMember
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.ZendevioGroupMember
            If ChangePropertyValue(ItemModel.ZendevioGroupMember, value, NameOf(ItemModel.ZendevioGroupMember)) Then
                RaisePropertyChanged(NameOf(ZendevioGroupMember))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ItemModel.ZendevioGroupMember), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ZendevioGroupMember_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc(NameOf(ZendevioGroupMember), s) Then
                s = ZendevioLanguage.GetLanguageString(NameOf(ZendevioGroupMember), "Zendevio Group Member")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ZendevioGroupMember_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ZendevioGroupMember))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Automatic
                    ' As with ZendevioGroup, Automatic mode makes the field visible in every view
                    ' mode.
                    Select Case MyBase.ViewMode
                        Case Else
                            '
                            '   Remove this line if you want to specifiy different automatic visibility logic based on view mode
                            '
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioGroupMember_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip(NameOf(ZendevioGroupMember))
            If s = "" Then
                s = "Enter ZendevioGroupMember"
            End If
            Return s
        End Get
    End Property

    <VSEditor("tblZendevioGroupMember", "ZendevioID")>
    Public Property ZendevioID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Return Nothing gives the default Guid when no model is attached.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ZendevioID
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.ZendevioID
            If ChangePropertyValue(ItemModel.ZendevioID, value, NameOf(ItemModel.ZendevioID)) Then
                RaisePropertyChanged(NameOf(ZendevioID))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ItemModel.ZendevioID), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ZendevioID_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc(NameOf(ZendevioID), s) Then
                s = ZendevioLanguage.GetLanguageString(NameOf(ZendevioID), "Zendevio ID")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ZendevioID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ZendevioID))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Automatic
                    ' As with ZendevioGroup, Automatic mode makes the field visible in every view
                    ' mode.
                    Select Case MyBase.ViewMode
                        Case Else
                            '
                            '   Remove this line if you want to specifiy different automatic visibility logic based on view mode
                            '
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioID_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip(NameOf(ZendevioID))
            If s = "" Then
                s = "Enter ZendevioID"
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' ZendevioName maps to tblZendevioContact, unlike the other fields, which map to
    ''' tblZendevioGroupMember. The 50-character limit is declared for the editor; the setter itself
    ''' does not check length.
    ''' </summary>
    <VSEditor("tblZendevioContact", "ZendevioName", MaxLength:=50)>
    Public Property ZendevioName As String
        Get
            ' Design-time sample text for the designer.
            If Bootstrapper.IsDesignMode Then Return "(ZendevioName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ZendevioName
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely, so the name cannot be set to Nothing through
            ' this setter. Assigning "" is accepted and goes through the normal sequence.
            If value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.ZendevioName
            If ChangePropertyValue(ItemModel.ZendevioName, value, NameOf(ItemModel.ZendevioName)) Then
                RaisePropertyChanged(NameOf(ZendevioName))
                ' Visibility is re-raised because, in read-only mode, it depends on whether the
                ' name is empty.
                RaisePropertyChanged(NameOf(ZendevioName_Visible))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ItemModel.ZendevioName), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ZendevioName_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc(NameOf(ZendevioName), s) Then
                s = ZendevioLanguage.GetLanguageString(NameOf(ZendevioName), "Zendevio Name")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ZendevioName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ZendevioName))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Automatic
                    If MyBase.ViewMode = ViewModeEnum.ReadOnly Then
                        ' Nothing compares equal to "" in VB, so a missing name or missing model
                        ' hides the field in read-only mode.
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

    Public ReadOnly Property ZendevioName_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip(NameOf(ZendevioName))
            If s = "" Then
                s = "Enter ZendevioName"
            End If
            Return s
        End Get
    End Property

#End Region

#Region "Parent Properties"

    ''' <summary>
    ''' Forwards to the parent collection. It returns Nothing when the item has no collection, for
    ''' instance after design-mode construction.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Forwards to the parent collection in the same way, and returns Nothing when there is none.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Outside design mode, the constructor stores the collection, sets Attached and, when Attach
    ''' is True, adds itself to the collection's VmList. In design mode none of this happens,
    ''' leaving ParentCollection as Nothing and the item unlisted.
    ''' </summary>
    Public Sub New(ParentCollection As ZendevioGroupMember_SelectContactByZendevioGroupViewModelCollection, Attach As Boolean)
        MyBase.New()
        '
        '   Either call the base constructor in Tortenix.Core.ViewModels.ListItemBaseViewModel OR the Updateable constructor Tortenix.Core.ViewModels.UpdateableViewModel
        '   (Use the Updateable when you have a ViewModel meant to be edited or shown as detail in a tab.
        '    Use the ListItemBase when you just need a list of members that are shown raw in a data grid)
        '

        '
        '   If using List Only pattern, then attach the ViewModel to the List Collection
        '   - likely calls to this constructor will first set ParentCollection.Attached = False; then add the new item to the list; 
        '       then set Attach = True to allow any attached code to execute
        '
        If Not Bootstrapper.IsDesignMode Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If

        ' ItemTypeDsc is assigned before InitialiseViewModel is called, so the value is already in
        ' place during initialisation.
        MyBase.ItemTypeDsc = "ZendevioGroupMember_SelectContactByZendevioGroups"
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Builds a throwaway instance for designers from a new empty collection, with attaching
    ''' requested. A fresh empty model is assigned through ItemModelBase so ItemModel is not
    ''' Nothing. Outside design mode the constructor also adds the instance to that new collection's
    ''' VmList.
    ''' </summary>
    Public Shared ReadOnly Property ZendevioGroupMember_SelectContactByZendevioGroupViewModel_DesignMode As ZendevioGroupMember_SelectContactByZendevioGroupViewModel
        Get
            Dim v As New ZendevioGroupMember_SelectContactByZendevioGroupViewModel(New ZendevioGroupMember_SelectContactByZendevioGroupViewModelCollection, True)
            Dim m As New Zendevio.Models.ZendevioGroupMember_SelectContactByZendevioGroupModel
            v.ItemModelBase = m

            Return v
        End Get
    End Property

#End Region

End Class
