' Presents one row of a resource list, filtered by resource group and teacher, as a bindable list
' item whose data lives in a separate ItemModel. Each column has a value property that reads and
' writes through ItemModel, plus Label, Visible and ToolTip properties that ask the base class's
' user hooks first and fall back to built-in defaults. Every value setter updates the model, marks
' the model, this item and (when attached) the parent collection as modified, and reports the
' previous value through PropertyModified. Nullable columns add an _IsChecked toggle that goes
' through the main setter. The constructor links the item to its collection and can register it in
' that collection's VmList.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' The item's data sits in ItemModelBase and its owner in ParentListCollection, both from the base
''' class; the typed properties below only narrow them to this screen's model and collection types.
''' </summary>
Public Class Resource_SelectByResourceGroupAndTeacherIDViewModel
    Inherits ListItemBaseViewModel

#Region "View Collection/Model"

    ''' <summary>
    ''' Return reference to parent collection
    ''' </summary>
    Public ReadOnly Property ParentCollection() As Resource_SelectByResourceGroupAndTeacherIDViewModelCollection
        Get
            ' The base-typed ParentListCollection is converted implicitly to the concrete
            ' collection type, so it is Nothing whenever the constructor did not assign a parent,
            ' as in design mode.
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Return reference to Data model for this View Model
    ''' </summary>
    Public Property ItemModel() As Resource_SelectByResourceGroupAndTeacherIDModel
        Get
            ' Every binding property below reads through this accessor and returns Nothing when no
            ' model has been assigned yet.
            Return Me.ItemModelBase
        End Get
        Set
            ' Replacing the model raises no change notifications here, so bound views pick up the
            ' new row's values only when something else refreshes them.
            Me.ItemModelBase = Value
        End Set
    End Property
#End Region

#Region " View Bindings"

