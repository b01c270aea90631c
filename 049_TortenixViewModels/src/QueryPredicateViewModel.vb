Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports System
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Threading.Tasks
Imports System.ComponentModel
Imports Tortenix.Models
Imports System.Windows.Input
Imports Tortenix.DataProxy
Imports System.Data.SqlClient
Imports System.Linq

'This class, QueryPredicateViewModel, is a "View Model" class for the table tblQueryPredicate
'It contains code to manage the interaction between the GUI interface and the underlying
'model data supplied by the "COMServers" within the middle tier of the application.

''' <summary>
''' View Model class for Query Predicate Items.
''' </summary>
''' <remarks>This class implements the View Model for table tblQueryPredicate. It contains code to
''' manage the interaction between the GUI interface and the underlying model data supplied by the
''' "APIServerClasses" within the middle tier of the application.</remarks>
Public Class QueryPredicateViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Services Layer Properties"
    'Any variables needed to control non-data aspects of the GUI go in this region.
    'These variables are usually Boolean or Integer variables.

    'Is will hold a reference to the parent collection view model
    Dim m_ParentCollection As QueryPredicateViewModelCollection
    Public Property ParentCollection As QueryPredicateViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As QueryPredicateViewModelCollection)
            If ChangePropertyValue(Of QueryPredicateViewModelCollection)(m_ParentCollection, value) Then
                RaisePropertyChanged("ParentCollection")
                Me.ParentListCollection = value
            End If
        End Set
    End Property

#End Region

