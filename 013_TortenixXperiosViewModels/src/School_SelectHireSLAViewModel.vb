' Fetches a school's hire SLA rows from the server and shows them as a list of item view models.
' Each item wraps one School_SelectHireSLAModel and exposes Fee, Quantity and ResourceGroupDsc,
' along with label, visibility and tooltip companions. Fee and Quantity also have checked
' companions, and Fee has a formatted companion. GetItemsAsync calls SchoolProxy, and
' LoadListAsync rebuilds VmList and moves the current record to the first item. Items join the
' collection from inside their own constructor when Attach is True, and both Add and LoadListAsync
' depend on that. Property setters write into the model, raise change notifications, and flag the
' model, the item and an attached parent collection as modified.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Imports Tortenix.Xperios.DataProxy

''' <summary>
''' Namespace: Tortenix.Xperios.ViewModels
''' Object:    School_SelectHireSLAViewModelCollection
''' 
''' School_SelectHireSLAViewModelCollection Class
''' </summary>

Public Class School_SelectHireSLAViewModelCollection
    Inherits ListBaseViewModelCollection(Of School_SelectHireSLAViewModel)


    ''' <summary>
    ''' Default Constructor for Design Mode
    ''' </summary>
    Public Sub New()


    End Sub

    ''' <summary>
    ''' Constructor for a normal Container Collection.
    ''' ParentUpdateableViewModel & ParentViewModel are empty, so set to Parent Container
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)

        ' This is a top-level collection, so there is no updateable parent: both parent references
        ' are cleared and only the container is kept.
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel

        ' The parent references are assigned first, so InitialiseViewModel and DefineMenuToolBar
        ' run with them already in place.
        InitialiseViewModel()

        DefineMenuToolBar()

    End Sub

    ''' <summary>
    ''' Constructor for a Child ListCollection.
    ''' </summary>
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        ' If no separate ParentViewModel is passed, the updateable parent fills both roles.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()

        DefineMenuToolBar()

    End Sub

    ''' <summary>
    ''' Add Item Model to Collection
    ''' </summary>
    Public Overloads Function Add(School_SelectHireSLAModel As School_SelectHireSLAModel) As School_SelectHireSLAViewModel


        ' Passing True makes the item constructor add the new item to VmList, so the returned item
        ' is already in the collection. The model is assigned after construction, through the
        ' initializer.
        Dim School_SelectHireSLAViewModel As New School_SelectHireSLAViewModel(Me, True) With {.ItemModel = School_SelectHireSLAModel}

        Return School_SelectHireSLAViewModel

    End Function

    ''' <summary>
    ''' Gets the Hire SLAs of a School from the Server and loads them into the Collection.
    ''' </summary>
    Public Async Function GetItemsAsync(SchoolID As Guid, AcademicYear As Guid, FinancialYear As Integer) As Task(Of ServerModelListReplyContext(Of School_SelectHireSLAModel))

        ' A new proxy is created for each call. The reply is returned even when Success is False,
        ' so the caller can check the outcome.
        Dim ServerModelListReply As ServerModelListReplyContext(Of School_SelectHireSLAModel) = Await New SchoolProxy(UseMaster, False).SelectHireSLAAsync(SchoolID, AcademicYear, FinancialYear)

        Await LoadListAsync(ServerModelListReply)

        Return ServerModelListReply

    End Function

    ''' <summary>
    ''' Load Collection into ListItem ViewModel Collection
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of School_SelectHireSLAModel)) As Task

        ' If the server call fails, the existing items are left in place.
        If ServerReply.Success Then

            VmList.Clear()

            ' The constructed item is not stored here, because its constructor has already
            ' attached it. Each item's data load is awaited before the next item is created, so
            ' items keep the server's order.
            For Each Model In ServerReply.ModelList
                Await New School_SelectHireSLAViewModel(Me, True) With {.ItemModel = Model}.InitialiseDataloadAsync()

            Next

            ' A single notification is raised after the loop instead of one per item.
            Me.RaisePropertyChanged("vmList")

        End If

        ' This runs whether the call succeeded or failed, so the first record is always
        ' reselected.
        RefreshCollectionList(SetCurrentRecordEnum.First)

    End Function


End Class

''' <summary>
''' Namespace: Tortenix.Xperios.ViewModels
''' Object:    School_SelectHireSLAViewModel
''' 
''' School_SelectHireSLA Class ViewModel
''' </summary>

Public Class School_SelectHireSLAViewModel
    Inherits ListItemBaseViewModel

#Region " ListItem Properties "

    ''' <summary>
    ''' Returns the collection reference that the constructor stored in the base class. In design
    ''' mode the constructor does not set it.
    ''' </summary>
    Public ReadOnly Property ParentCollection As School_SelectHireSLAViewModelCollection
        Get

            Return ParentListCollection

        End Get
    End Property

    ''' <summary>
    ''' The model is held in the base class field ItemModelBase, which the design-mode factory also
    ''' writes directly.
    ''' </summary>
    Public Property ItemModel As School_SelectHireSLAModel
        Get

            Return ItemModelBase

        End Get
        Set(value As School_SelectHireSLAModel)

            ItemModelBase = value

        End Set
    End Property

#End Region

#Region " ViewModel Collection Properties "

    Public ReadOnly Property Fee_Formatted As String
        Get

            ' The user formatting hook is tried first. If it returns False, Fee is formatted as
            ' currency in the current culture, and a null Fee gives an empty string. For example,
            ' 12.5 under an en-GB culture becomes "£12.50".
            Dim TextValue As String = ""

            If Not UserGetFormattedValue("Fee", TextValue) Then
                TextValue = String.Format("{0:c}", Me.Fee)
            End If

            Return TextValue

        End Get
    End Property

    <VSEditor("", "Fee")>
    Public Property Fee As Decimal?
        Get

            ' In design mode a sample value of 1 is shown instead of reading the model.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' A missing model and a null Fee both produce Nothing.
            If Me.ItemModel IsNot Nothing Then
                If ItemModel.Fee Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.Fee
                End If
            Else
                Return Nothing
            End If

        End Get

        Set(value As Decimal?)

            ' Assignments are ignored when no model is present.
            If Me.ItemModel IsNot Nothing Then

                ' The previous value is captured before the change so it can be passed to
                ' PropertyModified.
                Dim OldValue As Decimal? = ItemModel.Fee

                ' Notifications are raised only when ChangePropertyValue reports a change.
                ' Fee_Formatted and Fee_Visible are also raised because both are derived from Fee.
                If ChangePropertyValue(ItemModel.Fee, value, "Fee") Then

                    Me.RaisePropertyChanged("Fee")
                    Me.RaisePropertyChanged("Fee_Formatted")
                    Me.RaisePropertyChanged("Fee_Visible")

                End If

                ' This step runs whether or not the value changed, so assigning the same value
                ' still flags the model, the item and an attached collection as modified.
                ItemModel.MarkAsModified()

                ' Only attached items pass the modified flag up to their collection.
                If Attached Then
                    ParentCollection.Modified = True
                End If

                Me.Modified = True

                PropertyModified("Fee", OldValue, True)

            End If

        End Set
    End Property

    Public ReadOnly Property Fee_Label As String

        Get

            Dim TextValue As String = ""

            ' A user-defined label is used if one exists; otherwise the language lookup is used,
            ' with "Fee" as the fallback text.
            If Not UserGetLabelDsc("Fee", TextValue) Then
                TextValue = XperiosLanguage.GetLanguageString("Fee", "Fee")
            End If

            Return TextValue

        End Get

    End Property

    Public Property Fee_IsChecked As Boolean
        Get

            Return (Me.Fee.HasValue)

        End Get
        Set(value As Boolean)

            ' Checked means only that Fee has a value.
            Dim OldValue As Boolean = (Me.Fee.HasValue)

            ' Unchecking clears Fee through its own setter, which raises Fee notifications and
            ' sets the modified flags. Checking assigns nothing, so a null Fee stays null and
            ' still reads as unchecked.
            If Not value Then

                Dim NewNull As Decimal? = Nothing

                Me.Fee = NewNull

            End If

            Me.RaisePropertyChanged("Fee_IsChecked")
            Me.RaisePropertyChanged("Fee_Visible")

            PropertyModified("Fee_IsChecked", OldValue, True)

        End Set
    End Property

    Public ReadOnly Property Fee_Visible As Boolean
        Get


            ' A user visibility rule decides the result. Any unrecognised rule hides the field.
            Select Case UserCodeCheckVisibility("Fee")

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOff

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOn

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnNotNull

                    ' The value is tested only in Data view mode; in any other mode the field is
                    ' shown.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
                        ' GetValueOrDefault turns null into 0, and Case Nothing on a Decimal also
                        ' matches 0. So null and 0 both hide the field: for example, Fee 0 gives
                        ' False and Fee 5 gives True.
                        Select Case Fee.GetValueOrDefault()
                            Case Nothing
                                Return False
                            Case 0
                                Return False
                            Case Else
                                Return True
                        End Select
                    Else
                        Return True
                    End If

                Case Else

                    Return False

            End Select

        End Get
    End Property

    Public ReadOnly Property Fee_ToolTip As String
        Get

            Dim ToolTip As String = UserDefinedToolTip("Fee")

            ' If no user tooltip is defined, a fixed prompt is used.
            If ToolTip = "" Then

                ToolTip = "Enter Fee"

            End If

            Return ToolTip

        End Get
    End Property

    ''' <summary>
    ''' Quantity follows the same pattern as Fee, except it has no formatted companion, so its
    ''' setter raises only two notifications.
    ''' </summary>
    <VSEditor("", "Quantity")>
    Public Property Quantity As Integer?
        Get

            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            If Me.ItemModel IsNot Nothing Then
                ' The model value is returned as is, so a null Quantity stays null.
                Return ItemModel.Quantity
            Else
                Return Nothing
            End If

        End Get
        Set(value As Integer?)

            If Me.ItemModel IsNot Nothing Then

                Dim OldValue As Integer? = ItemModel.Quantity

                If ChangePropertyValue(Of Integer)(ItemModel.Quantity, value, "Quantity") Then

                    Me.RaisePropertyChanged("Quantity")
                    Me.RaisePropertyChanged("Quantity_Visible")

                End If

                ' As with Fee, these flags are set even when the value did not change.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Me.Modified = True

                PropertyModified("Quantity", OldValue, True)

            End If

        End Set
    End Property

    Public ReadOnly Property Quantity_Label As String

        Get

            Dim TextValue As String = ""

            If Not UserGetLabelDsc("Quantity", TextValue) Then
                TextValue = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
            End If

            Return TextValue

        End Get

    End Property

    Public Property Quantity_IsChecked As Boolean
        Get

            Return (Me.Quantity.HasValue)

        End Get
        Set(value As Boolean)

            Dim OldValue As Boolean = (Me.Quantity.HasValue)

            ' Unchecking sets Quantity to null through its setter; checking leaves the value as it
            ' was.
            If Not value Then

                Dim NewNull As Integer? = Nothing

                Me.Quantity = NewNull

            End If

            Me.RaisePropertyChanged("Quantity_IsChecked")
            Me.RaisePropertyChanged("Quantity_Visible")

            PropertyModified("Quantity_IsChecked", OldValue, True)

        End Set
    End Property

    Public ReadOnly Property Quantity_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("Quantity")

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOff

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOn

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnNotNull

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
                        ' Null and 0 both hide the field, the same as for Fee.
                        Select Case Quantity.GetValueOrDefault()
                            Case Nothing
                                Return False
                            Case 0
                                Return False
                            Case Else
                                Return True
                        End Select
                    Else
                        Return True
                    End If

                Case Else

                    Return False

            End Select

        End Get
    End Property

    Public ReadOnly Property Quantity_ToolTip As String
        Get

            Dim ToolTip As String = UserDefinedToolTip("Quantity")

            If ToolTip = "" Then

                ToolTip = "Enter Quantity"

            End If

            Return ToolTip

        End Get
    End Property

    ''' <summary>
    ''' The editor attribute names the source table, the column and a 100-character limit.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public Property ResourceGroupDsc As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(ResourceGroupDsc Value)"
            End If

            If Me.ItemModel IsNot Nothing Then
                Return ItemModel.ResourceGroupDsc
            Else
                Return Nothing
            End If

        End Get
        Set(value As String)

            ' A Nothing assignment is ignored entirely: no change is made and nothing is flagged
            ' as modified. An empty string is accepted.
            If value IsNot Nothing Then

                If Me.ItemModel IsNot Nothing Then

                    Dim OldValue As String = ItemModel.ResourceGroupDsc

                    If ChangePropertyValue(ItemModel.ResourceGroupDsc, value, "ResourceGroupDsc") Then

                        Me.RaisePropertyChanged("ResourceGroupDsc")
                        Me.RaisePropertyChanged("ResourceGroupDsc_Visible")

                    End If

                    ItemModel.MarkAsModified()

                    If Attached Then
                        ParentCollection.Modified = True
                    End If

                    Me.Modified = True

                    PropertyModified("ResourceGroupDsc", OldValue, True)

                End If
            End If

        End Set
    End Property

    Public ReadOnly Property ResourceGroupDsc_Label As String

        Get

            Dim TextValue As String = ""

            If Not UserGetLabelDsc("ResourceGroupDsc", TextValue) Then
                ' The language lookup uses "Resource Group" as its fallback text.
                TextValue = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If

            Return TextValue

        End Get

    End Property

    Public ReadOnly Property ResourceGroupDsc_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ResourceGroupDsc")

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOff

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOn

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnNotNull

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
                        ' VB treats a Nothing string as equal to "", so both a null and an empty
                        ' description hide the field in Data mode.
                        Select Case ResourceGroupDsc
                            Case ""
                                Return False
                            Case Else
                                Return True
                        End Select
                    Else
                        Return True
                    End If

                Case Else

                    Return False

            End Select

        End Get
    End Property

    Public ReadOnly Property ResourceGroupDsc_ToolTip As String
        Get

            ' If no user tooltip is defined, a fixed prompt naming the property is used.
            Dim ToolTip As String = UserDefinedToolTip("ResourceGroupDsc")

            If ToolTip = "" Then

                ToolTip = "Enter ResourceGroupDsc"

            End If

            Return ToolTip

        End Get
    End Property

#End Region

#Region " Constructors "

    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get

            ' Both parent references are read through the collection, so an item with no
            ' collection returns Nothing for each.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentUpdateableViewModel
            End If

        End Get
    End Property


    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get

            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If

        End Get
    End Property


    ''' <summary>
    ''' Constructor for Top Node School_SelectHireSLAViewModel
    ''' </summary>
    ''' <param name="ParentCollection">Parent Collection</param>
    ''' <param name="Attach">Attach to Parent Collection</param>
    Public Sub New(ParentCollection As School_SelectHireSLAViewModelCollection, Attach As Boolean)

        ' In design mode the item gets no collection, is not flagged as attached, and is not added
        ' to any list.
        If Not Bootstrapper.IsDesignMode Then

            Me.ParentListCollection = ParentCollection

            Me.Attached = Attach
            If Attach Then
                ' This line is how Add and LoadListAsync put items into the collection.
                Me.ParentCollection.VmList.Add(Me)
            End If

        End If

        ' The item type is set before InitialiseViewModel runs.
        Me.ItemTypeDsc = "School_SelectHireSLAs"

        InitialiseViewModel()

        DefineMenuToolBar()

    End Sub

    Public Shared ReadOnly Property School_SelectHireSLAViewModel_DesignMode As School_SelectHireSLAViewModel
        Get

            ' Creates a design-time instance with an empty collection built by the parameterless
            ' constructor and a new, empty model.
            Dim ReturnViewModel As New School_SelectHireSLAViewModel(New School_SelectHireSLAViewModelCollection, True)
            Dim Model As New School_SelectHireSLAModel

            ' The base field is set directly; this has the same effect as assigning ItemModel.
            ReturnViewModel.ItemModelBase = Model


            Return ReturnViewModel

        End Get
    End Property

#End Region

End Class
