' Wraps one audition applicant time slot record for data binding. Each editable Guid field reads
' from the loaded item model, or from the lookup view model when no item model is loaded, and
' writes only to the item model while flagging the item, its parent collection and the changed
' property. Each field has label, visibility and tooltip companions that ask user hooks first and
' then fall back to language strings. Read-only AuditionTimeSlot_* properties expose columns of
' the related time slot lookup, which EnsureAuditionTimeSlot_AuditionTimeSlotLKLoadedAsync must
' fill first. GetItemAsync loads the record through a data proxy, and SaveDataAsync chains hooks,
' the proxy update and UpdateLKDataAsync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK

Partial Public Class AuditionApplicantTimeSlotViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Cached lookup of the related time slot. The AuditionTimeSlot setter sets it to Nothing when
    ''' the new key differs from the cached ID.
    ''' </summary>
    Private m_AuditionTimeSlot_AuditionTimeSlotLK As LKAuditionTimeSlotViewModel

    ''' <summary>
    ''' Shadows gives typed access to the base ParentListCollection; the value is converted to the
    ''' collection type when read.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection() As AuditionApplicantTimeSlotViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed view of ItemModelBase. While it is Nothing, every field getter reads from the lookup
    ''' view model instead, and every setter does nothing.
    ''' </summary>
    Public Shadows Property ItemModel() As AuditionApplicantTimeSlotModel
        Get
            Return ItemModelBase
        End Get
        Set(ByVal value As AuditionApplicantTimeSlotModel)
            ItemModelBase = value
        End Set
    End Property

#Region "View Model Specific fields"

    <VSEditor("tblAuditionApplicantTimeSlot", "AuditionApplicant")>
    Public Property AuditionApplicant() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Resolution order is design mode, then the loaded item model, then the lookup's
            ' "AuditionApplicant" column, and finally Nothing, which a Guid property returns as
            ' its default value.
            If ItemModel IsNot Nothing Then
                Return ItemModel.AuditionApplicant
            Else
                If LKAuditionApplicantTimeSlotViewModel IsNot Nothing Then
                    Return LKAuditionApplicantTimeSlotViewModel.GetValue(Of System.Guid)("AuditionApplicant")
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(ByVal value As Guid)
            ' With no item model the setter silently ignores the value, so a lookup-only item
            ' cannot be edited.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.AuditionApplicant
                ' Notifications fire only when ChangePropertyValue returns True.
                ' AuditionApplicant_AuditionApplicantLK is also raised so that bindings to that
                ' name refresh with the key.
                If Me.ChangePropertyValue(ItemModel.AuditionApplicant, value, "AuditionApplicant") Then
                    Me.RaisePropertyChanged("AuditionApplicant")
                    Me.RaisePropertyChanged("AuditionApplicant_AuditionApplicantLK")
                End If
                ' These steps run even when ChangePropertyValue reported no change, so assigning
                ' the same value still marks the model, this view model and an attached parent
                ' collection as modified.
                ItemModel.MarkAsModified()
                ' Only an attached item flags its parent collection; the constructor adds an item
                ' to the collection's VmList only when Attach is True.
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("AuditionApplicant", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AuditionApplicant_Label() As String
        Get

            Dim sCaption As String = ""

            ' A True return from UserGetLabelDsc means the ByRef caption was filled by user code
            ' and wins. Otherwise the localized string is used, with the English text as its
            ' default.
            If UserGetLabelDsc("AuditionApplicant", sCaption) Then
                Return sCaption
            End If
            Return XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")

        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Visible() As Boolean
        Get

            ' Hide gives False, Show gives True, and Notspecified gives True in every view mode
            ' for this field. Any other enum value gives False.
            Select Case UserCodeCheckVisibility("AuditionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property


    Public ReadOnly Property AuditionApplicant_ToolTip() As String
        Get
            ' An empty user tooltip falls back to the localized tooltip, whose key is the field
            ' name plus "_ToolTip".
            Dim sTip As String = UserDefinedToolTip("AuditionApplicant")

            If sTip = "" Then
                sTip = XperiosLanguage.GetLanguageString("AuditionApplicant_ToolTip", "Enter Audition Applicant")
            End If
            Return sTip
        End Get
    End Property
    <VSEditor("tblAuditionApplicantTimeSlot", "AuditionApplicantTimeSlot")>
    Public Property AuditionApplicantTimeSlot() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' This key is what GetItemAsync without an ID uses to fetch the record.
            If ItemModel IsNot Nothing Then
                Return ItemModel.AuditionApplicantTimeSlot
            Else
                If LKAuditionApplicantTimeSlotViewModel IsNot Nothing Then
                    ' Without an item model, the record's own key is read from the lookup's "ID"
                    ' column, not from a column named after this property.
                    Return LKAuditionApplicantTimeSlotViewModel.GetValue(Of System.Guid)("ID")
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.AuditionApplicantTimeSlot
                ' Unlike the other two setters, no companion lookup property is notified here.
                If Me.ChangePropertyValue(ItemModel.AuditionApplicantTimeSlot, value, "AuditionApplicantTimeSlot") Then
                    Me.RaisePropertyChanged("AuditionApplicantTimeSlot")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("AuditionApplicantTimeSlot", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AuditionApplicantTimeSlot_Label() As String
        Get

            Dim sCaption As String = ""

            If UserGetLabelDsc("AuditionApplicantTimeSlot", sCaption) Then
                Return sCaption
            End If
            Return XperiosLanguage.GetLanguageString("AuditionApplicantTimeSlot", "Audition Applicant Time Slot")

        End Get
    End Property
    Public ReadOnly Property AuditionApplicantTimeSlot_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("AuditionApplicantTimeSlot")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property


    Public ReadOnly Property AuditionApplicantTimeSlot_ToolTip() As String
        Get
            Dim sTip As String = UserDefinedToolTip("AuditionApplicantTimeSlot")

            If sTip = "" Then
                sTip = XperiosLanguage.GetLanguageString("AuditionApplicantTimeSlot_ToolTip", "Enter Audition Applicant Time Slot")
            End If
            Return sTip
        End Get
    End Property
    <VSEditor("tblAuditionApplicantTimeSlot", "AuditionTimeSlot")>
    Public Property AuditionTimeSlot() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If ItemModel IsNot Nothing Then
                Return ItemModel.AuditionTimeSlot
            Else
                If LKAuditionApplicantTimeSlotViewModel IsNot Nothing Then
                    Return LKAuditionApplicantTimeSlotViewModel.GetValue(Of System.Guid)("AuditionTimeSlot")
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.AuditionTimeSlot
                If Me.ChangePropertyValue(ItemModel.AuditionTimeSlot, value, "AuditionTimeSlot") Then
                    ' A cached slot whose ID still equals the new value is kept, so a later ensure
                    ' call does not refetch it. Any other cached slot is dropped before
                    ' notifications go out, so the AuditionTimeSlot_* getters stop returning the
                    ' old slot's columns.
                    If m_AuditionTimeSlot_AuditionTimeSlotLK IsNot Nothing AndAlso m_AuditionTimeSlot_AuditionTimeSlotLK.ID <> value Then m_AuditionTimeSlot_AuditionTimeSlotLK = Nothing
                    Me.RaisePropertyChanged("AuditionTimeSlot")
                    ' Bindings on the lookup-based name are told to re-read alongside the key.
                    Me.RaisePropertyChanged("AuditionTimeSlot_AuditionTimeSlotLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("AuditionTimeSlot", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AuditionTimeSlot_Label() As String
        Get

            Dim sCaption As String = ""

            If UserGetLabelDsc("AuditionTimeSlot", sCaption) Then
                Return sCaption
            End If
            Return XperiosLanguage.GetLanguageString("AuditionTimeSlot", "Audition Time Slot")

        End Get
    End Property
    Public ReadOnly Property AuditionTimeSlot_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("AuditionTimeSlot")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property


    Public ReadOnly Property AuditionTimeSlot_ToolTip() As String
        Get
            Dim sTip As String = UserDefinedToolTip("AuditionTimeSlot")

            If sTip = "" Then
                sTip = XperiosLanguage.GetLanguageString("AuditionTimeSlot_ToolTip", "Enter Audition Time Slot")
            End If
            Return sTip
        End Get
    End Property
#Region "LK Model View Models"

    ''' <summary>
    ''' Typed view of the base LKViewModel, which the constructor sets from its optional argument
    ''' and InitLookupViewModel replaces with a fresh instance.
    ''' </summary>
    Public ReadOnly Property LKAuditionApplicantTimeSlotViewModel() As LKAuditionApplicantTimeSlotViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property
#End Region

#End Region


    ''' <summary>
    ''' The root is taken from the parent collection, so an item built without a collection reports
    ''' no root.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            End If
            Return ParentCollection.RootViewModel
        End Get
    End Property

    ''' <summary>
    ''' Fields are assigned before the item joins VmList and before InitialiseViewModel runs, so
    ''' both see a complete item. Attach True needs a ParentCollection, because the Add dereferences
    ''' it, while the null-conditional lets a standalone item be built with Nothing.
    ''' </summary>
    Public Sub New(ParentCollection As AuditionApplicantTimeSlotViewModelCollection, Attach As Boolean, ItemModel As Core.IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        Me.ItemTypeDsc = "AuditionApplicantTimeSlots"
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Supplies an empty lookup view model holding a new, unpopulated lookup model, so field
    ''' getters fall back to its values rather than to Nothing.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim LKVM As New LKAuditionApplicantTimeSlotViewModel()
        LKVM.LKAuditionApplicantTimeSlotModel = New LKAuditionApplicantTimeSlotModel
        Me.LKViewModel = LKVM
    End Sub