#Region "Item Properties"

    ''' <summary>
    ''' Strongly typed reference to the current instance of a QueryPredicateModel.
    ''' </summary>
    ''' <value>An instance of QueryPredicateModel that is used to store the item data.</value>
    ''' <returns>The QueryPredicateModel instance being used to store the item data</returns>
    Public Overloads Property ItemModel As QueryPredicateModel
        Get
            Return ItemModelBase
        End Get
        Set(value As QueryPredicateModel)
            ItemModelBase = value
        End Set
    End Property

    'A View Model For each column in the underlying table is defined below

    ''' <summary>
    ''' Property view and manage a QueryPredicateID identifier
    ''' </summary>
    ''' <remarks>
    ''' Most of the items in this code are surrounded by #Region ... #End Region commands.
    ''' The code in side these two commands defines the code that is used to manage a column of information
    ''' in this table.  The code is split in to a number of  sections.
    ''' First the Public Property section that provides access to the underlying data.
    ''' Secondly a number of properties are defined to provide access to attributes that are used to impact how the
    ''' GUI shows and allows or prevents user interaction with the information.
    ''' 1) The _Label property defines the default column label used when the GUI displays this field
    ''' 2) The _Visible property defines is the field should be visible (shown) in the GUI.  This may
    '''    be set to true or false, but may also be controlled by any settings desired in the UserCodeCheckVisibility
    '''    function found in the maintenance user code of this view model.
    ''' 3) The _Tooltip defines the default ToolTip displayed when the GUI is showing this field.
    ''' Finally, an ItemPropertyChanged method defines code that is run when the property is changed by the user.
    ''' NOTE: Columns where Visible is set to false are not shown in the GUI and can therefore not have values added
    ''' by the user.  However, the _Visible property may change the default visibility of the field based on the content
    ''' of other elements, by using the VisibleUserCode function that is found in the user code section of this module.
    ''' </remarks>
    ''' <value>The value to set for property QueryPredicateID</value>
    ''' <returns>The current value of property QueryPredicateID</returns>
    <VSEditor("tblQueryPredicate", "QueryPredicateID")>
    Public Property QueryPredicateID As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.QueryPredicateID
            If LKQueryPredicateViewModel IsNot Nothing Then Return LKQueryPredicateViewModel.GetValue(Of Guid)("ID")
            Return Nothing
        End Get
        Set(value As Guid)
            Dim oldValue As Guid = ItemModel.QueryPredicateID
            If ChangePropertyValue(Of Guid)(ItemModel.QueryPredicateID, value, "QueryPredicateID") Then
                RaisePropertyChanged("QueryPredicateID")
            End If
            ItemModel.MarkAsModified()
            'If this viewmodel is not attached to a collection and its model
            'is attached to a parent model, then mark it as modified too
            '---------------------------------------
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Guid)("QueryPredicateID", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property QueryPredicateID_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("QueryPredicateID", Dsc) Then
                Dsc = EnsembleViewModel.GetTextString("QueryPredicateID", "Query Predicate ID")
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property QueryPredicateID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryPredicateID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property QueryPredicateID_ToolTip As String
        Get
            Dim Dsc As String = UserDefinedToolTip("QueryPredicateID")
            If Dsc = "" Then
                Dsc = "Enter QueryPredicateID"
            End If
            Return Dsc
        End Get
    End Property
    ''' <summary>
    ''' Property view and manage a QueryPredicateDsc identifier
    ''' </summary>
    ''' <remarks>
    ''' Most of the items in this code are surrounded by #Region ... #End Region commands.
    ''' The code in side these two commands defines the code that is used to manage a column of information
    ''' in this table.  The code is split in to a number of  sections.
    ''' First the Public Property section that provides access to the underlying data.
    ''' Secondly a number of properties are defined to provide access to attributes that are used to impact how the
    ''' GUI shows and allows or prevents user interaction with the information.
    ''' 1) The _Label property defines the default column label used when the GUI displays this field
    ''' 2) The _Visible property defines is the field should be visible (shown) in the GUI.  This may
    '''    be set to true or false, but may also be controlled by any settings desired in the UserCodeCheckVisibility
    '''    function found in the maintenance user code of this view model.
    ''' 3) The _Tooltip defines the default ToolTip displayed when the GUI is showing this field.
    ''' Finally, an ItemPropertyChanged method defines code that is run when the property is changed by the user.
    ''' NOTE: Columns where Visible is set to false are not shown in the GUI and can therefore not have values added
    ''' by the user.  However, the _Visible property may change the default visibility of the field based on the content
    ''' of other elements, by using the VisibleUserCode function that is found in the user code section of this module.
    ''' </remarks>
    ''' <value>The value to set for property QueryPredicateDsc</value>
    ''' <returns>The current value of property QueryPredicateDsc</returns>
    <VSEditor("tblQueryPredicate", "QueryPredicateDsc", MaxLength:=100)>
    Public Property QueryPredicateDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(QueryPredicateDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.QueryPredicateDsc
            If LKQueryPredicateViewModel IsNot Nothing Then Return LKQueryPredicateViewModel.GetValue(Of String)("QueryPredicateDsc")
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim oldValue As String = ItemModel.QueryPredicateDsc
                If ChangePropertyValue(Of String)(ItemModel.QueryPredicateDsc, value, "QueryPredicateDsc") Then
                    RaisePropertyChanged("QueryPredicateDsc")
                End If
                ItemModel.MarkAsModified()
                'If this viewmodel is not attached to a collection and its model
                'is attached to a parent model, then mark it as modified too
                '---------------------------------------
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)("QueryPredicateDsc", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property QueryPredicateDsc_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("QueryPredicateDsc", Dsc) Then
                Dsc = EnsembleViewModel.GetTextString("QueryPredicateDsc", "Query Predicate")
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property QueryPredicateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryPredicateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If QueryPredicateDsc = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property QueryPredicateDsc_ToolTip As String
        Get
            Dim Dsc As String = UserDefinedToolTip("QueryPredicateDsc")
            If Dsc = "" Then
                Dsc = "Enter QueryPredicateDsc"
            End If
            Return Dsc
        End Get
    End Property
    ''' <summary>
    ''' Property view and manage a QueryPredicate identifier
    ''' </summary>
    ''' <remarks>
    ''' Most of the items in this code are surrounded by #Region ... #End Region commands.
    ''' The code in side these two commands defines the code that is used to manage a column of information
    ''' in this table.  The code is split in to a number of  sections.
    ''' First the Public Property section that provides access to the underlying data.
    ''' Secondly a number of properties are defined to provide access to attributes that are used to impact how the
    ''' GUI shows and allows or prevents user interaction with the information.
    ''' 1) The _Label property defines the default column label used when the GUI displays this field
    ''' 2) The _Visible property defines is the field should be visible (shown) in the GUI.  This may
    '''    be set to true or false, but may also be controlled by any settings desired in the UserCodeCheckVisibility
    '''    function found in the maintenance user code of this view model.
    ''' 3) The _Tooltip defines the default ToolTip displayed when the GUI is showing this field.
    ''' Finally, an ItemPropertyChanged method defines code that is run when the property is changed by the user.
    ''' NOTE: Columns where Visible is set to false are not shown in the GUI and can therefore not have values added
    ''' by the user.  However, the _Visible property may change the default visibility of the field based on the content
    ''' of other elements, by using the VisibleUserCode function that is found in the user code section of this module.
    ''' </remarks>
    ''' <value>The value to set for property QueryPredicate</value>
    ''' <returns>The current value of property QueryPredicate</returns>
    <VSEditor("tblQueryPredicate", "QueryPredicate", MaxLength:=4000)>
    Public Property QueryPredicate As String
        Get
            If Bootstrapper.isDesignMode Then Return "(QueryPredicate Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.QueryPredicate
            If LKQueryPredicateViewModel IsNot Nothing Then Return LKQueryPredicateViewModel.GetValue(Of String)("QueryPredicate")
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim oldValue As String = ItemModel.QueryPredicate
                If ChangePropertyValue(Of String)(ItemModel.QueryPredicate, value, "QueryPredicate") Then
                    RaisePropertyChanged("QueryPredicate")
                End If
                ItemModel.MarkAsModified()
                'If this viewmodel is not attached to a collection and its model
                'is attached to a parent model, then mark it as modified too
                '---------------------------------------
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)("QueryPredicate", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property QueryPredicate_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("QueryPredicate", Dsc) Then
                Dsc = EnsembleViewModel.GetTextString("QueryPredicate", "Query Predicate")
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property QueryPredicate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryPredicate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If QueryPredicate = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property QueryPredicate_ToolTip As String
        Get
            Dim Dsc As String = UserDefinedToolTip("QueryPredicate")
            If Dsc = "" Then
                Dsc = "Enter QueryPredicate"
            End If
            Return Dsc
        End Get
    End Property
    ''' <summary>
    ''' Property view and manage a ? identifier
    ''' </summary>
    ''' <remarks>
    ''' Most of the items in this code are surrounded by #Region ... #End Region commands.
    ''' The code in side these two commands defines the code that is used to manage a column of information
    ''' in this table.  The code is split in to a number of  sections.
    ''' First the Public Property section that provides access to the underlying data.
    ''' Secondly a number of properties are defined to provide access to attributes that are used to impact how the
    ''' GUI shows and allows or prevents user interaction with the information.
    ''' 1) The _Label property defines the default column label used when the GUI displays this field
    ''' 2) The _Visible property defines is the field should be visible (shown) in the GUI.  This may
    '''    be set to true or false, but may also be controlled by any settings desired in the UserCodeCheckVisibility
    '''    function found in the maintenance user code of this view model.
    ''' 3) The _Tooltip defines the default ToolTip displayed when the GUI is showing this field.
    ''' Finally, an ItemPropertyChanged method defines code that is run when the property is changed by the user.
    ''' NOTE: Columns where Visible is set to false are not shown in the GUI and can therefore not have values added
    ''' by the user.  However, the _Visible property may change the default visibility of the field based on the content
    ''' of other elements, by using the VisibleUserCode function that is found in the user code section of this module.
    ''' </remarks>
    ''' <value>The value to set for property QueryID</value>
    ''' <returns>The current value of property QueryID</returns>
    <VSEditor("tblQueryPredicate", "QueryID")>
    Public Property QueryID As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.QueryID
            If LKQueryPredicateViewModel IsNot Nothing Then Return LKQueryPredicateViewModel.GetValue(Of Guid)("QueryID")
            Return Nothing
        End Get
        Set(value As Guid)
            Dim oldValue As Guid = ItemModel.QueryID
            If ChangePropertyValue(Of Guid)(ItemModel.QueryID, value, "QueryID") Then
                RaisePropertyChanged("QueryID")
            End If
            ItemModel.MarkAsModified()
            'If this viewmodel is not attached to a collection and its model
            'is attached to a parent model, then mark it as modified too
            '---------------------------------------
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Guid)("QueryID", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property QueryID_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("QueryID", Dsc) Then
                Dsc = EnsembleViewModel.GetTextString("QueryID", "Query ID")
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property QueryID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property QueryID_ToolTip As String
        Get
            Dim Dsc As String = UserDefinedToolTip("QueryID")
            If Dsc = "" Then
                Dsc = "Enter QueryID"
            End If
            Return Dsc
        End Get
    End Property

#End Region

#Region "View Layout Properties"

    ''' <summary>
    ''' Default form width when shown as form in windows desktop
    ''' </summary>
    ''' <returns>An integer defining the default width of the desktop view window</returns>
    Public ReadOnly Property FormWidth As Integer
        Get
            If Me.UserGetFormWidth > 0 Then Return Me.UserGetFormWidth
            Return 800
        End Get
    End Property
    ''' <summary>
    ''' Default form height when shown as form in windows desktop
    ''' </summary>
    ''' <returns>An integer defining the default height of the desktop view window</returns>
    Public ReadOnly Property FormHeight As Integer
        Get
            If Me.UserGetFormHeight > 0 Then Return Me.UserGetFormHeight
            Return 320
        End Get
    End Property

#End Region

#Region "Linked Table Properties"

#Region "Lookup table for QueryPredicate"
    'This code manager the Lookup tables for the current view model.
    'The vmLK Property is a view model of the lookup records in the QueryPredicate_ID_QueryPredicateLK property
    '--------------------------------------------------------------------
    Private WithEvents vmLK As ObservableCollection(Of ILKQueryPredicateViewModel)

    ''' <summary>
    ''' Strongly typed reference to Lookup view model.
    ''' </summary>
    ''' <value>Viewmodel for the Lookup table data.</value>
    ''' <returns>The viewmodel is returned in the form of an QueryPredicateLKViewModel</returns>
    Public ReadOnly Property LKQueryPredicateViewModel As LKQueryPredicateViewModel
        Get
            Return LKViewModel
        End Get
    End Property
