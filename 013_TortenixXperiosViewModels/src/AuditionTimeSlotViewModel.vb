Imports System.Threading

''' <summary>
''' One time slot of an audition (tblAuditionTimeSlot), the item of
''' AuditionTimeSlotViewModelCollection, shaped like ExamSessionTimeSlotViewModel: every field
''' is read from ItemModel when one is loaded, and otherwise from the lookup copy in
''' LKAuditionTimeSlotViewModel; the setters only write to ItemModel.
''' </summary>
Partial Public Class AuditionTimeSlotViewModel
    Inherits ListModifyItemBaseViewModel

#Region "User Code"

    ''' <summary>
    ''' Hour part of SlotTime; the setter rebuilds SlotTime through SetDateTime.
    ''' </summary>
    Public Property SlotTime_Hrs As Integer
        Get
            Return SlotTime.Hour
        End Get
        Set(value As Integer)
            If ChangePropertyValue(SlotTime.Hour, value, "") Then
                SetDateTime(value, SlotTime_Mins)
                RaisePropertyChanged(NameOf(SlotTime_Hrs))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Minute part of SlotTime; the setter rebuilds SlotTime through SetDateTime.
    ''' </summary>
    Public Property SlotTime_Mins As Integer
        Get
            Return SlotTime.Minute
        End Get
        Set(value As Integer)
            If ChangePropertyValue(SlotTime.Minute, value, "") Then
                SetDateTime(SlotTime_Hrs, value)
                RaisePropertyChanged(NameOf(SlotTime_Mins))
            End If
        End Set
    End Property

    Public ReadOnly Property SlotTime_TimeFormatted As String
        Get
            Dim DefaultReturn As String = ""
            If UserGetFormattedValue("SlotTime", DefaultReturn) Then Return DefaultReturn
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy HH:mm}", Me.SlotTime)
        End Get
    End Property

    ''' <summary>
    ''' Keeps the date of SlotTime and sets the given hour and minute (seconds 0).
    ''' </summary>
    Private Sub SetDateTime(Hour As Integer, Minutes As Integer)

        Dim newDateTime As New DateTime(SlotTime.Year, SlotTime.Month, SlotTime.Day, Hour, Minutes, 0)
        Me.SlotTime = newDateTime
        RaisePropertyChanged(NameOf(Me.SlotTime))
        RaisePropertyChanged(NameOf(Me.SlotTime_TimeFormatted))

    End Sub
#End Region

#Region "Properties"

    Public ReadOnly Property ParentCollection As AuditionTimeSlotViewModelCollection
        Get
            Return Me.ParentListCollection
        End Get
    End Property

    Public Property ItemModel As AuditionTimeSlotModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(value As AuditionTimeSlotModel)
            Me.ItemModelBase = value
        End Set
    End Property

    Public ReadOnly Property LKAuditionTimeSlotViewModel As LKAuditionTimeSlotViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Primary key of this slot. The lookup copy holds it under "ID".
    ''' </summary>
    <VSEditor("tblAuditionTimeSlot", "AuditionTimeSlot")>
    Public Property AuditionTimeSlot As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Empty
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.AuditionTimeSlot
            ElseIf Me.LKAuditionTimeSlotViewModel IsNot Nothing Then
                Return Me.LKAuditionTimeSlotViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            Dim oldValue As Guid
            If Me.ItemModel IsNot Nothing Then
                oldValue = Me.ItemModel.AuditionTimeSlot
                If Me.ChangePropertyValue(Me.ItemModel.AuditionTimeSlot, value, NameOf(Me.AuditionTimeSlot)) Then RaisePropertyChanged(NameOf(Me.AuditionTimeSlot))
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Me.AuditionTimeSlot), oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Key of the audition this slot belongs to.
    ''' </summary>
    <VSEditor("tblAuditionTimeSlot", "Audition")>
    Public Property Audition As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Empty
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Audition
            ElseIf Me.LKAuditionTimeSlotViewModel IsNot Nothing Then
                Return Me.LKAuditionTimeSlotViewModel.GetValue(Of Guid)("Audition")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            Dim oldValue As Guid
            If Me.ItemModel IsNot Nothing Then
                oldValue = Me.ItemModel.Audition
                If Me.ChangePropertyValue(Me.ItemModel.Audition, value, NameOf(Me.Audition)) Then RaisePropertyChanged(NameOf(Me.Audition))
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Me.Audition), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SlotTime_Formatted As String
        Get
            Dim DefaultReturn As String = ""
            If UserGetFormattedValue("SlotTime", DefaultReturn) Then Return DefaultReturn
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.SlotTime)
        End Get
    End Property

    <VSEditor("tblAuditionTimeSlot", "SlotTime")>
    Public Property SlotTime As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.SlotTime
            ElseIf Me.LKAuditionTimeSlotViewModel IsNot Nothing Then
                Return Me.LKAuditionTimeSlotViewModel.GetValue(Of Date)("SlotTime")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date)
            Dim oldValue As Date
            If Me.ItemModel IsNot Nothing Then
                oldValue = Me.ItemModel.SlotTime
                If Me.ChangePropertyValue(Me.ItemModel.SlotTime, value, NameOf(Me.SlotTime)) Then
                    RaisePropertyChanged(NameOf(Me.SlotTime))
                    RaisePropertyChanged(NameOf(Me.SlotTime_Formatted))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Me.SlotTime), oldValue, True)
            End If
        End Set
    End Property

    <VSEditor("tblAuditionTimeSlot", "AvailableSpaces")>
    Public Property AvailableSpaces As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.AvailableSpaces
            ElseIf Me.LKAuditionTimeSlotViewModel IsNot Nothing Then
                Return Me.LKAuditionTimeSlotViewModel.GetValue(Of Byte)("AvailableSpaces")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Byte)
            Dim oldValue As Byte
            If Me.ItemModel IsNot Nothing Then
                oldValue = Me.ItemModel.AvailableSpaces
                If Me.ChangePropertyValue(Me.ItemModel.AvailableSpaces, value, NameOf(Me.AvailableSpaces)) Then RaisePropertyChanged(NameOf(Me.AvailableSpaces))
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Me.AvailableSpaces), oldValue, True)
            End If
        End Set
    End Property

    <VSEditor("tblAuditionTimeSlot", "AllocatedSpaces")>
    Public Property AllocatedSpaces As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.AllocatedSpaces
            ElseIf Me.LKAuditionTimeSlotViewModel IsNot Nothing Then
                Return Me.LKAuditionTimeSlotViewModel.GetValue(Of Byte)("AllocatedSpaces")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Byte)
            Dim oldValue As Byte
            If Me.ItemModel IsNot Nothing Then
                oldValue = Me.ItemModel.AllocatedSpaces
                If Me.ChangePropertyValue(Me.ItemModel.AllocatedSpaces, value, NameOf(Me.AllocatedSpaces)) Then RaisePropertyChanged(NameOf(Me.AllocatedSpaces))
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Me.AllocatedSpaces), oldValue, True)
            End If
        End Set
    End Property

    <VSEditor("tblAuditionTimeSlot", "Duration")>
    Public Property Duration As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Duration
            ElseIf Me.LKAuditionTimeSlotViewModel IsNot Nothing Then
                Return Me.LKAuditionTimeSlotViewModel.GetValue(Of Integer)("Duration")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            Dim oldValue As Integer
            If Me.ItemModel IsNot Nothing Then
                oldValue = Me.ItemModel.Duration
                If Me.ChangePropertyValue(Me.ItemModel.Duration, value, NameOf(Me.Duration)) Then RaisePropertyChanged(NameOf(Me.Duration))
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Me.Duration), oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

    ''' <summary>
    ''' Attach True needs a ParentCollection: the item joins its VmList.
    ''' </summary>
    Public Sub New(ParentCollection As AuditionTimeSlotViewModelCollection, Attach As Boolean, ItemModel As Core.IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)

        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ItemTypeDsc = "AuditionTimeSlots"
        InitialiseViewModel()

    End Sub

    Protected Overrides Sub InitLookupViewModel()

        LKViewModel = New LKAuditionTimeSlotViewModel With {.LKAuditionTimeSlotModel = New LKAuditionTimeSlotModel()}

    End Sub
