Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' ResourceLocationViewModel 
''' </summary>
Public Class ResourceLocationViewModel
    Inherits RecordCardBaseViewModel(Of ResourceLocationModel)


#Region " Table Fields "
    ''' <summary>
''' Gets or sets the value of ResourceLocation
''' Resource Location
''' </summary>
''' <returns>Returns the value of ResourceLocation as System.Guid</returns>
''' <remarks>
''' Has related List: True
''' </remarks>
<VSEditor("tblResourceLocation", "ResourceLocation")>
Public Property ResourceLocation As Guid
    Get

        ' In design mode a fixed value is returned so the designer never reads ItemModel or
        ' the lookup entry.
        If Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        End If

        ' A loaded full record takes precedence; the lookup entry's "ID" column is read only
        ' when no ItemModel exists.
        If ItemModel IsNot Nothing Then
            Return ItemModel.ResourceLocation
        ElseIf LKResourceLocationViewModel IsNot Nothing Then
            Return LKResourceLocationViewModel.GetValue(Of Guid)("ID")
        End If
        ' Nothing on a Guid yields the type's default value rather than a null reference.
        Return Nothing
    End Get
    Set(value As Guid)
        ' Only takes effect when an ItemModel is loaded; with only a lookup entry present the
        ' assignment is dropped.
        If ItemModel IsNot Nothing Then
            ' The old value is captured before the change so PropertyModified receives what
            ' the field held beforehand.
            Dim OrigValue As System.Guid = ItemModel.ResourceLocation
        If ChangePropertyValue(ItemModel.ResourceLocation, value, "ResourceLocation") Then
            RaisePropertyChanged("ResourceLocation")
        End If
        ' Called whether or not ChangePropertyValue reported a change.
        PropertyModified("ResourceLocation", OrigValue, True)
        End If

    End Set
End Property
''' <summary>
''' ResourceLocation label text definition
''' </summary>
''' <returns>Returns the label text defined either in user code or as a default label for the field</returns>
Public ReadOnly Property ResourceLocation_Label As String
    Get
        Dim Result As String = ""
        ' A label supplied by user code wins; the language string with its default text is
        ' used only when user code reports none.
        If Not UserGetLabelDsc("ResourceLocation", Result) Then
            Return XperiosLanguage.GetLanguageString("ResourceLocation", "Resource Location")
        End If
        Return Result
    End Get
End Property
''' <summary>
''' ResourceLocation field visibility
''' </summary>
''' <returns>False if field is set to hide in user code or the visibility is not recognised; Otherwise true</returns>
Public ReadOnly Property ResourceLocation_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("ResourceLocation")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            ' With no user override the key field is shown in every view mode.
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If ViewMode <> PageModeEnum.Display Then
                    Return True
                End If
                Return True
            ' Any visibility value not handled above hides the field.
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Get the tool tip text for the ResourceLocation field
''' </summary>
''' <returns>Returns tooltip text defined in user code else returns a default toolstrip text</returns>
Public ReadOnly Property ResourceLocation_ToolTip As String
    Get
        Dim Result As String = UserDefinedToolTip("ResourceLocation")
        ' In Visual Basic a Nothing string compares equal to "", so a missing user tooltip
        ' also falls back to the language string.
        If Result = "" Then
            Result = XperiosLanguage.GetLanguageString("ResourceLocation_ToolTip", "Enter Resource Location")
        End If
        Return Result
    End Get
End Property
''' <summary>
''' Gets or sets the value of ResourceLocationDsc
''' Resource Location Description
''' </summary>
''' <returns>Returns the value of ResourceLocationDsc as System.String</returns>
''' <remarks>
''' Has related List: True
''' </remarks>
<VSEditor("tblResourceLocation", "ResourceLocationDsc", MaxLength:=50)>
Public Property ResourceLocationDsc As String
    Get

        If Bootstrapper.IsDesignMode Then
            Return "(ResourceLocationDsc Value)"
        End If

        If ItemModel IsNot Nothing Then
            Return ItemModel.ResourceLocationDsc
        ElseIf LKResourceLocationViewModel IsNot Nothing Then
            Return LKResourceLocationViewModel.GetValue(Of String)("ResourceLocationDsc")
        End If
        Return Nothing
    End Get
    Set(value As String)
        ' Assigning Nothing is ignored; an empty string is still written to the model.
        If value Is Nothing Then
        Else
            If ItemModel IsNot Nothing Then
                Dim OrigValue As System.String = ItemModel.ResourceLocationDsc
            If ChangePropertyValue(ItemModel.ResourceLocationDsc, value, "ResourceLocationDsc") Then
                RaisePropertyChanged("ResourceLocationDsc")
            End If
            PropertyModified("ResourceLocationDsc", OrigValue, True)
            End If
        End If
    End Set
End Property
''' <summary>
''' ResourceLocationDsc label text definition
''' </summary>
''' <returns>Returns the label text defined either in user code or as a default label for the field</returns>
Public ReadOnly Property ResourceLocationDsc_Label As String
    Get
        Dim Result As String = ""
        If Not UserGetLabelDsc("ResourceLocationDsc", Result) Then
            Return XperiosLanguage.GetLanguageString("ResourceLocationDsc", "Resource Location")
        End If
        Return Result
    End Get
End Property
''' <summary>
''' ResourceLocationDsc field visibility
''' </summary>
''' <returns>Returns false if field is set to hide in user code else if the page on view mode and the value of the field has no value returns false else returns true</returns>
Public ReadOnly Property ResourceLocationDsc_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("ResourceLocationDsc")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If ViewMode = PageModeEnum.Display Then
                    ' Because Nothing equals "" in this comparison, a missing or blank
                    ' description hides the field in Display mode only.
                    If ResourceLocationDsc = "" Then
                        Return False
                    End If
                End If
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' Get the tool tip text for the ResourceLocationDsc field
''' </summary>
''' <returns>Returns tooltip text defined in user code else returns a default toolstrip text</returns>
Public ReadOnly Property ResourceLocationDsc_ToolTip As String
    Get
        Dim Result As String = UserDefinedToolTip("ResourceLocationDsc")
        If Result = "" Then
            Result = XperiosLanguage.GetLanguageString("ResourceLocationDsc_ToolTip", "Enter Resource Location")
        End If
        Return Result
    End Get
End Property
#End Region
    Public ReadOnly Property AbbrvDsc() As String
        Get
            ' Design mode returns a fixed placeholder so the designer never calls GetAbbrv.
            If Bootstrapper.IsDesignMode Then
                Return "AB"
            End If
            ' Precedence: user-defined abbreviation, then the lookup entry's abbreviation,
            ' else one derived from DisplayName.
            Dim sAbbrv As String = GetAbbrv()
            If sAbbrv = "" Then
                If LKViewModel Is Nothing Then
                    sAbbrv = GetAbbreviation(DisplayName)
                Else
                    sAbbrv = LKViewModel.AbbrvDsc
                End If
            End If
            Return sAbbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Precedence: user-defined name, then the lookup entry's name, then the
            ' description, then the new-record text.
            Dim sDisplay As String = GetDisplayName()
            If sDisplay = "" Then
                If LKViewModel Is Nothing Then
                    sDisplay = If(ResourceLocationDsc Is Nothing, "", ResourceLocationDsc)
                    ' The placeholder shows only for a newly added record whose description is
                    ' still blank.
                    If sDisplay = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
                        sDisplay = "Adding New Record"
                    End If
                Else
                    sDisplay = LKViewModel.DisplayName
                End If
            End If
            Return sDisplay

        End Get
    End Property

    Public ReadOnly Property LKResourceLocationViewModel() As LKResourceLocationViewModel
        Get
            Return LKViewModel
        End Get
    End Property
    ''' <summary>
    ''' Reference in record view model to the parent extract view model that is linked with this view model
    ''' </summary>
    ''' <returns>ResourceLocationViewModel</returns>
    Private Property ParentExtractViewModel() As ResourceLocationViewModel
        Get
            Return _ParentExtractViewModel
        End Get
        Set(ByVal value As ResourceLocationViewModel)
            _ParentExtractViewModel = value
        End Set
    End Property
    Public Sub New()
    End Sub
    Private _ParentExtractViewModel As ResourceLocationViewModel
''' <summary>
''' InitialiseViewModel runs last so it can rely on the root, parent and complex flag already
''' being set.
''' </summary>
Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
    SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.ComplexViewModel = ComplexViewModel
    InitialiseViewModel()
End Sub

Protected Overrides Function SetLookupValues() As Boolean
        ' This record has no lookup values of its own, so there is nothing to set.
        Return True
    End Function
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        ' The argument must be a ResourceLocationViewModel; the assignment narrows at run time
        ' and throws InvalidCastException for any other type.
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    Protected Overrides Sub ClearDependencyLists()
    End Sub
''' <summary>
''' Sets the primary key value that is used to relook-up or reload the record from the database
''' </summary>
''' <param name="ID"></param>
Public Overrides Sub SetRecordID(ID As Guid)
    ' Goes through the property setter, so the key only changes when an ItemModel is loaded.
    Me.ResourceLocation = ID
End Sub
    ''' <summary>
