' Backs a record card for one contact tag, exposing its ID, description, short tag, colour and
' type as bindable properties. Each getter reads the loaded ItemModel, falls back to the lookup
' view model when no item is loaded, and returns placeholders in design mode. Every field also has
' label, visibility and tooltip properties that ask the base class's user hooks first and only
' then use built-in defaults. GetItem fetches the full model through ContactTagProxy, while
' GetLookupItem fetches only the lighter lookup row into LKViewModel. Save validates the record
' and runs the before and after user hooks around the proxy update. It then pushes the result to
' the sync store and to any open lookup list through UpdateLKData before accepting the model's
' changes.
Option Strict On

Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

''' <summary>
''' Reads and writes go through ItemModel, the ContactTagModel held by the base class; LKViewModel
''' carries the lookup copy that the getters fall back on when ItemModel is Nothing.
''' </summary>
Public Class ContactTagViewModel
    Inherits RecordCardBaseViewModel(Of ContactTagModel)

#Region " Properties "
    '------------------------------------------------------------
    '
    ' ! -- Start of Getters / Setters -- !
    '
    '------------------------------------------------------------
    <VSEditor("tblContactTag", "ContactTagID")>
    Public Property ContactTagID As Guid
        Get
            ' Designer previews get a fixed key without touching any model.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The loaded record wins; otherwise the key comes from the lookup row's "ID" field, so
            ' a card showing only lookup data still reports it.
            If ItemModel IsNot Nothing Then Return ItemModel.ContactTagID
            If LKContactTagViewModel IsNot Nothing Then Return LKContactTagViewModel.GetValue(Of Guid)("ID")
            ' Guid is a value type, so Nothing here converts to that type's default value rather
            ' than a null.
            Return Nothing
        End Get
        Set(value As Guid)
            ' The old value is captured before the change so PropertyModified can record what was
            ' replaced; the setter reads ItemModel directly and so needs a loaded item.
            Dim prevValue As Guid = ItemModel.ContactTagID
            ' Change notification is raised only when ChangePropertyValue reports a change, but
            ' PropertyModified below runs either way.
            If ChangePropertyValue(ItemModel.ContactTagID, value, "ContactTagID") Then
                RaisePropertyChanged("ContactTagID")
            End If
            PropertyModified("ContactTagID", prevValue, True)
        End Set
    End Property
    Public ReadOnly Property ContactTagID_Label As String
        Get
            Dim outputLabel As String = ""
            ' UserGetLabelDsc returns its text through outputLabel and reports with its Boolean
            ' result whether a user label exists; only when it does not is the text resource
            ' looked up with the built-in default.
            If UserGetLabelDsc("ContactTagID", outputLabel) Then Return outputLabel
            Return EnsembleViewModel.GetTextString("ContactTagID", "Contact Tag ID")
        End Get
    End Property
    Public ReadOnly Property ContactTagID_Visible As Boolean
        Get
            ' UserCodeCheckVisibility lets user code force the field hidden or visible; NORMAL
            ' defers to the built-in rule, which for the ID shows it in every view mode, and any
            ' other result hides it.
            Select Case UserCodeCheckVisibility("ContactTagID")
                Case TortenixCoreEnums.CheckVisibilityEnum.ALLHIDDEN
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALLVISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NORMAL
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.NORMAL Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactTagID_ToolTip As String
        Get
            Dim outputToolTip As String = UserDefinedToolTip("ContactTagID")
            ' In Visual Basic a Nothing string also compares equal to "", so a missing user
            ' tooltip falls back to the default text as well.
            If outputToolTip = "" Then outputToolTip = "Enter ContactTagID"
            Return outputToolTip
        End Get
    End Property

    <VSEditor("tblContactTag", "ContactTagDsc", MaxLength:=30)>
    Public Property ContactTagDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ContactTagDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.ContactTagDsc
            If LKContactTagViewModel IsNot Nothing Then Return LKContactTagViewModel.GetValue(Of String)("ContactTagDsc")
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored rather than written, so a binding cannot clear the field
            ' to Nothing; an empty string is still accepted.
            If value Is Nothing Then Exit Property
            Dim prevValue As String = ItemModel.ContactTagDsc
            If ChangePropertyValue(ItemModel.ContactTagDsc, value, "ContactTagDsc") Then
                RaisePropertyChanged("ContactTagDsc")
            End If
            PropertyModified("ContactTagDsc", prevValue, True)
        End Set
    End Property
    Public ReadOnly Property ContactTagDsc_Label As String
        Get
            Dim outputLabel As String = ""
            If UserGetLabelDsc("ContactTagDsc", outputLabel) Then Return outputLabel
            Return EnsembleViewModel.GetTextString("ContactTagDsc", "Contact Tag")
        End Get
    End Property
    Public ReadOnly Property ContactTagDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactTagDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ALLHIDDEN
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALLVISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NORMAL
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.NORMAL Then
                        ' In the normal view an empty description hides the field, and because
                        ' Visual Basic treats Nothing as equal to "", a description missing from
                        ' both ItemModel and the lookup hides it too; every other view mode shows
                        ' it.
                        If ContactTagDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactTagDsc_ToolTip As String
        Get
            Dim outputToolTip As String = UserDefinedToolTip("ContactTagDsc")
            If outputToolTip = "" Then outputToolTip = "Enter ContactTagDsc"
            Return outputToolTip
        End Get
    End Property

    <VSEditor("tblContactTag", "ContactTag", MaxLength:=10)>
    Public Property ContactTag As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ContactTag Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.ContactTag
            If LKContactTagViewModel IsNot Nothing Then Return LKContactTagViewModel.GetValue(Of String)("ContactTag")
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            Dim prevValue As String = ItemModel.ContactTag
            If ChangePropertyValue(ItemModel.ContactTag, value, "ContactTag") Then
                RaisePropertyChanged("ContactTag")
            End If
            PropertyModified("ContactTag", prevValue, True)
        End Set
    End Property
    Public ReadOnly Property ContactTag_Label As String
        Get
            Dim outputLabel As String = ""
            If UserGetLabelDsc("ContactTag", outputLabel) Then Return outputLabel
            Return EnsembleViewModel.GetTextString("ContactTag", "Contact Tag")
        End Get
    End Property
    Public ReadOnly Property ContactTag_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactTag")
                Case TortenixCoreEnums.CheckVisibilityEnum.ALLHIDDEN
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALLVISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NORMAL
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.NORMAL Then
                        ' Same rule as the description: in the normal view the field is hidden
                        ' when ContactTag is empty or Nothing, and it is shown in every other view
                        ' mode.
                        If ContactTag = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactTag_ToolTip As String
        Get
            Dim outputToolTip As String = UserDefinedToolTip("ContactTag")
            If outputToolTip = "" Then outputToolTip = "Enter ContactTag"
            Return outputToolTip
        End Get
    End Property

    <VSEditor("tblContactTag", "ContactTagColour", MaxLength:=10)>
    Public Property ContactTagColour As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ContactTagColour Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.ContactTagColour
            If LKContactTagViewModel IsNot Nothing Then Return LKContactTagViewModel.GetValue(Of String)("ContactTagColour")
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            Dim prevValue As String = ItemModel.ContactTagColour
            If ChangePropertyValue(ItemModel.ContactTagColour, value, "ContactTagColour") Then
                RaisePropertyChanged("ContactTagColour")
            End If
            PropertyModified("ContactTagColour", prevValue, True)
        End Set
    End Property
    Public ReadOnly Property ContactTagColour_Label As String
        Get
            Dim outputLabel As String = ""
            If UserGetLabelDsc("ContactTagColour", outputLabel) Then Return outputLabel
            Return EnsembleViewModel.GetTextString("ContactTagColour", "Contact Tag Colour")
        End Get
    End Property
    Public ReadOnly Property ContactTagColour_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactTagColour")
                Case TortenixCoreEnums.CheckVisibilityEnum.ALLHIDDEN
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALLVISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NORMAL
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.NORMAL Then
                        ' As with the description, an empty or Nothing colour hides the field only
                        ' in the normal view.
                        If ContactTagColour = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactTagColour_ToolTip As String
        Get
            Dim outputToolTip As String = UserDefinedToolTip("ContactTagColour")
            If outputToolTip = "" Then outputToolTip = "Enter ContactTagColour"
            Return outputToolTip
        End Get
    End Property

    ''' <summary>
    ''' Turns the numeric ContactTagType into its display name, unless the user formatting hook
    ''' supplies one through formattedValue.
    ''' </summary>
    Public ReadOnly Property ContactTagType_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("ContactTagType", formattedValue) Then Return formattedValue
            ' Each value from 0 to 8 has a fixed name; for example a stored 3 shows "Pupil in
            ' Tuition", while a value such as 9 matches no Case and falls through to the empty
            ' string below.
            Select Case ContactTagType
                Case 0
                    Return "Organisation"
                Case 1
                    Return "Individual"
                Case 2
                    Return "Association"
                Case 3
                    Return "Pupil in Tuition"
                Case 4
                    Return "Group Member"
                Case 5
                    Return "Event Delegate"
                Case 6
                    Return "Audion Applicant"
                Case 7
                    Return "Exam Session Applicant"
                Case 8
                    Return "Study Member"
            End Select
            Return ""
        End Get
    End Property

    <VSEditor("tblContactTag", "ContactTagType")>
    Public Property ContactTagType As Byte?
        Get
            ' CByte makes the design-mode 0 a Byte so it converts to the Byte? return type.
            If Bootstrapper.isDesignMode Then Return CByte(0)
            If ItemModel IsNot Nothing Then Return ItemModel.ContactTagType
            If LKContactTagViewModel IsNot Nothing Then Return LKContactTagViewModel.GetValue(Of Byte?)("ContactTagType")
            ' Unlike the Guid property, this returns an empty Byte? when neither model is
            ' available.
            Return Nothing
        End Get
        Set(value As Byte?)
            ' A null type is ignored, so only a real byte reaches ChangePropertyValue through
            ' value.Value.
            If Not value.HasValue Then Exit Property
            Dim prevValue As Byte? = ItemModel.ContactTagType
            If ChangePropertyValue(ItemModel.ContactTagType, value.Value, "ContactTagType") Then
                RaisePropertyChanged("ContactTagType")
                ' ContactTagType_Formatted is derived from this property, so bindings showing the
                ' type name must be told to refresh as well.
                RaisePropertyChanged("ContactTagType_Formatted")
            End If
            PropertyModified("ContactTagType", prevValue, True)
        End Set
    End Property
    Public ReadOnly Property ContactTagType_Label As String
        Get
            Dim outputLabel As String = ""
            If UserGetLabelDsc("ContactTagType", outputLabel) Then Return outputLabel
            Return EnsembleViewModel.GetTextString("ContactTagType", "Contact Tag Type")
        End Get
    End Property
    Public ReadOnly Property ContactTagType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactTagType")
                Case TortenixCoreEnums.CheckVisibilityEnum.ALLHIDDEN
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALLVISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NORMAL
                    ' For the type, NORMAL shows the field in every view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.NORMAL Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactTagType_ToolTip As String
        Get
            Dim outputToolTip As String = UserDefinedToolTip("ContactTagType")
            ' Unlike the other fields, the default tooltip describes the choice rather than naming
            ' the field.
            If outputToolTip = "" Then outputToolTip = "Select where this tag can be applied"
            Return outputToolTip
        End Get
    End Property

    '------------------------------------------------------------
    '
    ' *** Start of the Record Card Header ***
    '
    '------------------------------------------------------------
    Public ReadOnly Property AbbrvDsc As String
        Get
            ' Design mode shows a fixed two-letter placeholder.
            If Bootstrapper.isDesignMode Then Return "AB"
            ' GetAbbrv is the user override; when it yields "" the lookup view model's
            ' abbreviation is used, or, with no lookup loaded, one that
            ' CoreFunctions.GetAbbreviation derives from DisplayName.
            Dim outputValue As String = GetAbbrv()
            If outputValue = "" Then
                If LKViewModel Is Nothing Then
                    outputValue = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    outputValue = LKViewModel.AbbrvDsc
                End If
            End If
            Return outputValue
        End Get
    End Property
    Public ReadOnly Property DisplayName As String
        Get
            ' GetDisplayName supplies a user-defined name; an empty result falls through to the
            ' built-in rules below.
            Dim outputValue As String = GetDisplayName()
            If outputValue = "" Then
                If LKViewModel Is Nothing Then
                    ' With no lookup view model, the ContactTagDsc getter can read only ItemModel,
                    ' so the name is the stored description, with Nothing mapped to "".
                    outputValue = CoreFunctions.IIf(ContactTagDsc Is Nothing, "", ContactTagDsc)
                    If outputValue = "" Then
                        If ItemModel IsNot Nothing Then
                            ' A new record without a description is labelled as being added; an
                            ' existing record with no description gets an empty name.
                            If ItemModel.IsAdded Then
                                outputValue = "Adding New Record"
                            End If
                        End If
                    End If
                Else
                    ' When a lookup view model exists its DisplayName is used outright, even if
                    ' ItemModel holds a newer description.
                    outputValue = LKViewModel.DisplayName
                End If
            End If
            Return outputValue
        End Get
    End Property
    Public ReadOnly Property FormWidth As Integer
        Get
            ' A positive width from the user hook overrides the 800 default, while zero or
            ' negative values are ignored; the hook is called once for the test and again for the
            ' value.
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
            Return 800
        End Get
    End Property
    Public ReadOnly Property FormHeight As Integer
        Get
            ' Same rule as the width, with 380 as the default height.
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
            Return 380
        End Get
    End Property
    '------------------------------------------------------------
    '
    ' *** End of the Record Card Header ***
    '
    ' ! -- End of Getters / Setters -- !
    '
    '------------------------------------------------------------

    '------------------------------------------------------------
    '
    '  Get the variables use to link to the different tables
    '
    '------------------------------------------------------------
    Private Property vmLK As ObservableCollection(Of ILKContactTagViewModel)
    Public ReadOnly Property LKContactTagViewModel() As LKContactTagViewModel
        Get
            ' CType passes Nothing through, so this is Nothing when no lookup is loaded, and it
            ' raises InvalidCastException if LKViewModel holds a different lookup type.
            Return CType(LKViewModel, LKContactTagViewModel)
        End Get
    End Property

