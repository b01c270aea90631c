' Presents one audition-subject link record to the user interface. Its three key properties read
' from the wrapped model, or from the lookup view model when no model is loaded. Writes go through
' change tracking that marks the model, this item and, when attached, the parent collection as
' modified. Each field also has label, visibility and tooltip properties that ask user code first
' and then fall back to language strings. Subject description and resource group come from a
' Subject lookup list, usually shared by the parent collection. GetItemAsync fetches the model by
' key through a proxy, and SaveDataAsync wraps the proxy update in user hooks and then pushes a
' sync update or delete.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class AuditionSubjectViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Casts the base class's list collection to its concrete type; setters use it to flag the
    ''' collection as modified, and SubjectLK reads the shared lookup list from it.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As AuditionSubjectViewModelCollection
        Get
            Return CType(MyBase.ParentListCollection, AuditionSubjectViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view of the base model slot; it is Nothing until a model is assigned, and each key
    ''' property getter and setter checks for that before touching model fields.
    ''' </summary>
    Public Shadows Property ItemModel As AuditionSubjectModel
        Get
            Return CType(MyBase.ItemModelBase, AuditionSubjectModel)
        End Get
        Set(value As AuditionSubjectModel)
            MyBase.ItemModelBase = value
        End Set
    End Property


	<VSEditor("tblAuditionSubject", "Audition")>
    Public Property Audition As System.Guid
        Get
            ' In design mode the getter returns at once, so neither the model nor the lookup is
            ' read.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Audition
            End If
            ' With no model loaded, the value comes from the lookup row by column name, so an item
            ' built from a lookup can still report its keys.
            If Me.LKAuditionSubjectViewModel IsNot Nothing Then
                Return Me.LKAuditionSubjectViewModel.GetValue(Of System.Guid)("Audition")
            End If
            Return Nothing
        End Get
        Set(value As System.Guid)


            If Me.ItemModel IsNot Nothing Then
                ' Captured before the change so PropertyModified receives the previous value.
                Dim Current = Me.ItemModel.Audition


                ' When ChangePropertyValue reports a change, both the key and its linked lookup
                ' display property are raised so dependent bindings refresh.
                If Me.ChangePropertyValue(Of System.Guid)(Me.ItemModel.Audition, value, "Audition") Then
                    Me.RaisePropertyChanged("Audition")
                    Me.RaisePropertyChanged("Audition_AuditionLK")

                End If

                ' The modified marks below run even when ChangePropertyValue reported no change,
                ' so assigning the same key still flags the model, this item and, when attached,
                ' the parent collection.
                Me.ItemModel.MarkAsModified()
                ' Only an attached item was added to the parent's list by the constructor, so only
                ' then does the collection's flag follow.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of System.Guid)("Audition", Current, True)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Text from user code wins when UserGetLabelDsc returns True; otherwise the language string
    ''' for key "Audition" is used.
    ''' </summary>
    Public ReadOnly Property Audition_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("Audition", LabelText) = False Then
                Return XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property Audition_Visible As Boolean
        Get

            ' User code may force Hide or Show; Notspecified shows the field in every view mode,
            ' and any other result hides it.
            Select Case MyBase.UserCodeCheckVisibility("Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Audition_ToolTip As String
        Get
            ' An empty user tooltip counts as none, so the language string is used instead.
            Dim value As String = Me.UserDefinedToolTip("Audition")
            If value = "" Then
                Return XperiosLanguage.GetLanguageString("Audition_ToolTip", "Enter Audition")
            End If
            Return value
        End Get
	End Property

	<VSEditor("tblAuditionSubject", "AuditionSubject")>
    Public Property AuditionSubject As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.AuditionSubject
            End If
            If Me.LKAuditionSubjectViewModel IsNot Nothing Then
                ' The lookup row holds this record's own key under the column name ID.
                Return Me.LKAuditionSubjectViewModel.GetValue(Of System.Guid)("ID")
            End If
            Return Nothing
        End Get
        Set(value As System.Guid)


            If Me.ItemModel IsNot Nothing Then
                Dim Current = Me.ItemModel.AuditionSubject


                ' Only the key itself is raised here, since no lookup display property depends on
                ' this key.
                If Me.ChangePropertyValue(Of System.Guid)(Me.ItemModel.AuditionSubject, value, "AuditionSubject") Then
                    Me.RaisePropertyChanged("AuditionSubject")

                End If

                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of System.Guid)("AuditionSubject", Current, True)

            End If
        End Set
    End Property

    Public ReadOnly Property AuditionSubject_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("AuditionSubject", LabelText) = False Then
                Return XperiosLanguage.GetLanguageString("AuditionSubject", "Audition Subject")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property AuditionSubject_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("AuditionSubject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AuditionSubject_ToolTip As String
        Get
            Dim value As String = Me.UserDefinedToolTip("AuditionSubject")
            If value = "" Then
                Return XperiosLanguage.GetLanguageString("AuditionSubject_ToolTip", "Enter Audition Subject")
            End If
            Return value
        End Get
	End Property

	<VSEditor("tblAuditionSubject", "Subject")>
    Public Property Subject As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Subject
            End If
            If Me.LKAuditionSubjectViewModel IsNot Nothing Then
                Return Me.LKAuditionSubjectViewModel.GetValue(Of System.Guid)("Subject")
            End If
            Return Nothing
        End Get
        Set(value As System.Guid)


            If Me.ItemModel IsNot Nothing Then
                Dim Current = Me.ItemModel.Subject


                If Me.ChangePropertyValue(Of System.Guid)(Me.ItemModel.Subject, value, "Subject") Then
                    Me.RaisePropertyChanged("Subject")
                    ' Subject_SubjectLK is raised too, so the matched Subject lookup row and its
                    ' description re-read for the new key.
                    Me.RaisePropertyChanged("Subject_SubjectLK")

                End If

                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of System.Guid)("Subject", Current, True)

            End If
        End Set
    End Property

    Public ReadOnly Property Subject_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("Subject", LabelText) = False Then
                Return XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property Subject_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Subject_ToolTip As String
        Get
            Dim value As String = Me.UserDefinedToolTip("Subject")
            If value = "" Then
                Return XperiosLanguage.GetLanguageString("Subject_ToolTip", "Enter Subject")
            End If
            Return value
        End Get
	End Property

    ''' <summary>
    ''' Typed view of the base class's lookup view model; InitLookupViewModel fills it, and the key
    ''' getters fall back to it when ItemModel is Nothing.
    ''' </summary>
    Public Shadows ReadOnly Property LKAuditionSubjectViewModel As LKAuditionSubjectViewModel
        Get
            Return CType(MyBase.LKViewModel, LKAuditionSubjectViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the parent collection, so an item without a collection has no root.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.RootViewModel
        End Get
    End Property
    ''' <summary>
    ''' Collection, model and lookup are stored before the list add and InitialiseViewModel so those
    ''' steps can read them; Attach True needs a non-Nothing collection because the item adds itself
    ''' to its VmList.
    ''' </summary>
    Sub New(ParentCollection As AuditionSubjectViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        MyBase.ParentListCollection = ParentCollection
        ' The null-conditional lets a detached item be built with no collection.
        MyBase.ParentViewModel = ParentCollection?.ParentViewModel
        MyBase.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        MyBase.ComplexViewModel = ComplexViewModel
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        MyBase.ItemTypeDsc = "AuditionSubjects"
        Me.InitialiseViewModel()
    End Sub


    Protected Overrides Sub InitLookupViewModel()
        'Load Object that will hold the potentially populated Source values
        Dim lkvm = New LKAuditionSubjectViewModel With {.LKAuditionSubjectModel = New LKAuditionSubjectModel}
        Me.LKViewModel = lkvm
    End Sub


		''' <summary>
		''' Holds the Subject lookup list that SubjectLK returns only when there is no parent
		''' collection.
		''' </summary>
		Private m_SubjectLK As List(Of LKSubjectViewModel)
		Private m_Subject_SubjectLK As LKSubjectViewModel

    '''<summary>
    '''Will return the source Subject data for the lookup items
    '''</summary>
    Public Property SubjectLK() As List(Of LKSubjectViewModel)
        Get
            ' The parent collection's list takes precedence, so items in one collection share a
            ' single Subject lookup rather than each loading its own.
            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.SubjectLK
            End If
            Return m_SubjectLK
        End Get
        Set(ByVal value As List(Of LKSubjectViewModel))
            ' The change raises Subject rather than SubjectLK, so bindings on the key re-read
            ' against the new list.
            If Me.ChangePropertyValue(Of List(Of LKSubjectViewModel))(Me.m_SubjectLK, value, "") Then
                Me.RaisePropertyChanged("Subject")
            End If
        End Set
    End Property

    '''<summary>
    '''Will return the filtered list of available Subject lookup items
    '''</summary>
    Public ReadOnly Property AvailableSubjectLK() As List(Of LKSubjectViewModel)
        Get

            ' A list supplied by the base class takes precedence and is copied with ToList;
            ' otherwise SubjectLK is filtered for the Subject field, and the result is Nothing
            ' when neither exists, such as before lookups load.
            Dim tmp = MyBase.GetAvailableLK(Of LKSubjectViewModel)
            If tmp IsNot Nothing Then
                Return tmp.ToList
            End If

            If SubjectLK IsNot Nothing Then
                Return MyBase.FilterLookup(Of LKSubjectViewModel)("Subject", SubjectLK)
            End If
            Return Nothing

        End Get
    End Property

    <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
    Public ReadOnly Property Subject_SubjectDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubjectDsc Value)"
            ' Reads the description from the matched Subject lookup row; Nothing when no row is
            ' matched.
            Return Me.Subject_SubjectLK?.SubjectDsc
        End Get
    End Property


    Public ReadOnly Property Subject_SubjectDsc_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("Subject_SubjectDsc", LabelText) = False Then
                Return XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property Subject_SubjectDsc_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Subject_SubjectDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Edit mode an empty description hides the field, and Nothing also compares
                    ' equal to "" under Visual Basic string comparison; other modes show it.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                            If Me.Subject_SubjectDsc = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblSubject", "ResourceGroup")>
    Public ReadOnly Property Subject_ResourceGroup As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when no lookup row is matched or the row has no group.
            Return Me.Subject_SubjectLK?.ResourceGroup
        End Get
    End Property


    Public ReadOnly Property Subject_ResourceGroup_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("Subject_ResourceGroup", LabelText) = False Then
                Return XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property Subject_ResourceGroup_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Subject_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                            ' Same Edit-mode rule as the description: a missing resource group
                            ' hides the field.
                            If Not Me.Subject_ResourceGroup.HasValue Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Subject_Archive_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("Subject_Archive", LabelText) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property Subject_Archive_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Subject_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Column header for the collection, taken from the language strings with an English default.
    ''' </summary>
    Public ReadOnly Property AuditionSubjects_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("AuditionSubjects_ColLabel", "Audition Subject(s)")
        End Get
    End Property

    Public ReadOnly Property AvailableSubject_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("AvailableSubject_ColLabel", "Avaliable Subject")
        End Get
    End Property

    ''' <summary>
    ''' A model already present skips the server call and returns a fresh reply context; otherwise
    ''' the item loads with a dependants mask of 0.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of Core.ServerReplyContext)
        If Me.ItemModel IsNot Nothing Then Return New Core.ServerReplyContext
        Return Await Me.GetItemAsync(0)
    End Function

    Overloads Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Uses the current AuditionSubject key, which comes from the lookup row when no model is
        ' loaded.
        Return Await GetItemAsync(Me.AuditionSubject, IncludeDependantsMask)
    End Function


    Overloads Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' Stored first so the remaining steps of this load see the requested mask.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync reports no reload is needed, an empty reply is returned without
        ' contacting the server.
        If Await Me.UpdateRequiredAsync() = False Then Return New ServerReplyContext
        ' Only an item without a parent collection loads lookups itself; items in a collection use
        ' the collection's shared list.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        'Overriden Version of GetItemAsync should be used to minimise database calls

        Me.BeforeGetItem()

        Dim Client = New AuditionSubjectProxy(Me.UseMaster, False)
        Dim response = Await Client.GetAuditionSubjectModelAsync(ID)
        ' A failed proxy call is passed straight back as a reply context.
        If response.Success = False Then Return response.ToServerReplyContext()

        ' A successful call that found no record is turned into a failure carrying a not-found
        ' message with the requested ID.
        If response.Model Is Nothing Then
            response.ResultInformation = ""
            response.Success = False
            response.ErrorContext = New ErrorContext($"AuditionSubject with ID {ID} not found", "", "")
            Return response.ToServerReplyContext
        End If

        ' Assigned before linked tables and the after-hook so both work on the fetched record.
        Me.ItemModel = response.Model

        Dim lkresponse = Await Me.LoadLinkedTablesAsync

        Dim result = Await Me.AfterGetItemAsync()

        ' Cleared last so the load itself does not count as a user edit.
        Me.Modified = False
        Return response.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Returns an already completed empty reply; no linked tables are fetched here.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Completes at once with an empty reply, so GetItemAsync has no linked data to wait for.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of Core.ServerReplyContext)
        Return Await Task.FromResult(New Core.ServerReplyContext)
    End Function


    Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' Each stage stops the save on failure: user pre-hook, proxy update, user post-hook;
        ' Modified is cleared and sync data pushed only after all three succeed.
        Dim ctx = Await Me.BeforeUpdateUserCodeAsync()
        If ctx.Success = False Then Return ctx
        Dim Client = New AuditionSubjectProxy(Me.UseMaster, False)
        ctx = Await Client.UpdateAuditionSubjectModelAsync(Me.ItemModel)
        If ctx.Success = False Then Return ctx
        ctx = Await Me.AfterUpdateUserCodeAsync()
        If ctx.Success = False Then Return ctx
        Me.Modified = False
        ' Sync runs after Modified is cleared, and its outcome is not part of the returned
        ' context.
        Await Me.UpdateLKDataAsync(Client)
        Return ctx
    End Function

    Async Function UpdateLKDataAsync(AuditionSubjectProxy As AuditionSubjectProxy) As Task
        ' An added or modified model sends a fresh copy built from the current key values; a
        ' deleted one sends only its key; any other state sends nothing.
        If Me.ItemModel.WasAddedOrModified Then
            Dim newItem = New AuditionSubjectModel With {.AuditionSubject = Me.AuditionSubject, .Audition = Me.Audition, .Subject = Me.Subject}
            Await AuditionSubjectProxy.UpdateAuditionSubjectToSyncAsync(True, newItem)
        ElseIf Me.ItemModel.WasDeleted Then
            Await AuditionSubjectProxy.DeleteAuditionSubjectToSyncAsync(True, Me.AuditionSubject)
        End If
    End Function

    Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' The flag is set before the first await so a second call while loading does not start
        ' another lookup request.
        If Me.LookupsLoaded = False Then
            Me.LookupsLoaded = True
            ' ConfigureAwait(False) lets the rest of this method, including the property-change
            ' notifications below, continue on a thread-pool thread.
            Dim LKResponse = Await (New SubjectProxy(Me.UseMaster, False)).SubjectLookupAsync("").ConfigureAwait(False)
            Dim LKViewList As New List(Of LKSubjectViewModel)
            If LKResponse.Success Then
                For Each Item In LKResponse.ModelList
                    LKViewList.Add(New LKSubjectViewModel With {.LKSubjectModel = Item})
                Next
                Me.SubjectLK = LKViewList
            Else
                ' A failed lookup leaves an empty list rather than Nothing, so AvailableSubjectLK
                ' filters an empty list instead of returning Nothing.
                Me.SubjectLK = New List(Of LKSubjectViewModel)
            End If
            Me.RaisePropertyChanged("AvailableSubjectLK")

            Me.RaisePropertyChanged("Subject_DisplayName")
        End If

        ' The completion hook runs on every call, even when lookups were already loaded, and the
        ' method then returns True.
        Await Me.LoadLookupsCompletedAsync
        Return True
    End Function

End Class
