' Wraps one organisation search result model as a bindable list item, exposing each model field
' together with a label, a visibility flag and a tooltip. The collection's Add and LoadListAsync
' construct each item with Attach set to True, which puts it into the collection's VmList, and
' only then assign ItemModel. Field setters write through to that model, then flag the model, the
' item and, when attached, the parent collection as modified, and hand the previous value to the
' base class. Labels, visibility and tooltips ask user-defined overrides first and fall back to
' language strings or fixed text, while design mode returns placeholder values.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Models

''' <summary>
''' Field access is repeated per model field with the same shape: a write-through property, then its
''' _Label, _Visible and _ToolTip companions keyed by NameOf, so a renamed field keeps its override
''' lookups aligned.
''' </summary>
Public Class Contact_FindOrganisationsViewModel
    Inherits ListItemBaseViewModel

#Region "Properties"

    ''' <summary>
    ''' Readonly reference to the parent ListBase Collection ViewModel. Access the main collection ViewModel via this property.
    ''' </summary>
    ''' <value>The containing parent ListBaseViewModelCollection.</value>
    Public ReadOnly Property ParentCollection As Contact_FindOrganisationsViewModelCollection
        Get
            ' Returns the base class's untyped parent list as the typed collection; it stays
            ' Nothing in design mode because the constructor skips assigning it there.
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Access to the Model associated with this ViewModel.
    ''' </summary>
    ''' <remarks> 
    ''' Is typically part of a collection and will be added to the associated Collection 'vmList'.
    ''' </remarks>
    ''' <value>The model which this ViewModel represents.</value>
    Public Overloads Property ItemModel As Contact_FindOrganisationsModel
        Get
            'Return the required model reference for this ViewModel
            Return MyBase.ItemModelBase
        End Get
        Set(value As Contact_FindOrganisationsModel)
            'Set the required model reference for this ViewModel
            MyBase.ItemModelBase = value
        End Set
    End Property