#End Region

#End Region

#Region "Parent Model Properties"

    ''' <summary>
    ''' List of parent models for QueryPredicateModel
    ''' </summary>
    ''' <value>A list of parent models.  This property is read only.</value>
    ''' <returns>An list of strongly typed parent models.  You need to cast each element to the correct parent model type.</returns>
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property
    ''' <summary>
    ''' List of parent models for QueryPredicateModel
    ''' </summary>
    ''' <value>A list of parent models.  This property is read only.</value>
    ''' <returns>An list of strongly typed parent models.  You need to cast each element to the correct parent model type.</returns>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region

#Region "View Model Events"

    'The ViewModel initialisation sets a number of base settings used by the GUI
    'Each view model has its own title and description
    '----------------------------------------------
    ''' <summary>
    ''' Creates a new instance of a QueryPredicateViewModel view model class
    ''' </summary>
    ''' <remarks>The constructor creates the view model class and sets a number of basic values used to define the instance
    ''' of the view model.  Note that this view model only supports querying information.</remarks>
    Public Sub New(ParentCollection As QueryPredicateViewModelCollection, Attach As Boolean)
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        If Attach Then
            Me.ParentCollection.vmList.Add(Me)
        End If
        ViewModelInitialisation()
    End Sub

    'The ViewModel initialisation creates the basic view model data
    Private Sub ViewModelInitialisation()
        Me.SelectedTabIndex = 0
        ItemTypeDsc = "QueryPredicates"
        If Not Bootstrapper.isDesignMode Then
            DefineMenuToolBar()
        End If
    End Sub
    ''' <summary>
    ''' Override the method used to load a collections view models of linked tables
    ''' </summary>
    ''' <remarks>This method loads the related records that are linked to this record from other tables</remarks>
    Protected Overrides Sub LoadLinkedTables()

    End Sub
    ''' <summary>
    ''' Creates empty lookup viewmodels.
    ''' </summary>
    ''' <remarks>This method is called if the model revrets to the lookup query.</remarks>
    Protected Overrides Sub InitLookupViewModel()
        Dim lkVM As New LKQueryPredicateViewModel()
        lkVM.LKQueryPredicateModel = New LKQueryPredicateModel
        LKViewModel = lkVM
    End Sub
#End Region

#Region "Foreign Key properties"
    Private m_QueryLK As List(Of LKQueryViewModel)
    ''' <summary>
    ''' Property to hold the list of Query lookup items associated with this view model
    ''' </summary>
    ''' <value>This property cannot be directly set by code out of the viewmodel.  This property
    ''' is specifically used to hold the Query records available as lookup data.</value>
    ''' <returns>List of available LKQueryViewModels used as the QueryLK property</returns>
    Public Property QueryLK As List(Of LKQueryViewModel)
        Get
            If ParentCollection IsNot Nothing Then Throw New Exception("You cannot refer to QueryLK When using this model with a parent collection")
            Return m_QueryLK
        End Get
        Set(value As List(Of LKQueryViewModel))
            If ChangePropertyValue(Of List(Of LKQueryViewModel))(m_QueryLK, value) Then
                RaisePropertyChanged("QueryLK")
                RaisePropertyChanged("Query")
            End If
        End Set
    End Property
    ''' <summary>
    ''' List of available Query lookup items
    ''' </summary>
    ''' <value>This property cannot be directly set by code out of the viewmodel.</value>
    ''' <returns>List of available LKQueryViewModels used as the QueryLK property</returns>
    Public ReadOnly Property AvailableQueryLK As List(Of LKQueryViewModel)
        Get
            Dim lkAvailable = GetAvailableLK(Of LKQueryViewModel)()
            If lkAvailable IsNot Nothing Then Return lkAvailable.ToList
            If QueryLK Is Nothing Then Return Nothing
            Return QueryLK.Where(Function(x) x.Archive = False).ToList
        End Get
    End Property
    'Class level variable to hold the current value of the QueryID_QueryLK Lookup record
    Dim m_QueryID_QueryLK As LKQueryViewModel ' this is the code to use as the class level variable (replace both items that hold the class level variable value)

    ''' <summary>
    ''' QueryID_QueryLK gets the lookup record for the Query record as referenced
    ''' by the QueryID value in tblQueryPredicate
    ''' </summary>
    ''' <value>The value of the lookup to find.  In this case the lookup Query record is
    ''' identified by the QueryID_QueryLK property.</value>
    ''' <returns>Lookup Query record.  This will be an LKQueryViewModel
    ''' that references a LKQueryModel record.  This is the lookup record
    ''' for the current QueryID value linked to this record.</returns>
    Public Property QueryID_QueryLK As LKQueryViewModel
        Get
            'If there are no records, the return of the remote lookup data is null
            '---------------------------------------------------------------------
            If QueryLK Is Nothing Then Return Nothing
            'Get the local lookup data if the cached record is null, or not set, of if it is not the same
            'as the current field value.  (Indicated the field value has been changed)
            '-----------------------------------------------------------------
            If m_QueryID_QueryLK Is Nothing OrElse m_QueryID_QueryLK.ID <> QueryID Then
                'Setting the LookUp record for the current QueryID involves a simple
                'search through the Query records for the correct ID value
                '--------------------------------------------------------
                m_QueryID_QueryLK = Nothing
                For Each lk As LKQueryViewModel In QueryLK
                    If lk.ID = QueryID Then
                        m_QueryID_QueryLK = lk
                        Exit For
                    End If
                Next
            End If
            Return m_QueryID_QueryLK
        End Get
        Set(value As LKQueryViewModel)
            m_QueryID_QueryLK = value
            'This line of code updates the underlying link to the lookup data when a lookup is selected
            '------------------------------------------------------------------------------------------
            If (m_QueryID_QueryLK IsNot Nothing) AndAlso (QueryID <> m_QueryID_QueryLK.ID) Then
                'This line MUST be the same as above and specify the link field used
                '-----------------------------------------------------------------
                QueryID = m_QueryID_QueryLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property QueryID_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Dim selectedLK As LKQueryViewModel = QueryID_QueryLK
            If selectedLK Is Nothing Then Return Nothing
            Return selectedLK.DisplayName
        End Get
    End Property
    ''' <summary>
    ''' Display value for QueryDsc for the QueryID_QueryLK record
    ''' returned by the QueryID_QueryLK property
    ''' </summary>
    ''' <value>The value of the Query record to select as the lookup value.</value>
    ''' <returns>The QueryDsc value from the lookup record selected by the QueryID_QueryLK property.</returns>
    <VSEditor("tblQuery", "QueryDsc", MaxLength:=100)>
    Public ReadOnly Property QueryID_QueryDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(QueryDsc Value)"
            Dim selectedLK As LKQueryViewModel = QueryID_QueryLK
            If selectedLK Is Nothing Then Return Nothing
            Return selectedLK.QueryDsc
        End Get
    End Property
    Public ReadOnly Property QueryID_QueryDsc_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("QueryID_QueryDsc", Dsc) Then
                Dsc = EnsembleViewModel.GetTextString("QueryDsc", "Query")
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property QueryID_QueryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QueryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If QueryID_QueryDsc = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Display value for QueryFullDsc for the QueryID_QueryLK record
    ''' returned by the QueryID_QueryLK property
    ''' </summary>
    ''' <value>The value of the Query record to select as the lookup value.</value>
    ''' <returns>The QueryFullDsc value from the lookup record selected by the QueryID_QueryLK property.</returns>
    <VSEditor("tblQuery", "QueryFullDsc", MaxLength:=4000)>
    Public ReadOnly Property QueryID_QueryFullDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(QueryFullDsc Value)"
            Dim selectedLK As LKQueryViewModel = QueryID_QueryLK
            If selectedLK Is Nothing Then Return Nothing
            Return selectedLK.QueryFullDsc
        End Get
    End Property
    Public ReadOnly Property QueryID_QueryFullDsc_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("QueryID_QueryFullDsc", Dsc) Then
                Dsc = EnsembleViewModel.GetTextString("QueryFullDsc", "Query Full")
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property QueryID_QueryFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QueryFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If QueryID_QueryFullDsc = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Display value for Locked for the QueryID_QueryLK record
    ''' returned by the QueryID_QueryLK property
    ''' </summary>
    ''' <value>The value of the Query record to select as the lookup value.</value>
    ''' <returns>The Locked value from the lookup record selected by the QueryID_QueryLK property.</returns>
    <VSEditor("tblQuery", "Locked")>
    Public ReadOnly Property QueryID_Locked As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim selectedLK As LKQueryViewModel = QueryID_QueryLK
            If selectedLK Is Nothing Then Return Nothing
            Return selectedLK.Locked
        End Get
    End Property
    Public ReadOnly Property QueryID_Locked_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("QueryID_Locked", Dsc) Then
                Dsc = EnsembleViewModel.GetTextString("Locked", "Locked")
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property QueryID_Locked_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_Locked")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Display value for QuerySQL for the QueryID_QueryLK record
    ''' returned by the QueryID_QueryLK property
    ''' </summary>
    ''' <value>The value of the Query record to select as the lookup value.</value>
    ''' <returns>The QuerySQL value from the lookup record selected by the QueryID_QueryLK property.</returns>
    <VSEditor("tblQuery", "QuerySQL", MaxLength:=10000)>
    Public ReadOnly Property QueryID_QuerySQL As String
        Get
            If Bootstrapper.isDesignMode Then Return "(QuerySQL Value)"
            Dim selectedLK As LKQueryViewModel = QueryID_QueryLK
            If selectedLK Is Nothing Then Return Nothing
            Return selectedLK.QuerySQL
        End Get
    End Property
    Public ReadOnly Property QueryID_QuerySQL_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("QueryID_QuerySQL", Dsc) Then
                Dsc = EnsembleViewModel.GetTextString("QuerySQL", "Query SQL")
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property QueryID_QuerySQL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_QuerySQL")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If QueryID_QuerySQL = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Display value for Archive for the QueryID_QueryLK record
    ''' returned by the QueryID_QueryLK property
    ''' </summary>
    ''' <value>The value of the Query record to select as the lookup value.</value>
    ''' <returns>The Archive value from the lookup record selected by the QueryID_QueryLK property.</returns>
    <VSEditor("tblQuery", "Archive")>
    Public ReadOnly Property QueryID_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim selectedLK As LKQueryViewModel = QueryID_QueryLK
            If selectedLK Is Nothing Then Return Nothing
            Return selectedLK.Archive
        End Get
    End Property
    Public ReadOnly Property QueryID_Archive_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("QueryID_Archive", Dsc) Then
                Dsc = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property QueryID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Design Mode"

    Public Shared ReadOnly Property QueryPredicateViewModel_DesignMode As QueryPredicateViewModel
        Get
            Dim sVM As QueryPredicateViewModel = New QueryPredicateViewModel(New QueryPredicateViewModelCollection, True)
            Dim sModel As QueryPredicateModel = New QueryPredicateModel
            sVM.ItemModelBase = sModel
            Return sVM
        End Get
    End Property

#End Region

#Region "Standard Sub Functions used across all CoreServerClasses"

    ''' <summary>
    ''' Get a Query Predicate record wholly by ID and assign the result to the current view model.
    ''' </summary>
    ''' <param name="ID">A guid identifying the item required.</param>
    ''' <returns>A ServerReplyContext defining the success or failure of the item lookup and,
    ''' if successful, assigns the item record to the current view model.</returns>
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function
    ''' <summary>
    ''' Get a Query Predicate record by ID and assign the result to the current view model.
    ''' </summary>
    ''' <returns>A ServerReplyContext defining the success or failure of the item lookup and,
    ''' if successful, assigns the item record to the current view model.</returns>
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        If Not UpdateRequired() Then
            Return New ServerReplyContext
        End If
        'Load the lookup table field data used in this model (as required)
        If ParentCollection Is Nothing Then LookupsLoaded = Await LoadLookups()
        BeforeGetItem()
        Dim svc As New QueryPredicateProxy
        Dim reply = Await svc.GetQueryPredicateAsync(ID, False)
        If reply.Success Then
            If reply.Model Is Nothing Then
                reply.ResultInformation = ""
                reply.Success = False
                reply.ErrorContext = New ErrorContext(String.Format("QueryPredicate with ID {0} not found", ID), "", "")
                Return reply.ToServerReplyContext
            End If
            ItemModel = reply.Model
            LoadLinkedTables()
            AfterGetItem()
            RaisePropertyChanged("")
            Modified = False
        End If
        Return reply.ToServerReplyContext
    End Function
    ''' <summary>
    ''' Save the current data.
    ''' </summary>
    ''' <returns>A ServerReplyContext defining the success or failure of the item save.</returns>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext = OKToSave()
        If reply.Success Then reply = Await BeforeUpdateUserCode()
        If reply.Success Then
            Dim svc As New QueryPredicateProxy
            reply = Await svc.UpdateQueryPredicateAsync(ItemModel, False)
            If reply.Success Then
                reply = Await AfterUpdateUserCode()
                If reply.Success Then
                    Modified = False
                    Await UpdateLKData(svc)
                End If
            End If
        End If
        Return reply
    End Function
    'These commands handle the linked lookup data table as a result of a save of this data
    Async Function UpdateLKData(QueryPredicateProxy As QueryPredicateProxy) As Task
        'The functions can handle local data caching, pushing data to the COM server, and/or
        'forwarding data to the sync server for devices that are offline.
        '-------------------------------------------------------------------------
        If ItemModel.WasAddedOrModified Then
            Dim syncModel As New syncQueryPredicateModel
            syncModel.QueryPredicateID = QueryPredicateID
            syncModel.QueryPredicateDsc = QueryPredicateDsc
            syncModel.QueryPredicate = QueryPredicate
            syncModel.QueryID = QueryID
            Await QueryPredicateProxy.UpdateQueryPredicateToSyncAsync(True, syncModel, False)
        ElseIf ItemModel.WasDeleted Then
            Await QueryPredicateProxy.DeleteQueryPredicateToSyncAsync(True, QueryPredicateID, False)
        End If
    End Function


#End Region

#Region "User Code - DO NOT EDIT CODE ABOVE as it may result in your code being undone"

    ''' <summary>
    ''' Get a Query lookup record by ID and assign the result to the current view model.
    ''' </summary>
    ''' <returns>A boolean true if the function succeeds or false if it does not.</returns>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If LookupsLoaded Then Return True
        LookupsLoaded = True
        'Get the QueryLK table lookup data
        Dim svc As New QueryProxy
        Dim reply = Await svc.QueryLookupAsync("", False).ConfigureAwait(False)
        Dim lkList As New List(Of LKQueryViewModel)
        If reply.Success Then
            For Each lk In reply.ModelList
                Dim item As New LKQueryViewModel
                item.LKQueryModel = lk
                lkList.Add(item)
            Next
            QueryLK = lkList
        Else
            QueryLK = New List(Of LKQueryViewModel)
        End If
        RaisePropertyChanged("AvailableQueryLK")
        RaisePropertyChanged("Query_DisplayName")
        RaisePropertyChanged("QueryID_DisplayName")
        Return True
    End Function

#End Region

End Class
