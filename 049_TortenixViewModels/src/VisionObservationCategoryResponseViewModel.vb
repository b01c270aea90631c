' Exposes one category-response record for editing, together with the labels, visibility and
' tooltips a form needs for each field. Each field getter reads ItemModel, falls back to the
' lookup view model when there is no model, and returns a fixed value in design mode. Each field
' setter writes the model, marks the model, this view model and, when attached, the parent
' collection as modified, and reports the old value to PropertyModified. The two lookup lists come
' from the parent collection when there is one, and otherwise from this instance's own fields,
' which LoadLookups fills. The item-lookup properties find the list entry whose ID equals the
' stored key and cache it, and read-only properties expose that entry's columns.
Imports System
Imports System.ComponentModel
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Core.Modules
Imports Tortenix.Core.Utilities
Imports Tortenix.Core.Enums
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports System.CodeDom.Compiler
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Collections
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Linq

Partial Public Class VisionObservationCategoryResponseViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Constructor "
    ''' <summary>
    ''' Creates a new viewmodel instance for a VisionObservationCategoryResponse
    ''' </summary>
    ''' <param name="ParentCollection">The parent collection under which this viewmodel is listed</param>
    ''' <param name="Attach">Automatically add this viewmodel instance to the parent 'vmList' collection?</param>
    Public Sub New(ByVal ParentCollection As VisionObservationCategoryResponseViewModelCollection, Attach As Boolean)
        ' ParentCollection is assigned before the Attach step because adding to vmList reads it.
        ' Attach True therefore needs a non-Nothing collection.
        MyBase.New()
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        If Attach = True Then Me.ParentCollection.vmList.Add(Me)
        ' Initialisation runs after the parent is wired, so the menu toolbar it defines is built
        ' on a fully attached instance.
        ViewModelInitialisation()
    End Sub
#End Region
    Private m_ParentCollection As VisionObservationCategoryResponseViewModelCollection
    Public Property ParentCollection As VisionObservationCategoryResponseViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(ByVal value As VisionObservationCategoryResponseViewModelCollection)
            ' Only a real change raises the notification and copies the collection into
            ' ParentListCollection, which keeps the base class's list reference in step with this
            ' typed one.
            If ChangePropertyValue(m_ParentCollection, value) Then
                RaisePropertyChanged("ParentCollection")
                Me.ParentListCollection = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gives a typed view of the base ItemModelBase, so both names refer to the same object. CType
    ''' raises an InvalidCastException if the base holds a model of another type.
    ''' </summary>
    Shadows Property ItemModel As VisionObservationCategoryResponseModel
        Get
            Return CType(ItemModelBase, VisionObservationCategoryResponseModel)
        End Get
        Set(value As VisionObservationCategoryResponseModel)
            ItemModelBase = value
        End Set
    End Property


#Region "Properties : VisionObservationCategoryResponseModel"

#Region "Property : VisionObservationCategoryResponse"

    ''' <summary>
    ''' The VSEditor attribute carries the table and column names that this field edits.
    ''' </summary>
    <VSEditor("tblVisionObservationCategoryResponse", "VisionObservationCategoryResponse")>
    Public Property VisionObservationCategoryResponse As Guid
        Get
            ' In design mode the getter returns a fixed value and never touches the model, so
            ' designers work without data.
            If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.VisionObservationCategoryResponse
            ElseIf LKVisionObservationCategoryResponseViewModel IsNot Nothing Then
                ' Without a model, the key comes from the lookup row's "ID" column; the other
                ' fields read columns of their own name. The final Nothing is converted by VB to
                ' the type's default value.
                Return LKVisionObservationCategoryResponseViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)

            ' Unlike the getter, the setter reads ItemModel without a check, so a model must be
            ' loaded before any field is assigned. The old value is captured first so
            ' PropertyModified receives the value from before the change.
            Dim oldValue As Guid = ItemModel.VisionObservationCategoryResponse
            If ChangePropertyValue(ItemModel.VisionObservationCategoryResponse, value, "VisionObservationCategoryResponse") = True Then RaisePropertyChanged("VisionObservationCategoryResponse")
            ' The model and the modified flags are marked even when the value is unchanged; only
            ' the change notification depends on ChangePropertyValue.
            ItemModel.MarkAsModified()

            'Mark the Parent Collection as modified
            If Me.Attached Then ParentCollection.Modified = True

            'Mark this ViewModel as modified
            Modified = True

            ' The final True argument and the old value are passed to the base PropertyModified
            ' hook after all flags are set.
            PropertyModified("VisionObservationCategoryResponse", oldValue, True)
        End Set
    End Property

    ReadOnly Property VisionObservationCategoryResponse_Label As String
        Get
            Dim Value As String = ""
            ' A True result from UserGetLabelDsc keeps the label it supplied; otherwise
            ' GetTextString is asked for the text under the field key, with the English default.
            If UserGetLabelDsc("VisionObservationCategoryResponse", Value) = False Then
                Value = GetTextString("VisionObservationCategoryResponse", "Vision Observation Category Response")
            End If
            Return Value
        End Get
    End Property

    ReadOnly Property VisionObservationCategoryResponse_Visible As Boolean
        Get
            ' NoChange hides the field, Visible shows it, and ShowIfNotDefault shows it in every
            ' view mode because both branches return True. Any other result falls through to
            ' False.
            Select Case UserCodeCheckVisibility("VisionObservationCategoryResponse")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoChange
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property VisionObservationCategoryResponse_ToolTip As String
        Get
            Dim Value As String = UserDefinedToolTip("VisionObservationCategoryResponse")
            ' Because VB compares a Nothing string as equal to "", a Nothing from
            ' UserDefinedToolTip also falls back to the default text.
            If Value = "" Then Value = "Enter VisionObservationCategoryResponse"
            Return Value
        End Get
    End Property