#Region " Archive"
    ''' <summary>
    ''' The attribute records the source table and column for this property; string columns also
    ''' carry their MaxLength.
    ''' </summary>
    <VSEditor("tblResource", "Archive")>
    Public Property Archive() As Boolean
        Get
            ' In the designer a fixed placeholder is returned so previews show something without a
            ' model or data source.
            If Bootstrapper.IsDesignMode Then
                ' For a Boolean, Nothing becomes False, so both the design-time value and the
                ' missing-model case read as unchecked.
                Return Nothing
            End If

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Archive
        End Get
        Set
            ' A Boolean can't be Nothing, so unlike the string setters there is no guard on Value,
            ' only on a missing model.
            If ItemModel Is Nothing Then Exit Property
            ' The old value is captured before ChangePropertyValue runs so PropertyModified can
            ' report what the column held before the edit.
            Dim oldValue As Boolean = ItemModel.Archive
            ' A PropertyChanged notification goes out only when ChangePropertyValue returns True,
            ' yet the modified flags below are set whether or not it did, so assigning the current
            ' value again still marks the row as modified.
            If ChangePropertyValue(ItemModel.Archive, Value, "Archive") Then RaisePropertyChanged("Archive")
            ItemModel.MarkAsModified()

            ' Only an attached item, one added to the collection's VmList in the constructor,
            ' flags the parent collection; a detached item tracks its modification on itself
            ' alone.
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' The final argument is passed as True by every value setter in this class.
            PropertyModified("Archive", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property Archive_Label() As String
        Get
            Dim Label As String = ""
            ' A label from UserGetLabelDsc takes priority; only when it returns False is the
            ' localised string looked up, with the second argument as the default text.
            If UserGetLabelDsc("Archive", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            ' Visibility rules: Hide and Show from the user hook are final; Automatic falls
            ' through to the view-mode check; any other enum value hides the field.
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Both branches return True, so under Automatic this column is shown in Key
                    ' mode and every other mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Key Then
                        Return True
                    Else : Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Archive_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Archive")
            ' A tooltip from UserDefinedToolTip is used when it is non-empty; in VB a Nothing
            ' string also equals "", so a missing tooltip falls back to the generic "Enter ..."
            ' text too.
            If ToolTip = "" Then
                ToolTip = "Enter Archive"
            End If
            Return ToolTip
        End Get
    End Property
#End Region
#Region " LocationSection"
    ''' <summary>
    ''' MaxLength here is 30, narrower than the 50 of Make and Model and the 100 of the description
    ''' columns.
    ''' </summary>
    <VSEditor("tblResource", "LocationSection", MaxLength:=30)>
    Public Property LocationSection() As String
        Get
            ' String columns return a "(Name Value)" placeholder at design time so each bound
            ' field is visibly labelled in the designer.
            If Bootstrapper.IsDesignMode Then
                Return "(LocationSection Value)"
            End If

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.LocationSection
        End Get
        Set
            ' Assigning Nothing is silently ignored, so bindings can't null this column; an empty
            ' string passes and is stored.
            If Value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.LocationSection
            If ChangePropertyValue(ItemModel.LocationSection, Value, "LocationSection") Then RaisePropertyChanged("LocationSection")
            ItemModel.MarkAsModified()

            ' The parent collection's flag lets the owning screen see that at least one row
            ' changed without scanning every item.
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("LocationSection", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property LocationSection_Label() As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("LocationSection", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("LocationSection", "Location Section")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property LocationSection_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LocationSection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Key Then
                        ' In Key mode an empty field is hidden; because Nothing = "" is True in
                        ' VB, both a null and an empty LocationSection hide it, while any text
                        ' such as "A1" shows it.
                        If LocationSection = "" Then Return False Else Return True
                    Else : Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LocationSection_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("LocationSection")
            If ToolTip = "" Then
                ' The fallback tooltip is the raw property name, not the spaced label text used as
                ' the label default.
                ToolTip = "Enter LocationSection"
            End If
            Return ToolTip
        End Get
    End Property
#End Region
#Region " Make"
    <VSEditor("tblResource", "Make", MaxLength:=50)>
    Public Property Make() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Make Value)"
            End If

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Make
        End Get
        Set
            ' As with the other string columns, a Nothing value leaves the model unchanged and
            ' raises nothing.
            If Value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.Make
            If ChangePropertyValue(ItemModel.Make, Value, "Make") Then RaisePropertyChanged("Make")
            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Make", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property Make_Label() As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("Make", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("Make", "Make")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property Make_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Make")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Key Then
                        ' Make_Visible reads the Make property, not the model directly, so in
                        ' design mode the placeholder text keeps the field visible.
                        If Make = "" Then Return False Else Return True
                    Else : Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Make_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Make")
            If ToolTip = "" Then
                ToolTip = "Enter Make"
            End If
            Return ToolTip
        End Get
    End Property
#End Region
#Region " Model"
    <VSEditor("tblResource", "Model", MaxLength:=50)>
    Public Property Model() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Model Value)"
            End If

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Model
        End Get
        Set
            ' The guard on Value comes before the guard on the model, so a Nothing assignment
            ' returns before a missing model is checked.
            If Value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.Model
            If ChangePropertyValue(ItemModel.Model, Value, "Model") Then RaisePropertyChanged("Model")
            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Model", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property Model_Label() As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("Model", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("Model", "Model")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property Model_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Model")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Key Then
                        ' No Model_Visible notification is raised when Model changes, so a
                        ' Key-mode view shows a change in its visibility only when the binding is
                        ' refreshed another way.
                        If Model = "" Then Return False Else Return True
                    Else : Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Model_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Model")
            If ToolTip = "" Then
                ToolTip = "Enter Model"
            End If
            Return ToolTip
        End Get
    End Property