#End Region

#Region "Overrides"

    Public Overloads Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)

        If Me.ItemModel Is Nothing Then
            Return Await GetItemAsync()
        End If

        Return New ServerReplyContext

    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Int32 = 0) As Task(Of ServerReplyContext)

        Return Await GetItemAsync(AuditionTimeSlot, IncludeDependantsMask)

    End Function

    Public Overrides Async Function GetItemAsync(ID As System.Guid, Optional IncludeDependantsMask As Int32 = 0) As Task(Of ServerReplyContext)

        Me.IncludeDependantsMask = IncludeDependantsMask
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext()

        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        BeforeGetItem()

        Dim Proxy As New AuditionTimeSlotProxy(UseMaster, False)
        Dim Ret As ServerModelReplyContext(Of AuditionTimeSlotModel) = Await Proxy.GetAuditionTimeSlotModelAsync(ID)

        If Ret.Success Then
            If Ret.Model Is Nothing Then
                Ret.ResultInformation = ""
                Ret.Success = False
                Ret.ErrorContext = New ErrorContext("AuditionTimeSlot with ID " & ID.ToString() & " not found")
                Return Ret.ToServerReplyContext
            Else
                Me.ItemModel = Ret.Model
                Me.ID = ID
                Dim LoadLTRC = Await LoadLinkedTablesAsync()
                Dim AfterGetRC = Await AfterGetItemAsync()
                Modified = False
            End If
        End If

        Return Ret.ToServerReplyContext()

    End Function

    ''' <summary>
    ''' This table has no linked child tables.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(New ServerReplyContext())

    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(New ServerReplyContext())

    End Function

    ''' <summary>
    ''' Before-hook, server update, after-hook, clear Modified, then sync the lookup copy.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Dim BeforeSave = Await BeforeUpdateUserCodeAsync()
        If BeforeSave.Success = False Then Return BeforeSave

        Dim DataProxy As New AuditionTimeSlotProxy(UseMaster, False)
        Dim ServerReply = Await DataProxy.UpdateAuditionTimeSlotModelAsync(Me.ItemModel)
        If ServerReply.Success = False Then Return ServerReply

        Dim AfterSave = Await AfterUpdateUserCodeAsync()
        If AfterSave.Success = False Then Return AfterSave

        Modified = False

        Await UpdateLKDataAsync(DataProxy)

        Return ServerReply

    End Function

    ''' <summary>
    ''' Pushes the saved row into the lookup store, or removes it from there.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(AuditionTimeSlotProxy As AuditionTimeSlotProxy) As Task

        If Me.ItemModel.WasAddedOrModified() Then

            Dim LKM As New AuditionTimeSlotModel With {
                    .AuditionTimeSlot = AuditionTimeSlot,
                    .Audition = Audition,
                    .SlotTime = SlotTime,
                    .AvailableSpaces = AvailableSpaces,
                    .AllocatedSpaces = AllocatedSpaces,
                    .Duration = Duration
                }

            Await AuditionTimeSlotProxy.UpdateAuditionTimeSlotToSyncAsync(True, LKM)

        ElseIf Me.ItemModel.WasDeleted() Then

            Await AuditionTimeSlotProxy.DeleteAuditionTimeSlotToSyncAsync(True, AuditionTimeSlot)

        End If

    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        LookupsLoaded = True
        Return Await Task.FromResult(True)

    End Function

#End Region

End Class
