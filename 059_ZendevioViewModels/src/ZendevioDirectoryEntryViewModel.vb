' Presents one directory entry record to a bound UI as editable properties, each paired with
' label, visibility and tooltip companions, and loads and saves that record through a data proxy.
' Each setter writes into the wrapped model and then marks the model, this item and, when
' attached, the parent collection as modified, so save logic can see that something changed.
' Loading runs in a fixed order: an update check, lookups for a standalone item, a before-hook,
' the proxy fetch, linked tables, an after-hook, then a blanket change notification and a cleared
' modified flag. Saving wraps the proxy update in before and after user-code hooks and stops at
' the first failure.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.Core.Language
Imports Tortenix.Core
Imports Zendevio.Models

''' <summary>
''' This view model wraps a ZendevioDirectoryEntryModel held in the base ItemModelBase. Each field
''' getter returns a placeholder in design mode and reads through ItemModel otherwise.
''' </summary>
Public Class ZendevioDirectoryEntryViewModel ' ZendevioDirectoryEntries
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Casts the base list collection back to the concrete collection type. It is Nothing for an
    ''' item built without a collection, and the parent lookups and GetItemAsync check for that
    ''' case.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ZendevioDirectoryEntryViewModelCollection
        Get
            Return CType(Me.ParentListCollection, ZendevioDirectoryEntryViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view over ItemModelBase. The getter and setter only read and write the base slot, so
    ''' this property and ItemModelBase always refer to the same model object.
    ''' </summary>
    Public Property ItemModel As ZendevioDirectoryEntryModel
        Get
            Return CType(MyBase.ItemModelBase, ZendevioDirectoryEntryModel)
        End Get
        Set(value As ZendevioDirectoryEntryModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

        <VSEditor("tblZendevioDirectoryEntry", "EntryDscLong", MaxLength:=4000)>
        Public Property EntryDscLong As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(EntryDscLong Value)"
                Else
                    ' With no model loaded the getter returns Nothing. VB's string equality treats
                    ' Nothing as "", so EntryDscLong_Visible counts this as empty.
                    If ItemModel Is Nothing Then Return Nothing
                    Return ItemModel.EntryDscLong
                End If
            End Get
            Set(value As String)
                ' A Nothing assignment is dropped without error, so a binding can clear the text
                ' to "" but never to Nothing.
                If value Is Nothing Then Return
                If ItemModel Is Nothing Then Return

            ' Captured before the change so that PropertyModified below receives the previous
            ' value rather than the new one.
            Dim oldValue As String = ItemModel.EntryDscLong
                If ChangePropertyValue(Of String)(ItemModel.EntryDscLong, value, NameOf(Me.EntryDscLong)) Then Me.RaisePropertyChanged(NameOf(Me.EntryDscLong))
            ' From this line on, the modified flags are set whether or not ChangePropertyValue
            ' reported a change. Assigning the same text again still marks the model, this item
            ' and an attached collection as modified.
            ItemModel.MarkAsModified()
            ' Only attached items, those constructed with Attach True, push the modified flag up
            ' to the collection.
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            MyBase.PropertyModified(Of String)(NameOf(Me.EntryDscLong), oldValue, True)
            End Set
        End Property

        Public ReadOnly Property EntryDscLong_Label As String
            Get
                Dim result As String = ""
                ' User code gets the first chance to supply the label. If UserGetLabelDsc returns
                ' False, the language table is asked for the property name, with "Entry Dsc Long"
                ' as the fallback text.
                If Not Me.UserGetLabelDsc(NameOf(Me.EntryDscLong), result) Then result = ZendevioLanguage.GetLanguageString(NameOf(Me.EntryDscLong), "Entry Dsc Long")
                Return result
            End Get
        End Property

        Public ReadOnly Property EntryDscLong_Visible As Boolean
            Get
                ' User code can force the field hidden or shown. Only Automatic falls through to
                ' the view-mode rule, and any other returned value hides the field.
                Select Case UserCodeCheckVisibility(NameOf(Me.EntryDscLong))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                        If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then
                            ' In browse view, an entry whose long description is "" or Nothing is
                            ' hidden. In every other view mode it is shown so it can be filled in.
                            If Me.EntryDscLong = "" Then Return False
                            Return True
                        Else
                            Return True
                        End If

                    Case Else
                        Return False
                End Select
            End Get
        End Property


        Public ReadOnly Property EntryDscLong_ToolTip As String
            Get
                ' When user code returns no tooltip ("" or Nothing), the default built from the
                ' property name is used, for example "Enter EntryDscLong".
                Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(Me.EntryDscLong))
                If ToolTip = "" Then ToolTip = "Enter " & NameOf(Me.EntryDscLong)
                Return ToolTip
            End Get
        End Property

        '------------------------------------------------------------------
        '------------------------------------------------------------------
        '------------------------------------------------------------------
        <VSEditor("tblZendevioDirectoryEntry", "EntryDscPriceRange", MaxLength:=200)>
        Public Property EntryDscPriceRange As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(EntryDscPriceRange Value)"
                Else
                    If ItemModel Is Nothing Then Return Nothing
                    Return ItemModel.EntryDscPriceRange
                End If
            End Get
            Set(value As String)
                ' The price-range setter follows the same path as EntryDscLong. A Nothing value is
                ' ignored, and the MaxLength of 200 in its attribute is not checked here.
                If value Is Nothing Then Return
                If ItemModel Is Nothing Then Return

            Dim oldValue As String = ItemModel.EntryDscPriceRange
                If ChangePropertyValue(Of String)(ItemModel.EntryDscPriceRange, value, NameOf(Me.EntryDscPriceRange)) Then Me.RaisePropertyChanged(NameOf(Me.EntryDscPriceRange))
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            MyBase.PropertyModified(Of String)(NameOf(Me.EntryDscPriceRange), oldValue, True)
            End Set
        End Property

        Public ReadOnly Property EntryDscPriceRange_Label As String
            Get
                Dim result As String = ""
                If Not Me.UserGetLabelDsc(NameOf(Me.EntryDscPriceRange), result) Then result = ZendevioLanguage.GetLanguageString(NameOf(Me.EntryDscPriceRange), "Entry Dsc Price Range")
                Return result
            End Get
        End Property

        Public ReadOnly Property EntryDscPriceRange_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility(NameOf(Me.EntryDscPriceRange))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                        If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then
                            ' In browse view, an empty price range hides the field. For example,
                            ' an entry with only a short description shows that field and hides
                            ' this one.
                            If Me.EntryDscPriceRange = "" Then Return False
                            Return True
                        Else
                            Return True
                        End If

                    Case Else
                        Return False
                End Select
            End Get
        End Property


        Public ReadOnly Property EntryDscPriceRange_ToolTip As String
            Get
                Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(Me.EntryDscPriceRange))
                If ToolTip = "" Then ToolTip = "Enter " & NameOf(Me.EntryDscPriceRange)
                Return ToolTip
            End Get
        End Property

        '------------------------------------------------------------------

        <VSEditor("tblZendevioDirectoryEntry", "EntryDscShort", MaxLength:=200)>
        Public Property EntryDscShort As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(EntryDscShort Value)"
                Else
                    If ItemModel Is Nothing Then Return Nothing
                    Return ItemModel.EntryDscShort
                End If
            End Get
            Set(value As String)
                ' As with the other text fields, a Nothing assignment leaves the stored short
                ' description unchanged.
                If value Is Nothing Then Return
                If ItemModel Is Nothing Then Return

            Dim oldValue As String = ItemModel.EntryDscShort
                If ChangePropertyValue(Of String)(ItemModel.EntryDscShort, value, NameOf(Me.EntryDscShort)) Then Me.RaisePropertyChanged(NameOf(Me.EntryDscShort))
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            MyBase.PropertyModified(Of String)(NameOf(Me.EntryDscShort), oldValue, True)
            End Set
        End Property

        Public ReadOnly Property EntryDscShort_Label As String
            Get
                Dim result As String = ""
                If Not Me.UserGetLabelDsc(NameOf(Me.EntryDscShort), result) Then result = ZendevioLanguage.GetLanguageString(NameOf(Me.EntryDscShort), "Entry Dsc Short")
                Return result
            End Get
        End Property

        Public ReadOnly Property EntryDscShort_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility(NameOf(Me.EntryDscShort))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                        If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then
                            ' The Automatic rule hides a blank short description only in browse
                            ' view.
                            If Me.EntryDscShort = "" Then Return False
                            Return True
                        Else
                            Return True
                        End If

                    Case Else
                        Return False
                End Select
            End Get
        End Property


        Public ReadOnly Property EntryDscShort_ToolTip As String
            Get
                Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(Me.EntryDscShort))
                If ToolTip = "" Then ToolTip = "Enter " & NameOf(Me.EntryDscShort)
                Return ToolTip
            End Get
        End Property

        '------------------------------------------------------------------

        Public ReadOnly Property Rating_Formatted As String
            Get
                Dim result As String = ""
                ' A user formatter wins if it returns True. Otherwise the Single is formatted with
                ' String.Format under the current culture, so 4.5 becomes "4.5" in a culture that
                ' uses a decimal point.
                If Not Me.UserGetFormattedValue(NameOf(Me.Rating), result) Then result = String.Format("{0}", Me.Rating)
                Return result
            End Get
        End Property
        <VSEditor("tblZendevioDirectoryEntry", "Rating")>
        Public Property Rating As Single
            Get
                If Bootstrapper.IsDesignMode Then
                    ' Design-mode placeholder, so designers show a non-zero rating instead of
                    ' hiding the field.
                    Return 1.0!
                Else
                    ' For a Single, Nothing converts to 0. An unloaded item therefore reports a
                    ' rating of 0, which Rating_Visible hides in browse view.
                    If ItemModel Is Nothing Then Return Nothing
                    Return ItemModel.Rating
                End If
            End Get
            Set(value As Single)
                ' There is no Nothing check on the value because a Single cannot be Nothing. A
                ' Nothing assignment arrives here as 0.
                If ItemModel Is Nothing Then Return

            Dim oldValue As Single = ItemModel.Rating
                ' Rating_Formatted is derived from Rating, so bindings to it are notified in the
                ' same step. A real change raises two notifications.
                If ChangePropertyValue(Of Single)(ItemModel.Rating, value, NameOf(Me.Rating)) Then
                    Me.RaisePropertyChanged(NameOf(Me.Rating))
                    Me.RaisePropertyChanged(NameOf(Me.Rating_Formatted))
                End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            MyBase.PropertyModified(Of Single)(NameOf(Me.Rating), oldValue, True)
            End Set
        End Property

        Public ReadOnly Property Rating_Label As String
            Get
                Dim result As String = ""
                If Not Me.UserGetLabelDsc(NameOf(Me.Rating), result) Then result = ZendevioLanguage.GetLanguageString(NameOf(Me.Rating), "Rating")
                Return result
            End Get
        End Property

        Public ReadOnly Property Rating_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility(NameOf(Me.Rating))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                        If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then
                            ' In browse view, a rating of exactly 0 counts as empty and hides the
                            ' field. A rating such as 0.5 is still shown.
                            If Me.Rating = 0 Then Return False
                            Return True
                        Else
                            Return True
                        End If

                    Case Else
                        Return False
                End Select
            End Get
        End Property


        Public ReadOnly Property Rating_ToolTip As String
            Get
                Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(Me.Rating))
                If ToolTip = "" Then ToolTip = "Enter " & NameOf(Me.Rating)
                Return ToolTip
            End Get
        End Property


        <VSEditor("tblZendevioDirectoryEntry", "ZendevioDirectoryEntry")>
    Public Property ZendevioDirectoryEntry As Guid
            Get
                If Bootstrapper.IsDesignMode Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    ' For a Guid, Nothing converts to the type's default value when no model is
                    ' loaded.
                    If ItemModel Is Nothing Then Return Nothing
                    Return ItemModel.ZendevioDirectoryEntry
                End If
            End Get
            Set(value As Guid)
                ' This key is writable like any other field. Changing it alters the ID that the
                ' parameterless GetItemAsync later reloads by.
                If ItemModel Is Nothing Then Return

            Dim oldValue As Guid = ItemModel.ZendevioDirectoryEntry
                If ChangePropertyValue(Of Guid)(ItemModel.ZendevioDirectoryEntry, value, NameOf(Me.ZendevioDirectoryEntry)) Then Me.RaisePropertyChanged(NameOf(Me.ZendevioDirectoryEntry))
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            MyBase.PropertyModified(Of Guid)(NameOf(Me.ZendevioDirectoryEntry), oldValue, True)
            End Set
        End Property

        Public ReadOnly Property ZendevioDirectoryEntry_Label As String
            Get
                Dim result As String = ""
                If Not Me.UserGetLabelDsc(NameOf(Me.ZendevioDirectoryEntry), result) Then result = ZendevioLanguage.GetLanguageString(NameOf(Me.ZendevioDirectoryEntry), "Zendevio Directory Entry")
                Return result
            End Get
        End Property

        Public ReadOnly Property ZendevioDirectoryEntry_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility(NameOf(Me.ZendevioDirectoryEntry))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                ' The inner Select has only Case Else, so under Automatic the key is shown in
                ' every view mode, including browse view.
                Select Case MyBase.ViewMode
                    Case Else
                        Return True

                End Select

                    Case Else
                        Return False
                End Select
            End Get
        End Property


        Public ReadOnly Property ZendevioDirectoryEntry_ToolTip As String
            Get
                Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(Me.ZendevioDirectoryEntry))
                If ToolTip = "" Then ToolTip = "Enter " & NameOf(Me.ZendevioDirectoryEntry)
                Return ToolTip
            End Get
        End Property

        '------------------------------------------------------------------

        <VSEditor("tblZendevioDirectoryEntry", "ZendevioID")>
    Public Property ZendevioID As Guid
            Get
                If Bootstrapper.IsDesignMode Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    If ItemModel Is Nothing Then Return Nothing
                    Return ItemModel.ZendevioID
                End If
            End Get
            Set(value As Guid)
                ' The setter marks the item modified in the same way as the other fields. No check
                ' ties this ID to the loaded record.
                If ItemModel Is Nothing Then Return

            Dim oldValue As Guid = ItemModel.ZendevioID
                If ChangePropertyValue(Of Guid)(ItemModel.ZendevioID, value, NameOf(Me.ZendevioID)) Then Me.RaisePropertyChanged(NameOf(Me.ZendevioID))
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            MyBase.PropertyModified(Of Guid)(NameOf(Me.ZendevioID), oldValue, True)
            End Set
        End Property

        Public ReadOnly Property ZendevioID_Label As String
            Get
                Dim result As String = ""
                If Not Me.UserGetLabelDsc(NameOf(Me.ZendevioID), result) Then result = ZendevioLanguage.GetLanguageString(NameOf(Me.ZendevioID), "Zendevio ID")
                Return result
            End Get
        End Property

        Public ReadOnly Property ZendevioID_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility(NameOf(Me.ZendevioID))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                ' As with the entry key, Automatic shows ZendevioID in every view mode regardless
                ' of its value.
                Select Case MyBase.ViewMode
                    Case Else
                        Return True

                End Select

                    Case Else
                        Return False
                End Select
            End Get
        End Property


        Public ReadOnly Property ZendevioID_ToolTip As String
            Get
                Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(Me.ZendevioID))
                If ToolTip = "" Then ToolTip = "Enter " & NameOf(Me.ZendevioID)
                Return ToolTip
            End Get
        End Property


    ''' <summary>
    ''' Forwarded from the parent collection. A standalone item gets Nothing instead of an
    ''' exception.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Same forwarding as ParentUpdateableViewModel: it returns Nothing when there is no
    ''' collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentContainerViewModel
        End Get
    End Property

    '------------------------------------------------------------------

    Public Sub New(ParentCollection As ZendevioDirectoryEntryViewModelCollection,
                   Attach As Boolean,
                   ItemModel As IBaseModel,
                   Optional LKViewModel As ILKBaseViewModel = Nothing,
                   Optional ComplexViewModel As Boolean = True)
        MyBase.New()
        ' The parent collection and model are stored before anything else, so the Attach step and
        ' the initialise hooks below can rely on them.
        MyBase.ParentListCollection = ParentCollection
        MyBase.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Attaching registers this item in the collection's VmList. A detached item is not listed
        ' there and never flags the collection as modified.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        MyBase.ItemTypeDsc = "ZendevioDirectoryEntrys"
        ' Initialisation and toolbar setup run last, after the parent, model, lookup view model
        ' and flags are all in place.
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub

    Public Shared ReadOnly Property ZendevioDirectoryEntryViewModel_DesignMode As ZendevioDirectoryEntryViewModel
        Get
            ' Each read builds a new instance attached to a fresh, empty collection. It passes
            ' Nothing as the model and then assigns a new blank model, so ItemModel is never
            ' Nothing on this instance.
            Dim vm As New ZendevioDirectoryEntryViewModel(New ZendevioDirectoryEntryViewModelCollection, True, Nothing)
            Dim m As New ZendevioDirectoryEntryModel
            vm.ItemModelBase = m
            Return vm
        End Get
    End Property

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' Fetches only when no model is held. An already loaded item gets an empty reply, and
        ' nothing is re-read from the server.
        If Me.ItemModel Is Nothing Then
            Return Await Me.GetItemAsync
        Else
            Return New ServerReplyContext
        End If
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' This overload reloads using this item's own ZendevioDirectoryEntry value.
        Return Await Me.GetItemAsync(Me.ZendevioDirectoryEntry, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The dependants mask is stored on the item before the update check, so later steps can
        ' read it.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' If UpdateRequiredAsync says no reload is needed, an empty reply is returned. The current
        ' model, lookups and modified flag stay as they are.
        If Await Me.UpdateRequiredAsync = False Then Return New ServerReplyContext

        ' Lookups are loaded here only for a standalone item. Items inside a collection skip this
        ' step.
        If Me.ParentCollection Is Nothing Then
            'Not part of a collection
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Me.BeforeGetItem()

        ' UseMaster is passed into the proxy, so loading and saving use the same proxy
        ' construction.
        Dim proxy As New DataProxy.ZendevioDirectoryEntryProxy(Me.UseMaster)
            
        Dim reply As ServerModelReplyContext(Of ZendevioDirectoryEntryModel) = Await proxy.GetZendevioDirectoryEntryAsync(ID)

        If reply.Success Then
            ' The proxy can report success without a model. That case is turned into a failure
            ' with a not-found error naming the ID, and the current ItemModel is left untouched.
            If reply.Model Is Nothing Then
                reply.ResultInformation = ""
                reply.Success = False
                reply.ErrorContext = New ErrorContext($"ZendevioDirectoryEntry with ID {ID} not found", "", "")
                Return reply.ToServerReplyContext
            End If

            ' Assigning through ItemModel sets ItemModelBase directly. No field setter runs, so no
            ' modified flags are set by the load.
            Me.ItemModel = reply.Model

            Await Me.LoadLinkedTablesAsync

            Await Me.AfterGetItemAsync()

            ' An empty property name tells listeners that every property may have changed, so all
            ' values, labels, visibility flags and tooltips are re-read.
            MyBase.RaisePropertyChanged("")
            ' Cleared after the notification and hooks, so a freshly loaded item starts
            ' unmodified. A failed reply skips this step and returns without changing any state.
            MyBase.Modified = False
        End If
        Return reply.ToServerReplyContext
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' No linked tables are fetched for this entry type, so an empty reply is returned at once.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Called during GetItemAsync after the model is assigned. Here it does nothing and returns
        ' an empty reply.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' The before-update hook can stop the save. If it fails, its reply is returned and the
        ' proxy is never called.
        Dim result As ServerReplyContext = Await Me.BeforeUpdateUserCodeAsync

        If result.Success Then
            Dim proxy As New DataProxy.ZendevioDirectoryEntryProxy(Me.UseMaster)
            ' Sends the wrapped model as it stands. Every field edit has already been written into
            ' ItemModel by the setters.
            result = Await proxy.UpdateZendevioDirectoryEntryAsync(Me.ItemModel)
        End If

        If result.Success Then
            ' The after-update hook runs only when the server update succeeded, and its reply
            ' becomes the result.
            result = Await Me.AfterUpdateUserCodeAsync
            If result.Success Then
                ' The modified flag is cleared only when all three steps succeed. Any failure
                ' leaves the item marked modified so it can be saved again.
                MyBase.Modified = False
            End If
        End If

        Return result
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' There are no lookups to fetch for this type, so the flag is set and True is returned
        ' immediately.
        Me.LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

End Class
