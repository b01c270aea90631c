' Record-card view model for one form record, exposing its ID, description and CSS fields over a
' TortenixFormModel and falling back to the lookup view model when no ItemModel is loaded. Each
' field has label, visibility and tooltip companions that ask user-code hooks first and use fixed
' defaults otherwise. GetItem fetches the record through TortenixFormProxy, then LoadLinkedTables
' fills the dependant item collection that DefineDependantViewModels created. Toolbar keys from
' DefineMenuToolBar reach ProcessCommandAsync, which adds, deletes, reorders and previews items
' while GetNewSequenceNo and Resequence keep item numbers contiguous. Save pushes changes to the
' server, then sends sync copies and refreshes lookup lists through UpdateLKData; the CSS text is
' read lazily by an async call on first access.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.Dates
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>
''' Record card for one form. It wraps a TortenixFormModel, keeps the form's items as a dependant
''' collection, and adds toolbar commands to add, delete, reorder and preview items.
''' </summary>
Public Class TortenixFormViewModel
  Inherits RecordCardBaseViewModel(Of Models.TortenixFormModel)

#Region "BaseModel Fields"
  ''' <summary>
  ''' The getter tries sources in a fixed order: the design-time value, then the loaded ItemModel,
  ''' then the lookup view model's "ID" value, so a card holding only lookup data still reports its
  ''' key. The setter writes into ItemModel, so an ItemModel must already be assigned.
  ''' PropertyModified runs with the prior value whether or not ChangePropertyValue reported a
  ''' change.
  ''' </summary>
  <VSEditor("tblTortenixForm", "TortenixForm")>
  Public Property TortenixForm As Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.TortenixForm
      ElseIf LKTortenixFormViewModel IsNot Nothing Then
        Return LKTortenixFormViewModel.GetValue(Of Guid)("ID")
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid)
      Dim strInitialValue As Guid = ItemModel.TortenixForm
      If ChangePropertyValue(ItemModel.TortenixForm, value, "TortenixForm") Then
        RaisePropertyChanged("TortenixForm")
      End If
      PropertyModified("TortenixForm", strInitialValue, True)
    End Set
  End Property
  ''' <summary>
  ''' UserGetLabelDsc may supply a user label through its ByRef argument; only when it returns False
  ''' does the caption come from EnsembleViewModel.GetTextString with this key and a default text.
  ''' </summary>
  Public ReadOnly Property TortenixForm_Label As String
    Get
      Dim strLabelName As String = ""
      If Not UserGetLabelDsc("TortenixForm", strLabelName) Then strLabelName = EnsembleViewModel.GetTextString("TortenixForm", "Tortenix Form")
      Return strLabelName
    End Get
  End Property
  ''' <summary>
  ''' UserCodeCheckVisibility decides first. Only an Uncertain answer reaches the view-mode check,
  ''' and any enum value not listed hides the field. For this field an Uncertain answer yields True
  ''' in every view mode.
  ''' </summary>
  Public ReadOnly Property TortenixForm_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TortenixForm")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Uncertain
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal_View Then
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' A tooltip from UserDefinedToolTip wins; an empty string falls back to a fixed prompt.
  ''' </summary>
  Public ReadOnly Property TortenixForm_ToolTip As String
    Get
      Dim strToolTip As String = UserDefinedToolTip("TortenixForm")
      If strToolTip = "" Then strToolTip = "Enter TortenixForm"
      Return strToolTip
    End Get
  End Property

  ''' <summary>
  ''' The getter uses the same source order as TortenixForm and reads "TortenixFormDsc" from the
  ''' lookup model. The setter ignores Nothing, so assigning Nothing leaves both the stored value
  ''' and the modified state as they were. The 100-character limit is declared on the editor
  ''' attribute; the setter itself does not check length.
  ''' </summary>
  <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
  Public Property TortenixFormDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(TortenixFormDsc Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.TortenixFormDsc
      ElseIf LKTortenixFormViewModel IsNot Nothing Then
        Return LKTortenixFormViewModel.GetValue(Of String)("TortenixFormDsc")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim strInitialValue As String = ItemModel.TortenixFormDsc
        If ChangePropertyValue(ItemModel.TortenixFormDsc, value, "TortenixFormDsc") Then
          RaisePropertyChanged("TortenixFormDsc")
        End If
        PropertyModified("TortenixFormDsc", strInitialValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property TortenixFormDsc_Label As String
    Get
      Dim strLabelName As String = ""
      If Not UserGetLabelDsc("TortenixFormDsc", strLabelName) Then strLabelName = EnsembleViewModel.GetTextString("TortenixFormDsc", "Tortenix Form")
      Return strLabelName
    End Get
  End Property
  ''' <summary>
  ''' In Normal_View an Uncertain answer hides an empty description. Because VB's string "=" treats
  ''' Nothing as equal to "", a description of Nothing is hidden too. In any other view mode the
  ''' field is shown.
  ''' </summary>
  Public ReadOnly Property TortenixFormDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TortenixFormDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Uncertain
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal_View Then
            If TortenixFormDsc = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property TortenixFormDsc_ToolTip As String
    Get
      Dim strToolTip As String = UserDefinedToolTip("TortenixFormDsc")
      If strToolTip = "" Then strToolTip = "Enter TortenixFormDsc"
      Return strToolTip
    End Get
  End Property

  ''' <summary>
  ''' The CSS text is loaded lazily. For a record that is not in the Added state, the first get
  ''' starts ReadTortenixFormCSS unless the _Read flag says it is loaded or the _Reading flag says a
  ''' read is in flight. The getter returns the current, possibly unfilled, value at once, and the
  ''' async read raises change notifications later. Added records skip the server read.
  ''' </summary>
  <VSEditor("tblTortenixForm", "TortenixFormCSS", MaxLength:=10000)>
  Public Property TortenixFormCSS As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(TortenixFormCSS Value)"
      ElseIf ItemModel IsNot Nothing Then
        If (Not ItemModel.ObjectState = ObjectStateEnum.Added) AndAlso (Not ItemModel.TortenixFormCSS_Read) AndAlso (Not ItemModel.TortenixFormCSS_Reading) Then
          ReadTortenixFormCSS()
        End If
        Return ItemModel.TortenixFormCSS
      ElseIf LKTortenixFormViewModel IsNot Nothing Then
        Return LKTortenixFormViewModel.GetValue(Of String)("TortenixFormCSS")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim strInitialValue As String = ItemModel.TortenixFormCSS
        If ChangePropertyValue(ItemModel.TortenixFormCSS, value, "TortenixFormCSS") Then
          RaisePropertyChanged("TortenixFormCSS")
        End If
        ' The CSS field carries its own modified flag. It is set on every non-Nothing assignment,
        ' even when ChangePropertyValue saw no change.
        ItemModel.TortenixFormCSS_Modified = True
        PropertyModified("TortenixFormCSS", strInitialValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property TortenixFormCSS_Label As String
    Get
      Dim strLabelName As String = ""
      If Not UserGetLabelDsc("TortenixFormCSS", strLabelName) Then strLabelName = EnsembleViewModel.GetTextString("TortenixFormCSS", "Tortenix Form CSS")
      Return strLabelName
    End Get
  End Property
  Public ReadOnly Property TortenixFormCSS_Visible As Boolean
    Get
      ' This follows the same rule as the description: in Normal_View an Uncertain answer hides an
      ' empty or Nothing CSS value.
      Select Case UserCodeCheckVisibility("TortenixFormCSS")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Uncertain
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal_View Then
            ' Reading TortenixFormCSS here can start the lazy server read.
            If TortenixFormCSS = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property TortenixFormCSS_ToolTip As String
    Get
      Dim strToolTip As String = UserDefinedToolTip("TortenixFormCSS")
      If strToolTip = "" Then strToolTip = "Enter TortenixFormCSS"
      Return strToolTip
    End Get
  End Property
#End Region

#Region "Synonym Properties"
  ''' <summary>
  ''' The abbreviation is resolved in this order: "AB" at design time, then GetAbbrv, then the
  ''' lookup model's AbbrvDsc. Only when there is no lookup model is an abbreviation built from
  ''' DisplayName.
  ''' </summary>
  Public ReadOnly Property AbbrvDsc As String
    Get
      If Bootstrapper.isDesignMode Then Return "AB"
      Dim strAbbrvDsc As String = GetAbbrv()
      If strAbbrvDsc = "" Then
        If LKViewModel Is Nothing Then
          strAbbrvDsc = CoreFunctions.GetAbbreviation(DisplayName)
        Else
          strAbbrvDsc = LKViewModel.AbbrvDsc
        End If
      End If
      Return strAbbrvDsc
    End Get
  End Property
  ''' <summary>
  ''' GetDisplayName wins when it returns text. Otherwise, without a lookup model, the description
  ''' is used, and a blank description on an added record becomes "Adding New Record". For example,
  ''' a new record with no description shows "Adding New Record", while a loaded record with no
  ''' description shows "". Save uses this text in its progress message.
  ''' </summary>
  Public ReadOnly Property DisplayName As String
    Get
      Dim strDisplayName As String = GetDisplayName()
      If strDisplayName = "" Then
        If LKViewModel Is Nothing Then
          strDisplayName = CoreFunctions.IIf(TortenixFormDsc Is Nothing, "", TortenixFormDsc)
          If strDisplayName = "" Then
            If ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then strDisplayName = "Adding New Record"
          End If
        Else
          strDisplayName = LKViewModel.DisplayName
        End If
      End If
      Return strDisplayName
    End Get
  End Property
#End Region

#Region "LinkedTables Collections"
  ''' <summary>
  ''' DefineDependantViewModels creates this collection and LoadLinkedTables fills it from
  ''' ItemModel.TortenixFormItemModels. The item commands, the sequence helpers and Save all work
  ''' through its vmFilteredList.
  ''' </summary>
  Property TortenixFormItemViewModelCollection As TortenixFormItemViewModelCollection
#End Region

#Region "Current Collection Item Properties"
  ''' <summary>
  ''' A change notification is raised only when ChangePropertyValue reports that the new value
  ''' differs from the stored one.
  ''' </summary>
  Property CurrentTortenixFormItemViewModel As TortenixFormItemViewModel
    Get
      Return m_CurrentTortenixFormItemViewModel
    End Get
    Set(value As TortenixFormItemViewModel)
      If ChangePropertyValue(m_CurrentTortenixFormItemViewModel, value, "") Then
        RaisePropertyChanged("CurrentTortenixFormItemViewModel")
      End If
    End Set
  End Property
  Private m_CurrentTortenixFormItemViewModel As TortenixFormItemViewModel
#End Region

#Region "Form Dimensions"
  ''' <summary>
  ''' A positive size from the user hooks wins, and each hook is called twice when it supplies one.
  ''' Zero or a negative value falls back to the default of 800 wide by 320 high.
  ''' </summary>
  Public ReadOnly Property FormWidth As Integer
    Get
      If UserGetFormWidth() > 0 Then Return UserGetFormWidth() Else Return 800
    End Get
  End Property
  Public ReadOnly Property FormHeight As Integer
    Get
      If UserGetFormHeight() > 0 Then Return UserGetFormHeight() Else Return 320
    End Get
  End Property
#End Region

#Region "Lookup Table"
  Private Property vmLK As ObservableCollection(Of ILKTortenixFormViewModel)
  ''' <summary>
  ''' This typed view of the base LKViewModel is what the field getters read when no ItemModel is
  ''' loaded.
  ''' </summary>
  Public ReadOnly Property LKTortenixFormViewModel As LKTortenixFormViewModel
    Get
      Return LKViewModel
    End Get
  End Property
#End Region

#Region "Constructor"
  Sub New()

  End Sub
  ''' <summary>
  ''' When no explicit ViewModel is passed, the parent record card also serves as the parent view
  ''' model.
  ''' </summary>
  Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel,
          ParentContainerViewModel As IContainerViewModel,
          Optional ByVal ViewModel As ICommonViewModel = Nothing)
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
    If ViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ViewModel
    End If
  End Sub

#End Region

#Region "Child ViewModel Definitions"
  Public Overrides Sub DefineDependantViewModels()
    ' The collection is built with this card as parent. The handler makes additions and removals
    ' in vmList reach LinkedTable_CollectionChanged.
    TortenixFormItemViewModelCollection = New TortenixFormItemViewModelCollection(Me, ParentContainerViewModel, Me, True)
    AddHandler TortenixFormItemViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged
  End Sub
#End Region

#Region "Lookup Values"
  ''' <summary>
  ''' The only lookup setup is to empty the item collection, and the result is always True.
  ''' </summary>
  Protected Overrides Function SetLookupValues() As Boolean
    Dim bolAccepted As Boolean = True
    TortenixFormItemViewModelCollection.ClearCollection()
    Return bolAccepted
  End Function
#End Region

#Region "LinkedTables Lists"
  Protected Overrides Sub ClearDependencyLists()
    TortenixFormItemViewModelCollection.ClearCollection()
  End Sub
  Protected Overrides Sub LoadLinkedTables()
    ' Loading is skipped when DefineDependantViewModels has not yet created the collection.
    ' GetItem calls this right after assigning the fetched ItemModel, so the items come from the
    ' new model.
    If TortenixFormItemViewModelCollection IsNot Nothing Then TortenixFormItemViewModelCollection.LoadDependantList(ItemModel.TortenixFormItemModels)
  End Sub
#End Region

#Region "Collection Model List"
  ''' <summary>
  ''' The item model is created by ItemModel.AddTortenixFormItem before the collection wraps it in a
  ''' view model, so the model's item list and the view-model list receive the same item. The card
  ''' is then flagged as modified.
  ''' </summary>
  Public Function AddTortenixFormItem() As TortenixFormItemViewModel
    Dim TortenixFormItemModel As Tortenix.Xperios.Models.TortenixFormItemModel = ItemModel.AddTortenixFormItem()
    Dim TortenixFormItemViewModel As TortenixFormItemViewModel = TortenixFormItemViewModelCollection.Add(TortenixFormItemModel)
    Modified = True
    Return TortenixFormItemViewModel
  End Function
#End Region

#Region "Set RecordID"
  Public Overrides Sub SetRecordID(ID As Guid)
    ' Routing the ID through the TortenixForm setter records it through ChangePropertyValue and
    ' PropertyModified like any other edit.
    TortenixForm = ID
  End Sub
#End Region

#Region "DesignMode"
  ''' <summary>
  ''' Builds a card and lookup view model over empty models for the designer. The field getters
  ''' return placeholders while Bootstrapper.isDesignMode is set.
  ''' </summary>
  Public Shared ReadOnly Property TortenixFormViewModel_DesignMode As TortenixFormViewModel
    Get
      Dim TortenixFormViewModelDesign As TortenixFormViewModel = New TortenixFormViewModel
      Dim ItemModel As Models.TortenixFormModel = New Models.TortenixFormModel
      TortenixFormViewModelDesign.ItemModel = ItemModel
      Dim LKTortenixFormModel As Models.LKTortenixFormModel = New Models.LKTortenixFormModel
      Dim LKTortenixFormViewModel As Tortenix.ViewModels.LKTortenixFormViewModel = New Tortenix.ViewModels.LKTortenixFormViewModel
      LKTortenixFormViewModel.LKTortenixFormModel = LKTortenixFormModel
      TortenixFormViewModelDesign.LKViewModel = LKTortenixFormViewModel
      Return TortenixFormViewModelDesign
    End Get
  End Property
#End Region

#Region "BeforeGetItem"
  Public Overrides Sub BeforeGetItem()
    ' GetItem stores the caller's mask and then calls this, so every fetch uses mask 1. For
    ' example, GetItem(id, 0) still requests the server with a mask of 1.
    IncludeDependantsMask = 1
  End Sub
#End Region

#Region "Menu ToolBar"
  ''' <summary>
  ''' Base items come first, then a separator, four item-editing buttons, a second separator and
  ''' Preview. Each button's visibility is deferred to ShowToolBarTool with its own key. These keys
  ''' match the command names handled in ProcessCommandAsync, so a key must change in both places
  ''' together.
  ''' </summary>
  Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
    MyBase.DefineMenuToolBar()

    ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep1", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})

#Region "AddItem"
    ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AddItem",
                                           .ToolBarToolTip = Language.GetLanguageString("AddItemtoForm_ToolTip", "Add Item to Form"),
                                           .ButtonPath = "M1.5599976,19.225006L13.84201,19.225006 13.787018,19.369003C13.364014,20.522003 13.132996,21.766998 13.132996,23.065002 13.132996,24.363007 13.364014,25.608002 13.787018,26.761002L13.84201,26.904999 1.5599976,26.904999C0.69900513,26.904999,0,26.205002,0,25.345001L0,20.783005C0,19.923004,0.69900513,19.225006,1.5599976,19.225006z M22.575012,17.796997L22.575012,21.979004 18.393005,21.979004 18.393005,24.630005 22.575012,24.630005 22.575012,28.811996 25.226013,28.811996 25.226013,24.630005 29.40802,24.630005 29.40802,21.979004 25.226013,21.979004 25.226013,17.796997z M23.894012,14.957993C28.371002,14.957993 32,18.585999 32,23.065002 32,27.539001 28.371002,31.169998 23.894012,31.169998 19.416992,31.169998 15.787994,27.539001 15.787994,23.065002 15.787994,18.585999 19.416992,14.957993 23.894012,14.957993z M1.5599976,9.5269928L23.382019,9.5269928C24.243011,9.5269928,24.94101,10.225006,24.94101,11.085007L24.94101,12.354004 24.720001,12.335007C24.446991,12.313995 24.171997,12.302994 23.894012,12.302994 20.186005,12.302994 16.908997,14.188995 14.973999,17.052002L14.876007,17.203995 1.5599976,17.203995C0.69900513,17.203995,0,16.505997,0,15.645004L0,11.085007C0,10.225006,0.69900513,9.5269928,1.5599976,9.5269928z M4.5920105,2.0679932C3.6170044,2.0679932 2.821991,2.8619995 2.821991,3.8379974 2.821991,4.8159943 3.6170044,5.6080017 4.5920105,5.6080017 5.5679932,5.6080017 6.3619995,4.8159943 6.3619995,3.8379974 6.3619995,2.8619995 5.5679932,2.0679932 4.5920105,2.0679932z M1.5599976,0L23.382019,0C24.243011,0,24.94101,0.69799805,24.94101,1.5579987L24.94101,6.1199951C24.94101,6.9819946,24.243011,7.6779938,23.382019,7.6779938L1.5599976,7.6779938C0.69900513,7.6779938,0,6.9819946,0,6.1199951L0,1.5579987C0,0.69799805,0.69900513,0,1.5599976,0z",
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddItem")})
#End Region

#Region "DeleteItem"
    ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "DeleteItem",
                                           .ToolBarToolTip = Language.GetLanguageString("DeleteItemfromForm_ToolTip", "Delete Item from Form"),
                                           .ButtonPath = "M1.5599976,19.225006L13.84198,19.225006 13.786987,19.367996C13.363953,20.522003 13.132996,21.766998 13.132996,23.065002 13.132996,24.363007 13.363953,25.608002 13.786987,26.761002L13.84198,26.904999 1.5599976,26.904999C0.69897461,26.904999,0,26.205002,0,25.345001L0,20.783005C0,19.923004,0.69897461,19.225006,1.5599976,19.225006z M20.942993,18.473007L19.06897,20.348007 22.026001,23.304993 19.06897,26.261993 20.942993,28.136002 23.901001,25.179001 26.857971,28.136002 28.731995,26.261993 25.774963,23.304993 28.731995,20.348007 26.857971,18.473007 23.901001,21.429993z M23.893982,14.957993C28.370972,14.957993 32,18.585999 32,23.065002 32,27.539001 28.370972,31.169998 23.893982,31.169998 19.416992,31.169998 15.787964,27.539001 15.787964,23.065002 15.787964,18.585999 19.416992,14.957993 23.893982,14.957993z M1.5599976,9.5269928L23.381958,9.5269928C24.242981,9.5269928,24.940979,10.225006,24.940979,11.085007L24.940979,12.354004 24.720947,12.334C24.447998,12.313004 24.171997,12.302994 23.893982,12.302994 20.185974,12.302994 16.908997,14.188995 14.973999,17.052002L14.875977,17.205002 1.5599976,17.205002C0.69897461,17.205002,0,16.507004,0,15.645004L0,11.085007C0,10.225006,0.69897461,9.5269928,1.5599976,9.5269928z M4.59198,2.0679932C3.6170044,2.0679932 2.8219604,2.8619995 2.8219604,3.8379974 2.8219604,4.8150024 3.6170044,5.6069946 4.59198,5.6069946 5.5679932,5.6069946 6.3619995,4.8150024 6.3619995,3.8379974 6.3619995,2.8619995 5.5679932,2.0679932 4.59198,2.0679932z M1.5599976,0L23.381958,0C24.242981,0,24.940979,0.69799805,24.940979,1.5579987L24.940979,6.1199951C24.940979,6.9810028,24.242981,7.6779938,23.381958,7.6779938L1.5599976,7.6779938C0.69897461,7.6779938,0,6.9810028,0,6.1199951L0,1.5579987C0,0.69799805,0.69897461,0,1.5599976,0z",
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("DeleteItem")})
#End Region

#Region "MoveUpItem"
    ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "MoveUp",
                                           .ToolBarToolTip = Language.GetLanguageString("MoveItemup_ToolTip", "Move Item up"),
                                           .ButtonPath = "M13.002003,0L25.984006,13.004019 24.565005,14.420021 13.823991,3.6604153 13.823991,31.999021 11.818991,31.999021 11.818991,4.0220598 1.4180002,14.441021 0,13.025019z",
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("MoveUp")})
#End Region

#Region "MoveDownItem"
    ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "MoveDown",
                                           .ToolBarToolTip = Language.GetLanguageString("MoveItemDown_ToolTip", "Move Item Down"),
                                           .ButtonPath = "M11.652001,0L13.656996,0 13.656996,28.51996 24.635992,17.523012 26.054999,18.940003 13.017001,31.999013 0,18.960999 1.4190069,17.544008 11.652001,27.793765z",
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("MoveDown")})
#End Region

    ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep2", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
#Region "Preview"
    ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Preview",
                                           .ToolBarToolTip = Language.GetLanguageString("PreviewForm_ToolTip", "Preview Form"),
                                           .ButtonPath = "M22.000006,26.000015L29.000006,26.000015 29.000006,27.000015 22.000006,27.000015z M22.000006,24.000015L29.000006,24.000015 29.000006,25.000015 22.000006,25.000015z M22.000006,22.000015L29.000006,22.000015 29.000006,23.000015 22.000006,23.000015z M15.000005,22.000015L15.000005,27.000015 20.000006,27.000015 20.000006,22.000015z M14.500005,21.000015L20.500006,21.000015C20.776005,21.000015,21.000006,21.223015,21.000006,21.500015L21.000006,27.500015C21.000006,27.776014,20.776005,28.000015,20.500006,28.000015L14.500005,28.000015C14.223005,28.000015,14.000005,27.776014,14.000005,27.500015L14.000005,21.500015C14.000005,21.223015,14.223005,21.000015,14.500005,21.000015z M12.000005,19.000015L12.000005,30 30,30 30,19.000015z M12.000005,7.0000148L12.000005,17.000015 30,17.000015 30,7.0000148z M2,7.0000148L2,30 10.000005,30 10.000005,7.0000148z M2,2L2,5.0000148 30,5.0000148 30,2z M1,0L31,0C31.552002,0,32,0.44702148,32,1L32,31C32,31.552002,31.552002,32,31,32L1,32C0.44700623,32,0,31.552002,0,31L0,1C0,0.44702148,0.44700623,0,1,0z",
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("Preview")})
#End Region

    Return ToolBarItems
  End Function
  Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
    ' Keys not listed keep the base answer. The five item keys replace it and are shown only in
    ' Add_Edit, and DeleteItem also needs a current list item. For example, in Normal_View AddItem
    ' is False whatever the base returned.
    Dim bolShow As Boolean? = MyBase.ShowToolBarTool(ToolBarItemKey)
    Select Case ToolBarItemKey
      Case "AddItem"
        If ViewMode = TortenixCoreEnums.ViewModeEnum.Add_Edit Then bolShow = True Else bolShow = False
      Case "DeleteItem"
        If ViewMode = TortenixCoreEnums.ViewModeEnum.Add_Edit AndAlso TortenixFormItemViewModelCollection.CurrentListViewModel IsNot Nothing Then bolShow = True Else bolShow = False
      Case "MoveUp"
        If ViewMode = TortenixCoreEnums.ViewModeEnum.Add_Edit Then bolShow = True Else bolShow = False
      Case "MoveDown"
        If ViewMode = TortenixCoreEnums.ViewModeEnum.Add_Edit Then bolShow = True Else bolShow = False
      Case "Preview"
        If ViewMode = TortenixCoreEnums.ViewModeEnum.Add_Edit Then bolShow = True Else bolShow = False
    End Select
    Return bolShow
  End Function
#End Region

  ''' <summary>
  ''' The next number is the last matching item's SequenceNo plus one, taken by list order rather
  ''' than as a maximum. If the last item holds 4, the result is 5, and an empty list gives 1. A
  ''' last value of 0 or less, or of 255 or more, shows an error and returns 0, so the largest
  ''' number handed out is 255.
  ''' </summary>
  Public Function GetNewSequenceNo() As Integer
    Dim PreviousTortenixFormItemViewModel As TortenixFormItemViewModel = TortenixFormItemViewModelCollection.vmFilteredList.
                                                                                 Where(Function(x) x.TortenixForm = TortenixForm).LastOrDefault
    If PreviousTortenixFormItemViewModel IsNot Nothing Then
      If PreviousTortenixFormItemViewModel.SequenceNo > 0 AndAlso PreviousTortenixFormItemViewModel.SequenceNo < 255 Then
        Return PreviousTortenixFormItemViewModel.SequenceNo + 1
      Else
        BaseViewModel.DisplayErrorMessage("Add Field Item", "One or more existing items of Tortenix Form Item hold an invalid Sequence Number")
        Return 0
      End If
    Else
      Return 1
    End If
  End Function

  ''' <summary>
  ''' Closes the gap left by a deleted item: every item of this form numbered above the deleted one
  ''' moves down by one. For example, with items 1 to 5 and item 3 deleted, items 4 and 5 become 3
  ''' and 4. The deleted item's own number is not greater than itself, so it is left unchanged.
  ''' </summary>
  Public Sub Resequence(DeletedSequenceNo As Integer)
    For Each TortenixFormItemViewModel As TortenixFormItemViewModel In
        TortenixFormItemViewModelCollection.vmFilteredList.Where(Function(x) (x.TortenixForm = TortenixForm AndAlso x.SequenceNo > DeletedSequenceNo))
      TortenixFormItemViewModel.SequenceNo -= 1
    Next
  End Sub

#Region "Read TortenixFormCSS"
  '#########################################################################################################
  '#########################################################################################################
  '## Read TortenixFormCSS Property
  '#########################################################################################################
  '#########################################################################################################
  Private Async Sub ReadTortenixFormCSS()
    ' _Reading is set before the await, so getters that run in the meantime do not start a second
    ' read. It is cleared after both success and failure, but _Read is set only on success, so a
    ' failed read is attempted again on the next get.
    ItemModel.TortenixFormCSS_Reading = True
    Dim TortenixFormProxy As New TortenixFormProxy
    Dim ServerObjectReplyContext = Await TortenixFormProxy.GetTortenixFormTortenixFormCSSAsync(TortenixForm, False)
    If ServerObjectReplyContext.Success Then
      ItemModel.TortenixFormCSS_Read = True
      ItemModel.TortenixFormCSS = ServerObjectReplyContext.ReplyObject
      ' Both notifications are raised because the visibility getter may have evaluated the empty
      ' pre-read value and must re-run. PropertyModified then runs with False as its last
      ' argument, whereas the setters pass True.
      RaisePropertyChanged("TortenixFormCSS")
      RaisePropertyChanged("TortenixFormCSS_Visible")
      PropertyModified("TortenixFormCSS", "", False)
    Else
      DisplayErrorMessage("Get TortenixForm TortenixFormCSS", ServerObjectReplyContext.ErrorContext, Nothing)
    End If
    ItemModel.TortenixFormCSS_Reading = False
  End Sub
#End Region

#Region "Data Access"
#Region "Get Single Record"
  Public Overrides Async Function GetItem(ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' The ID is stored first because the other overload fetches by Me.ID.
    Me.ID = ID
    Return Await GetItem(IncludeDependantsMask)
  End Function
  Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.IncludeDependantsMask = IncludeDependantsMask
    ' When UpdateRequired is False, nothing is fetched and an empty reply context is returned.
    ' Otherwise lookups load and BeforeGetItem runs before the server call, so the mask it sets is
    ' the one sent.
    If UpdateRequired() Then
      LookupsLoaded = Await LoadLookups()
      BeforeGetItem()

      Dim TortenixFormProxy As New TortenixFormProxy
      Dim ServerModelReplyContext = Await TortenixFormProxy.GetTortenixFormAsync(ID, Me.IncludeDependantsMask, False)
      If ServerModelReplyContext.Success Then
        ' A successful reply without a model is converted into a failure with a "not found" error
        ' for this ID.
        If ServerModelReplyContext.Model Is Nothing Then
          ServerModelReplyContext.ResultInformation = ""
          ServerModelReplyContext.Success = False
          ServerModelReplyContext.ErrorContext = New ErrorContext($"TortenixForm with ID {Me.ID} not found", "", "")
          Return ServerModelReplyContext.ToServerReplyContext
        Else
          '## Loading a single record to the specified ItemModel
          ItemModel = ServerModelReplyContext.Model
          LoadLinkedTables()
          AfterGetItem()
          ' Raising PropertyChanged with an empty name asks bound views to refresh every property.
          ' Modified is then cleared, so the freshly loaded card starts unmodified.
          RaisePropertyChanged("")
          Modified = False
        End If
      End If
      Return ServerModelReplyContext.ToServerReplyContext
    Else
      Return New ServerReplyContext
    End If
  End Function
  Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
    ' A fetch happens only when no lookup model exists yet; otherwise an empty reply context is
    ' returned. On success the model is wrapped in a new lookup view model and LoadLookups runs.
    If LKViewModel Is Nothing Then
      Using TortenixFormProxy As New TortenixFormProxy
        Dim ServerModelListReplyContext = Await TortenixFormProxy.TortenixFormLookupItemAsync(ID, False)
        If ServerModelListReplyContext.Success Then
          LKViewModel = New LKTortenixFormViewModel With {.LKTortenixFormModel = ServerModelListReplyContext.Model}
          Await LoadLookups()
        End If
        Return ServerModelListReplyContext
      End Using
    Else
      Return New ServerReplyContext
    End If
  End Function
#End Region

#Region "Save Record"
  Public Overrides Async Function Save() As Task(Of ServerReplyContext)
    ' Nothing runs unless OKToSave succeeds, and once it does EndScreenUpdate runs on every path.
    ' Each later stage runs only if the previous reply succeeded: BeforeUpdateUserCode, the server
    ' update, then AfterUpdateUserCode.
    Dim ServerReplyContext = OKToSave()
    If ServerReplyContext.Success Then
      StartScreenUpdate("Updating " & DisplayName, 0)
      ServerReplyContext = Await BeforeUpdateUserCode()
      If ServerReplyContext.Success Then
        Dim TortenixFormProxy As New TortenixFormProxy
        ' The server update is sent only when the model is added, modified or deleted.
        ' UpdateStages and UpdateProgress move the progress display forward by one stage.
        If ItemModel.IsAddedOrModifiedOrDeleted Then
          UpdateStages += 1
          ServerReplyContext = Await TortenixFormProxy.UpdateTortenixFormAsync(ItemModel, False)
          UpdateProgress += 1
          If ServerReplyContext.Success Then
            Dim LKTortenixFormViewModelCollection As LKTortenixFormViewModelCollection = Nothing
            ' The console's lookup collection is used only when it holds TortenixForm lookups.
            ' Otherwise it stays Nothing, and the lookup-list refresh below is skipped.
            If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKTortenixFormViewModelCollection Then LKTortenixFormViewModelCollection = DirectCast(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKTortenixFormViewModelCollection)

            ServerReplyContext = Await AfterUpdateUserCode()
            If ServerReplyContext.Success Then
              Modified = False
              ' UpdateLKData relies on the WasAdded, WasModified and WasDeleted state, so it must
              ' run before AcceptAllChanges resets the model.
              Await UpdateLKData(TortenixFormProxy, LKTortenixFormViewModelCollection)

              If LKTortenixFormViewModelCollection IsNot Nothing Then
                LKTortenixFormViewModelCollection.RefreshLookupList()
                Dim TortenixFormItemProxy As New TortenixFormItemProxy
                ' Each item is passed this card's proxy for its sync push, and the dependant list
                ' is refreshed afterwards.
                For Each TortenixFormItemViewModel As TortenixFormItemViewModel In TortenixFormItemViewModelCollection.vmFilteredList
                  If TortenixFormItemViewModel.ItemModel IsNot Nothing Then Await TortenixFormItemViewModel.UpdateLKData(TortenixFormItemProxy)
                Next
                TortenixFormItemViewModelCollection.RefreshDependantList()
              End If
              RaisePropertyChanged("LKViewModel")
              ' Accepting changes last clears the added, modified and deleted state, so a second
              ' Save with no edits sends nothing.
              ItemModel.AcceptAllChanges()
            End If
          End If
        End If
      End If
      EndScreenUpdate()
    End If
    Return ServerReplyContext
  End Function
#End Region

#Region "Update LK Table"
  Public Overloads Async Function UpdateLKData(TortenixFormProxy As TortenixFormProxy, LKTortenixFormViewModelCollection As LKTortenixFormViewModelCollection) As Task
    ' For an added or modified record, a sync copy of the current fields and Archive is sent
    ' first. When a lookup collection is given, the lookup row is then fetched again and either
    ' appended for an added record or swapped into the existing row. Reading TortenixFormCSS here
    ' goes through its lazy getter.
    If ItemModel.WasAddedOrModified Then
      Dim syncTortenixFormModel As New syncTortenixFormModel With
            {
              .TortenixForm = TortenixForm,
              .TortenixFormDsc = TortenixFormDsc,
              .TortenixFormCSS = TortenixFormCSS,
              .Archive = Archive
              }
      Await TortenixFormProxy.UpdateTortenixFormToSyncAsync(True, syncTortenixFormModel, False)
      If LKTortenixFormViewModelCollection IsNot Nothing Then
        Dim LKTortenixFormModelReplyContext = Await TortenixFormProxy.TortenixFormLookupItemAsync(TortenixForm, False)
        If LKTortenixFormModelReplyContext.Success AndAlso LKTortenixFormModelReplyContext.Model IsNot Nothing Then
          Dim LKTortenixFormModel = LKTortenixFormModelReplyContext.Model
          ' Check if the ITEM is an ADD or not.
          If ItemModel.WasAdded Then
            If LKTortenixFormViewModelCollection.vmLK IsNot Nothing Then LKTortenixFormViewModelCollection.vmLK.Add(New LKTortenixFormViewModel With {.LKTortenixFormModel = LKTortenixFormModel})
          Else
            ' An existing row is matched on ID; if none matches, the list is left as it is.
            Dim LKTortenixFormViewModel As LKTortenixFormViewModel = LKTortenixFormViewModelCollection.vmLK.Where(Function(lk) lk.ID = TortenixForm).FirstOrDefault
            If LKTortenixFormViewModel IsNot Nothing Then LKTortenixFormViewModel.LKTortenixFormModel = LKTortenixFormModel
          End If
        End If
      End If
    ElseIf ItemModel.WasDeleted Then
      ' For a deleted record, the matching lookup row is removed from the list before the sync
      ' delete is sent.
      Dim LKTortenixFormViewModel As LKTortenixFormViewModel = Nothing
      Dim LKTortenixFormModel As Models.LKTortenixFormModel
      If LKTortenixFormViewModelCollection IsNot Nothing Then
        LKTortenixFormViewModel = LKTortenixFormViewModelCollection.vmLK.Where(Function(lk) lk.ID = TortenixForm).FirstOrDefault
        LKTortenixFormModel = LKTortenixFormViewModel.LKTortenixFormModel
        LKTortenixFormViewModelCollection.vmLK.Remove(LKTortenixFormViewModel)
      End If
      Await TortenixFormProxy.DeleteTortenixFormToSyncAsync(True, TortenixForm, False)
    End If
  End Function
#End Region

#Region "Update LinkedTables Data"
  ''' <summary>
  ''' Sends the same sync add, update or delete as the overload above but leaves every lookup list
  ''' untouched; Save uses this overload for the form's items.
  ''' </summary>
  Public Overloads Async Function UpdateLKData(TortenixFormProxy As TortenixFormProxy) As Task
    If ItemModel.WasAddedOrModified Then
      Dim syncTortenixFormModel As New syncTortenixFormModel With
          {
            .TortenixForm = TortenixForm,
            .TortenixFormDsc = TortenixFormDsc,
            .TortenixFormCSS = TortenixFormCSS,
            .Archive = Archive
            }
      Await TortenixFormProxy.UpdateTortenixFormToSyncAsync(True, syncTortenixFormModel, False)
    ElseIf ItemModel.WasDeleted Then
      Await TortenixFormProxy.DeleteTortenixFormToSyncAsync(True, TortenixForm, False)
    End If
  End Function
#End Region

#Region "Lookups"
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    ' This record type has no lookups, so the call completes at once with True and marks lookups
    ' as loaded.
    LookupsLoaded = True
    Return Await Task.FromResult(True)
  End Function
#End Region

#End Region

#Region "Process Command"
  Public Overrides Async Function ProcessCommandAsync(Param As String) As Task(Of CommandReplyContext)
    Dim strCommand As String = Param
    Select Case strCommand
      Case "AddItem"
        ' The sequence number is taken before the item is added, so the new item is not counted;
        ' it can be 0 when GetNewSequenceNo reports an error. The new item gets a default label
        ' and type 1, and the filtered-list notification lets bound lists redraw.
        Dim intSequenceNo As Integer = GetNewSequenceNo()
        Dim TortenixFormItemViewModel = AddTortenixFormItem()
        TortenixFormItemViewModel.SequenceNo = intSequenceNo
        TortenixFormItemViewModel.Label = "New Label"
        TortenixFormItemViewModel.TortenixFormItemType = 1
        TortenixFormItemViewModelCollection.RaisePropertyChanged("vmFilteredList")
        TortenixFormItemViewModelCollection.SetSelected(-2, True)
        Return New CommandReplyContext(True)
      Case "DeleteItem"
        ' Resequence runs while the current item still holds its number, and only afterwards does
        ' DeleteCurrent remove it.
        Dim TortenixFormItemViewModel As TortenixFormItemViewModel = TortenixFormItemViewModelCollection.CurrentListViewModel
        Resequence(TortenixFormItemViewModel.SequenceNo)
        Modified = True
        TortenixFormItemViewModelCollection.DeleteCurrent()
        TortenixFormItemViewModelCollection.RaisePropertyChanged("vmFilteredList")
        Return New CommandReplyContext(True)
      Case "MoveUp"
        ' Reordering is left to the item's own shuffle methods, and the command does nothing when
        ' no item is current.
        Dim TortenixFormItemViewModel As TortenixFormItemViewModel = TortenixFormItemViewModelCollection.CurrentListViewModel
        If TortenixFormItemViewModel IsNot Nothing Then TortenixFormItemViewModel.ShuffleFormsUpwards()
        Return New CommandReplyContext(True)
      Case "MoveDown"
        Dim TortenixFormItemViewModel As TortenixFormItemViewModel = TortenixFormItemViewModelCollection.CurrentListViewModel
        If TortenixFormItemViewModel IsNot Nothing Then TortenixFormItemViewModel.ShuffleFormsDownwards()
        Return New CommandReplyContext(True)
      Case "Preview"
        ' The preview address is built from the live-or-test portal address for the current
        ' customer's prefix, with the form ID appended. Process.Start then hands that address to
        ' the operating system on a worker thread. Any command not handled here falls through to
        ' the base class.
        UpdateRequired()
        Await Task.Run(Sub()
                         Dim url As String = String.Format("{0}/Preview/UserForm/{1}", WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest, EnsembleViewModel.CurrentCustomer.CustomerPrefix), TortenixForm.ToString)
                         Process.Start(url)
                       End Sub)
        Return New CommandReplyContext(True)
      Case Else
        Return Await MyBase.ProcessCommandAsync(Param)
    End Select
  End Function
#End Region

End Class
