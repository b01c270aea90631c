Imports Microsoft.VisualBasic.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.ComponentModel

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

#Region " Constructor & InitialiseViewModel "
    ''' <summary>
    ''' ParentCollection may be Nothing only when Attach is False. When attaching, the instance
    ''' joins VmList and ItemTypeDsc is set before InitialiseViewModel runs.
    ''' </summary>
    Public Sub New(ParentCollection As HireViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        ' The null-conditional leaves ParentViewModel as Nothing when no collection is given.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        'Add to parent collection
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        'Set up type
        Me.ItemTypeDsc = "Hires"

        'Initialise
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Ensures that any view model is populated, if not populated then the required data is retrieved from the database
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' Goes through GetItemAsync with the current ID and no dependants mask on every call, and
        ' returns its reply unchanged.
        Dim res As ServerReplyContext = Await GetItemAsync()
        Return res
    End Function
#End Region

#Region " Data Access "
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Int32 = 0) As Task(Of ServerReplyContext)
        ' Uses this view model's own ID.
        Return Await GetItemAsync(Me.ID, IncludeDependantsMask)
    End Function
    ''' <summary>
    ''' Sets ItemState to Fetching, then loads the item, its lookups, linked tables, timeline
    ''' summary and the user's access rights. It ends as Fetched or Null.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Int32 = 0) As Task(Of ServerReplyContext)
        Dim res As ServerReplyContext
        Dim HireProxy As HireProxy
        Dim wasModified As Boolean

        Me.ItemState = ModelState.Fetching
        HireProxy = New HireProxy(Bootstrapper.ConnectionDetail)
        ' Read before ItemModel is replaced so the flag can be put back afterwards, whatever that
        ' assignment does to it.
        wasModified = Me.Modified

        'Get item
        res = Await HireProxy.GetItemAsync(ID)
        ' Information replies take the same path as Success. On any other mode, ItemModel, ItemID
        ' and access rights keep their old values and ItemState ends as Null.
        If res.Mode = ServerReplyMode.Success Or res.Mode = ServerReplyMode.Information Then
            Me.ItemModel = HireProxy.ItemModel
            ' Puts the unsaved-changes flag back to its value from before the fetch.
            Me.Modified = wasModified

            'Load Links
            Await LoadLookupsAsync()
            ' Runs only after the lookups have loaded, and before the linked tables are fetched.
            Me.ForeignKeyRelationChanged()
            Await Me.GetLinkedTablesAsync()

            'Load dependants
            Dim HireProxyTL As New HireProxy(Bootstrapper.ConnectionDetail)
            ' The timeline reply replaces res, so the final ItemState and the returned reply
            ' reflect this step rather than the item fetch. If it fails, ItemModel keeps the
            ' fetched item, but ItemState still ends as Null.
            res = Await HireProxyTL.GetTimelineAsync(Me.ItemModel, RetrieveMode.Retrieve, RetrieveBackendMode.Summary, IncludeDependantsMask)
            If res.IsSuccess Then Me.ItemModel = HireProxyTL.ItemModel

            ' ItemID is taken from the model after the timeline step, which may have replaced it.
            Me.ItemID = Me.ItemModel.ID

            'Get the access rights of the current user for this item
            Me.UserAccessRight = HireProxy.UserAccessRight

            'Refresh dependants
            Me.PropagateDependant(Nothing, Nothing, True)
        End If

        Me.ItemState = If(res.IsSuccess, ModelState.Fetched, ModelState.Null)
        Return res
    End Function
#End Region

#Region " Linked Table Loading "
    Protected Overrides Sub InitLookupViewModel()
        ' Replaces LKViewModel with a new LKHireViewModel wrapping an empty LKHireModel.
        Dim LKViewModel As New LKHireViewModel With {.LKHireModel = New LKHireModel()}
        Me.LKViewModel = LKViewModel
    End Sub
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Dim HireProxy As New HireProxy(Bootstrapper.ConnectionDetail)
        'Get lookups
        Await HireProxy.GetLKItemsAsync(Me.LKHireViewModel.LKHireModel)
        'Mark as loaded
        Me.LKHireViewModel.LK_Loaded = HireProxy.LK_Loaded
        ' The loaded flag comes from the proxy. LKHireViewModel must be set before this runs, as
        ' it is dereferenced without a check.
        Return Me.LKHireViewModel.LK_Loaded
    End Function
#End Region

#Region " Custom properties (HireModel) "
    Public Overrides Property Term2InvoiceLineID As Guid? 'Term2InvoiceLineID
        Get
            ' Design mode shows an empty Guid. Otherwise the item model wins, then the lookup view
            ' model, then Nothing.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not ItemModel Is Nothing Then
                If ItemModel.Term2InvoiceLineID.HasValue Then
                    Return ItemModel.Term2InvoiceLineID
                Else
                    Return Nothing
                End If
            ElseIf Not Me.LKHireViewModel Is Nothing Then
                Return Me.LKHireViewModel.GetValue(Of Guid?)("Term2InvoiceLineID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' With no ItemModel the assigned value is dropped, though the getter may still show a
            ' value from the lookup view model.
            If Not ItemModel Is Nothing Then
                ' Captured before ChangePropertyValue so PropertyModified receives the value as it
                ' was before this assignment.
                Dim OldValue As Guid? = ItemModel.Term2InvoiceLineID
                Dim hasChanged = ChangePropertyValue(ItemModel.Term2InvoiceLineID, value, "Term2InvoiceLineID")
                If hasChanged Then
                    ' Raised only on a real change. The _Visible and LK names are notified as well
                    ' so that anything bound to them refreshes along with the ID.
                    RaisePropertyChanged("Term2InvoiceLineID")
                    RaisePropertyChanged("Term2InvoiceLineID_Visible")
                    RaisePropertyChanged("Term2InvoiceLineID_Term2InvoiceLineIDLK")
                End If
                ' The model, the parent collection and this view model are marked modified on
                ' every assignment, even when hasChanged is False. Setting the same value again
                ' still flags the record for saving.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Guid?)("Term2InvoiceLineID", OldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property Term2InvoiceLineID_Label As String
        Get
            Dim res As String = ""
            ' A user-defined label wins when UserGetLabelDsc returns True. Otherwise the language
            ' string for the key is used, with the English text as its default.
            If Not UserGetLabelDsc("Term2InvoiceLineID", res) Then res = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
            Return res
        End Get
    End Property
    Public Overrides ReadOnly Property Term2InvoiceLineID_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("Term2InvoiceLineID")
            ' In VB a Nothing string also equals "", so a missing user tooltip falls back to the
            ' language string just as an empty one does.
            If res = "" Then res = XperiosLanguage.GetLanguageString("Term2InvoiceLineID_ToolTip", "Enter Term 2 Invoice Line ID")
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Follows the same get, set, label and tooltip pattern as Term2InvoiceLineID.
    ''' </summary>
    Public Overrides Property Term3InvoiceLineID As Guid? 'Term3InvoiceLineID
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not ItemModel Is Nothing Then
                If ItemModel.Term3InvoiceLineID.HasValue Then
                    Return ItemModel.Term3InvoiceLineID
                Else
                    Return Nothing
                End If
            ElseIf Not Me.LKHireViewModel Is Nothing Then
                Return Me.LKHireViewModel.GetValue(Of Guid?)("Term3InvoiceLineID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If Not ItemModel Is Nothing Then
                Dim OldValue As Guid? = ItemModel.Term3InvoiceLineID
                Dim hasChanged = ChangePropertyValue(ItemModel.Term3InvoiceLineID, value, "Term3InvoiceLineID")
                If hasChanged Then
                    RaisePropertyChanged("Term3InvoiceLineID")
                    RaisePropertyChanged("Term3InvoiceLineID_Visible")
                    RaisePropertyChanged("Term3InvoiceLineID_Term3InvoiceLineIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Guid?)("Term3InvoiceLineID", OldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property Term3InvoiceLineID_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID", res) Then res = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
            Return res
        End Get
    End Property
    Public Overrides ReadOnly Property Term3InvoiceLineID_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("Term3InvoiceLineID")
            If res = "" Then res = XperiosLanguage.GetLanguageString("Term3InvoiceLineID_ToolTip", "Enter Term 3 Invoice Line ID")
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Follows the same pattern as Term2InvoiceLineID.
    ''' </summary>
    Public Overrides Property Term4InvoiceLineID As Guid? 'Term4InvoiceLineID
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not ItemModel Is Nothing Then
                If ItemModel.Term4InvoiceLineID.HasValue Then
                    Return ItemModel.Term4InvoiceLineID
                Else
                    Return Nothing
                End If
            ElseIf Not Me.LKHireViewModel Is Nothing Then
                Return Me.LKHireViewModel.GetValue(Of Guid?)("Term4InvoiceLineID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If Not ItemModel Is Nothing Then
                Dim OldValue As Guid? = ItemModel.Term4InvoiceLineID
                Dim hasChanged = ChangePropertyValue(ItemModel.Term4InvoiceLineID, value, "Term4InvoiceLineID")
                If hasChanged Then
                    RaisePropertyChanged("Term4InvoiceLineID")
                    RaisePropertyChanged("Term4InvoiceLineID_Visible")
                    RaisePropertyChanged("Term4InvoiceLineID_Term4InvoiceLineIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Guid?)("Term4InvoiceLineID", OldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property Term4InvoiceLineID_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID", res) Then res = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
            Return res
        End Get
    End Property
    Public Overrides ReadOnly Property Term4InvoiceLineID_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("Term4InvoiceLineID")
            If res = "" Then res = XperiosLanguage.GetLanguageString("Term4InvoiceLineID_ToolTip", "Enter Term 4 Invoice Line ID")
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Follows the same pattern as Term2InvoiceLineID.
    ''' </summary>
    Public Overrides Property Term5InvoiceLineID As Guid? 'Term5InvoiceLineID
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not ItemModel Is Nothing Then
                If ItemModel.Term5InvoiceLineID.HasValue Then
                    Return ItemModel.Term5InvoiceLineID
                Else
                    Return Nothing
                End If
            ElseIf Not Me.LKHireViewModel Is Nothing Then
                Return Me.LKHireViewModel.GetValue(Of Guid?)("Term5InvoiceLineID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If Not ItemModel Is Nothing Then
                Dim OldValue As Guid? = ItemModel.Term5InvoiceLineID
                Dim hasChanged = ChangePropertyValue(ItemModel.Term5InvoiceLineID, value, "Term5InvoiceLineID")
                If hasChanged Then
                    RaisePropertyChanged("Term5InvoiceLineID")
                    RaisePropertyChanged("Term5InvoiceLineID_Visible")
                    RaisePropertyChanged("Term5InvoiceLineID_Term5InvoiceLineIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Guid?)("Term5InvoiceLineID", OldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property Term5InvoiceLineID_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID", res) Then res = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
            Return res
        End Get
    End Property
    Public Overrides ReadOnly Property Term5InvoiceLineID_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("Term5InvoiceLineID")
            If res = "" Then res = XperiosLanguage.GetLanguageString("Term5InvoiceLineID_ToolTip", "Enter Term 5 Invoice Line ID")
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Follows the same pattern as Term2InvoiceLineID.
    ''' </summary>
    Public Overrides Property Term6InvoiceLineID As Guid? 'Term6InvoiceLineID
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not ItemModel Is Nothing Then
                If ItemModel.Term6InvoiceLineID.HasValue Then
                    Return ItemModel.Term6InvoiceLineID
                Else
                    Return Nothing
                End If
            ElseIf Not Me.LKHireViewModel Is Nothing Then
                Return Me.LKHireViewModel.GetValue(Of Guid?)("Term6InvoiceLineID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If Not ItemModel Is Nothing Then
                Dim OldValue As Guid? = ItemModel.Term6InvoiceLineID
                Dim hasChanged = ChangePropertyValue(ItemModel.Term6InvoiceLineID, value, "Term6InvoiceLineID")
                If hasChanged Then
                    RaisePropertyChanged("Term6InvoiceLineID")
                    RaisePropertyChanged("Term6InvoiceLineID_Visible")
                    RaisePropertyChanged("Term6InvoiceLineID_Term6InvoiceLineIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Guid?)("Term6InvoiceLineID", OldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property Term6InvoiceLineID_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID", res) Then res = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
            Return res
        End Get
    End Property
    Public Overrides ReadOnly Property Term6InvoiceLineID_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("Term6InvoiceLineID")
            If res = "" Then res = XperiosLanguage.GetLanguageString("Term6InvoiceLineID_ToolTip", "Enter Term 6 Invoice Line ID")
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Follows the same pattern as Term2InvoiceLineID, with TransferedFrom spelled as stored.
    ''' </summary>
    Public Overrides Property TransferedFrom As Guid?  'TransferedFrom
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not ItemModel Is Nothing Then
                If ItemModel.TransferedFrom.HasValue Then
                    Return ItemModel.TransferedFrom
                Else
                    Return Nothing
                End If
            ElseIf Not Me.LKHireViewModel Is Nothing Then
                Return Me.LKHireViewModel.GetValue(Of Guid?)("TransferedFrom")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If Not ItemModel Is Nothing Then
                Dim OldValue As Guid? = ItemModel.TransferedFrom
                Dim hasChanged = ChangePropertyValue(ItemModel.TransferedFrom, value, "TransferedFrom")
                If hasChanged Then
                    RaisePropertyChanged("TransferedFrom")
                    RaisePropertyChanged("TransferedFrom_Visible")
                    RaisePropertyChanged("TransferedFrom_TransferedFromLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Guid?)("TransferedFrom", OldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property TransferedFrom_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("TransferedFrom", res) Then res = XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
            Return res
        End Get
    End Property
    Public Overrides ReadOnly Property TransferedFrom_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("TransferedFrom")
            If res = "" Then res = XperiosLanguage.GetLanguageString("TransferedFrom_ToolTip", "Enter Transfered From")
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Follows the same pattern as Term2InvoiceLineID.
    ''' </summary>
    Public Overrides Property VATCode As Guid?   'VATCode
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not ItemModel Is Nothing Then
                If ItemModel.VATCode.HasValue Then
                    Return ItemModel.VATCode
                Else
                    Return Nothing
                End If
            ElseIf Not Me.LKHireViewModel Is Nothing Then
                Return Me.LKHireViewModel.GetValue(Of Guid?)("VATCode")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If Not ItemModel Is Nothing Then
                Dim OldValue As Guid? = ItemModel.VATCode
                Dim hasChanged = ChangePropertyValue(ItemModel.VATCode, value, "VATCode")
                If hasChanged Then
                    RaisePropertyChanged("VATCode")
                    RaisePropertyChanged("VATCode_Visible")
                    RaisePropertyChanged("VATCode_VATCodeLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Guid?)("VATCode", OldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property VATCode_Label As String
        Get
            Dim res As String = ""
            ' The English default for the VAT fields is the field name itself.
            If Not UserGetLabelDsc("VATCode", res) Then res = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Return res
        End Get
    End Property
    Public Overrides ReadOnly Property VATCode_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("VATCode")
            If res = "" Then res = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
            Return res
        End Get
    End Property
    Public Overrides Property VATRate As Single  'VATRate
        Get
            ' Design mode shows 1. With neither a model nor a lookup view model, the rate is 0.
            If Bootstrapper.IsDesignMode Then Return 1.0F
            If Not ItemModel Is Nothing Then
                Return ItemModel.VATRate
            ElseIf Not Me.LKHireViewModel Is Nothing Then
                Return Me.LKHireViewModel.GetValue(Of Single)("VATRate")
            Else
                Return 0
            End If
        End Get
        Set(value As Single)
            If Not ItemModel Is Nothing Then
                Dim OldValue As Single = ItemModel.VATRate
                Dim hasChanged = ChangePropertyValue(ItemModel.VATRate, value, "VATRate")
                If hasChanged Then
                    RaisePropertyChanged("VATRate")
                    ' The _Formatted property is notified together with the rate so its display
                    ' updates too.
                    RaisePropertyChanged("VATRate_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Single)("VATRate", OldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property VATRate_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("VATRate", res) Then res = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            Return res
        End Get
    End Property
    Public Overrides ReadOnly Property VATRate_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("VATRate")
            If res = "" Then res = XperiosLanguage.GetLanguageString("VATRate_ToolTip", "Enter VATRate")
            Return res
        End Get
    End Property
    Public Overrides Property VATValue As Decimal  'VATValue
        Get
            If Bootstrapper.IsDesignMode Then Return 1D
            If Not ItemModel Is Nothing Then
                Return ItemModel.VATValue
            ElseIf Not Me.LKHireViewModel Is Nothing Then
                Return Me.LKHireViewModel.GetValue(Of Decimal)("VATValue")
            Else
                ' Nothing converts to 0D for a Decimal, so this returns zero.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If Not ItemModel Is Nothing Then
                Dim OldValue As Decimal = ItemModel.VATValue
                Dim hasChanged = ChangePropertyValue(ItemModel.VATValue, value, "VATValue")
                If hasChanged Then
                    RaisePropertyChanged("VATValue")
                    ' The _Formatted property is notified together with the value so its display
                    ' updates too.
                    RaisePropertyChanged("VATValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Decimal)("VATValue", OldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property VATValue_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("VATValue", res) Then res = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            Return res
        End Get
    End Property
    Public Overrides ReadOnly Property VATValue_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("VATValue")
            If res = "" Then res = XperiosLanguage.GetLanguageString("VATValue_ToolTip", "Enter VATValue")
            Return res
        End Get
    End Property

    Public ReadOnly Property LKHireViewModel As LKHireViewModel
        Get
            ' DirectCast throws InvalidCastException if LKViewModel holds another lookup type;
            ' Nothing passes through as Nothing.
            Return DirectCast(Me.LKViewModel, LKHireViewModel)
        End Get
    End Property
#End Region

#Region " Linked lookups (HireModel) "
    ''' <summary>
    ''' Ties this read-only text to AcademicYearDsc in tblAcademicYear, at most 50 characters.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc As String 'tblAcademicYear - AcademicYearDsc
        Get
            If Bootstrapper.IsDesignMode Then Return "(AcademicYearDsc Value)"
            ' Returns Nothing when no academic year lookup is linked.
            Return AcademicYear_AcademicYearLK?.AcademicYearDsc
        End Get
    End Property
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
        Get
            Dim res As String = ""
            ' The user label is looked up under AcademicYear_AcademicYearDsc, while the language
            ' string key is AcademicYearDsc.
            If Not UserGetLabelDsc("AcademicYear_AcademicYearDsc", res) Then res = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            Return res
        End Get
    End Property
#End Region

End Class