#Region "Model Field Access Points: AddressLine1"
    ''' <summary>
    ''' MaxLength on the editor attribute limits input to 50 characters in the editor; the setter
    ''' itself does not truncate or reject longer values.
    ''' </summary>
    <VSEditor("", "AddressLine1", MaxLength:=50)> Public Overloads Property AddressLine1 As String
        Get
            ' Design mode shows a literal placeholder; otherwise the null-conditional returns
            ' Nothing while no model has been assigned yet, as happens between construction and
            ' the ItemModel assignment in Add.
            Return If(Bootstrapper.IsDesignMode, "(AddressLine1 Value)", ItemModel?.AddressLine1)
        End Get
        Set(ByVal value As String)
            'Set the current Item Model field and update/refresh the ViewModel display fields
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs so PropertyModified
                ' below can report what the field held before this write.
                Dim CurrentValue = ItemModel.AddressLine1
                ' PropertyChanged is raised only when ChangePropertyValue reports a change, but
                ' the modified flags that follow are set on every non-null write, even when the
                ' value is the same.
                If ChangePropertyValue(ItemModel.AddressLine1, value, "AddressLine1") Then RaisePropertyChanged("AddressLine1")
                ' Marks the model as well as the ViewModel, so a save through the model layer sees
                ' the change independently of the UI flags.
                ItemModel.MarkAsModified()
                ' Only attached items, those placed in the parent's VmList, push the collection's
                ' Modified flag; a detached item still has ParentListCollection set, but it never
                ' raises it.
                If Attached Then ParentCollection.Modified = True

                MyBase.Modified = True
                ' The True argument is passed through unchanged to the base class together with
                ' the field name and the value captured before the change.
                MyBase.PropertyModified(Of String)(NameOf(AddressLine1), CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AddressLine1_Label As String
        Get
            Dim lbl As String = ""
            ' UserGetLabelDsc fills lbl through its second argument; when it returns False, the
            ' language lookup is used with the field key and the English default as fallback.
            If UserGetLabelDsc(NameOf(AddressLine1), lbl) = False Then lbl = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' The user visibility setting decides the result: Never hides, Always shows, IfPresent shows
    ''' in edit modes but hides an empty value in View mode, and any other setting hides the field.
    ''' </summary>
    Public ReadOnly Property AddressLine1_Visible As Boolean
        Get
            'Display logic for this field
            Select Case UserCodeCheckVisibility(NameOf(AddressLine1))
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.IfPresent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "", so a missing model or
                        ' a null address is also hidden in View mode.
                        If AddressLine1 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AddressLine1_ToolTip As String
        Get
            Dim tt = UserDefinedToolTip(NameOf(AddressLine1))
            ' An empty or missing user tooltip falls back to a fixed English prompt built from the
            ' field name.
            If tt = "" Then tt = "Enter AddressLine1"
            Return tt
        End Get
    End Property
#End Region


#Region "Model Field Access Points: ContactID"
    ''' <summary>
    ''' Unlike the string fields, the Guid setter has no null check on the value, so every write
    ''' runs once a model is assigned.
    ''' </summary>
    <VSEditor("", "ContactID")> Public Overloads Property ContactID As Guid
        Get
            ' Design mode returns a fixed placeholder Guid; otherwise a missing model yields
            ' Guid.Empty through the If coalescing, so bindings never receive Nothing.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(ItemModel?.ContactID, Guid.Empty))
        End Get
        Set(ByVal value As Guid)
            'Set the current Item Model field and update/refresh the ViewModel display fields
            If ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.ContactID
                If ChangePropertyValue(ItemModel.ContactID, value, "ContactID") Then RaisePropertyChanged("ContactID")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True

                MyBase.Modified = True
                MyBase.PropertyModified(Of Guid)(NameOf(ContactID), CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ContactID_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(ContactID), lbl) = False Then lbl = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' For IfPresent both View and edit branches return True, so the ID has no empty-value hiding
    ''' and only Never or an unknown setting hides it.
    ''' </summary>
    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            'Display logic for this field
            Select Case UserCodeCheckVisibility(NameOf(ContactID))
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.IfPresent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
            Dim tt = UserDefinedToolTip(NameOf(ContactID))
            If tt = "" Then tt = "Enter ContactID"
            Return tt
        End Get
    End Property
#End Region


#Region "Model Field Access Points: ContactName"
    ''' <summary>
    ''' Same write-through pattern as AddressLine1, with a 100 character editor limit.
    ''' </summary>
    <VSEditor("", "ContactName", MaxLength:=100)> Public Overloads Property ContactName As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(ContactName Value)", ItemModel?.ContactName)
        End Get
        Set(ByVal value As String)
            'Set the current Item Model field and update/refresh the ViewModel display fields
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.ContactName
                If ChangePropertyValue(ItemModel.ContactName, value, "ContactName") Then RaisePropertyChanged("ContactName")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True

                MyBase.Modified = True
                MyBase.PropertyModified(Of String)(NameOf(ContactName), CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ContactName_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(ContactName), lbl) = False Then lbl = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            'Display logic for this field
            Select Case UserCodeCheckVisibility(NameOf(ContactName))
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.IfPresent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an empty or Nothing contact name hides the field under
                        ' IfPresent, following the same VB comparison rule as AddressLine1.
                        If ContactName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactName_ToolTip As String
        Get
            Dim tt = UserDefinedToolTip(NameOf(ContactName))
            If tt = "" Then tt = "Enter ContactName"
            Return tt
        End Get
    End Property
#End Region


#Region "Model Field Access Points: PostCode"
    ''' <summary>
    ''' Same pattern with a 10 character editor limit, the shortest of the string fields.
    ''' </summary>
    <VSEditor("", "PostCode", MaxLength:=10)> Public Overloads Property PostCode As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(PostCode Value)", ItemModel?.PostCode)
        End Get
        Set(ByVal value As String)
            'Set the current Item Model field and update/refresh the ViewModel display fields
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.PostCode
                If ChangePropertyValue(ItemModel.PostCode, value, "PostCode") Then RaisePropertyChanged("PostCode")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True

                MyBase.Modified = True
                MyBase.PropertyModified(Of String)(NameOf(PostCode), CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PostCode_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(PostCode), lbl) = False Then lbl = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property PostCode_Visible As Boolean
        Get
            'Display logic for this field
            Select Case UserCodeCheckVisibility(NameOf(PostCode))
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.IfPresent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PostCode = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PostCode_ToolTip As String
        Get
            Dim tt = UserDefinedToolTip(NameOf(PostCode))
            If tt = "" Then tt = "Enter PostCode"
            Return tt
        End Get
    End Property
#End Region


#Region "Model Field Access Points: Town"
    ''' <summary>
    ''' Same pattern with a 50 character editor limit.
    ''' </summary>
    <VSEditor("", "Town", MaxLength:=50)> Public Overloads Property Town As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(Town Value)", ItemModel?.Town)
        End Get
        Set(ByVal value As String)
            'Set the current Item Model field and update/refresh the ViewModel display fields
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.Town
                If ChangePropertyValue(ItemModel.Town, value, "Town") Then RaisePropertyChanged("Town")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True

                MyBase.Modified = True
                MyBase.PropertyModified(Of String)(NameOf(Town), CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Town_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(Town), lbl) = False Then lbl = XperiosLanguage.GetLanguageString("Town", "Town")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Town_Visible As Boolean
        Get
            'Display logic for this field
            Select Case UserCodeCheckVisibility(NameOf(Town))
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.IfPresent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Town = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Town_ToolTip As String
        Get
            Dim tt = UserDefinedToolTip(NameOf(Town))
            If tt = "" Then tt = "Enter Town"
            Return tt
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Delegates to the parent collection and returns Nothing when there is none, as with a
    ''' design-mode instance.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Same delegation as ParentUpdateableViewModel, but for the container ViewModel the collection
    ''' was constructed with.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region 'Properties

#Region "Life Events"
    ''' <summary>
    ''' Attach controls membership: with True the item adds itself to the parent's VmList
    ''' immediately, before ItemModel is set, so callers must assign the model right after
    ''' construction.
    ''' </summary>
    Public Sub New(ParentCollection As Contact_FindOrganisationsViewModelCollection, Attach As Boolean)
        ' Check for design mode
        If Not Bootstrapper.IsDesignMode Then
            ' Set the parent collection and add to the VmList collection when attached
            MyBase.ParentListCollection = ParentCollection 'Set the parent collection property
            ' Stored so the field setters know whether to propagate Modified to the parent
            ' collection.
            Attached = Attach                    'Store the option in the base class for future reference
            ' Me.ParentCollection is read back through the base property assigned just above, so
            ' that assignment must come first.
            If Attach Then Me.ParentCollection.VmList.Add(Me)  'Add each new ViewModel by default to the parent Collection
        End If

        'Specify the name of the Model
        ItemTypeDsc = "Contact_FindOrganisationss"

        ' Initialisation runs after the parent link and ItemTypeDsc are set, and before the
        ' toolbar is defined, so both can rely on those values.
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

#End Region 'Life Events

#Region "Design-Mode Support"
    'Supports design-time instantiation (IntelliSense and UI layout)
    Public Shared ReadOnly Property Contact_FindOrganisationsViewModel_DesignMode As Contact_FindOrganisationsViewModel
        Get
            ' The constructor skips parent assignment in design mode, so the new collection passed
            ' here is not linked and the item is not added to it.
            Dim vm As New Contact_FindOrganisationsViewModel(New Contact_FindOrganisationsViewModelCollection(), True)
            Dim ItemModel As New Contact_FindOrganisationsModel()
            ' Assigns the base model slot directly with an empty model, so designers bind against
            ' placeholder getters rather than real data.
            vm.ItemModelBase = ItemModel
            Return vm
        End Get
    End Property
#End Region 'Design-Mode Support


End Class