#End Region

#Region "Property : VisionObservationCategory"

    ''' <summary>
    ''' This key is what VisionObservationCategory_VisionObservationCategoryLK matches lookup
    ''' entries against.
    ''' </summary>
    <VSEditor("tblVisionObservationCategoryResponse", "VisionObservationCategory")>
    Public Property VisionObservationCategory As Guid
        Get
            If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.VisionObservationCategory
            ElseIf LKVisionObservationCategoryResponseViewModel IsNot Nothing Then
                Return LKVisionObservationCategoryResponseViewModel.GetValue(Of Guid)("VisionObservationCategory")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)

            Dim oldValue As Guid = ItemModel.VisionObservationCategory
            ' After a change here, the next read of the category item lookup finds that its cached
            ' entry's ID differs and searches the list again.
            If ChangePropertyValue(ItemModel.VisionObservationCategory, value, "VisionObservationCategory") = True Then RaisePropertyChanged("VisionObservationCategory")
            ItemModel.MarkAsModified()

            'Mark the Parent Collection as modified
            If Me.Attached Then ParentCollection.Modified = True

            'Mark this ViewModel as modified
            Modified = True

            ' Works as the key setter does: it marks the model and the modified flags and then
            ' reports the previous category key.
            PropertyModified("VisionObservationCategory", oldValue, True)
        End Set
    End Property

    ReadOnly Property VisionObservationCategory_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("VisionObservationCategory", Value) = False Then
                ' The category field has its own label key and default text, separate from the
                ' description label of the looked-up category.
                Value = GetTextString("VisionObservationCategory", "Vision Observation Category")
            End If
            Return Value
        End Get
    End Property

    ReadOnly Property VisionObservationCategory_Visible As Boolean
        Get
            ' Like the other plain fields, ShowIfNotDefault shows this field in every view mode.
            Select Case UserCodeCheckVisibility("VisionObservationCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoChange
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property VisionObservationCategory_ToolTip As String
        Get
            Dim Value As String = UserDefinedToolTip("VisionObservationCategory")
            If Value = "" Then Value = "Enter VisionObservationCategory"
            Return Value
        End Get
    End Property


#End Region

#Region "Property : VisionObservationSectionResponse"

    ''' <summary>
    ''' Nullable because a category response may have no section response; HasValue drives the
    ''' matching checkbox and visibility.
    ''' </summary>
    <VSEditor("tblVisionObservationCategoryResponse", "VisionObservationSectionResponse")>
    Public Property VisionObservationSectionResponse As Guid?
        Get
            ' Design mode returns a non-null value, so the checkbox appears ticked in the
            ' designer.
            If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.VisionObservationSectionResponse
            ElseIf LKVisionObservationCategoryResponseViewModel IsNot Nothing Then
                ' GetValue is asked for a nullable Guid, so a missing value in the lookup row can
                ' come back as no value.
                Return LKVisionObservationCategoryResponseViewModel.GetValue(Of Guid?)("VisionObservationSectionResponse")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)

            ' Assigning Nothing here clears the link; the checkbox setter uses this to untick.
            Dim oldValue As Guid? = ItemModel.VisionObservationSectionResponse
            If ChangePropertyValue(ItemModel.VisionObservationSectionResponse, value, "VisionObservationSectionResponse") = True Then RaisePropertyChanged("VisionObservationSectionResponse")
            ItemModel.MarkAsModified()

            'Mark the Parent Collection as modified
            If Me.Attached Then ParentCollection.Modified = True

            'Mark this ViewModel as modified
            Modified = True

            PropertyModified("VisionObservationSectionResponse", oldValue, True)
        End Set
    End Property

    ReadOnly Property VisionObservationSectionResponse_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("VisionObservationSectionResponse", Value) = False Then
                Value = GetTextString("VisionObservationSectionResponse", "Vision Observation Section Response")
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' Ties a checkbox to whether a section response is set. Unticking clears the key. Ticking
    ''' selects the first available entry, so with available entries [A, B] the key becomes A's ID.
    ''' </summary>
    Public Property VisionObservationSectionResponse_IsChecked As Boolean
        Get
            Return VisionObservationSectionResponse.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = VisionObservationSectionResponse.HasValue
            If value = False Then
                VisionObservationSectionResponse = Nothing
            Else
                ' Needs AvailableVisionObservationSectionResponseLK to return a list, which
                ' requires a loaded lookup list or a filter from GetAvailableLK. With an empty
                ' list only a message is shown and the key stays unset.
                If AvailableVisionObservationSectionResponseLK.Count = 0 Then
                    DisplayMessage("Select " & VisionObservationSectionResponse_Label, "No 'Vision Observation Section Responses' found. Please close this form and define at least one 'Vision Observation Section Response' in order to select this option")
                Else
                    ' Goes through the item-lookup setter, which writes the key through the
                    ' VisionObservationSectionResponse setter and so marks everything modified.
                    VisionObservationSectionResponse_VisionObservationSectionResponseLK = AvailableVisionObservationSectionResponseLK(0)
                    RaisePropertyChanged("VisionObservationSectionResponse_VisionObservationSectionResponseLK")
                End If
            End If
            ' Visibility is notified together with the checkbox, because in Create mode visibility
            ' depends on whether a key is set.
            RaisePropertyChanged("VisionObservationSectionResponse_IsChecked")
            RaisePropertyChanged("VisionObservationSectionResponse_Visible")
            ' The old checkbox state is reported even when the empty-list branch left the key
            ' unchanged.
            PropertyModified("VisionObservationSectionResponse_IsChecked", oldValue, True)
        End Set
    End Property

    ReadOnly Property VisionObservationSectionResponse_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationSectionResponse")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoChange
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' In Create mode an unset section response is hidden, so it only
                            ' appears once the checkbox has picked a value.
                            If VisionObservationSectionResponse.HasValue = False Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property VisionObservationSectionResponse_ToolTip As String
        Get
            Dim Value As String = UserDefinedToolTip("VisionObservationSectionResponse")
            If Value = "" Then Value = "Enter VisionObservationSectionResponse"
            Return Value
        End Get
    End Property


