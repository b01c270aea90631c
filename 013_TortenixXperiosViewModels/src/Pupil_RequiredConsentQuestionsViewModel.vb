' Loads the consent questions a pupil must answer and exposes each one as an item view model with
' six integer consent fields. GetItemsAsync fetches the list through PupilProxy and hands the
' reply to LoadListAsync, which clears the list on success and wraps each model in an attached
' item. Each attached item adds itself to the collection's vmList in its own constructor, so the
' loop never adds items directly. Each item reaches its parents only through ParentCollection. Its
' setters flag both the item and, when attached, the collection as modified. Each field also gets
' a label, a visibility rule and a tooltip that honour user-defined overrides.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Collection of consent-question item view models that gives its items their parent links and
''' loads them from the server.
''' </summary>
Public Class Pupil_RequiredConsentQuestionsViewModelCollection
    Inherits ListBaseViewModelCollection(Of Pupil_RequiredConsentQuestionsViewModel)

    ''' <summary>
    ''' Creates the collection without assigning any parents and without calling InitialiseViewModel
    ''' or DefineMenuToolBar; the design-mode item below builds its collection this way.
    ''' </summary>
    Sub New()
    End Sub

    ' create collection with a parent container viewmodel
    Sub New(ParentContainerViewModel As IContainerViewModel)

        ' No updateable parent exists in this form, so both parent links are cleared and the
        ' collection is marked as not being a dependency view model.
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing

        Me.IsDependancyViewModel = False
        ' The container parent is assigned before InitialiseViewModel and DefineMenuToolBar run,
        ' the same order the other constructor uses.
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub

    ' create collection with a parent container viewmodel, and a parent updateable viewmodel
    Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
            ParentContainerViewModel As IContainerViewModel,
            Optional ParentViewModel As IUpdateableViewModel = Nothing)

        ' The updateable parent is what items later return from their ParentUpdateableViewModel
        ' property.
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        ' When no separate ParentViewModel is supplied, the updateable parent doubles as the
        ' general parent, so both links point to the same object.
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
    ''' The new item attaches itself and joins vmList inside its constructor. The ItemModel is then
    ''' set by the object initialiser, so InitialiseDataloadAsync is not run for items added this
    ''' way, unlike in LoadListAsync.
    ''' </summary>
    Function Add(
              Pupil_RequiredConsentQuestionsModel As Pupil_RequiredConsentQuestionsModel
                ) As Pupil_RequiredConsentQuestionsViewModel

        ' create a new attached view model for the supplied model
        Return New Pupil_RequiredConsentQuestionsViewModel(Me, True) With {
            .ItemModel = Pupil_RequiredConsentQuestionsModel
            }
    End Function


    ' override a single item into the collection
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        'nb: N/A
    End Sub


    ''' <summary>
    ''' A new PupilProxy is built on each call using this collection's UseMaster setting. The whole
    ''' reply is returned after loading so the caller can check Success or read other values.
    ''' </summary>
    Public Async Function GetItemsAsync(PupilID As Guid) As Task(Of ServerModelListReplyContext(Of Pupil_RequiredConsentQuestionsModel))

        ' retrieve the required consent questions from the server and pass them to the LoadList routine
        Dim ServerReply = Await (New PupilProxy(Me.UseMaster, False)).RequiredConsentQuestionsAsync(PupilID)

        ' load up the vmList collection
        Await LoadListAsync(ServerReply)

        ' return the reply in case we want to pick up any return values
        Return ServerReply

    End Function

    ''' <summary>
    ''' Rebuilds vmList from a server reply, then tells bound controls the list changed and moves
    ''' the current record to the first item.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Pupil_RequiredConsentQuestionsModel)) As Task

        ' The list is cleared only when the reply reports success. On a failed reply the existing
        ' items stay, and any models in ModelList are added after them.
        If ServerReply.Success Then

            ' clear the list
            vmList.Clear()

        End If

        ' iterate through the model list returned, mapping from model to view model as we go
        For Each Model In ServerReply.ModelList

            ' Creating the item with Attach True adds it to vmList in its constructor. Each item's
            ' data load is awaited before the next model is wrapped, so items load one at a time
            ' in server order.
            Await New Pupil_RequiredConsentQuestionsViewModel(Me, True) With
                {
                .ItemModel = Model
                }.InitialiseDataloadAsync()

        Next

        ' refresh the collection list
        RaisePropertyChanged(NameOf(vmList)) '  raise an event to tell any gui components bound to the list that it has changed
        ' This runs after the change notification, so bound controls see the new list before the
        ' first item becomes current.
        RefreshCollectionList(SetCurrentRecordEnum.SetToFirstItem)
    End Function

End Class

''' <summary>
''' One required-consent row, wrapping a Pupil_RequiredConsentQuestionsModel and exposing six
''' consent values with their label, visibility and tooltip companions.
''' </summary>
Public Class Pupil_RequiredConsentQuestionsViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Casts the base-class ParentListCollection back to this collection type. It is Nothing when
    ''' no collection was assigned, as in design mode.
    ''' </summary>
    Public ReadOnly Property ParentCollection As Pupil_RequiredConsentQuestionsViewModelCollection
        Get
            ' CType throws if ParentListCollection holds some other collection type.
            Return CType(ParentListCollection, Pupil_RequiredConsentQuestionsViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view over the base ItemModelBase, so the model stored by the base class and the one
    ''' read here are always the same object.
    ''' </summary>
    Public Property ItemModel As Pupil_RequiredConsentQuestionsModel
        Get
            Return CType(ItemModelBase, Pupil_RequiredConsentQuestionsModel)
        End Get
        Set(value As Pupil_RequiredConsentQuestionsModel)
            ItemModelBase = CType(value, IBaseModel)
        End Set
    End Property

    ''' <summary>
    ''' Each of the six consent properties follows this shape. The getter reads straight from the
    ''' model, and the setter writes through ChangePropertyValue and then records the edit for the
    ''' item and its collection.
    ''' </summary>
    <VSEditor("", "PupilConsent1")>
    Public Property PupilConsent1() As Integer
        Get
            ' In design mode the getter returns 1 without touching the model, so designers see a
            ' non-zero value and the AsFieldDefinition visibility rule shows the field.
            If Bootstrapper.IsDesignMode Then Return 1
            ' For an Integer property, Return Nothing yields 0, so a missing model reads as 0
            ' rather than failing.
            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.PupilConsent1
        End Get
        Set(Value As Integer)

            ' Without a model there is nothing to write, so no modified flags are raised either.
            If ItemModel Is Nothing Then Exit Property

            ' The old value is captured before ChangePropertyValue runs so PropertyModified
            ' receives the pre-edit value; changing 0 to 2 passes 0 here.
            Dim strOldValue As Integer = ItemModel.PupilConsent1
            If ChangePropertyValue(Of Integer)(ItemModel.PupilConsent1, Value, "PupilConsent1") Then

                RaisePropertyChanged("PupilConsent1")
            End If

            ' The model, the item and an attached collection are marked modified whether or not
            ' ChangePropertyValue reported a change, so assigning the same value still flags the
            ' row as edited.
            ItemModel.MarkAsModified()

            ' Only attached items push the modified flag up to the collection, because detached
            ' items may have no ParentCollection to reach.
            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True
            PropertyModified(Of Integer)("PupilConsent1", strOldValue, True)

        End Set
    End Property

    Public ReadOnly Property PupilConsent1_Label() As String
        Get
            Dim strLabel As String = ""
            ' A user-defined label returned through the ByRef strLabel wins. Otherwise the
            ' language lookup is given a default display text for this field.
            If Not UserGetLabelDsc("PupilConsent1", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("PupilConsent1", "Pupil Consent 1")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilConsent1_Visible() As Boolean
        Get
            ' Invisible and Visible from the user code check are final. AsFieldDefinition defers
            ' to the view mode and the current value, and any other result falls through to False.
            Select Case UserCodeCheckVisibility("PupilConsent1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AsFieldDefinition 'field attribute overrides
                    ' In data entry a value of 0 hides the field, because comparing an Integer
                    ' with Nothing compares with 0. A value of 3 returns True and 0 returns False,
                    ' while other view modes always show it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DataEntry Then
                        If PupilConsent1 = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilConsent1_ToolTip As String
        Get
            ' An empty user-defined tooltip falls back to a fixed prompt naming the property.
            Dim strTooltip As String = UserDefinedToolTip("PupilConsent1")
            If strTooltip = "" Then strTooltip = "Enter PupilConsent1"
            Return strTooltip
        End Get
    End Property

    <VSEditor("", "PupilConsent2")>
    Public Property PupilConsent2() As Integer
        Get
            ' Same design-mode value of 1 and 0-for-missing-model rule as PupilConsent1.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.PupilConsent2
        End Get
        Set(Value As Integer)

            If ItemModel Is Nothing Then Exit Property

            Dim strOldValue As Integer = ItemModel.PupilConsent2
            ' Same write path as PupilConsent1: capture the old value, change the value, raise
            ' PropertyChanged only on a reported change, then flag the model, the item and an
            ' attached collection.
            If ChangePropertyValue(Of Integer)(ItemModel.PupilConsent2, Value, "PupilConsent2") Then

                RaisePropertyChanged("PupilConsent2")
            End If

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True
            PropertyModified(Of Integer)("PupilConsent2", strOldValue, True)

        End Set
    End Property

    Public ReadOnly Property PupilConsent2_Label() As String
        Get
            Dim strLabel As String = ""
            ' The user label overrides the language string, whose default text here is "Pupil
            ' Consent 2".
            If Not UserGetLabelDsc("PupilConsent2", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("PupilConsent2", "Pupil Consent 2")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilConsent2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AsFieldDefinition 'field attribute overrides
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DataEntry Then
                        ' Hidden in data entry only when the stored value is 0. In design mode the
                        ' getter yields 1, so the field shows.
                        If PupilConsent2 = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilConsent2_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("PupilConsent2")
            If strTooltip = "" Then strTooltip = "Enter PupilConsent2"
            Return strTooltip
        End Get
    End Property

    <VSEditor("", "PupilConsent3")>
    Public Property PupilConsent3() As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.PupilConsent3
        End Get
        Set(Value As Integer)

            If ItemModel Is Nothing Then Exit Property

            Dim strOldValue As Integer = ItemModel.PupilConsent3
            ' As with the other consent fields, the old value of PupilConsent3 is captured first
            ' so PropertyModified can report the change from it.
            If ChangePropertyValue(Of Integer)(ItemModel.PupilConsent3, Value, "PupilConsent3") Then

                RaisePropertyChanged("PupilConsent3")
            End If

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True
            PropertyModified(Of Integer)("PupilConsent3", strOldValue, True)

        End Set
    End Property

    Public ReadOnly Property PupilConsent3_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PupilConsent3", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("PupilConsent3", "Pupil Consent 3")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilConsent3_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AsFieldDefinition 'field attribute overrides
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DataEntry Then
                        ' A stored 0 for PupilConsent3 hides it during data entry under
                        ' AsFieldDefinition. Any non-zero value, such as 1, shows it.
                        If PupilConsent3 = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilConsent3_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("PupilConsent3")
            If strTooltip = "" Then strTooltip = "Enter PupilConsent3"
            Return strTooltip
        End Get
    End Property

    <VSEditor("", "PupilConsent4")>
    Public Property PupilConsent4() As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.PupilConsent4
        End Get
        Set(Value As Integer)

            If ItemModel Is Nothing Then Exit Property

            Dim strOldValue As Integer = ItemModel.PupilConsent4
            ' PropertyChanged is raised only when ChangePropertyValue returns True. The modified
            ' flags below are set in either case.
            If ChangePropertyValue(Of Integer)(ItemModel.PupilConsent4, Value, "PupilConsent4") Then

                RaisePropertyChanged("PupilConsent4")
            End If

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True
            PropertyModified(Of Integer)("PupilConsent4", strOldValue, True)

        End Set
    End Property

    Public ReadOnly Property PupilConsent4_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PupilConsent4", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("PupilConsent4", "Pupil Consent 4")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilConsent4_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AsFieldDefinition 'field attribute overrides
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DataEntry Then
                        ' Same visibility rule: in data entry mode a 0 for PupilConsent4 hides the
                        ' field.
                        If PupilConsent4 = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilConsent4_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("PupilConsent4")
            If strTooltip = "" Then strTooltip = "Enter PupilConsent4"
            Return strTooltip
        End Get
    End Property

    <VSEditor("", "PupilConsent5")>
    Public Property PupilConsent5() As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.PupilConsent5
        End Get
        Set(Value As Integer)

            If ItemModel Is Nothing Then Exit Property

            Dim strOldValue As Integer = ItemModel.PupilConsent5
            ' PupilConsent5 writes through the same ChangePropertyValue and PropertyModified
            ' sequence as the other five consent values.
            If ChangePropertyValue(Of Integer)(ItemModel.PupilConsent5, Value, "PupilConsent5") Then

                RaisePropertyChanged("PupilConsent5")
            End If

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True
            PropertyModified(Of Integer)("PupilConsent5", strOldValue, True)

        End Set
    End Property

    Public ReadOnly Property PupilConsent5_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PupilConsent5", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("PupilConsent5", "Pupil Consent 5")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilConsent5_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AsFieldDefinition 'field attribute overrides
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DataEntry Then
                        ' A 0 for PupilConsent5 hides the field in data entry; in any other view
                        ' mode it stays visible.
                        If PupilConsent5 = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilConsent5_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("PupilConsent5")
            If strTooltip = "" Then strTooltip = "Enter PupilConsent5"
            Return strTooltip
        End Get
    End Property

    <VSEditor("", "PupilConsent6")>
    Public Property PupilConsent6() As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.PupilConsent6
        End Get
        Set(Value As Integer)

            If ItemModel Is Nothing Then Exit Property

            Dim strOldValue As Integer = ItemModel.PupilConsent6
            ' PupilConsent6 is the last of the six consent values and follows the same setter
            ' sequence.
            If ChangePropertyValue(Of Integer)(ItemModel.PupilConsent6, Value, "PupilConsent6") Then

                RaisePropertyChanged("PupilConsent6")
            End If

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True
            PropertyModified(Of Integer)("PupilConsent6", strOldValue, True)

        End Set
    End Property

    Public ReadOnly Property PupilConsent6_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PupilConsent6", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("PupilConsent6", "Pupil Consent 6")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilConsent6_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AsFieldDefinition 'field attribute overrides
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DataEntry Then
                        ' As for the other fields, PupilConsent6 equal to 0 returns False here
                        ' during data entry.
                        If PupilConsent6 = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilConsent6_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("PupilConsent6")
            If strTooltip = "" Then strTooltip = "Enter PupilConsent6"
            Return strTooltip
        End Get
    End Property

    ''' <summary>
    ''' Return the IUpdateable parent view model
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get

            ' return the correct Updateable ParentViewModel
            If ParentCollection Is Nothing Then Return Nothing

            ' Delegates to the collection, so every item in one collection shares the same
            ' updateable parent.
            Return ParentCollection.ParentUpdateableViewModel

        End Get
    End Property

    ''' <summary>
    ''' Return the IContainer parent viewmodel
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing

            ' Delegates to the collection, giving all items of one collection the same container
            ' parent.
            Return ParentCollection.ParentContainerViewModel

        End Get
    End Property

    ''' <summary>
    ''' Attach True makes the item add itself to the parent's vmList. In design mode no parent is
    ''' assigned at all, but the item still gets its type description, initialisation and toolbar.
    ''' </summary>
    Sub New(ParentCollection As Pupil_RequiredConsentQuestionsViewModelCollection,
                  Attach As Boolean)

        If Bootstrapper.IsDesignMode = False Then
            ' set the parent collection
            Me.ParentListCollection = ParentCollection
            ' ParentListCollection must be set before this point, because the ParentCollection
            ' used on the next line reads it through a cast.
            Attached = Attach
            If Attach Then Me.ParentCollection.vmList.Add(Me)
        End If

        ' The type description is set before InitialiseViewModel and DefineMenuToolBar run, so
        ' both can see it.
        ItemTypeDsc = "Pupil_RequiredConsentQuestionss"
        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub

    ''' <summary>
    ''' Builds a sample item for designers. The design-mode check in the constructor keeps it out of
    ''' the throwaway collection's vmList.
    ''' </summary>
    Public Shared ReadOnly Property Pupil_RequiredConsentQuestionsViewModel_DesignMode As Pupil_RequiredConsentQuestionsViewModel
        Get
            ' The parameterless collection constructor runs no initialisation, so the collection
            ' only gives the constructor a non-Nothing argument.
            Dim vm As New Pupil_RequiredConsentQuestionsViewModel(New Pupil_RequiredConsentQuestionsViewModelCollection, True)

            ' provide mock data to support sample design and layout
            Dim Pupil_RequiredConsentQuestions As New Pupil_RequiredConsentQuestionsModel
            ' An empty model is attached through ItemModelBase, but the consent getters return 1
            ' in design mode before reading it.
            vm.ItemModelBase = Pupil_RequiredConsentQuestions
            Return vm

        End Get
    End Property


End Class
