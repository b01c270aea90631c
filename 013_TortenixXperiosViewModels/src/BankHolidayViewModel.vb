' Wraps one bank holiday record for data binding. Each field is read from the loaded model, or
' else from the lookup view model, and each write goes into the model and marks the item dirty.
' Label, visibility, tooltip and formatted-text properties ask the user-code hooks first and fall
' back to language strings or built-in defaults. GetItemAsync fetches the record by its
' BankHoliday ID through BankHolidayProxy and then runs the linked-table and after-get steps.
' SaveDataAsync runs user-code hooks around the main update and then copies the change to the sync
' store.
Imports System.Threading
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.Base
Imports Tortenix.Xperios.DataProxy
Imports System.Linq.Expressions
Imports Tortenix.Xperios.ViewModels.Base

Public Class BankHolidayViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Typed view of ParentListCollection. It is Nothing for a standalone item, and RootViewModel
    ''' and GetItemAsync check for that.
    ''' </summary>
    Public ReadOnly Property ParentCollection As BankHolidayViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed access to ItemModelBase; Shadows hides the base member, so callers of this class get a
    ''' BankHolidayModel.
    ''' </summary>
    Public Shadows Property ItemModel As BankHolidayModel
        Get
            Return ItemModelBase
        End Get
        Set(value As BankHolidayModel)
            ItemModelBase = value
        End Set
    End Property