#End Region

#Region "Property : NoOfQuestionsAnswered"

    <VSEditor("tblVisionObservationCategoryResponse", "NoOfQuestionsAnswered")>
    Public Property NoOfQuestionsAnswered As Byte
        Get
            ' Design mode shows a count of 1; outside it the count comes from the model or,
            ' without one, from the lookup row.
            If Bootstrapper.isDesignMode = True Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.NoOfQuestionsAnswered
            ElseIf LKVisionObservationCategoryResponseViewModel IsNot Nothing Then
                Return LKVisionObservationCategoryResponseViewModel.GetValue(Of Byte)("NoOfQuestionsAnswered")
            Else
                ' For a Byte, Nothing becomes 0, so a view model with no data reports zero
                ' answered questions.
                Return Nothing
            End If
        End Get
        Set(value As Byte)

            Dim oldValue As Byte = ItemModel.NoOfQuestionsAnswered
            ' The value is a Byte, so it is limited to 0–255.
            If ChangePropertyValue(ItemModel.NoOfQuestionsAnswered, value, "NoOfQuestionsAnswered") = True Then RaisePropertyChanged("NoOfQuestionsAnswered")
            ItemModel.MarkAsModified()

            'Mark the Parent Collection as modified
            If Me.Attached Then ParentCollection.Modified = True

            'Mark this ViewModel as modified
            Modified = True

            PropertyModified("NoOfQuestionsAnswered", oldValue, True)
        End Set
    End Property

    ReadOnly Property NoOfQuestionsAnswered_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("NoOfQuestionsAnswered", Value) = False Then
                Value = GetTextString("NoOfQuestionsAnswered", "No Of Questions Answered")
            End If
            Return Value
        End Get
    End Property

    ReadOnly Property NoOfQuestionsAnswered_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoOfQuestionsAnswered")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoChange
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property NoOfQuestionsAnswered_ToolTip As String
        Get
            Dim Value As String = UserDefinedToolTip("NoOfQuestionsAnswered")
            If Value = "" Then Value = "Enter NoOfQuestionsAnswered"
            Return Value
        End Get
    End Property