#End Region 'Properites

    ''' <summary>
    ''' The parameterless form leaves the parents unset; the design-mode factory below uses it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
        MyBase.New()
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        ' Without an explicit view model the parent record card also acts as the parent to update;
        ' a supplied one is cast to IUpdateableViewModel, which throws InvalidCastException if it
        ' does not implement that interface.
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = CType(ViewModel, IUpdateableViewModel)
        End If
    End Sub

    Protected Overrides Function SetLookupValues() As Boolean
        '-----------------------------------------------------
        '
        ' Load the Look up values which are needed to 
        ' Check the parent's Auto Increments and Depedencies.
        '
        '-----------------------------------------------------
        Dim result As Boolean = True

        ' No lookup values are loaded here, so the result is always True.
        Return result
    End Function

    Protected Overrides Sub ClearDependencyLists()
    End Sub

    ''' <summary>
    ''' GetItem calls this right after assigning ItemModel; with no body, nothing extra is loaded
    ''' for a contact tag.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
    End Sub


    Public Overrides Sub SetRecordID(ID As Guid)
        ' The ID goes through the property setter, so ChangePropertyValue and PropertyModified
        ' track it like a user edit; ItemModel must be loaded first.
        ContactTagID = ID
    End Sub
    ''' <summary>
    ''' Builds a view model over blank ContactTagModel and LKContactTagModel instances so a designer
    ''' has both ItemModel and LKViewModel set; the getters still return placeholders while
    ''' Bootstrapper.isDesignMode is on.
    ''' </summary>
    Shared ReadOnly Property ContactTagViewModel_DesignMode() As ContactTagViewModel
        Get
            Dim ContactTagViewModel As New ContactTagViewModel
            Dim ContactTagModel As New ContactTagModel
            ContactTagViewModel.ItemModel = ContactTagModel

            Dim LKContactTagModel As New LKContactTagModel
            Dim LKContactTagViewModel As New LKContactTagViewModel
            LKContactTagViewModel.LKContactTagModel = LKContactTagModel
            ContactTagViewModel.LKViewModel = LKContactTagViewModel
            Return ContactTagViewModel
        End Get
    End Property
    '------------------------------------------------------------------------
    '
    ' Start of the Item Model CRUD procedures
    '
    '------------------------------------------------------------------------
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' ID must be set before delegating, since the parameterless GetItem fetches by ID.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        '------------------------------------------------------------
        '
        ' Get an ContactTagModel from the datbase
        ' *** Warning *** This procedure assumes that 
        ' the ContactTagID is set to retrieve the record
        '
        '------------------------------------------------------------
        Me.IncludeDependantsMask = IncludeDependantsMask
        '-----------------------------------------------------
        '
        ' Check if we need to load the lookup lists.
        '
        '-----------------------------------------------------
        If UpdateRequired() = False Then Return New ServerReplyContext
        ' When UpdateRequired is False the early return above skips the proxy entirely; otherwise
        ' lookups load before BeforeGetItem and the fetch, and their result is kept in
        ' LookupsLoaded.
        LookupsLoaded = Await LoadLookups()
        BeforeGetItem()
        Dim ContactTagProxy As New ContactTagProxy
        ' The record is requested by the base class's ID property, which GetItem(ID) sets;
        ' ContactTagID only reads from it once the model has arrived.
        Dim SMRC As ServerModelReplyContext(Of ContactTagModel) = Await ContactTagProxy.GetContactTagAsync(ID, False)
        If SMRC.Success Then
            ' A successful call with no model means the ID does not exist; the reply is turned
            ' into a failure with a not-found error so callers cannot mistake it for a loaded
            ' record.
            If SMRC.Model Is Nothing Then
                SMRC.ResultInformation = ""
                SMRC.Success = False
                SMRC.ErrorContext = New ErrorContext($"ContactTag with ID {ID} not found", "", "")
                Return SMRC.ToServerReplyContext
            End If
            ' On success the model replaces ItemModel, linked tables and the after hook run, and
            ' the empty property name then tells bound controls, by the INotifyPropertyChanged
            ' convention, that every property changed.
            ItemModel = SMRC.Model
            LoadLinkedTables()
            AfterGetItem()
            RaisePropertyChanged("")
            ' Modified is cleared last so the freshly loaded record does not start out marked as
            ' edited.
            Modified = False
        End If
        ' A failed proxy reply is returned as it is, and the previous ItemModel stays in place.
        Return SMRC.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Loads only the lookup row for ID into LKViewModel, which the property getters fall back on
    ''' when ItemModel is Nothing.
    ''' </summary>
    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        '------------------------------------------------------------
        '
        ' Get the LK Data for the Item model 
        ' Check for LKViewModel is Not Nothing
        '
        '------------------------------------------------------------
        If LKViewModel IsNot Nothing Then Return New ServerReplyContext

        ' The early return above means this fetch runs only while LKViewModel is Nothing; an
        ' existing lookup is never replaced here.
        Dim ContactTagProxy As New ContactTagProxy
        Try
            Dim SMLRC As ServerLKModelReplyContext(Of LKContactTagModel) = Await ContactTagProxy.ContactTagLookupItemAsync(ID, False)
            If SMLRC.Success Then
                LKViewModel = New LKContactTagViewModel With {.LKContactTagModel = SMLRC.Model}
                Await LoadLookups()
            End If
            Return SMLRC
        Finally
            ' The Finally disposes the proxy on every exit, including when the awaited call
            ' throws.
            If ContactTagProxy IsNot Nothing Then ContactTagProxy.Dispose()
        End Try
    End Function
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        '------------------------------------------------------------
        '
        ' Update/Insert the ContactTagModel into 
        ' the database if data validates
        '
        '------------------------------------------------------------
        Dim SRC As ServerReplyContext = OKToSave()
        ' A failed OKToSave returns its reply straight away, before any screen update is started.
        If SRC.Success Then
            StartScreenUpdate("Updating " & DisplayName, 0)
            SRC = Await BeforeUpdateUserCode()
            ' Each GoTo SaveComplete jumps to EndScreenUpdate, keeping StartScreenUpdate and
            ' EndScreenUpdate paired on every failure path inside this block.
            If Not SRC.Success Then GoTo SaveComplete
            '
            'Store the contents of the text fields
            '
            Dim ContactTagProxy As New ContactTagProxy
            '-----------------------------------------------------
            '
            ' If the record has been updated then update 
            '
            '-----------------------------------------------------
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                ' When the model has no additions, edits or deletions nothing is sent and SRC
                ' keeps the before-update hook's result; otherwise both progress counters move by
                ' one around the single proxy update.
                UpdateStages += 1
                SRC = Await ContactTagProxy.UpdateContactTagAsync(ItemModel, False)
                UpdateProgress += 1
                If Not SRC.Success Then GoTo SaveComplete

                Dim LKContactTagViewModelCollection As LKContactTagViewModelCollection = Nothing
                ' The console's list is used only when it is a contact-tag lookup list; otherwise
                ' the variable stays Nothing and UpdateLKData skips the list upkeep.
                If TypeOf (EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection) Is LKContactTagViewModelCollection Then
                    LKContactTagViewModelCollection = CType(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKContactTagViewModelCollection)
                End If
                '------------------------------------------------------------
                '
                ' Start of the User Defined Update Code
                '
                '------------------------------------------------------------
                SRC = Await AfterUpdateUserCode()
                '------------------------------------------------------------
                '
                ' End of the User Defined Update Code
                '
                '------------------------------------------------------------
                If Not SRC.Success Then GoTo SaveComplete
                ' Modified is cleared only after the after-update hook succeeds; UpdateLKData then
                ' runs while ItemModel still reports what was saved.
                Modified = False
                Await UpdateLKData(ContactTagProxy, LKContactTagViewModelCollection)
                ' The lookup list is refreshed only when a contact-tag list was found above.
                If LKContactTagViewModelCollection IsNot Nothing Then LKContactTagViewModelCollection.RefreshLookupList()
                'Refreh if there is an recordcard lookup
                RaisePropertyChanged("LKViewModel")
                ' AcceptAllChanges comes last because UpdateLKData above reads the model's
                ' WasAddedOrModified and WasDeleted state to choose between upsert and delete.
                ItemModel.AcceptAllChanges()
            End If

