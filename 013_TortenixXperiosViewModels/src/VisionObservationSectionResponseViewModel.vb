' Backs one VisionObservationSectionResponse row with bindable properties: two editable text
' fields and three Guid fields, plus read-only attributes of the assignment item and observation
' section the row points to. Each field also has label, visibility and tooltip companions. Getters
' read the loaded ItemModel and fall back to the LK view model when no model is loaded. Setters
' write into ItemModel and push the modified flag up to the parent collection when the row is
' attached. GetItemAsync fetches the model through VisionObservationSectionResponseProxy, and
' SaveDataAsync writes it back through the same proxy type and then mirrors the row through its
' ToSync calls.
Imports System.Threading.Tasks

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Partial Public Class VisionObservationSectionResponseViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Contained Item Properties"

    ''' <summary>
    ''' Shadows the base member to give the parent list its concrete collection type, so this class
    ''' can reach VmList, Modified, RootViewModel and the shared lookup lists without casting.
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection As VisionObservationSectionResponseViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property
    ''' <summary>
    ''' ItemModelBase is expected to hold a VisionObservationSectionResponseModel, because this
    ''' property hands it out as that type. Nothing means no full row is loaded yet, which sends
    ''' every field getter to the LK fallback.
    ''' </summary>
    Public Overloads Property ItemModel As VisionObservationSectionResponseModel
        Get
            Return ItemModelBase
        End Get
        Set(value As VisionObservationSectionResponseModel)
            ItemModelBase = value
        End Set
    End Property


    ''' <summary>
    ''' The 4000 length lives only in this attribute; the setter below writes whatever length it is
    ''' given.
    ''' </summary>
    <VSEditor("tblVisionObservationSectionResponse", "CPD", MaxLength:=4000)>
    Public Property CPD As String
        Get
            ' Values are read from three sources in order: a fixed placeholder in design mode,
            ' then the full ItemModel, then the lighter LK view model, and Nothing when neither
            ' exists.
            If Bootstrapper.IsDesignMode Then Return "(CPD Value)"
            If Not ItemModel Is Nothing Then
                Return ItemModel.CPD
            ElseIf Not LKVisionObservationSectionResponseViewModel Is Nothing Then
                ' The LK view model is read by column name, so the key has to match the LK model's
                ' column exactly.
                Return LKVisionObservationSectionResponseViewModel.GetValue(Of String)("CPD")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored, so this property can't be cleared to Nothing through
            ' the setter; an empty string is still written. Writes are also dropped when no
            ' ItemModel is loaded, even if the LK fallback is supplying the displayed value.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            ' Captured before the change so PropertyModified receives the pre-edit value.
            Dim OrigValue As String = ItemModel.CPD
            ' Only the change notification depends on ChangePropertyValue's Boolean result. The
            ' model marking and both modified flags below run on every assignment that gets past
            ' the two guards, even when the new value equals the old one.
            If ChangePropertyValue(ItemModel.CPD, value, "CPD") Then RaisePropertyChanged("CPD")
            ItemModel.MarkAsModified()
            ' Only an attached row flags its collection; a detached row tracks its own Modified
            ' flag alone.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("CPD", OrigValue, True)
        End Set
    End Property


    ''' <summary>
    ''' UserGetLabelDsc fills Result by reference and returns True when user code supplies a label;
    ''' otherwise the language table is asked for the key with an English default.
    ''' </summary>
    Public ReadOnly Property CPD_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("CPD", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("CPD", "CPD")
        End Get
    End Property

    ''' <summary>
    ''' User code gets the first say. Hide and Show are final; Notspecified applies the built-in
    ''' rule; any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property CPD_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CPD")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Outside DetailView the field is always shown, so the empty check below only
                    ' hides empty fields in the detail view.
                    If ViewMode <> VisibilityModeEnum.DetailView Then Return True
                    'CPD                
                    If CPD = "" Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same precedence as the label: a non-empty user tooltip wins. An empty or Nothing result
    ''' falls back to the language key formed as the field name plus "_ToolTip".
    ''' </summary>
    Public ReadOnly Property CPD_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("CPD")
            If Result = "" Then Result = XperiosLanguage.GetLanguageString("CPD_ToolTip", "Enter CPD")
            Return Result
        End Get
    End Property


    <VSEditor("tblVisionObservationSectionResponse", "Target", MaxLength:=4000)>
    Public Property Target As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Target Value)"
            If Not ItemModel Is Nothing Then
                Return ItemModel.Target
            ElseIf Not LKVisionObservationSectionResponseViewModel Is Nothing Then
                Return LKVisionObservationSectionResponseViewModel.GetValue(Of String)("Target")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Same guards as CPD: Nothing is ignored and nothing is written without a loaded
            ' ItemModel.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OrigValue As String = ItemModel.Target
            If ChangePropertyValue(ItemModel.Target, value, "Target") Then RaisePropertyChanged("Target")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Target", OrigValue, True)
        End Set
    End Property


    Public ReadOnly Property Target_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Target", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Target", "Target")
        End Get
    End Property

    Public ReadOnly Property Target_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Target")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> VisibilityModeEnum.DetailView Then Return True
                    'Target                
                    If Target = "" Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Target_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("Target")
            If Result = "" Then Result = XperiosLanguage.GetLanguageString("Target_ToolTip", "Enter Target")
            Return Result
        End Get
    End Property


    ''' <summary>
    ''' The Guid fields follow the string pattern, except Guid is a value type, so the setter has no
    ''' Nothing guard.
    ''' </summary>
    <VSEditor("tblVisionObservationSectionResponse", "VisionAssignmentItem")>
    Public Property VisionAssignmentItem As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not ItemModel Is Nothing Then
                Return ItemModel.VisionAssignmentItem
            ElseIf Not LKVisionObservationSectionResponseViewModel Is Nothing Then
                Return LKVisionObservationSectionResponseViewModel.GetValue(Of Guid)("VisionAssignmentItem")
            Else
                ' Return Nothing from a Guid property yields Guid.Empty, so callers can't tell "no
                ' row loaded" from an empty key by value alone.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim OrigValue As Guid = ItemModel.VisionAssignmentItem
            ' Besides the field itself, the paired lookup-attribute property is announced so
            ' bindings of the looked-up assignment item columns re-read after the key changes.
            If ChangePropertyValue(ItemModel.VisionAssignmentItem, value, "VisionAssignmentItem") Then
                RaisePropertyChanged("VisionAssignmentItem")
                RaisePropertyChanged("VisionAssignmentItem_VisionAssignmentItemLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("VisionAssignmentItem", OrigValue, True)
        End Set
    End Property


    Public ReadOnly Property VisionAssignmentItem_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("VisionAssignmentItem", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("VisionAssignmentItem", "Vision Assignment Item")
        End Get
    End Property

    ''' <summary>
    ''' Key fields carry no emptiness rule: when user code leaves it unspecified, they are visible
    ''' in every view mode.
    ''' </summary>
    Public ReadOnly Property VisionAssignmentItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionAssignmentItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> VisibilityModeEnum.DetailView Then Return True
                    'VisionAssignmentItem                
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VisionAssignmentItem_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("VisionAssignmentItem")
            If Result = "" Then Result = XperiosLanguage.GetLanguageString("VisionAssignmentItem_ToolTip", "Enter Vision Assignment Item")
            Return Result
        End Get
    End Property


    ''' <summary>
    ''' The same pattern as VisionAssignmentItem, pointing at the observation section lookup.
    ''' </summary>
    <VSEditor("tblVisionObservationSectionResponse", "VisionObservationSection")>
    Public Property VisionObservationSection As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not ItemModel Is Nothing Then
                Return ItemModel.VisionObservationSection
            ElseIf Not LKVisionObservationSectionResponseViewModel Is Nothing Then
                Return LKVisionObservationSectionResponseViewModel.GetValue(Of Guid)("VisionObservationSection")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim OrigValue As Guid = ItemModel.VisionObservationSection
            ' This notification pair makes the VisionObservationSection_* attribute properties
            ' below re-read against the newly chosen section.
            If ChangePropertyValue(ItemModel.VisionObservationSection, value, "VisionObservationSection") Then
                RaisePropertyChanged("VisionObservationSection")
                RaisePropertyChanged("VisionObservationSection_VisionObservationSectionLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("VisionObservationSection", OrigValue, True)
        End Set
    End Property


    Public ReadOnly Property VisionObservationSection_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("VisionObservationSection", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("VisionObservationSection", "Vision Observation Section")
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationSection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> VisibilityModeEnum.DetailView Then Return True
                    'VisionObservationSection                
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("VisionObservationSection")
            If Result = "" Then Result = XperiosLanguage.GetLanguageString("VisionObservationSection_ToolTip", "Enter Vision Observation Section")
            Return Result
        End Get
    End Property


    ''' <summary>
    ''' The row's own key. GetItemAsync(IncludeDependantsMask) and UpdateLKDataAsync both read it
    ''' through this property.
    ''' </summary>
    <VSEditor("tblVisionObservationSectionResponse", "VisionObservationSectionResponse")>
    Public Property VisionObservationSectionResponse As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not ItemModel Is Nothing Then
                Return ItemModel.VisionObservationSectionResponse
            ElseIf Not LKVisionObservationSectionResponseViewModel Is Nothing Then
                ' Unlike the other fields, the LK key here is "ID", not the property name, so an
                ' item built only from an LK row can still find its key and load itself.
                Return LKVisionObservationSectionResponseViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim OrigValue As Guid = ItemModel.VisionObservationSectionResponse
            ' This key change raises only its own notification, since no lookup-attribute group
            ' depends on it.
            If ChangePropertyValue(ItemModel.VisionObservationSectionResponse, value, "VisionObservationSectionResponse") Then RaisePropertyChanged("VisionObservationSectionResponse")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("VisionObservationSectionResponse", OrigValue, True)
        End Set
    End Property


    Public ReadOnly Property VisionObservationSectionResponse_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("VisionObservationSectionResponse", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("VisionObservationSectionResponse", "Vision Observation Section Response")
        End Get
    End Property

    Public ReadOnly Property VisionObservationSectionResponse_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationSectionResponse")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> VisibilityModeEnum.DetailView Then Return True
                    'VisionObservationSectionResponse                
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VisionObservationSectionResponse_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("VisionObservationSectionResponse")
            If Result = "" Then Result = XperiosLanguage.GetLanguageString("VisionObservationSectionResponse_ToolTip", "Enter Vision Observation Section Response")
            Return Result
        End Get
    End Property


#End Region

#Region "LK View Model Properties"

    ''' <summary>
    ''' Typed view of the base LKViewModel. It is the fallback source for every field getter when
    ''' ItemModel is Nothing.
    ''' </summary>
    Public ReadOnly Property LKVisionObservationSectionResponseViewModel As LKVisionObservationSectionResponseViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' A standalone row (no parent collection) has no root; otherwise the root is whatever the
    ''' collection reports.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

    ''' <summary>
    ''' ParentCollection may be Nothing only when Attach is False. With Attach True it is
    ''' dereferenced to add this row to VmList, so a Nothing parent would throw
    ''' NullReferenceException.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As VisionObservationSectionResponseViewModelCollection,
                   ByVal Attach As Boolean,
                   ByVal ItemModel As Core.IBaseModel,
                   Optional ByVal LKViewModel As ILKBaseViewModel = Nothing,
                   Optional ByVal ComplexViewModel As Boolean = False)
        MyBase.New()
        ' All state is assigned before the row joins VmList and before InitialiseViewModel runs,
        ' so any code reached from there already sees the parent, model and LK view model.
        Me.ParentListCollection = ParentCollection
        ' The null-conditional lets a detached row with no collection still be built, leaving
        ' ParentViewModel as Nothing.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Attaching registers the row in the parent's VmList; that is also what lets setters flag
        ' ParentCollection.Modified.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ItemTypeDsc = "VisionObservationSectionResponses"
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Supplies an LK view model around a new, empty LK model, so the LK fallback in the field
    ''' getters has an object to read.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        LKViewModel = New LKVisionObservationSectionResponseViewModel With {.LKVisionObservationSectionResponseModel = New LKVisionObservationSectionResponseModel()}
    End Sub


#Region "Lookups"

    ''' <summary>
    ''' With a parent collection, every row reads the collection's single shared list. Only a
    ''' standalone row uses its private field.
    ''' </summary>
    Public Property VisionAssignmentItemLK As List(Of LKVisionAssignmentItemViewModel)
        Get
            If Not ParentCollection Is Nothing Then Return ParentCollection.VisionAssignmentItemLK
            Return m_VisionAssignmentItemLK
        End Get
        Set(value As List(Of LKVisionAssignmentItemViewModel))
            ' The setter writes only the private field. While a parent collection exists the
            ' getter keeps returning the collection's list, so a value assigned here is seen only
            ' by standalone rows. The key's change notification is raised so a bound selector
            ' re-resolves against the new list.
            If ChangePropertyValue(m_VisionAssignmentItemLK, value, "") Then RaisePropertyChanged("VisionAssignmentItem")
        End Set
    End Property
    Private m_VisionAssignmentItemLK As List(Of LKVisionAssignmentItemViewModel)

    ''' <summary>
    ''' The list offered for selection. A non-Nothing result from GetAvailableLK takes priority and
    ''' is copied into a new List. Otherwise the full lookup list is passed through FilterLookup
    ''' under the field name. If no lookup list exists at all, the result is Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableVisionAssignmentItemLK As List(Of LKVisionAssignmentItemViewModel)
        Get
            Dim Filtered = GetAvailableLK(Of LKVisionAssignmentItemViewModel)()
            If Not Filtered Is Nothing Then Return Filtered.ToList()
            Return If(Not VisionAssignmentItemLK Is Nothing,
                   FilterLookup(Of LKVisionAssignmentItemViewModel)("VisionAssignmentItem", VisionAssignmentItemLK), Nothing)
        End Get
    End Property
    ''' <summary>
    ''' Same sharing rule as VisionAssignmentItemLK: the parent collection's list wins over the
    ''' private field.
    ''' </summary>
    Public Property VisionObservationSectionLK As List(Of LKVisionObservationSectionViewModel)
        Get
            If Not ParentCollection Is Nothing Then Return ParentCollection.VisionObservationSectionLK
            Return m_VisionObservationSectionLK
        End Get
        Set(value As List(Of LKVisionObservationSectionViewModel))
            ' As with the assignment item list, an assigned value only reaches the getter for a
            ' standalone row.
            If ChangePropertyValue(m_VisionObservationSectionLK, value, "") Then RaisePropertyChanged("VisionObservationSection")
        End Set
    End Property
    Private m_VisionObservationSectionLK As List(Of LKVisionObservationSectionViewModel)

    ''' <summary>
    ''' Selection list for the section key, chosen by the same precedence as
    ''' AvailableVisionAssignmentItemLK.
    ''' </summary>
    Public ReadOnly Property AvailableVisionObservationSectionLK As List(Of LKVisionObservationSectionViewModel)
        Get
            Dim Filtered = GetAvailableLK(Of LKVisionObservationSectionViewModel)()
            If Not Filtered Is Nothing Then Return Filtered.ToList()
            Return If(Not VisionObservationSectionLK Is Nothing,
                   FilterLookup(Of LKVisionObservationSectionViewModel)("VisionObservationSection", VisionObservationSectionLK), Nothing)
        End Get
    End Property

#End Region

#Region "Lookup Attributes"

    Private m_VisionAssignmentItem_VisionAssignmentItemLK As LKVisionAssignmentItemViewModel
    Private m_VisionObservationSection_VisionObservationSectionLK As LKVisionObservationSectionViewModel

    ''' <summary>
    ''' Lookup attributes are read-only projections of the assignment item row that matches the
    ''' current key. Without a matched row they return the type's default: Guid.Empty, False,
    ''' Nothing or an empty Date?.
    ''' </summary>
    <VSEditor("tblVisionAssignmentItem", "VisionAssignment")>
    Public ReadOnly Property VisionAssignmentItem_VisionAssignment As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Guarding on the lookup row keeps these attributes from throwing while lookups are
            ' still loading or the key matches nothing.
            If Me.VisionAssignmentItem_VisionAssignmentItemLK Is Nothing Then Return Nothing
            Return Me.VisionAssignmentItem_VisionAssignmentItemLK.VisionAssignment
        End Get
    End Property

    Public ReadOnly Property VisionAssignmentItem_VisionAssignment_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("VisionAssignmentItem_VisionAssignment", Result) Then Return Result
            ' The user override is keyed by the prefixed property name, but the language fallback
            ' uses the bare column name, so attributes of different lookups that share a column
            ' share one translation.
            Return XperiosLanguage.GetLanguageString("VisionAssignment", "Vision Assignment")
        End Get
    End Property

    Public ReadOnly Property VisionAssignmentItem_VisionAssignment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionAssignmentItem_VisionAssignment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> VisibilityModeEnum.DetailView Then Return True
                    'VisionAssignmentItem_VisionAssignment                
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Another projection of the matched assignment item row, with the same guard and Guid.Empty
    ''' default.
    ''' </summary>
    <VSEditor("tblVisionAssignmentItem", "VisionWorkflowItem")>
    Public ReadOnly Property VisionAssignmentItem_VisionWorkflowItem As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.VisionAssignmentItem_VisionAssignmentItemLK Is Nothing Then Return Nothing
            Return Me.VisionAssignmentItem_VisionAssignmentItemLK.VisionWorkflowItem
        End Get
    End Property

    Public ReadOnly Property VisionAssignmentItem_VisionWorkflowItem_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("VisionAssignmentItem_VisionWorkflowItem", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("VisionWorkflowItem", "Vision Workflow Item")
        End Get
    End Property

    Public ReadOnly Property VisionAssignmentItem_VisionWorkflowItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionAssignmentItem_VisionWorkflowItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> VisibilityModeEnum.DetailView Then Return True
                    'VisionAssignmentItem_VisionWorkflowItem                
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Read-only text from the matched assignment item row, with a larger MaxLength than the row's
    ''' own text fields.
    ''' </summary>
    <VSEditor("tblVisionAssignmentItem", "TortenixFormXML", MaxLength:=10000)>
    Public ReadOnly Property VisionAssignmentItem_TortenixFormXML As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TortenixFormXML Value)"
            If Me.VisionAssignmentItem_VisionAssignmentItemLK Is Nothing Then Return Nothing
            Return Me.VisionAssignmentItem_VisionAssignmentItemLK.TortenixFormXML
        End Get
    End Property

    ''' <summary>
    ''' User code may supply the display text; otherwise the raw XML is passed through
    ''' CoreFunctions.FormatXMLContent, including when no lookup row matched and the value is
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property VisionAssignmentItem_TortenixFormXML_Formatted As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("VisionAssignmentItem_TortenixFormXML", Result) Then Return Result
            Return CoreFunctions.FormatXMLContent(VisionAssignmentItem_TortenixFormXML)
        End Get
    End Property

    Public ReadOnly Property VisionAssignmentItem_TortenixFormXML_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("VisionAssignmentItem_TortenixFormXML", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("TortenixFormXML", "Tortenix Form XML")
        End Get
    End Property

    Public ReadOnly Property VisionAssignmentItem_TortenixFormXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionAssignmentItem_TortenixFormXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> VisibilityModeEnum.DetailView Then Return True
                    'VisionAssignmentItem_TortenixFormXML                
                    If VisionAssignmentItem_TortenixFormXML = "" Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' String projection of the matched assignment item row, hidden in the detail view when empty.
    ''' </summary>
    <VSEditor("tblVisionAssignmentItem", "Venue", MaxLength:=100)>
    Public ReadOnly Property VisionAssignmentItem_Venue As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Venue Value)"
            If Me.VisionAssignmentItem_VisionAssignmentItemLK Is Nothing Then Return Nothing
            Return Me.VisionAssignmentItem_VisionAssignmentItemLK.Venue
        End Get
    End Property

    Public ReadOnly Property VisionAssignmentItem_Venue_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("VisionAssignmentItem_Venue", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Venue", "Venue")
        End Get
    End Property

    Public ReadOnly Property VisionAssignmentItem_Venue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionAssignmentItem_Venue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> VisibilityModeEnum.DetailView Then Return True
                    'VisionAssignmentItem_Venue                
                    If VisionAssignmentItem_Venue = "" Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    <VSEditor("tblVisionAssignmentItem", "Complete")>
    Public ReadOnly Property VisionAssignmentItem_Complete As Boolean
        Get
            ' In design mode, Return Nothing for a Boolean yields False, as the inline note
            ' reflects.
            If Bootstrapper.IsDesignMode Then Return Nothing 'No default value for "Complete"
            ' With no matched lookup row this returns False, the same value as a genuinely
            ' incomplete item.
            If Me.VisionAssignmentItem_VisionAssignmentItemLK Is Nothing Then Return Nothing
            Return Me.VisionAssignmentItem_VisionAssignmentItemLK.Complete
        End Get
    End Property

    Public ReadOnly Property VisionAssignmentItem_Complete_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("VisionAssignmentItem_Complete", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Complete", "Complete")
        End Get
    End Property

    Public ReadOnly Property VisionAssignmentItem_Complete_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionAssignmentItem_Complete")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> VisibilityModeEnum.DetailView Then Return True
                    'VisionAssignmentItem_Complete                
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Nullable, so "no lookup row" and "no date stored" both come through as an empty value rather
    ''' than a default date.
    ''' </summary>
    <VSEditor("tblVisionAssignmentItem", "AssignmentDate")>
    Public ReadOnly Property VisionAssignmentItem_AssignmentDate As Date?
        Get
            ' A fixed placeholder date shown only in the designer.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If Me.VisionAssignmentItem_VisionAssignmentItemLK Is Nothing Then Return Nothing
            Return Me.VisionAssignmentItem_VisionAssignmentItemLK.AssignmentDate
        End Get
    End Property

    ''' <summary>
    ''' An empty string is returned when there is no date, so bindings never see Nothing here.
    ''' </summary>
    Public ReadOnly Property VisionAssignmentItem_AssignmentDate_Formatted As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("VisionAssignmentItem_AssignmentDate", Result) Then Return Result
            ' Uses the UI culture for the month name: a date on day 5 of the third month gives
            ' "05-", that culture's abbreviated month name, then "-" and the last two digits of
            ' the year.
            If VisionAssignmentItem_AssignmentDate.HasValue Then Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", VisionAssignmentItem_AssignmentDate)
            Return Result
        End Get
    End Property

    Public ReadOnly Property VisionAssignmentItem_AssignmentDate_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("VisionAssignmentItem_AssignmentDate", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("AssignmentDate", "Assignment Date")
        End Get
    End Property

    Public ReadOnly Property VisionAssignmentItem_AssignmentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionAssignmentItem_AssignmentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> VisibilityModeEnum.DetailView Then Return True
                    'VisionAssignmentItem_AssignmentDate                
                    If VisionAssignmentItem_AssignmentDate Is Nothing Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


#Region "End Of Child Lookup Code"

#End Region ' End of child lookup code

#End Region ' Lookup Attributes

#Region "Lookup Navigation Attributes"


#Region "Child Lookup Attributes"


#Region "End Of Child Lookup Attributes"

#End Region ' End of child lookup attributes

#End Region ' Child lookup attributes

#End Region ' Lookup Navigation Attributes


    ''' <summary>
    ''' The observation section projections mirror the assignment item ones but read the matched
    ''' section lookup row.
    ''' </summary>
    <VSEditor("tblVisionObservationSection", "VisionObservationSectionDsc", MaxLength:=100)>
    Public ReadOnly Property VisionObservationSection_VisionObservationSectionDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(VisionObservationSectionDsc Value)"
            If Me.VisionObservationSection_VisionObservationSectionLK Is Nothing Then Return Nothing
            Return Me.VisionObservationSection_VisionObservationSectionLK.VisionObservationSectionDsc
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_VisionObservationSectionDsc_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("VisionObservationSection_VisionObservationSectionDsc", Result) Then Return Result
            ' The default English text matches the VisionObservationSection key label, so both
            ' show the same caption unless a translation or user label differs.
            Return XperiosLanguage.GetLanguageString("VisionObservationSectionDsc", "Vision Observation Section")
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_VisionObservationSectionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationSection_VisionObservationSectionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> VisibilityModeEnum.DetailView Then Return True
                    'VisionObservationSection_VisionObservationSectionDsc                
                    If VisionObservationSection_VisionObservationSectionDsc = "" Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Byte-typed: with no matched section row the result is 0, while design mode shows 1.
    ''' </summary>
    <VSEditor("tblVisionObservationSection", "VisionObservationSectionNo")>
    Public ReadOnly Property VisionObservationSection_VisionObservationSectionNo As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1 'No default value for "VisionObservationSectionNo"
            ' Return Nothing for a Byte yields 0.
            If Me.VisionObservationSection_VisionObservationSectionLK Is Nothing Then Return Nothing
            Return Me.VisionObservationSection_VisionObservationSectionLK.VisionObservationSectionNo
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_VisionObservationSectionNo_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("VisionObservationSection_VisionObservationSectionNo", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("VisionObservationSectionNo", "Vision Observation Section No")
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_VisionObservationSectionNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationSection_VisionObservationSectionNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> VisibilityModeEnum.DetailView Then Return True
                    'VisionObservationSection_VisionObservationSectionNo                
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Guid of the observation that the matched section belongs to; Guid.Empty when no section row
    ''' matches.
    ''' </summary>
    <VSEditor("tblVisionObservationSection", "VisionObservation")>
    Public ReadOnly Property VisionObservationSection_VisionObservation As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.VisionObservationSection_VisionObservationSectionLK Is Nothing Then Return Nothing
            Return Me.VisionObservationSection_VisionObservationSectionLK.VisionObservation
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_VisionObservation_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("VisionObservationSection_VisionObservation", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("VisionObservation", "Vision Observation")
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_VisionObservation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationSection_VisionObservation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> VisibilityModeEnum.DetailView Then Return True
                    'VisionObservationSection_VisionObservation                
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Hidden in the detail view when empty, like the other text attributes.
    ''' </summary>
    <VSEditor("tblVisionObservationSection", "SectionExplanation", MaxLength:=4000)>
    Public ReadOnly Property VisionObservationSection_SectionExplanation As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SectionExplanation Value)"
            If Me.VisionObservationSection_VisionObservationSectionLK Is Nothing Then Return Nothing
            Return Me.VisionObservationSection_VisionObservationSectionLK.SectionExplanation
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_SectionExplanation_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("VisionObservationSection_SectionExplanation", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("SectionExplanation", "Section Explanation")
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_SectionExplanation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationSection_SectionExplanation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> VisibilityModeEnum.DetailView Then Return True
                    'VisionObservationSection_SectionExplanation                
                    If VisionObservationSection_SectionExplanation = "" Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Stored text limited to seven characters by the attribute; the code here returns it as-is
    ''' without checking its form.
    ''' </summary>
    <VSEditor("tblVisionObservationSection", "ColourHex", MaxLength:=7)>
    Public ReadOnly Property VisionObservationSection_ColourHex As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ColourHex Value)"
            If Me.VisionObservationSection_VisionObservationSectionLK Is Nothing Then Return Nothing
            Return Me.VisionObservationSection_VisionObservationSectionLK.ColourHex
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_ColourHex_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("VisionObservationSection_ColourHex", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("ColourHex", "Colour Hex")
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_ColourHex_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationSection_ColourHex")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> VisibilityModeEnum.DetailView Then Return True
                    'VisionObservationSection_ColourHex                
                    If VisionObservationSection_ColourHex = "" Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


#Region "End Of Child Lookup Code"

#End Region ' End of child lookup code

    ''' <summary>
    ''' The Archive attribute has only label and visibility companions in this class, following the
    ''' same override-then-language order as the others.
    ''' </summary>
    Public ReadOnly Property VisionObservationSection_Archive_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("VisionObservationSection_Archive", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ''' <summary>
    ''' With no user rule, this attribute is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property VisionObservationSection_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationSection_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> VisibilityModeEnum.DetailView Then Return True
                    'VisionObservationSection_Archive                
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region ' LK View Model Properties

#Region "Load Data Methods"

    ''' <summary>
    ''' Fetches only when no model is present; otherwise it returns a fresh ServerReplyContext
    ''' without calling the server.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If Not ItemModel Is Nothing Then Return New ServerReplyContext()
        ' With ItemModel Nothing, GetItemAsync reads the key through
        ' VisionObservationSectionResponse, which falls back to the LK "ID" value, or to
        ' Guid.Empty when there is no LK view model.
        Return Await GetItemAsync(0)
    End Function

    ''' <summary>
    ''' Keyless overload: it loads by this row's current key and forwards the dependants mask.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await GetItemAsync(VisionObservationSectionResponse, IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Load sequence: store the mask, skip if no update is required, load lookups when standalone,
    ''' run BeforeGetItem, fetch the model, load linked tables, run the after-get step, then clear
    ''' Modified. Any failing step returns its result immediately, leaving later steps unrun.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stored on the instance before anything else, so the update check and the later steps can
        ' see the requested mask.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, the method returns a new ServerReplyContext and leaves the
        ' current model and flags untouched.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext()
        ' Rows inside a collection read lookups from the collection, so only a standalone row
        ' loads its own lists here.
        If ParentCollection Is Nothing Then
            ' LoadLookupsAsync always returns True, so this marks lookups loaded even when both
            ' server calls failed and produced empty lists.
            If Not LookupsLoaded Then LookupsLoaded = Await LoadLookupsAsync()
        End If
        ' Retrieve the entire object.
        BeforeGetItem()

        ' Every call builds a new proxy with the instance's UseMaster setting.
        Dim Results = Await New VisionObservationSectionResponseProxy(UseMaster, False).GetVisionObservationSectionResponseModelAsync(ID)
        ' A transport or server failure is passed on unchanged, and ItemModel keeps its previous
        ' value.
        If Not Results.Success Then Return Results.ToServerReplyContext()
        ' A successful call that finds no row is turned into a failure, so callers can rely on
        ' Success meaning a model was loaded.
        If Results.Model Is Nothing Then
            Results.ResultInformation = ""
            Results.Success = False
            Results.ErrorContext = New ErrorContext(($"VisionObservationSectionResponse with ID {ID} not found"), "", "")
            Return Results.ToServerReplyContext()
        End If
        ' Assigning through ItemModel switches every field getter from the LK fallback to this
        ' model.
        Me.ItemModel = Results.Model

        ' LoadLinkedTablesAsync returns an empty ServerReplyContext, so with no linked tables this
        ' step passes straight through.
        Dim Result1 = Await LoadLinkedTablesAsync()
        If Not Result1.Success Then Return Result1

        Result1 = Await AfterGetItemAsync()
        If Not Result1.Success Then Return Result1
        ' Cleared last, so that nothing set during loading leaves a freshly fetched row flagged as
        ' modified.
        Modified = False
        Return Results.ToServerReplyContext()

    End Function

    ''' <summary>
    ''' Has no linked tables to fetch and returns a new ServerReplyContext.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Override that gives GetItemAsync's linked-table step a new ServerReplyContext to check.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

#End Region ' Load Methods

#Region "Synchronisation Methods"

    ''' <summary>
    ''' Save chain: user before-update code, the proxy update, user after-update code, then clearing
    ''' Modified and mirroring to sync. Each step runs only if the previous one succeeded, and the
    ''' first failing result is the one returned.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim Results As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        If Results.Success Then
            ' The same proxy instance is passed to UpdateLKDataAsync, so the sync calls use the
            ' same UseMaster setting as the update.
            Dim DBProxy As New VisionObservationSectionResponseProxy(UseMaster, False)
            ' The whole ItemModel is sent, not only the fields changed since loading.
            Results = Await DBProxy.UpdateVisionObservationSectionResponseModelAsync(Me.ItemModel)
            If Results.Success Then Results = Await AfterUpdateUserCodeAsync()
            If Results.Success Then
                ' Modified is cleared only after both the update and the after-update user code
                ' succeed.
                Modified = False
                ' UpdateLKDataAsync returns a plain Task, so its server replies don't affect
                ' Results.
                Await UpdateLKDataAsync(DBProxy)
            End If
        End If
        ' The result reflects only the user-code steps and the main update.
        Return Results
    End Function


    ''' <summary>
    ''' Requires a loaded ItemModel, since its flags are read without a guard. An added or modified
    ''' row is sent as an update, a deleted row as a delete by key, and a row with neither flag
    ''' sends nothing.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal VisionObservationSectionResponseProxy As VisionObservationSectionResponseProxy) As Task
        ' The add-or-modify check comes first, so a model reporting both that and WasDeleted is
        ' sent as an update, not a delete.
        If ItemModel.WasAddedOrModified Then
            ' A fresh model carrying only the five row columns, read through the properties; with
            ' ItemModel loaded they return its values, so this is a copy of the current row.
            Dim LKModel As New VisionObservationSectionResponseModel With {
               .VisionObservationSectionResponse = VisionObservationSectionResponse,
               .VisionAssignmentItem = VisionAssignmentItem,
               .VisionObservationSection = VisionObservationSection,
               .Target = Target,
               .CPD = CPD
           }
            Dim SaveResult As ServerReplyContext = Await VisionObservationSectionResponseProxy.UpdateVisionObservationSectionResponseToSyncAsync(True, LKModel)
        ElseIf ItemModel.WasDeleted Then
            ' Only the key is needed to remove the mirrored row.
            Dim DeleteResult As ServerReplyContext = Await VisionObservationSectionResponseProxy.DeleteVisionObservationSectionResponseToSyncAsync(True, VisionObservationSectionResponse)
        End If
    End Function

#End Region ' Synchronisation Methods

#Region "Lookup Data"

#Region "Lookup Retreival Methods"

    ''' <summary>
    ''' Loads both lookup lists once per instance. LookupsLoaded is set before the first await, so a
    ''' second call arriving while the first is still loading skips the server calls. A failed call
    ''' leaves an empty list, and it is not retried later.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Not LookupsLoaded Then
            LookupsLoaded = True

            ' ConfigureAwait(False) means the code after this await, including the property-change
            ' notifications, may continue on a thread other than the caller's.
            Dim VisionAssignmentItemLoadResult = Await New VisionAssignmentItemProxy(UseMaster, False).VisionAssignmentItemLookupAsync("").ConfigureAwait(False)
            Dim VisionAssignmentItemList As New List(Of LKVisionAssignmentItemViewModel)
            ' Each LK model is wrapped in its own LK view model so the lists can be bound and
            ' filtered like the rest of the lookups.
            If VisionAssignmentItemLoadResult.Success Then
                For Each LKModel As LKVisionAssignmentItemModel In VisionAssignmentItemLoadResult.ModelList
                    VisionAssignmentItemList.Add(New LKVisionAssignmentItemViewModel With {.LKVisionAssignmentItemModel = LKModel})
                Next
                VisionAssignmentItemLK = VisionAssignmentItemList
            Else
                ' An empty list rather than Nothing, so AvailableVisionAssignmentItemLK still runs
                ' FilterLookup instead of returning Nothing.
                VisionAssignmentItemLK = New List(Of LKVisionAssignmentItemViewModel)
            End If
            ' The filtered list is derived from the list just set, so it is announced separately
            ' for bindings to pick it up.
            RaisePropertyChanged("AvailableVisionAssignmentItemLK")
            RaisePropertyChanged("VisionAssignmentItem_DisplayName")

            ' Same load-wrap-assign steps for the section lookup; a failure again leaves an empty
            ' list.
            Dim VisionObservationSectionLoadResult = Await New VisionObservationSectionProxy(UseMaster, False).VisionObservationSectionLookupAsync("").ConfigureAwait(False)
            Dim VisionObservationSectionList As New List(Of LKVisionObservationSectionViewModel)
            If VisionObservationSectionLoadResult.Success Then
                For Each LKModel As LKVisionObservationSectionModel In VisionObservationSectionLoadResult.ModelList
                    VisionObservationSectionList.Add(New LKVisionObservationSectionViewModel With {.LKVisionObservationSectionModel = LKModel})
                Next
                VisionObservationSectionLK = VisionObservationSectionList
            Else
                VisionObservationSectionLK = New List(Of LKVisionObservationSectionViewModel)
            End If
            RaisePropertyChanged("AvailableVisionObservationSectionLK")
            RaisePropertyChanged("VisionObservationSection_DisplayName")
        End If

        ' Runs on every call, including calls that skipped loading because lookups were already
        ' marked loaded.
        Await LoadLookupsCompletedAsync()

        ' Always True, whatever the server calls returned.
        Return True
    End Function

#Region "Load Lookup Methods"

#End Region ' Load Lookup Methods

#Region "Child Lookup Retrieval Methods"


#End Region ' Child Lookup Retrieval Methods

#End Region ' Lookup Retreival Methods

#Region "Lookup Synchronisation Methods"


#End Region ' Lookup Synchronisation Methods


#End Region ' Lookup Data

End Class