'''Overloaded function (1 of 2) gets the specific record as model ResourceLocationModel using the specified ID and updates all the view model properties for that table
''' </summary>
''' <remarks>the ID filed is set to the ID used to retrieve the record</remarks>
Public Overrides Async Function GetItemAsync(ByVal ID As System.Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of Core.ServerReplyContext)
    ' ID is set first so the other overload loads this record.
    Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function
    ''' <summary>
'''Overloaded function (2 of 2) gets the record as model ResourceLocationModel and updates all the view model properties for that table
''' </summary>
Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of Core.ServerReplyContext)

    ' The mask is stored even when no reload follows.
    Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required nothing is fetched and the current ItemModel stays as it
        ' is.
        If Await UpdateRequiredAsync() = False Then
        Return New ServerReplyContext
        End If

    '/// Load the Lookups dependancy list and set the lookups loaded flag
    LookupsLoaded = Await LoadLookupsAsync()


    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'CUSTOMCODECW BEFOREGET
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    BeforeGetItem()


    'Load the table record data into the model
    Dim GetItemReplyContext = Await (New DataProxy.ResourceLocationProxy(UseMaster, False)).GetResourceLocationModelAsync(ID)

    'If the request failed then exit the function
        If Not GetItemReplyContext.Success Then Return GetItemReplyContext.ToServerReplyContext
        'If the record was not found then exit the function as there is no record on the database
        If GetItemReplyContext.Model Is Nothing Then
            ' A successful call that found no record is turned into a failure whose error text
            ' names the requested ID.
            GetItemReplyContext.ResultInformation = ""
            GetItemReplyContext.Success = False
            GetItemReplyContext.ErrorContext = New Core.ErrorContext($"ResourceLocation with ID {ID} not found", "", "")
            Return GetItemReplyContext.ToServerReplyContext
        End If

    'Assign the received model to the view model
    ItemModel = GetItemReplyContext.Model

    'Get linked lookup table values if any exists
    Await LoadLinkedTablesAsync()

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'CUSTOMCODECW AFTERGET
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Await AfterGetItemAsync()


    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Required to allow SaveChanges to be called 
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Modified = False

    'Return the reply
        Return GetItemReplyContext.ToServerReplyContext
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of Core.ServerReplyContext)

        ' The lookup entry is fetched once; while LKViewModel exists a new reply is returned
        ' without calling the server.
        If LKViewModel Is Nothing Then
            ' Using disposes the proxy even though the reply is returned from inside the
            ' block.
            Using ProxyClass As New DataProxy.ResourceLocationProxy(UseMaster, False)
                Dim LookupReply As ServerLKModelReplyContext(Of LKResourceLocationModel) = Await ProxyClass.ResourceLocationLookupItemAsync(ID)
                ' On failure LKViewModel stays Nothing, so the next call fetches again.
                If LookupReply.Success Then

                    LKViewModel = New LKResourceLocationViewModel With {
                       .LKResourceLocationModel = LookupReply.Model
                   }

                    ' Lookups are loaded only after LKViewModel is assigned.
                    Await LoadLookupsAsync()

                End If
                ' The reply is passed back whether or not it succeeded.
                Return LookupReply
            End Using


        Else
            Return New Core.ServerReplyContext
        End If


    End Function

    ''' <summary>
    ''' Enables user to add code to load related tables when the ResourceLocation record is loaded
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As System.Threading.Tasks.Task(Of Core.ServerReplyContext)
        ' No linked tables are loaded; a new reply is returned.
        Return Await System.Threading.Tasks.Task.FromResult(New Core.ServerReplyContext)
    End Function
    ''' <summary>
    ''' Saves the updated data in the view model to the database by committing changes to the record model using a user defined record proxy
    ''' </summary>
    ''' <returns>Returns the reply of the last step that was run</returns>
    Public Overrides Async Function SaveDataAsync() As System.Threading.Tasks.Task(Of Core.ServerReplyContext)

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'CUSTOMCODECW BEFOREUPDATEPROCESS
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Dim ServerReply As ServerReplyContext = (Await BeforeUpdateProcessUserCodeAsync())
        ' A failure here stops the save before a proxy is created or anything is sent.
        If Not ServerReply.Success Then
            Return ServerReply
        End If


        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'Create a new instance of the proxy class
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim ProxyClass As New DataProxy.ResourceLocationProxy(UseMaster, False)
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'CUSTOMCODECW BEFOREUPDATE
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        If ItemModel.IsAddedOrModifiedOrDeleted Then
            ' Only an added, modified or deleted record reaches the server; an unchanged one
            ' goes straight to the after-process step.
            ServerReply = (Await BeforeUpdateUserCodeAsync())

            ' Stages are counted before the call and progress after it, so progress reflects
            ' finished stages.
            UpdateStages += 1
            ServerReply = Await ProxyClass.UpdateResourceLocationModelAsync(ItemModel)

            UpdateProgress += 1

            ' On failure Modified and the change tracking stay untouched, so a later save
            ' sends the same changes again.
            If ServerReply.Success Then

                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                'CUSTOMCODECW AFTERUPDATE
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                ServerReply = (Await AfterUpdateUserCodeAsync())
                ' Returning here skips the Modified reset and AcceptAllChanges, so the record
                ' stays flagged as changed.
                If Not ServerReply.Success Then
                    Return ServerReply
                End If


                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                'Set modified flag to false
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                Modified = False

                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                ' Update any lookup data that has been affected by the update
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''


                Dim VMLK As LKResourceLocationViewModelCollection = Nothing
                ' Only a resource-location lookup list on the display container is updated;
                ' otherwise VMLK stays Nothing and only the sync copy changes.
                If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKResourceLocationViewModelCollection Then
                    VMLK = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
                End If

                ' Must run before AcceptAllChanges, because UpdateLKDataAsync reads WasAdded,
                ' WasModified and WasDeleted.
                Await UpdateLKDataAsync(ProxyClass, VMLK)

                If VMLK IsNot Nothing Then
                    VMLK.RefreshLookupList()
                End If


                ' Raised so bindings on the lookup entry read it again after the save.
                RaisePropertyChanged("LKViewModel")

                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                'Reset the record buffer
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

                ItemModel.AcceptAllChanges()

            End If
        End If

        ' The after-process step runs only when every earlier step succeeded, including when
        ' nothing needed saving.
        If ServerReply.Success Then
            ServerReply = Await AfterUpdateProcessUserCodeAsync()
        End If

        Return ServerReply

    End Function
    ''' <summary>
    ''' Update lookup table data that is affected by changes to this table
    ''' </summary>
    ''' <param name="ResourceLocationProxy"></param>
    ''' <param name="LKResourceLocationViewModelCollection"></param>
    Public Async Function UpdateLKDataAsync(ByVal ResourceLocationProxy As DataProxy.ResourceLocationProxy, ByVal LKResourceLocationViewModelCollection As LKResourceLocationViewModelCollection) As Task
        ' The sync copy holds only the key, description and Archive, taken from the current
        ' view-model values.
        If ItemModel.WasAddedOrModified Then
            Dim LKModel As New ResourceLocationModel With {
               .ResourceLocation = ResourceLocation,
               .ResourceLocationDsc = ResourceLocationDsc,
           .Archive = Archive
           }
            ' The sync copy is written before the on-screen list is touched, even when no list
            ' is supplied.
            Await ResourceLocationProxy.UpdateResourceLocationToSyncAsync(True, LKModel)
            If LKResourceLocationViewModelCollection IsNot Nothing Then
                ' The entry is read back from the server so the list shows the stored version.
                Dim ServerReply = Await ResourceLocationProxy.ResourceLocationLookupItemAsync(ResourceLocation)
                If ServerReply.Success Then
                    If ServerReply.Model Is Nothing = False Then

                        ' A new record is appended and made current; a modified one has its
                        ' model replaced in place on the entry with the same key.
                        If ItemModel.WasAdded Then
                            If LKResourceLocationViewModelCollection.VMLK IsNot Nothing Then
                                Dim VMLKRL = New LKResourceLocationViewModel With {
                                    .LKResourceLocationModel = ServerReply.Model
                                }
                                LKResourceLocationViewModelCollection.VMLK.Add(VMLKRL)
                                Await LKResourceLocationViewModelCollection.SetCurrentLKViewModelAsync(VMLKRL)
                            End If
                        Else
                            If LKResourceLocationViewModelCollection IsNot Nothing AndAlso LKResourceLocationViewModelCollection.VMLK IsNot Nothing Then
                                Dim VMLKRL = LKResourceLocationViewModelCollection.VMLK.Where(Function(f As LKResourceLocationViewModel) f.ID = ResourceLocation).FirstOrDefault
                                If VMLKRL IsNot Nothing Then
                                    VMLKRL.LKResourceLocationModel = ServerReply.Model
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            Dim VMLKRL As LKResourceLocationViewModel = Nothing
            If LKResourceLocationViewModelCollection IsNot Nothing Then
                VMLKRL = LKResourceLocationViewModelCollection.VMLK.Where(Function(f As LKResourceLocationViewModel) f.LKResourceLocationModel.ResourceLocation = ResourceLocation).FirstOrDefault
                Dim LKModel = VMLKRL?.LKResourceLocationModel
                LKResourceLocationViewModelCollection.VMLK.Remove(VMLKRL)
                ' When the filtered list is empty after removal the current entry is cleared;
                ' otherwise the selection is set to -1.
                If LKResourceLocationViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKResourceLocationViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKResourceLocationViewModelCollection.SetSelectedAsync(-1)
                End If


            End If

            ' The sync copy is deleted whether or not a lookup list was supplied.
            Await ResourceLocationProxy.DeleteResourceLocationToSyncAsync(True, ResourceLocation)
        End If

    End Function
    ''' <summary>
    ''' Overload for callers without a lookup list: only the sync copy is updated.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal ResourceLocationProxy As DataProxy.ResourceLocationProxy) As Task
        If ItemModel.WasAddedOrModified Then
        Dim LKModel As New ResourceLocationModel With {
           .ResourceLocation = ResourceLocation,
           .ResourceLocationDsc = ResourceLocationDsc,
           .Archive = Archive
       }
        Await ResourceLocationProxy.UpdateResourceLocationToSyncAsync(True, LKModel)
    ElseIf ItemModel.WasDeleted Then
            Await ResourceLocationProxy.DeleteResourceLocationToSyncAsync(True, ResourceLocation)
    End If
End Function
''' <summary>
''' Loads all lookup values into lookup collection properties
''' </summary>
Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' There are no lookups to load, so the flag is always set and True returned.
        LookupsLoaded = True

        Return Await System.Threading.Tasks.Task.FromResult(True)
    End Function

End Class