#End Region
#Region " RefID"
    ''' <summary>
    ''' RefID is limited to 20 characters by the attribute, the shortest string column here.
    ''' </summary>
    <VSEditor("tblResource", "RefID", MaxLength:=20)>
    Public Property RefID() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RefID Value)"
            End If

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.RefID
        End Get
        Set
            ' A Nothing RefID is dropped, so an empty string is the only way to clear the value.
            If Value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.RefID
            If ChangePropertyValue(ItemModel.RefID, Value, "RefID") Then RaisePropertyChanged("RefID")
            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("RefID", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property RefID_Label() As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("RefID", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("RefID", "Ref ID")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property RefID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Key Then
                        ' An item whose RefID is empty or Nothing hides the field in Key mode; in
                        ' any other view mode it shows regardless of content.
                        If RefID = "" Then Return False Else Return True
                    Else : Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property RefID_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("RefID")
            If ToolTip = "" Then
                ToolTip = "Enter RefID"
            End If
            Return ToolTip
        End Get
    End Property
#End Region
#Region " ResourceDsc"
    ''' <summary>
    ''' ResourceDsc is the only column whose default label ("Resource") drops the "Dsc" suffix to a
    ''' single word.
    ''' </summary>
    <VSEditor("tblResource", "ResourceDsc", MaxLength:=100)>
    Public Property ResourceDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceDsc Value)"
            End If

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ResourceDsc
        End Get
        Set
            ' Guard against Nothing, as for the other text columns; see the LocationSection setter
            ' for the shared update steps.
            If Value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.ResourceDsc
            If ChangePropertyValue(ItemModel.ResourceDsc, Value, "ResourceDsc") Then RaisePropertyChanged("ResourceDsc")
            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ResourceDsc", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property ResourceDsc_Label() As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("ResourceDsc", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ResourceDsc", "Resource")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property ResourceDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Key Then
                        ' The same Key-mode rule as the other text fields: an empty or Nothing
                        ' description hides the field.
                        If ResourceDsc = "" Then Return False Else Return True
                    Else : Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ResourceDsc_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ResourceDsc")
            If ToolTip = "" Then
                ToolTip = "Enter ResourceDsc"
            End If
            Return ToolTip
        End Get
    End Property
#End Region
#Region " ResourceGroupDsc"
    ''' <summary>
    ''' This column is attributed to a different table than the tblResource columns, which the
    ''' attribute makes explicit per property.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public Property ResourceGroupDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceGroupDsc Value)"
            End If

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ResourceGroupDsc
        End Get
        Set
            ' Nothing is ignored here as well, so the group text can only be cleared by assigning
            ' "".
            If Value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.ResourceGroupDsc
            If ChangePropertyValue(ItemModel.ResourceGroupDsc, Value, "ResourceGroupDsc") Then RaisePropertyChanged("ResourceGroupDsc")
            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ResourceGroupDsc", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property ResourceGroupDsc_Label() As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("ResourceGroupDsc", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property ResourceGroupDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Key Then
                        ' In Key mode the group field appears only when the row carries group
                        ' text.
                        If ResourceGroupDsc = "" Then Return False Else Return True
                    Else : Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ResourceGroupDsc_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ResourceGroupDsc")
            If ToolTip = "" Then
                ToolTip = "Enter ResourceGroupDsc"
            End If
            Return ToolTip
        End Get
    End Property
#End Region
#Region " ResourceID"
    ''' <summary>
    ''' ResourceID is a non-nullable Guid, so it has no _IsChecked toggle and no Nothing check on
    ''' assignment.
    ''' </summary>
    <VSEditor("tblResource", "ResourceID")>
    Public Property ResourceID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Returning Nothing from a Guid property yields the structure's default value, not a
            ' null reference.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ResourceID
        End Get
        Set
            ' Only the missing-model guard applies, as a Guid value can't be Nothing.
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As Guid = ItemModel.ResourceID
            If ChangePropertyValue(ItemModel.ResourceID, Value, "ResourceID") Then RaisePropertyChanged("ResourceID")
            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ResourceID", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property ResourceID_Label() As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("ResourceID", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ResourceID", "Resource ID")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property ResourceID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Key Then
                        ' As with Archive, both branches return True, so under Automatic the
                        ' identifier field is always shown.
                        Return True
                    Else : Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ResourceID_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ResourceID")
            If ToolTip = "" Then
                ToolTip = "Enter ResourceID"
            End If
            Return ToolTip
        End Get
    End Property