#End Region

#Region "Property : FormWidth"

    ReadOnly Property FormWidth As Integer
        Get
            ' A positive width from UserGetFormWidth wins, and the hook is called again to return
            ' it. A zero or negative width falls back to 800.
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth()

            Return 800
        End Get
    End Property

#End Region

#Region "Property : FormHeight"

    ReadOnly Property FormHeight As Integer
        Get
            ' The same rule applies to height: a positive hook value wins, and otherwise the
            ' height is 320.
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight()

            Return 320
        End Get
    End Property

#End Region


#End Region


#Region " ViewModelInitialisation "

    ''' <summary>
    ''' Called from the constructor after the parent is set. The menu toolbar is built only at
    ''' runtime, so the designer can create instances without it.
    ''' </summary>
    Private Sub ViewModelInitialisation()

        SelectedTabIndex = 0
        ItemTypeDsc = "VisionObservationCategoryResponses"

        If Bootstrapper.isDesignMode = False Then
            DefineMenuToolBar()
        End If
    End Sub

#End Region


#Region "Load linked tables ViewModels"

    ''' <summary>
    ''' This record has no dependant tables, but GetItem still calls this method after setting the
    ''' model, so any that are added would load here.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()

    End Sub

#End Region

#Region "LKVisionObservationCategoryResponse"

#Region "LKVisionObservationCategoryResponse"

    Private Property vmLK As ObservableCollection(Of ILKVisionObservationCategoryResponseViewModel)
    ''' <summary>
    ''' A typed view of the base LKViewModel created in InitLookupViewModel; the field getters fall
    ''' back to it when ItemModel is Nothing.
    ''' </summary>
    Public ReadOnly Property LKVisionObservationCategoryResponseViewModel As LKVisionObservationCategoryResponseViewModel
        Get
            Return CType(LKViewModel, LKVisionObservationCategoryResponseViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Standalone instances return Nothing. Listed instances reach the record card through the
    ''' collection, which the item-lookup getters use to detect a parent category or section
    ''' response.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property

    ''' <summary>
    ''' Works like ParentRecordCardViewModel: it returns Nothing without a parent collection and
    ''' otherwise passes the collection's container through.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property


    ''' <summary>
    ''' Starts the lookup view model with a new, empty lookup model, so the field getters' fallback
    ''' reads that model's values until real data is assigned.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim newLKViewModel As LKVisionObservationCategoryResponseViewModel
        newLKViewModel = New LKVisionObservationCategoryResponseViewModel
        newLKViewModel.LKVisionObservationCategoryResponseModel = New LKVisionObservationCategoryResponseModel
        LKViewModel = newLKViewModel

    End Sub


#End Region

#End Region



#Region "LK VisionObservationCategory"



#Region "LK VisionObservationCategory : DataList"

    ''' <summary>
    ''' Reads the parent collection's list when there is one, so every listed row shares one list.
    ''' The setter only writes this instance's own field, and that field is read back only when
    ''' there is no parent.
    ''' </summary>
    Public Property VisionObservationCategoryLK As List(Of LKVisionObservationCategoryViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.VisionObservationCategoryLK
            Return m_VisionObservationCategoryLK
        End Get
        Set(value As List(Of LKVisionObservationCategoryViewModel))
            ' The notification is raised for the key property "VisionObservationCategory", not for
            ' the list, so bindings on the key re-read after the list changes.
            If ChangePropertyValue(m_VisionObservationCategoryLK, value) Then RaisePropertyChanged("VisionObservationCategory")
        End Set
    End Property
    Private m_VisionObservationCategoryLK As List(Of LKVisionObservationCategoryViewModel)

    Public ReadOnly Property AvailableVisionObservationCategoryLK As List(Of LKVisionObservationCategoryViewModel)
        Get
            ' A non-Nothing result from GetAvailableLK takes priority. Otherwise archived entries
            ' are dropped, so a list of three with one archived yields two, and with no list the
            ' result is Nothing.
            Dim FilteredList As IEnumerable(Of LKVisionObservationCategoryViewModel) = GetAvailableLK(Of LKVisionObservationCategoryViewModel)()
            If FilteredList IsNot Nothing Then Return FilteredList.ToList
            If VisionObservationCategoryLK Is Nothing Then Return Nothing
            Return VisionObservationCategoryLK.Where(Function(x) x.Archive = False).ToList
        End Get
    End Property


#End Region

#End Region
#Region "LK VisionObservationSectionResponse"



#Region "LK VisionObservationSectionResponse : DataList"

    Public Property VisionObservationSectionResponseLK As List(Of LKVisionObservationSectionResponseViewModel)
        Get
            ' Like the category list, this reads the parent's shared list when listed and this
            ' instance's field when standalone.
            If ParentCollection IsNot Nothing Then Return ParentCollection.VisionObservationSectionResponseLK
            Return m_VisionObservationSectionResponseLK
        End Get
        Set(value As List(Of LKVisionObservationSectionResponseViewModel))
            If ChangePropertyValue(m_VisionObservationSectionResponseLK, value) Then RaisePropertyChanged("VisionObservationSectionResponse")
        End Set
    End Property
    Private m_VisionObservationSectionResponseLK As List(Of LKVisionObservationSectionResponseViewModel)


    Public ReadOnly Property AvailableVisionObservationSectionResponseLK As List(Of LKVisionObservationSectionResponseViewModel)
        Get
            Dim FilteredList As IEnumerable(Of LKVisionObservationSectionResponseViewModel) = GetAvailableLK(Of LKVisionObservationSectionResponseViewModel)()
            If FilteredList IsNot Nothing Then Return FilteredList.ToList
            If VisionObservationSectionResponseLK Is Nothing Then Return Nothing
            ' Archived section responses are excluded unless GetAvailableLK supplies its own
            ' filtered list.
            Return VisionObservationSectionResponseLK.Where(Function(x) x.Archive = False).ToList
        End Get
    End Property


#End Region

#End Region


#Region "LK VisionObservationCategory : Item Look Up"

    ''' <summary>
    ''' Resolves the selected category entry. A parent record card that is exactly a
    ''' VisionObservationCategoryViewModel supplies its own lookup. A missing list gives Nothing.
    ''' Otherwise the cached entry is reused while its ID equals the key, and the list is searched
    ''' again when it does not.
    ''' </summary>
    Public Property VisionObservationCategory_VisionObservationCategoryLK As LKVisionObservationCategoryViewModel
        Get
            ' GetType Is compares exact types, so a subclass of VisionObservationCategoryViewModel
            ' as the parent takes the list-search path instead.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(VisionObservationCategoryViewModel) Then
                Return CType(ParentCollection.ParentRecordCardViewModel, VisionObservationCategoryViewModel).LKVisionObservationCategoryViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.VisionObservationCategoryLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso VisionObservationCategoryLK Is Nothing Then
                Return Nothing
            Else
                ' The search reads the same list the getter above chose: the parent's when listed
                ' and this instance's own when standalone. It stops at the first entry whose ID
                ' matches.
                If m_VisionObservationCategory_VisionObservationCategoryLK Is Nothing OrElse m_VisionObservationCategory_VisionObservationCategoryLK.ID <> VisionObservationCategory Then
                    If ParentCollection IsNot Nothing Then
                        For Each lk As LKVisionObservationCategoryViewModel In ParentCollection.VisionObservationCategoryLK
                            If lk.ID = VisionObservationCategory Then
                                m_VisionObservationCategory_VisionObservationCategoryLK = lk
                                Exit For
                            End If
                        Next
                    Else
                        For Each lk As LKVisionObservationCategoryViewModel In VisionObservationCategoryLK
                            If lk.ID = VisionObservationCategory Then
                                m_VisionObservationCategory_VisionObservationCategoryLK = lk
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_VisionObservationCategory_VisionObservationCategoryLK
            End If
        End Get
        Set(value As LKVisionObservationCategoryViewModel)
            ' Assigning Nothing only clears the cache and leaves the key unchanged. A non-Nothing
            ' entry with a different ID is written through the key setter, and then either the
            ' parent collection or this instance is marked modified.
            m_VisionObservationCategory_VisionObservationCategoryLK = value
            If m_VisionObservationCategory_VisionObservationCategoryLK IsNot Nothing AndAlso VisionObservationCategory <> m_VisionObservationCategory_VisionObservationCategoryLK.ID Then
                VisionObservationCategory = m_VisionObservationCategory_VisionObservationCategoryLK.ID
                If Me.Attached Then ParentCollection.Modified = True Else Modified = True
            End If
        End Set
    End Property
    Private m_VisionObservationCategory_VisionObservationCategoryLK As LKVisionObservationCategoryViewModel

    ReadOnly Property VisionObservationCategory_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Dim itemLK As LKVisionObservationCategoryViewModel = VisionObservationCategory_VisionObservationCategoryLK
            ' When no entry matches, every derived category column returns Nothing, which becomes
            ' 0 or False for the Byte, Guid and Boolean columns.
            If itemLK Is Nothing Then Return Nothing
            Return itemLK.DisplayName
        End Get
    End Property


    ''' <summary>
    ''' This and the following read-only properties only read the matched category entry; they
    ''' cannot be edited through this view model.
    ''' </summary>
    <VSEditor("tblVisionObservationCategory", "VisionObservationCategoryDsc", MaxLength:=100)>
    ReadOnly Property VisionObservationCategory_VisionObservationCategoryDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(VisionObservationCategoryDsc Value)"
            Dim itemLK As LKVisionObservationCategoryViewModel = VisionObservationCategory_VisionObservationCategoryLK
            If itemLK Is Nothing Then Return Nothing
            Return itemLK.VisionObservationCategoryDsc
        End Get
    End Property


    ReadOnly Property VisionObservationCategory_VisionObservationCategoryDsc_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("VisionObservationCategory_VisionObservationCategoryDsc", lbl) = False Then
                lbl = GetTextString("VisionObservationCategoryDsc", "Vision Observation Category")
            End If
            Return lbl
        End Get
    End Property

    ReadOnly Property VisionObservationCategory_VisionObservationCategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationCategory_VisionObservationCategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoChange : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' In Create mode an empty description is hidden; because VB treats
                            ' Nothing as "", a missing match hides it too.
                            If VisionObservationCategory_VisionObservationCategoryDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblVisionObservationCategory", "VisionObservationCategoryNo")>
    ReadOnly Property VisionObservationCategory_VisionObservationCategoryNo As Byte
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim itemLK As LKVisionObservationCategoryViewModel = VisionObservationCategory_VisionObservationCategoryLK
            If itemLK Is Nothing Then Return Nothing
            Return itemLK.VisionObservationCategoryNo
        End Get
    End Property


    ReadOnly Property VisionObservationCategory_VisionObservationCategoryNo_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("VisionObservationCategory_VisionObservationCategoryNo", lbl) = False Then
                lbl = GetTextString("VisionObservationCategoryNo", "Vision Observation Category No")
            End If
            Return lbl
        End Get
    End Property

    ReadOnly Property VisionObservationCategory_VisionObservationCategoryNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationCategory_VisionObservationCategoryNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoChange : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblVisionObservationCategory", "CategoryExplanation", MaxLength:=4000)>
    ReadOnly Property VisionObservationCategory_CategoryExplanation As String
        Get
            If Bootstrapper.isDesignMode Then Return "(CategoryExplanation Value)"
            Dim itemLK As LKVisionObservationCategoryViewModel = VisionObservationCategory_VisionObservationCategoryLK
            If itemLK Is Nothing Then Return Nothing
            Return itemLK.CategoryExplanation
        End Get
    End Property


    ReadOnly Property VisionObservationCategory_CategoryExplanation_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("VisionObservationCategory_CategoryExplanation", lbl) = False Then
                lbl = GetTextString("CategoryExplanation", "Category Explanation")
            End If
            Return lbl
        End Get
    End Property

    ReadOnly Property VisionObservationCategory_CategoryExplanation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationCategory_CategoryExplanation")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoChange : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' Like the description, the explanation is hidden in Create mode when
                            ' empty or when no category matches.
                            If VisionObservationCategory_CategoryExplanation = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblVisionObservationCategory", "NoOfQuestions")>
    ReadOnly Property VisionObservationCategory_NoOfQuestions As Byte
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim itemLK As LKVisionObservationCategoryViewModel = VisionObservationCategory_VisionObservationCategoryLK
            If itemLK Is Nothing Then Return Nothing
            Return itemLK.NoOfQuestions
        End Get
    End Property


    ReadOnly Property VisionObservationCategory_NoOfQuestions_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("VisionObservationCategory_NoOfQuestions", lbl) = False Then
                lbl = GetTextString("NoOfQuestions", "No Of Questions")
            End If
            Return lbl
        End Get
    End Property

    ReadOnly Property VisionObservationCategory_NoOfQuestions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationCategory_NoOfQuestions")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoChange : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblVisionObservationCategory", "VisionObservationSection")>
    ReadOnly Property VisionObservationCategory_VisionObservationSection As Guid
        Get
            ' Design mode returns a fixed section key for the looked-up category without resolving
            ' any entry.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim itemLK As LKVisionObservationCategoryViewModel = VisionObservationCategory_VisionObservationCategoryLK
            If itemLK Is Nothing Then Return Nothing
            Return itemLK.VisionObservationSection
        End Get
    End Property


    ReadOnly Property VisionObservationCategory_VisionObservationSection_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("VisionObservationCategory_VisionObservationSection", lbl) = False Then
                lbl = GetTextString("VisionObservationSection", "Vision Observation Section")
            End If
            Return lbl
        End Get
    End Property

    ReadOnly Property VisionObservationCategory_VisionObservationSection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationCategory_VisionObservationSection")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoChange : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblVisionObservationCategory", "Archive")>
    ReadOnly Property VisionObservationCategory_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim itemLK As LKVisionObservationCategoryViewModel = VisionObservationCategory_VisionObservationCategoryLK
            If itemLK Is Nothing Then Return Nothing
            ' With no matched category this reports False, so a missing lookup looks the same as a
            ' category that is not archived.
            Return itemLK.Archive
        End Get
    End Property


    ReadOnly Property VisionObservationCategory_Archive_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("VisionObservationCategory_Archive", lbl) = False Then
                lbl = GetTextString("Archive", "Archive")
            End If
            Return lbl
        End Get
    End Property

    ReadOnly Property VisionObservationCategory_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationCategory_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoChange : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "LK VisionObservationSectionResponse : Item Look Up"

    ''' <summary>
    ''' Returns Nothing when no section response is set, before any parent or list check. Otherwise
    ''' it follows the same order as the category item lookup.
    ''' </summary>
    Public Property VisionObservationSectionResponse_VisionObservationSectionResponseLK As LKVisionObservationSectionResponseViewModel
        Get
            If VisionObservationSectionResponse Is Nothing Then Return Nothing
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(VisionObservationSectionResponseViewModel) Then
                Return CType(ParentCollection.ParentRecordCardViewModel, VisionObservationSectionResponseViewModel).LKVisionObservationSectionResponseViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.VisionObservationSectionResponseLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso VisionObservationSectionResponseLK Is Nothing Then
                Return Nothing
            Else
                ' The key is known to have a value here, because the first line of the getter
                ' returned early when it was unset, so the comparison with the cached ID is
                ' defined.
                If m_VisionObservationSectionResponse_VisionObservationSectionResponseLK Is Nothing OrElse m_VisionObservationSectionResponse_VisionObservationSectionResponseLK.ID <> VisionObservationSectionResponse Then
                    If ParentCollection IsNot Nothing Then
                        For Each lk As LKVisionObservationSectionResponseViewModel In ParentCollection.VisionObservationSectionResponseLK
                            If lk.ID = VisionObservationSectionResponse Then
                                m_VisionObservationSectionResponse_VisionObservationSectionResponseLK = lk
                                Exit For
                            End If
                        Next
                    Else
                        For Each lk As LKVisionObservationSectionResponseViewModel In VisionObservationSectionResponseLK
                            If lk.ID = VisionObservationSectionResponse Then
                                m_VisionObservationSectionResponse_VisionObservationSectionResponseLK = lk
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_VisionObservationSectionResponse_VisionObservationSectionResponseLK
            End If
        End Get
        Set(value As LKVisionObservationSectionResponseViewModel)
            m_VisionObservationSectionResponse_VisionObservationSectionResponseLK = value
            ' For an unset nullable key, <> yields Nothing, which If treats as False. The explicit
            ' Is Nothing test is what lets a first selection write the key, as the checkbox setter
            ' relies on.
            If m_VisionObservationSectionResponse_VisionObservationSectionResponseLK IsNot Nothing AndAlso (VisionObservationSectionResponse <> m_VisionObservationSectionResponse_VisionObservationSectionResponseLK.ID OrElse VisionObservationSectionResponse Is Nothing) Then
                VisionObservationSectionResponse = m_VisionObservationSectionResponse_VisionObservationSectionResponseLK.ID
                ' As in the category item lookup, the parent collection is marked when attached,
                ' and otherwise this instance is marked.
                If Me.Attached Then ParentCollection.Modified = True Else Modified = True
            End If
        End Set
    End Property
    Private m_VisionObservationSectionResponse_VisionObservationSectionResponseLK As LKVisionObservationSectionResponseViewModel

    ReadOnly Property VisionObservationSectionResponse_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Dim itemLK As LKVisionObservationSectionResponseViewModel = VisionObservationSectionResponse_VisionObservationSectionResponseLK
            ' No selected or matching section response gives a Nothing display name, and the
            ' section-response columns below follow the same rule.
            If itemLK Is Nothing Then Return Nothing
            Return itemLK.DisplayName
        End Get
    End Property


    <VSEditor("tblVisionObservationSectionResponse", "VisionAssignmentItem")>
    ReadOnly Property VisionObservationSectionResponse_VisionAssignmentItem As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim itemLK As LKVisionObservationSectionResponseViewModel = VisionObservationSectionResponse_VisionObservationSectionResponseLK
            If itemLK Is Nothing Then Return Nothing
            ' A Guid column, so with no matched entry this returns the default Guid rather than
            ' Nothing.
            Return itemLK.VisionAssignmentItem
        End Get
    End Property


    ReadOnly Property VisionObservationSectionResponse_VisionAssignmentItem_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("VisionObservationSectionResponse_VisionAssignmentItem", lbl) = False Then
                lbl = GetTextString("VisionAssignmentItem", "Vision Assignment Item")
            End If
            Return lbl
        End Get
    End Property

    ReadOnly Property VisionObservationSectionResponse_VisionAssignmentItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationSectionResponse_VisionAssignmentItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoChange : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblVisionObservationSectionResponse", "VisionObservationSection")>
    ReadOnly Property VisionObservationSectionResponse_VisionObservationSection As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim itemLK As LKVisionObservationSectionResponseViewModel = VisionObservationSectionResponse_VisionObservationSectionResponseLK
            If itemLK Is Nothing Then Return Nothing
            ' This is the section recorded on the section response itself;
            ' VisionObservationCategory_VisionObservationSection reads the section from the
            ' category entry.
            Return itemLK.VisionObservationSection
        End Get
    End Property


    ReadOnly Property VisionObservationSectionResponse_VisionObservationSection_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("VisionObservationSectionResponse_VisionObservationSection", lbl) = False Then
                lbl = GetTextString("VisionObservationSection", "Vision Observation Section")
            End If
            Return lbl
        End Get
    End Property

    ReadOnly Property VisionObservationSectionResponse_VisionObservationSection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationSectionResponse_VisionObservationSection")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoChange : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblVisionObservationSectionResponse", "Target", MaxLength:=4000)>
    ReadOnly Property VisionObservationSectionResponse_Target As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Target Value)"
            Dim itemLK As LKVisionObservationSectionResponseViewModel = VisionObservationSectionResponse_VisionObservationSectionResponseLK
            If itemLK Is Nothing Then Return Nothing
            Return itemLK.Target
        End Get
    End Property


    ReadOnly Property VisionObservationSectionResponse_Target_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("VisionObservationSectionResponse_Target", lbl) = False Then
                lbl = GetTextString("Target", "Target")
            End If
            Return lbl
        End Get
    End Property

    ReadOnly Property VisionObservationSectionResponse_Target_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationSectionResponse_Target")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoChange : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' In Create mode the target is hidden while it is empty or no section
                            ' response is selected.
                            If VisionObservationSectionResponse_Target = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblVisionObservationSectionResponse", "CPD", MaxLength:=4000)>
    ReadOnly Property VisionObservationSectionResponse_CPD As String
        Get
            If Bootstrapper.isDesignMode Then Return "(CPD Value)"
            Dim itemLK As LKVisionObservationSectionResponseViewModel = VisionObservationSectionResponse_VisionObservationSectionResponseLK
            If itemLK Is Nothing Then Return Nothing
            Return itemLK.CPD
        End Get
    End Property


    ReadOnly Property VisionObservationSectionResponse_CPD_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("VisionObservationSectionResponse_CPD", lbl) = False Then
                lbl = GetTextString("CPD", "CPD")
            End If
            Return lbl
        End Get
    End Property

    ReadOnly Property VisionObservationSectionResponse_CPD_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationSectionResponse_CPD")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoChange : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' The CPD column follows the same Create-mode rule as Target: it is
                            ' hidden when empty or when no entry matches.
                            If VisionObservationSectionResponse_CPD = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "DesignMode - Blend Sample Data"

    ''' <summary>
    ''' Builds a sample for the designer that is attached to a new collection, so the constructor
    ''' adds it to that collection's vmList.
    ''' </summary>
    Public Shared ReadOnly Property VisionObservationCategoryResponseViewModel_DesignMode() As VisionObservationCategoryResponseViewModel
        Get
            'Return a populated ViewModel instance
            Dim vm As VisionObservationCategoryResponseViewModel = New VisionObservationCategoryResponseViewModel(New VisionObservationCategoryResponseViewModelCollection, True)
            Dim objModel As VisionObservationCategoryResponseModel = New VisionObservationCategoryResponseModel
            ' The model is assigned straight to ItemModelBase, which bypasses the field setters,
            ' so no modified flags or change hooks fire.
            vm.ItemModelBase = objModel
            Return vm
        End Get

    End Property

#End Region

End Class
