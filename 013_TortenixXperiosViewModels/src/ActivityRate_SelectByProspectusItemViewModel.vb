' Wraps one row model of the activity-rate-by-prospectus-item list for data binding, exposing its
' two fields with label, tooltip and visibility companions. Reads go to ItemModel, which is
' obtained by casting the base ItemModelBase. Writes go through ChangePropertyValue, then flag the
' model, this item and, when attached, the parent collection as modified before reporting
' PropertyModified. The parent collection is set in the constructor, supplies RootViewModel and
' receives the modified flag. Items are created by that collection, which assigns ItemModel only
' after the constructor has already run InitialiseViewModel.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class ActivityRate_SelectByProspectusItemViewModel

    Inherits ListItemBaseViewModel

    '''Parent Collection Root Type
    '''Instance Object
    Public Overloads ReadOnly Property ParentCollection() As ActivityRate_SelectByProspectusItemViewModelCollection
        Get
            ' The cast yields Nothing when no parent list was set, as happens when the item is
            ' built in design mode, so callers such as RootViewModel must check for it.
            ParentCollection = CType(MyBase.ParentListCollection, ActivityRate_SelectByProspectusItemViewModelCollection)
            Return ParentCollection
        End Get
    End Property


    '''Instance Object
    Public Overloads Property ItemModel As Tortenix.Xperios.Models.ActivityRate_SelectByProspectusItemModel
        Get
            ' Getter and setter share the base ItemModelBase slot, so the typed model and the base
            ' model are the same object; CType throws at run time if the base holds a model of
            ' another type.
            ItemModel = CType(MyBase.ItemModelBase, Tortenix.Xperios.Models.ActivityRate_SelectByProspectusItemModel)
            Return ItemModel
        End Get
        Set(value As Tortenix.Xperios.Models.ActivityRate_SelectByProspectusItemModel)
            MyBase.ItemModelBase = value
        End Set
    End Property


    '''Property ActivityRate - Link in Children Codes
    <Tortenix.Xperios.Core.VSEditor("", "ActivityRate")>
    Public Property ActivityRate As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a fixed Guid without touching ItemModel, so a designer can
            ' render the field with no model loaded.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A missing model gives Nothing; the inner IsNot check returns the model's own
                ' nullable, so these branches only normalise an absent value to Nothing.
                If ItemModel Is Nothing Then
                    Return Nothing
                Else
                    If ItemModel.ActivityRate IsNot Nothing Then
                        Return ItemModel.ActivityRate
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As System.Nullable(Of System.Guid))
            ' Writes with no model are dropped silently, raising no notification and setting no
            ' flags.
            If ItemModel Is Nothing Then
            Else
                ' The old value is captured before ChangePropertyValue replaces it, so
                ' PropertyModified receives the prior value, for example Nothing when a rate is
                ' set for the first time.
                Dim FValue As System.Nullable(Of System.Guid) = ItemModel.ActivityRate
                ' Notifications fire only when ChangePropertyValue reports a change, and include
                ' ActivityRate_Visible because design-mode visibility depends on HasValue; the
                ' modified flags below are set even when the same value is written again.
                If Me.ChangePropertyValue(ItemModel.ActivityRate, value, "ActivityRate") = True Then
                    Me.RaisePropertyChanged("ActivityRate")
                    Me.RaisePropertyChanged("ActivityRate_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                ' Only an attached item marks its parent collection modified; a detached item
                ' keeps its parent reference but leaves the collection's flag alone.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("ActivityRate", FValue, True)
            End If
        End Set
    End Property


    '''Get Cofigured Text of "ActivityRate" in Language Selected
    '''
    Public ReadOnly Property ActivityRate_Label() As String
        Get
            Dim lbl As String = ""
            ' A user-configured label, filled through the ByRef argument, wins; otherwise the
            ' language table is consulted with Activity Rate as the fallback text.
            If UserGetLabelDsc("ActivityRate", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return lbl
        End Get
    End Property


    '''Manage CheckBox Status for property ActivityRate
    '''CheckBoxes Used for Boolean Data Colum IIF(HasValue(),True,False)
    Public Property ActivityRate_IsChecked As Boolean
        Get
            ' Checked means a rate Guid is present, whatever its value.
            Return Me.ActivityRate.HasValue
        End Get
        Set(value As Boolean)
            Dim FValue As Boolean = Me.ActivityRate.HasValue
            ' Only unchecking acts: it clears the rate through the ActivityRate setter, which
            ' raises its own notifications and flags. Checking leaves the value unchanged, so the
            ' box reads unchecked until a rate is assigned.
            If value = False Then
                Me.ActivityRate = Nothing
            End If
            ' These two events and PropertyModified are raised in both directions, even when
            ' nothing changed.
            Me.RaisePropertyChanged("ActivityRate_IsChecked")
            Me.RaisePropertyChanged("ActivityRate_Visible")
            Me.PropertyModified("ActivityRate_IsChecked", FValue, True)
        End Set
    End Property


    '''Checks if ActivityRate is visible in Dataform
    '''returns True or False, based on Class ViewMode (Enums.ViewModeEnums), CheckVisibilityEnum
    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            ' User code decides first, and Hide or Show is final. Without a user decision, design
            ' view mode hides an empty rate and every other view mode shows it; for example, a
            ' record with no rate is hidden in DesignMode and shown otherwise. Any other enum
            ' value hides the field.
            Select Case Me.UserCodeCheckVisibility("ActivityRate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnums.DesignMode
                            If Not Me.ActivityRate.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    '''Specify the Embedding ActivityRate ToolTip Text
    '''
    Public ReadOnly Property ActivityRate_ToolTip() As String
        Get
            ' VB string equality treats Nothing as equal to an empty string, so both a missing and
            ' an empty user tooltip fall back to the language table.
            Dim tp As String = Me.UserDefinedToolTip("ActivityRate")
            If tp = "" Then
                tp = XperiosLanguage.GetLanguageString("ActivityRate_ToolTip", "Enter Activity Rate")
            End If
            Return tp
        End Get
    End Property


    '''Property ActivityRateDsc - Link in Children Codes
    <Tortenix.Xperios.Core.VSEditor("", "ActivityRateDsc", MaxLength:=500)>
    Public Property ActivityRateDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityRateDsc Value)"
            Else
                If ItemModel Is Nothing Then
                    Return Nothing
                Else
                    Return Me.ItemModel.ActivityRateDsc
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so the description can be set to an empty string through
            ' this setter but never to Nothing.
            If value Is Nothing Then
            Else
                If ItemModel Is Nothing Then
                Else
                    Dim FValue As System.String = ItemModel.ActivityRateDsc
                    ' Same sequence as ActivityRate: notify on a real change, then flag model,
                    ' item and attached parent as modified, and report the old value captured just
                    ' before.
                    If Me.ChangePropertyValue(ItemModel.ActivityRateDsc, value, "ActivityRateDsc") = True Then
                        Me.RaisePropertyChanged("ActivityRateDsc")
                        Me.RaisePropertyChanged("ActivityRateDsc_Visible")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    Me.PropertyModified("ActivityRateDsc", FValue, True)
                End If
            End If
        End Set
    End Property


    '''Get Cofigured Text of "ActivityRateDsc" in Language Selected
    '''
    Public ReadOnly Property ActivityRateDsc_Label() As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ActivityRateDsc", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If
            Return lbl
        End Get
    End Property


    '''Checks if ActivityRateDsc is visible in Dataform
    '''returns True or False, based on Class ViewMode (Enums.ViewModeEnums), CheckVisibilityEnum
    Public ReadOnly Property ActivityRateDsc_Visible As Boolean
        Get
            ' Mirrors ActivityRate_Visible, except that in design view mode the test is the text:
            ' both Nothing and an empty description compare equal to an empty string and hide the
            ' field.
            Select Case Me.UserCodeCheckVisibility("ActivityRateDsc")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnums.DesignMode
                            If Me.ActivityRateDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    '''Specify the Embedding ActivityRateDsc ToolTip Text
    '''
    Public ReadOnly Property ActivityRateDsc_ToolTip() As String
        Get
            Dim tp As String = Me.UserDefinedToolTip("ActivityRateDsc")
            If tp = "" Then
                tp = XperiosLanguage.GetLanguageString("ActivityRateDsc_ToolTip", "Enter Activity Rate")
            End If
            Return tp
        End Get
    End Property


    '''Root Viewmodel
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            ' The item holds no root of its own; it is taken from the parent collection, so an
            ' item without a parent returns Nothing.
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.RootViewModel
            End If
        End Get
    End Property


    '''Default constructor. Designed for use in collection composition.
    '''Used to instantiate View Model against the Base Model Object. Only properties available in the base model will configure
    '''Properties and Methods managed at the Base Model Level
    Public Sub New(ParentCollection As ActivityRate_SelectByProspectusItemViewModelCollection, Attach As Boolean)
        MyBase.New()
        ' In design mode the item gets no parent and is never attached, so ParentCollection and
        ' RootViewModel stay Nothing.
        If Not Bootstrapper.IsDesignMode Then
            ' The parent is stored even when Attach is False; Attach only controls whether the
            ' item joins the parent's VmList and later propagates its modified state.
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            Else
            End If
        End If
        ' ItemTypeDsc is set before InitialiseViewModel runs so the initialisation can see it;
        ' ItemModel is still unset at this point.
        Me.ItemTypeDsc = "ActivityRate_SelectByProspectusItems"
        Me.InitialiseViewModel()
    End Sub


    '''Refresh Related Field Visibility based on property values
    '''
    Protected Overrides Sub RefreshVisibility()
        ' Bindings re-query both visibility properties, then user code can refresh any extra
        ' fields.
        Me.RaisePropertyChanged("ActivityRate_Visible")
        Me.RaisePropertyChanged("ActivityRateDsc_Visible")
        Me.UserRefreshVisibility()
    End Sub

End Class