#End Region
#Region " ResourceTypeDsc"
    ''' <summary>
    ''' ResourceTypeDsc is read from its own table per the attribute while being stored on the same
    ''' row model.
    ''' </summary>
    <VSEditor("tblResourceType", "ResourceTypeDsc", MaxLength:=100)>
    Public Property ResourceTypeDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceTypeDsc Value)"
            End If

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ResourceTypeDsc
        End Get
        Set
            If Value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.ResourceTypeDsc
            ' When the value changes, ResourceTypeDsc_Visible is raised too, because in Key mode
            ' that property depends on whether this text is empty.
            If ChangePropertyValue(ItemModel.ResourceTypeDsc, Value, "ResourceTypeDsc") Then
                RaisePropertyChanged("ResourceTypeDsc")
                RaisePropertyChanged("ResourceTypeDsc_Visible")
            End If
            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ResourceTypeDsc", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property ResourceTypeDsc_Label() As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("ResourceTypeDsc", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ResourceTypeDsc", "Resource Type")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Re-evaluated on each read; the extra notification in the setter keeps bound visibility
    ''' current after an edit.
    ''' </summary>
    Public ReadOnly Property ResourceTypeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Key Then
                        ' For example, setting the text to "" in Key mode under Automatic makes
                        ' this return False, and the setter's notification lets the view hide the
                        ' field straight away.
                        If ResourceTypeDsc = "" Then Return False Else Return True
                    Else : Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ResourceTypeDsc_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ResourceTypeDsc")
            If ToolTip = "" Then
                ToolTip = "Enter ResourceTypeDsc"
            End If
            Return ToolTip
        End Get
    End Property