SaveComplete:
            EndScreenUpdate()
        End If
        ' SRC is the last reply obtained, from validation, the before hook, the proxy update or
        ' the after hook, whichever stopped or finished the save.
        Return SRC
    End Function
    ''' <summary>
    ''' Mirrors a saved contact tag to the sync store and keeps an open lookup list in step: added
    ''' or modified records are upserted and their list entry added or replaced, while deleted
    ''' records are removed from both.
    ''' </summary>
    Public Async Function UpdateLKData(ContactTagProxy As ContactTagProxy, LKContactTagViewModelCollection As LKContactTagViewModelCollection) As Task
        '-----------------------------------------------------
        '
        ' Used for updating any referencing lookup data
        ' From the ContactTag model.
        ' Put in your own update code here.
        '
        '-----------------------------------------------------
        If ItemModel.WasAddedOrModified Then
            ' The sync model is built from the view model's properties, which at this point read
            ' the saved ItemModel.
            Dim syncContactTagModel As New syncContactTagModel
            syncContactTagModel.ContactTagID = ContactTagID
            syncContactTagModel.ContactTagDsc = ContactTagDsc
            syncContactTagModel.ContactTag = ContactTag
            syncContactTagModel.ContactTagColour = ContactTagColour
            syncContactTagModel.ContactTagType = CByte(ContactTagType)
            syncContactTagModel.Archive = Archive
            Await ContactTagProxy.UpdateContactTagToSyncAsync(True, syncContactTagModel, False)
            If LKContactTagViewModelCollection IsNot Nothing Then
                'Loop through the lookup collection and refresh the model records.
                Dim LKContactTagModelResult As ServerLKModelReplyContext(Of LKContactTagModel) = Await ContactTagProxy.ContactTagLookupItemAsync(ContactTagID, False)
                If LKContactTagModelResult.Success Then
                    If LKContactTagModelResult.Model IsNot Nothing Then
                        Dim aLKContactTagModel As LKContactTagModel = LKContactTagModelResult.Model
                        ' A new record gets a new lookup entry; an existing one has the model of
                        ' its first matching entry swapped in place, so the bound view model
                        ' object is kept, and nothing changes when no entry matches ContactTagID.
                        If ItemModel.WasAdded Then
                            'Adding a new lookup record 
                            If LKContactTagViewModelCollection.vmLK IsNot Nothing Then
                                LKContactTagViewModelCollection.vmLK.Add(New LKContactTagViewModel With {.LKContactTagModel = aLKContactTagModel})
                            End If
                        Else
                            'Updating an existing lookup record in the list
                            Dim LKContactTagViewModel As LKContactTagViewModel = LKContactTagViewModelCollection.vmLK.Where(Function(lk) lk.ID = ContactTagID).FirstOrDefault
                            'Refresh the Model record
                            If LKContactTagViewModel IsNot Nothing Then LKContactTagViewModel.LKContactTagModel = aLKContactTagModel
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            Dim aLKContactTagViewModel As LKContactTagViewModel = Nothing
            If LKContactTagViewModelCollection IsNot Nothing Then
                ' The list entry with the matching ID is removed before the sync delete is sent.
                aLKContactTagViewModel = LKContactTagViewModelCollection.vmLK.Where(Function(lk) lk.ID = ContactTagID).FirstOrDefault
                Dim aLKContactTagModel As LKContactTagModel = aLKContactTagViewModel.LKContactTagModel
                LKContactTagViewModelCollection.vmLK.Remove(aLKContactTagViewModel)
            End If
            Await ContactTagProxy.DeleteContactTagToSyncAsync(True, ContactTagID, False)
        End If
    End Function
    ''' <summary>
    ''' Performs the same sync upkeep without any lookup list, for callers that have no list to
    ''' maintain.
    ''' </summary>
    Public Async Function UpdateLKData(ContactTagProxy As ContactTagProxy) As Task
        '-----------------------------------------------------
        '
        ' Used for updating any referencing lookup data
        ' From the ContactTag model.
        ' Put in your own update code here.
        '
        '-----------------------------------------------------
        If ItemModel.WasAddedOrModified Then
            Dim syncContactTagModel As New syncContactTagModel
            syncContactTagModel.ContactTagID = ContactTagID
            syncContactTagModel.ContactTagDsc = ContactTagDsc
            syncContactTagModel.ContactTag = ContactTag
            syncContactTagModel.ContactTagColour = ContactTagColour
            syncContactTagModel.ContactTagType = CByte(ContactTagType)
            syncContactTagModel.Archive = Archive
            Await ContactTagProxy.UpdateContactTagToSyncAsync(True, syncContactTagModel, False)
        ElseIf ItemModel.WasDeleted Then
            Await ContactTagProxy.DeleteContactTagToSyncAsync(True, ContactTagID, False)
        End If
    End Function

    ''' <summary>
    ''' Contact tags have no lookups to load, so this only marks LookupsLoaded and returns an
    ''' already completed True.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        '------------------------------------------------------------
        '
        ' Load the Look up values which are needed to 
        ' Check the parent's Auto Increments and Dependencies.
        '
        '------------------------------------------------------------
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function
End Class