#Region " Table Properties "

    <VSEditor("tblBankHoliday", "BankHoliday")>
    Public Overloads Property BankHoliday As Guid
        Get
            ' In the designer a fixed value is returned, so no model or lookup is needed.
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.BankHoliday
                Else
                    ' With no full model loaded, the ID comes from the lookup's "ID" column; with
                    ' neither, the getter falls through to Return Nothing, which gives the default
                    ' Guid.
                    If LKBankHolidayViewModel IsNot Nothing Then
                        Return LKBankHolidayViewModel.GetValue(Of Guid)("ID")
                    End If
                End If
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            ' Writes are ignored while only lookup data is present, so a lookup-only item cannot
            ' be edited.
            If ItemModel Is Nothing Then
                Exit Property
            End If
            ' The previous value is captured before the change so that PropertyModified receives
            ' it.
            Dim OldValue = ItemModel.BankHoliday
            ' Change notification is raised only when ChangePropertyValue reports a change, but
            ' the model, the item and the parent collection are marked modified on every set, even
            ' one that keeps the same value.
            If ChangePropertyValue(ItemModel.BankHoliday, value, "BankHoliday") Then
                RaisePropertyChanged("BankHoliday")
            End If
            ItemModel.MarkAsModified()
            ' Only items attached to the parent collection pass their dirty state up to it.
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("BankHoliday", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property BankHoliday_Label As String
        Get
            Dim res As String = ""
            ' The user-code hook has the first say; when it returns False, the language string
            ' with its English default is used.
            If Not UserGetLabelDsc("BankHoliday", res) Then
                res = XperiosLanguage.GetLanguageString("BankHoliday", "Bank Holiday")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property BankHoliday_Visible As Boolean
        Get
            ' Hide and Show from user code take precedence; Notspecified shows the field in every
            ' listed view mode, and any other value reaches the final Return False.
            Select Case UserCodeCheckVisibility("BankHoliday")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case ViewModeEnum.Delete
                            Return True
                        Case ViewModeEnum.Create
                            Return True
                        Case ViewModeEnum.Print
                            Return True
                        Case ViewModeEnum.None
                            Return True
                        Case ViewModeEnum.Link
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property BankHoliday_ToolTip As String
        Get
            ' An empty string from user code means no tooltip was defined; in VB a Nothing string
            ' also compares equal to "".
            Dim res = UserDefinedToolTip("BankHoliday")
            If res = "" Then
                Return XperiosLanguage.GetLanguageString("BankHoliday_ToolTip", "Enter Bank Holiday")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property HolidayDate_Formatted As String
        Get
            Dim res As String = ""
            If Not UserGetFormattedValue("HolidayDate", res) Then
                ' Falls back to a two-digit day, the abbreviated month name from the current UI
                ' culture and a two-digit year.
                res = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HolidayDate)
            End If
            Return res
        End Get
    End Property

    <VSEditor("tblBankHoliday", "HolidayDate")>
    Public Overloads Property HolidayDate As Date
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.HolidayDate
                Else
                    If LKBankHolidayViewModel IsNot Nothing Then
                        Return LKBankHolidayViewModel.GetValue(Of Date)("HolidayDate")
                    End If
                End If
            End If
            ' The default Date is returned when neither a model nor a lookup exists, and
            ' HolidayDate_Visible tests for it in Browse mode.
            Return Nothing
        End Get
        Set(value As Date)
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim OldValue = ItemModel.HolidayDate
            ' HolidayDate_Formatted is derived from this value, so bound formatted text must be
            ' told to refresh as well.
            If ChangePropertyValue(ItemModel.HolidayDate, value, "HolidayDate") Then
                RaisePropertyChanged("HolidayDate")
                RaisePropertyChanged("HolidayDate_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("HolidayDate", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property HolidayDate_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("HolidayDate", res) Then
                res = XperiosLanguage.GetLanguageString("HolidayDate", "Holiday Date")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property HolidayDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HolidayDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            ' In Browse mode an unset (default) date hides the field; every other
                            ' mode shows it.
                            If HolidayDate = Nothing Then Return False Else Return True
                        Case ViewModeEnum.Edit
                            Return True
                        Case ViewModeEnum.Delete
                            Return True
                        Case ViewModeEnum.Create
                            Return True
                        Case ViewModeEnum.Print
                            Return True
                        Case ViewModeEnum.None
                            Return True
                        Case ViewModeEnum.Link
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property HolidayDate_ToolTip As String
        Get
            Dim res = UserDefinedToolTip("HolidayDate")
            If res = "" Then
                Return XperiosLanguage.GetLanguageString("HolidayDate_ToolTip", "Enter Holiday Date")
            End If
            Return res
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Typed view of the base LKViewModel, which supplies field values when no ItemModel is loaded.
    ''' </summary>
    Public Overloads ReadOnly Property LKBankHolidayViewModel As LKBankHolidayViewModel
        Get
            Return LKViewModel
        End Get
    End Property


#Region " Overloaded BaseModel Methods and functions "

    ''' <summary>
    ''' Standalone items have no root; attached items share their collection's root.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

    ''' <summary>
    ''' Parent, model and lookup are all assigned before InitialiseViewModel, so initialisation sees
    ''' them. With Attach True the parent must be non-null, because the item is added to its VmList
    ''' without a null check.
    ''' </summary>
    Public Sub New(ParentCollection As BankHolidayViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)

        MyBase.New()

        '' Initialise the Model

        Me.ParentListCollection = ParentCollection
        ' The null-conditional lets a standalone item be created with no parent collection.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel

        Me.LKViewModel = LKViewModel

        Me.Attached = Attach
        MyBase.ComplexViewModel = ComplexViewModel

        If Attach Then Me.ParentCollection.VmList.Add(Me)

        ItemTypeDsc = "BankHolidays"

        Me.InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Replaces LKViewModel with a fresh, empty lookup view model that holds a new lookup model.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim LKVM = New LKBankHolidayViewModel
        LKVM.LKBankHolidayModel = New LKBankHolidayModel
        Me.LKViewModel = LKVM
    End Sub

#Region " Retrieve "

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' Skips the server call when a model is already loaded.
        If ItemModel IsNot Nothing Then Return New ServerReplyContext
        Return Await GetItemAsync()
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Uses the current BankHoliday, which without a model comes from the lookup's ID.
        Return Await GetItemAsync(Me.BankHoliday, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored before UpdateRequiredAsync, so that check and the later steps see it.
        Me.IncludeDependantsMask = IncludeDependantsMask
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext
        ' Only a standalone item loads lookups itself; items inside a collection skip this step.
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        BeforeGetItem()
        ' A new proxy is created for each call and is given UseMaster.
        Dim rslt = Await New Tortenix.Xperios.DataProxy.BankHolidayProxy(Me.UseMaster, False).GetBankHolidayModelAsync(ID)
        If rslt.Success = True Then
            ' A successful call that returns no model is turned into a not-found failure, and
            ' ItemModel is left unchanged.
            If rslt.Model Is Nothing Then
                rslt.ResultInformation = ""
                rslt.Success = False
                rslt.ErrorContext = New ErrorContext(String.Format("BankHoliday with ID {0} not found", ID), "", "")
            Else
                Me.ItemModel = rslt.Model
                Dim err = Await LoadLinkedTablesAsync()
                If Not err.Success Then Return err
            End If
        End If
        ' AfterGetItemAsync runs even after a failed fetch, and its failure takes precedence over
        ' the fetch result.
        Dim outrslt = Await AfterGetItemAsync()
        If Not outrslt.Success Then Return outrslt
        ' Modified is cleared on every path that reaches this point, including a not-found result.
        Modified = False
        Return rslt.ToServerReplyContext
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' This type has no linked tables, so a fresh reply is returned at once.
    ''' </summary>
    Protected Overloads Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

#End Region


#Region " Save "

    ''' <summary>
    ''' Steps run in order: before-hook, main update, after-hook, clear Modified, sync. Any failure
    ''' returns early, which leaves Modified set and skips the sync.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim rslt = Await BeforeUpdateUserCodeAsync()
        If Not rslt.Success Then Return rslt
        ' One proxy is shared by the main update and the sync step.
        Dim proxy As New Tortenix.Xperios.DataProxy.BankHolidayProxy(Me.UseMaster, False)
        'Update Bank Holiday Model to the main DB
        rslt = Await proxy.UpdateBankHolidayModelAsync(Me.ItemModel)
        If Not rslt.Success Then Return rslt
        rslt = Await AfterUpdateUserCodeAsync()
        If Not rslt.Success Then Return rslt
        Modified = False
        ''Update Bank Holiday Model to the sync DB
        Await UpdateLKDataAsync(proxy)
        Return rslt

    End Function

#End Region

#End Region

#Region " Supporting Procedures Methods & Functions "

    Public Async Function UpdateLKDataAsync(BankHolidayProxy As Tortenix.Xperios.DataProxy.BankHolidayProxy) As Task
        ' Requires ItemModel. Added or modified items send a copy of just the two fields to the
        ' sync store; deleted items are removed there by ID; in any other state nothing happens.
        ' The outcome of the sync call is not checked.
        If ItemModel.WasAddedOrModified Then
            'Create a new Bank Holiday Model
            Dim LKBankHolidayItemModel As New BankHolidayModel With {
                            .BankHoliday = Me.BankHoliday,
                            .HolidayDate = Me.HolidayDate
                            }
            'Update Bank Holiday Model to the sync DB
            Await BankHolidayProxy.UpdateBankHolidayToSyncAsync(True, LKBankHolidayItemModel)
        ElseIf ItemModel.WasDeleted Then
            'Delete Bank Holiday Model from the sync DB
            Await BankHolidayProxy.DeleteBankHolidayToSyncAsync(True, Me.BankHoliday)
        End If
    End Function

#End Region

    ''' <summary>
    ''' This type has no lookups, so the flag is set and True is returned.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

#End Region

End Class 'BankHolidayViewModel