#End Region
#Region " TeacherID"
    ''' <summary>
    ''' TeacherID is nullable, so besides its value it has an _IsChecked toggle whose state is
    ''' whether a value is present.
    ''' </summary>
    <VSEditor("tblResource", "TeacherID")>
    Public Property TeacherID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' A missing model and a model without a teacher both come out as Nothing.
            If ItemModel Is Nothing Then Return Nothing
            ' An empty Guid? is returned as Nothing explicitly rather than passing the model's
            ' value through.
            If ItemModel.TeacherID.HasValue = False Then Return Nothing
            Return ItemModel.TeacherID
        End Get
        Set
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As Guid? = ItemModel.TeacherID
            ' On a real change both the value and its visibility are announced, since Key-mode
            ' visibility depends on HasValue.
            If ChangePropertyValue(ItemModel.TeacherID, Value, "TeacherID") Then
                RaisePropertyChanged("TeacherID")
                RaisePropertyChanged("TeacherID_Visible")
            End If
            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("TeacherID", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property TeacherID_Label() As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("TeacherID", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' The checkbox state is derived entirely from TeacherID: checked exactly when TeacherID has a
    ''' value.
    ''' </summary>
    Public Property TeacherID_IsChecked() As Boolean
        Get
            Return TeacherID.HasValue
        End Get
        Set(value As Boolean)
            ' The previous HasValue is captured so PropertyModified can report the old checkbox
            ' state.
            Dim oldValue As Boolean = TeacherID.HasValue
            If value = False Then
                ' Assignment goes through the TeacherID setter, so model marking, row and
                ' collection modified flags and the TeacherID notifications all happen there.
                TeacherID = Nothing
            Else
                TeacherID = Nothing
            End If
            ' These notifications are raised even when the assignment changed nothing.
            RaisePropertyChanged("TeacherID_IsChecked")
            RaisePropertyChanged("TeacherID_Visible")
            PropertyModified("TeacherID_IsChecked", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property TeacherID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Key Then
                        ' In Key mode the field shows only when a teacher is set.
                        If TeacherID.HasValue = False Then Return False Else Return True
                    Else : Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TeacherID_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("TeacherID")
            If ToolTip = "" Then
                ToolTip = "Enter TeacherID"
            End If
            Return ToolTip
        End Get
    End Property
#End Region
#Region " TuitionApplicant"
    ''' <summary>
    ''' TuitionApplicant follows the same nullable pattern as TeacherID: a Guid? value, a derived
    ''' _IsChecked toggle and HasValue-based visibility.
    ''' </summary>
    <VSEditor("tblResource", "TuitionApplicant")>
    Public Property TuitionApplicant() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel Is Nothing Then Return Nothing
            ' An absent value is returned as Nothing, which also keeps TuitionApplicant_IsChecked
            ' False.
            If ItemModel.TuitionApplicant.HasValue = False Then Return Nothing
            Return ItemModel.TuitionApplicant
        End Get
        Set
            ' A nullable value may be Nothing, so only the missing-model guard applies.
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As Guid? = ItemModel.TuitionApplicant
            ' Visibility is re-announced on change because Key-mode visibility depends on whether
            ' a value is present.
            If ChangePropertyValue(ItemModel.TuitionApplicant, Value, "TuitionApplicant") Then
                RaisePropertyChanged("TuitionApplicant")
                RaisePropertyChanged("TuitionApplicant_Visible")
            End If
            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("TuitionApplicant", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property TuitionApplicant_Label() As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("TuitionApplicant", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Checked state is read straight from TuitionApplicant.HasValue, so it follows any change to
    ''' the underlying value.
    ''' </summary>
    Public Property TuitionApplicant_IsChecked() As Boolean
        Get
            Return TuitionApplicant.HasValue
        End Get
        Set(value As Boolean)
            ' The old checkbox state is kept for PropertyModified before the value is replaced.
            Dim oldValue As Boolean = TuitionApplicant.HasValue
            If value = False Then
                ' Setting through the property rather than the model keeps the modification flags
                ' and change notifications in one place.
                TuitionApplicant = Nothing
            Else
                TuitionApplicant = Nothing
            End If
            ' The toggle raises its own name and the visibility property; the value's own
            ' notification comes from the setter above.
            RaisePropertyChanged("TuitionApplicant_IsChecked")
            RaisePropertyChanged("TuitionApplicant_Visible")
            PropertyModified("TuitionApplicant_IsChecked", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property TuitionApplicant_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Key Then
                        ' In Key mode the field is hidden while no applicant is set.
                        If TuitionApplicant.HasValue = False Then Return False Else Return True
                    Else : Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("TuitionApplicant")
            If ToolTip = "" Then
                ToolTip = "Enter TuitionApplicant"
            End If
            Return ToolTip
        End Get
    End Property
#End Region
#Region " TuitionApplicantAssignedDate"
    ''' <summary>
    ''' A read-only display string for the date: a user-supplied format wins, otherwise the date is
    ''' formatted here.
    ''' </summary>
    Public ReadOnly Property TuitionApplicantAssignedDate_Formatted() As String
        Get
            Dim s As String = ""
            ' UserGetFormattedValue supplies the text when it returns True; otherwise s stays ""
            ' and is filled below only when a date exists.
            If UserGetFormattedValue("TuitionApplicantAssignedDate", s) = False Then
                If TuitionApplicantAssignedDate.HasValue Then
                    ' The pattern gives a two-digit day, the abbreviated month name in the current
                    ' UI culture, and a two-digit year, so month names follow the user's UI
                    ' language rather than the formatting culture.
                    s = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicantAssignedDate)
                End If
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Nullable date column; its display text comes from the _Formatted property above.
    ''' </summary>
    <VSEditor("tblResource", "TuitionApplicantAssignedDate")>
    Public Property TuitionApplicantAssignedDate() As Date?
        Get
            ' A fixed placeholder date is returned in the designer so the formatted text has
            ' something to show.
            If Bootstrapper.IsDesignMode Then
                Return CType("01-Jan-2000", Date)
            End If

            If ItemModel Is Nothing Then Return Nothing
            ' A model with no date gives Nothing, which makes _Formatted return "" and _IsChecked
            ' return False.
            If ItemModel.TuitionApplicantAssignedDate.HasValue = False Then Return Nothing
            Return ItemModel.TuitionApplicantAssignedDate
        End Get
        Set
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As Date? = ItemModel.TuitionApplicantAssignedDate
            ' On change three bindings are refreshed: the value, its formatted text, and its
            ' visibility, since both derived properties read this value.
            If ChangePropertyValue(ItemModel.TuitionApplicantAssignedDate, Value, "TuitionApplicantAssignedDate") Then
                RaisePropertyChanged("TuitionApplicantAssignedDate")
                RaisePropertyChanged("TuitionApplicantAssignedDate_Formatted")
                RaisePropertyChanged("TuitionApplicantAssignedDate_Visible")
            End If
            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("TuitionApplicantAssignedDate", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property TuitionApplicantAssignedDate_Label() As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("TuitionApplicantAssignedDate", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("TuitionApplicantAssignedDate", "Tuition Applicant Assigned Date")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' A checkbox toggle that either clears the date or fills in today's date.
    ''' </summary>
    Public Property TuitionApplicantAssignedDate_IsChecked() As Boolean
        Get
            ' Checked whenever a date is present, whatever its value.
            Return TuitionApplicantAssignedDate.HasValue
        End Get
        Set(value As Boolean)
            ' The previous presence of a date is captured so PropertyModified reports the old
            ' checkbox state.
            Dim oldValue As Boolean = TuitionApplicantAssignedDate.HasValue
            If value = False Then
                ' Unchecking clears the date through the main setter, which also refreshes the
                ' formatted text to "".
                TuitionApplicantAssignedDate = Nothing
            Else
                ' Checking stamps today's date with the time part removed; if a date was already
                ' set, it is replaced by today's.
                TuitionApplicantAssignedDate = CType(Date.Now.Date, Date?)
            End If
            ' The toggle's own notifications follow the value setter's, so the checkbox and
            ' visibility update after the date is stored.
            RaisePropertyChanged("TuitionApplicantAssignedDate_IsChecked")
            RaisePropertyChanged("TuitionApplicantAssignedDate_Visible")
            ' The toggle is recorded under its own name, separate from the date's own
            ' PropertyModified entry raised by the setter.
            PropertyModified("TuitionApplicantAssignedDate_IsChecked", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property TuitionApplicantAssignedDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicantAssignedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Key Then
                        ' In Key mode the date is shown only when one is set.
                        If TuitionApplicantAssignedDate.HasValue = False Then Return False Else Return True
                    Else : Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TuitionApplicantAssignedDate_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("TuitionApplicantAssignedDate")
            If ToolTip = "" Then
                ToolTip = "Enter TuitionApplicantAssignedDate"
            End If
            Return ToolTip
        End Get
    End Property
#End Region
#End Region

#Region "Parent Child Navigation"

    ''' <summary>
    ''' Navigation runs through the owning collection; an item with no collection, such as one built
    ''' in design mode, yields Nothing rather than failing.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
        Get
            ' Checking the collection first avoids a null dereference for items created without a
            ' parent.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property
    ''' <summary>
    ''' Like ParentUpdateableViewModel, the container is taken from the parent collection, not held
    ''' on the item.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region

#Region "New"

    ''' <summary>
    ''' Attach decides whether the item joins the collection's VmList and whether its edits later
    ''' flag the collection as modified.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As Resource_SelectByResourceGroupAndTeacherIDViewModelCollection, ByVal Attach As Boolean)

        ' In the designer the parent link and Attached are left unset, so ParentCollection stays
        ' Nothing and the navigation properties return Nothing.
        If Bootstrapper.IsDesignMode = False Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Registration happens here, only when Attach is True, so a detached item is never in
            ' VmList.
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        End If

        ' The item type text is set on every path, design mode included.
        Me.ItemTypeDsc = "Resource_SelectByResourceGroupAndTeacherIDs"

        ' Initialisation and toolbar setup run last, after the parent link, attach flag and item
        ' type are in place.
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

#End Region

#Region " Design Mode Support "
    ''' <summary>
    ''' Shared factory for designers: builds a view model with a fresh, empty collection and a new
    ''' empty model.
    ''' </summary>
    Public Shared ReadOnly Property Resource_SelectByResourceGroupAndTeacherIDViewModel_DesignMode() As Resource_SelectByResourceGroupAndTeacherIDViewModel
        Get
            ' In design mode the constructor ignores both the collection and the True Attach flag,
            ' so nothing is added to VmList.
            Dim NewViewModel As New Resource_SelectByResourceGroupAndTeacherIDViewModel(New Resource_SelectByResourceGroupAndTeacherIDViewModelCollection, True)
            Dim NewModel As New Resource_SelectByResourceGroupAndTeacherIDModel
            ' The base field is assigned directly, the same as the ItemModel setter, giving the
            ' designer instance a model so ItemModel is not Nothing.
            NewViewModel.ItemModelBase = NewModel
            Return NewViewModel
        End Get
    End Property

#End Region


End Class