#Region "Base Property accessors"
#Region "LKAuditionTimeSlotLK Field Accessors"
    <VSEditor("tblAuditionTimeSlot", "Audition")>
    Public ReadOnly Property AuditionTimeSlot_Audition() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Before the slot lookup is loaded, the null-conditional yields Nothing, which
            ' is replaced by the empty Guid. Call
            ' EnsureAuditionTimeSlot_AuditionTimeSlotLKLoadedAsync first to get real values.
            Return If(AuditionTimeSlot_AuditionTimeSlotLK?.Audition, Guid.Empty)
        End Get

    End Property
    Public ReadOnly Property AuditionTimeSlot_Audition_Label() As String
        Get

            Dim sCaption As String = ""

            If UserGetLabelDsc("AuditionTimeSlot_Audition", sCaption) Then
                Return sCaption
            End If
            Return XperiosLanguage.GetLanguageString("Audition", "Audition")

        End Get
    End Property
    Public ReadOnly Property AuditionTimeSlot_Audition_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("AuditionTimeSlot_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblAuditionTimeSlot", "SlotTime")>
    Public ReadOnly Property AuditionTimeSlot_SlotTime() As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' When the slot is not loaded this gives Date.MinValue, which
            ' AuditionTimeSlot_SlotTime_Visible treats as "no value".
            Return If(AuditionTimeSlot_AuditionTimeSlotLK?.SlotTime, Date.MinValue)
        End Get

    End Property
    Public ReadOnly Property AuditionTimeSlot_SlotTime_Formatted() As String
        Get

            Dim sValue As String = ""

            ' User formatting wins when the hook returns True. Otherwise the date is written as a
            ' two-digit day, the abbreviated month name in the current UI culture and a two-digit
            ' year, separated by hyphens.
            If UserGetFormattedValue("AuditionTimeSlot_SlotTime", sValue) Then
                Return sValue
            End If
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AuditionTimeSlot_SlotTime)

        End Get
    End Property
    Public ReadOnly Property AuditionTimeSlot_SlotTime_Label() As String
        Get

            Dim sCaption As String = ""

            If UserGetLabelDsc("AuditionTimeSlot_SlotTime", sCaption) Then
                Return sCaption
            End If
            Return XperiosLanguage.GetLanguageString("SlotTime", "Slot Time")

        End Get
    End Property
    Public ReadOnly Property AuditionTimeSlot_SlotTime_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("AuditionTimeSlot_SlotTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List

                            ' In List mode the column is hidden when the slot is unloaded or its
                            ' time equals Date.MinValue. In other modes it is shown regardless.
                            If AuditionTimeSlot_SlotTime = Date.MinValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblAuditionTimeSlot", "AvailableSpaces")>
    Public ReadOnly Property AuditionTimeSlot_AvailableSpaces() As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return CByte(1)
            ' The null-conditional yields a nullable Byte, and If replaces Nothing with 0, so an
            ' unloaded slot reads as zero spaces.
            Return If(AuditionTimeSlot_AuditionTimeSlotLK?.AvailableSpaces, 0)
        End Get

    End Property
    Public ReadOnly Property AuditionTimeSlot_AvailableSpaces_Label() As String
        Get

            Dim sCaption As String = ""

            If UserGetLabelDsc("AuditionTimeSlot_AvailableSpaces", sCaption) Then
                Return sCaption
            End If
            Return XperiosLanguage.GetLanguageString("AvailableSpaces", "Available Spaces")

        End Get
    End Property
    Public ReadOnly Property AuditionTimeSlot_AvailableSpaces_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("AuditionTimeSlot_AvailableSpaces")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblAuditionTimeSlot", "AllocatedSpaces")>
    Public ReadOnly Property AuditionTimeSlot_AllocatedSpaces() As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return CByte(1)
            ' Same fallback as AvailableSpaces: 0 until the slot lookup is loaded, and Byte limits
            ' the value to 0 to 255.
            Return If(AuditionTimeSlot_AuditionTimeSlotLK?.AllocatedSpaces, 0)
        End Get

    End Property
    Public ReadOnly Property AuditionTimeSlot_AllocatedSpaces_Label() As String
        Get

            Dim sCaption As String = ""

            If UserGetLabelDsc("AuditionTimeSlot_AllocatedSpaces", sCaption) Then
                Return sCaption
            End If
            Return XperiosLanguage.GetLanguageString("AllocatedSpaces", "Allocated Spaces")

        End Get
    End Property
    Public ReadOnly Property AuditionTimeSlot_AllocatedSpaces_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("AuditionTimeSlot_AllocatedSpaces")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblAuditionTimeSlot", "Duration")>
    Public ReadOnly Property AuditionTimeSlot_Duration() As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return CInt(1)
            ' An unloaded slot gives 0, which AuditionTimeSlot_Duration_Visible uses to hide the
            ' column in List mode.
            Return If(AuditionTimeSlot_AuditionTimeSlotLK?.Duration, 0)
        End Get

    End Property
    Public ReadOnly Property AuditionTimeSlot_Duration_Label() As String
        Get

            Dim sCaption As String = ""

            If UserGetLabelDsc("AuditionTimeSlot_Duration", sCaption) Then
                Return sCaption
            End If
            Return XperiosLanguage.GetLanguageString("Duration", "Duration")

        End Get
    End Property
    Public ReadOnly Property AuditionTimeSlot_Duration_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("AuditionTimeSlot_Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List

                            ' A zero duration hides the column in List mode, covering both an
                            ' unloaded slot and a stored zero.
                            If AuditionTimeSlot_Duration = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region
#End Region



#Region "Public Overrides methods"
    ''' <summary>
    ''' When an item model is already held, no server call is made and a new ServerReplyContext is
    ''' returned. Otherwise the record is fetched by its current key.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel IsNot Nothing Then Return New ServerReplyContext()
        Return Await GetItemAsync()
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The key comes from AuditionApplicantTimeSlot, so this works from a lookup-only item by
        ' using the lookup's "ID" column.
        Return Await GetItemAsync(AuditionApplicantTimeSlot, IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The mask is stored on the view model before the update check, so later steps can read
        ' it.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When UpdateRequiredAsync returns False, nothing is fetched and the model and Modified
        ' flag are left unchanged.
        If Await Me.UpdateRequiredAsync() = False Then
            Return New ServerReplyContext()
        End If

        ' Only a standalone item loads lookups itself; items inside a collection skip this step.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Me.BeforeGetItem()

        Dim AuditionApplicantTimeSlotProxy As DataProxy.AuditionApplicantTimeSlotProxy = New Tortenix.Xperios.DataProxy.AuditionApplicantTimeSlotProxy(Me.UseMaster, False)
        Dim AuditionApplicantTimeSlotModel As ServerModelReplyContext(Of Models.AuditionApplicantTimeSlotModel) = Await AuditionApplicantTimeSlotProxy.GetAuditionApplicantTimeSlotModelAsync(ID)

        ' A failed proxy call skips all loading and is returned to the caller as is.
        If AuditionApplicantTimeSlotModel.Success Then

            ' A successful call with no model is turned into a failure carrying a not-found error,
            ' so callers see Success False instead of an empty item.
            If AuditionApplicantTimeSlotModel.Model Is Nothing Then
                AuditionApplicantTimeSlotModel.ResultInformation = ""
                AuditionApplicantTimeSlotModel.Success = False
                AuditionApplicantTimeSlotModel.ErrorContext = New ErrorContext(String.Format("AuditionApplicantTimeSlot with ID {0} not found", ID), "", "")
                Return AuditionApplicantTimeSlotModel.ToServerReplyContext
            Else
                ' Once set, the field getters read this model instead of the lookup view model.
                Me.ItemModel = AuditionApplicantTimeSlotModel.Model
            End If

            ' The returned reply is the proxy's; the results of these two calls are not merged
            ' into it.
            Dim slResult As ServerReplyContext = Await Me.LoadLinkedTablesAsync()
            Dim aiResult As ServerReplyContext = Await Me.AfterGetItemAsync()
            ' Modified is cleared after the hooks, so values they assign do not leave the item
            ' flagged as changed.
            Me.Modified = False
        End If

        Return AuditionApplicantTimeSlotModel.ToServerReplyContext

    End Function
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Dim res As ServerReplyContext
        res = Await Task.FromResult(New ServerReplyContext)
        Return res
    End Function
    ''' <summary>
    ''' This record has no linked tables, so a new reply is returned immediately.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Dim slResult As ServerReplyContext
        slResult = Await Task.FromResult(New ServerReplyContext)
        Return slResult
    End Function


    ''' <summary>
    ''' Each step runs only if the previous one succeeded, and the first failing reply is returned.
    ''' On failure, Modified stays as it was.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Dim AuditionApplicantTimeSlotProxy As DataProxy.AuditionApplicantTimeSlotProxy
        Dim res = Await BeforeUpdateUserCodeAsync()
        If res.Success Then
            AuditionApplicantTimeSlotProxy = New Tortenix.Xperios.DataProxy.AuditionApplicantTimeSlotProxy(Me.UseMaster, False)
            res = Await AuditionApplicantTimeSlotProxy.UpdateAuditionApplicantTimeSlotModelAsync(Me.ItemModel)
            If res.Success Then
                res = Await AfterUpdateUserCodeAsync()
                If res.Success Then
                    Me.Modified = False
                    ' Runs only after a successful update and the after-update hooks; it returns
                    ' no reply, so nothing from it reaches the caller.
                    Await UpdateLKDataAsync(AuditionApplicantTimeSlotProxy)
                End If
            End If
        End If
        Return res
    End Function

#End Region

#Region "Public Overridable methods"
    Public Async Function UpdateLKDataAsync(AuditionApplicantTimeSlotProxy As DataProxy.AuditionApplicantTimeSlotProxy) As Task

        ' An added or modified item sends a new model holding only the three keys. A deleted item
        ' sends only its key. In any other state nothing is sent.
        If ItemModel.WasAddedOrModified Then
            Dim model As New Models.AuditionApplicantTimeSlotModel With {
        .AuditionApplicantTimeSlot = AuditionApplicantTimeSlot,
        .AuditionTimeSlot = AuditionTimeSlot,
        .AuditionApplicant = AuditionApplicant
    }
            Await AuditionApplicantTimeSlotProxy.UpdateAuditionApplicantTimeSlotToSyncAsync(True, model)

        ElseIf ItemModel.WasDeleted Then

            Await AuditionApplicantTimeSlotProxy.DeleteAuditionApplicantTimeSlotToSyncAsync(True, AuditionApplicantTimeSlot)
        End If

    End Function
    ''' <summary>
    ''' There are no lookups to fetch, so this only sets the flag and reports True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        Me.LookupsLoaded = True

        Return Await Task.FromResult(True)

    End Function
    Public Async Function EnsureAuditionTimeSlot_AuditionTimeSlotLKLoadedAsync() As Task
        ' The slot lookup is fetched only when none is held. Changing AuditionTimeSlot clears it,
        ' so the next call fetches the new slot.
        If AuditionTimeSlot_AuditionTimeSlotLK Is Nothing Then
            ' Fetches the slot by the current AuditionTimeSlot key, and the reply's model is
            ' wrapped in a new LKAuditionTimeSlotViewModel, which the AuditionTimeSlot_* getters
            ' then read.
            Dim AuditionTimeSlot_AuditionTimeSlotLKReply As ServerLKModelReplyContext(Of Models.LKAuditionTimeSlotModel) = Await New Tortenix.Xperios.DataProxy.AuditionTimeSlotProxy(Me.UseMaster, False).AuditionTimeSlotLookupItemAsync(CType(AuditionTimeSlot, Guid))
            AuditionTimeSlot_AuditionTimeSlotLK = New LKAuditionTimeSlotViewModel With {
                .LKAuditionTimeSlotModel = AuditionTimeSlot_AuditionTimeSlotLKReply.Model
            }
        End If
    End Function
#End Region


End Class
