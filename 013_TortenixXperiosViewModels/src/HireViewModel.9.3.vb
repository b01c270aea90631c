Option Strict On
Option Explicit On
Option Infer On
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel
#Region "LK Stuff"
#Region "LK Term6InvoiceLineID Value"

    ''' <summary>
    ''' Checking the box never assigns an ID, so this stays False until Term6InvoiceLineID is
    ''' set elsewhere. Only unchecking changes the value, by clearing it.
    ''' </summary>
    Public Overrides Property Term6InvoiceLineID_IsChecked As Boolean
        Get
            Return Term6InvoiceLineID.HasValue
        End Get
        Set(NewVal As Boolean)
            Dim AssignedLastTime As Boolean = Term6InvoiceLineID.HasValue
            If NewVal = False Then
                Term6InvoiceLineID = Nothing
            End If
            RaisePropertyChanged("Term6InvoiceLineID_IsChecked")
            RaisePropertyChanged("Term6InvoiceLineID_Visible")
            ' The old state is whether a value was present before the set. True is passed for
            ' the new state even when the box was unchecked.
            PropertyModified("Term6InvoiceLineID_IsChecked", AssignedLastTime, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Term6InvoiceLineID_Visible As Boolean
        Get
            ' UserCodeCheckVisibility lets user code override visibility. With UseDefault,
            ' View mode shows the field only when it holds a value, and every other mode
            ' always shows it. An unrecognised result hides the field.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID")
                Case CheckVisibilityEnum.IsHidden
                    Term6InvoiceLineID_Visible = False
                Case CheckVisibilityEnum.IsVisible
                    Term6InvoiceLineID_Visible = True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.View Then
                        If Term6InvoiceLineID.HasValue Then
                            Term6InvoiceLineID_Visible = True
                        Else
                            Term6InvoiceLineID_Visible = False
                        End If
                    Else
                        Term6InvoiceLineID_Visible = True
                    End If
                Case Else
                    Term6InvoiceLineID_Visible = False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Term6InvoiceLineID_ToolTip As String
        Get
            Term6InvoiceLineID_ToolTip = UserDefinedToolTip("Term6InvoiceLineID")
            If Term6InvoiceLineID_ToolTip = "" Then
                Term6InvoiceLineID_ToolTip = ""
            End If
        End Get
    End Property
#End Region

#Region "LK TransferedFrom Value"

    Public Overrides Property TransferedFrom As Guid?
        Get
            ' Values are resolved in a fixed order: a design-time placeholder, then the loaded
            ' ItemModel, then the lookup view model, and otherwise Nothing.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not ItemModel Is Nothing Then
                If ItemModel.TransferedFrom.HasValue Then
                    Return ItemModel.TransferedFrom
                Else
                    Return Nothing
                End If
            ElseIf Not LKHireViewModel Is Nothing Then
                Return LKHireViewModel.GetValue(Of Guid?)("TransferedFrom")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Without an ItemModel, for example when only lookup data is loaded, assignments
            ' are ignored.
            If Not ItemModel Is Nothing Then
                Dim OldValue As Guid? = ItemModel.TransferedFrom
                ' Change notifications are raised only when ChangePropertyValue reports a
                ' change. The modified flags below are set on every assignment, even when the
                ' value is the same.
                If ChangePropertyValue(ItemModel.TransferedFrom, value, "TransferedFrom") Then
                    RaisePropertyChanged("TransferedFrom")
                    RaisePropertyChanged("TransferedFrom_Visible")
                    ' The lookup-backed companion property is refreshed too, so a bound picker
                    ' follows the new ID.
                    RaisePropertyChanged("TransferedFrom_TransferedFromLK")
                End If
                ItemModel.MarkAsModified()
                ' The parent collection is flagged only when this item is attached to it.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("TransferedFrom", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property TransferedFrom_Label As String
        Get
            TransferedFrom_Label = ""
            ' UserGetLabelDsc returns False when there is no user-defined label. The language
            ' string is then used, with the text given as the default.
            If UserGetLabelDsc("TransferedFrom", TransferedFrom_Label) = False Then
                TransferedFrom_Label = XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
            End If
        End Get
    End Property

    Public Overrides Property TransferedFrom_IsChecked As Boolean
        Get
            Return TransferedFrom.HasValue
        End Get
        Set(NewVal As Boolean)
            ' Checking the box does not set a value. Only unchecking clears TransferedFrom.
            Dim AssignedLastTime As Boolean = TransferedFrom.HasValue
            If NewVal = False Then
                TransferedFrom = Nothing
            End If
            RaisePropertyChanged("TransferedFrom_IsChecked")
            RaisePropertyChanged("TransferedFrom_Visible")
            PropertyModified("TransferedFrom_IsChecked", AssignedLastTime, True)
        End Set
    End Property

    Public Overrides ReadOnly Property TransferedFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom")
                Case CheckVisibilityEnum.IsHidden
                    TransferedFrom_Visible = False
                Case CheckVisibilityEnum.IsVisible
                    TransferedFrom_Visible = True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.View Then
                        If TransferedFrom.HasValue Then
                            TransferedFrom_Visible = True
                        Else
                            TransferedFrom_Visible = False
                        End If
                    Else
                        TransferedFrom_Visible = True
                    End If
                Case Else
                    TransferedFrom_Visible = False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property TransferedFrom_ToolTip As String
        Get
            TransferedFrom_ToolTip = UserDefinedToolTip("TransferedFrom")
            If TransferedFrom_ToolTip = "" Then
                TransferedFrom_ToolTip = ""
            End If
        End Get
    End Property
#End Region


#Region "LK VATCode Value"

    Public Overrides Property VATCode As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not ItemModel Is Nothing Then
                If ItemModel.VATCode.HasValue Then
                    Return ItemModel.VATCode
                Else
                    Return Nothing
                End If
            ElseIf Not LKHireViewModel Is Nothing Then
                ' When there is no ItemModel, the value comes from the lookup model's
                ' "VATCode" entry.
                Return LKHireViewModel.GetValue(Of Guid?)("VATCode")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If Not ItemModel Is Nothing Then
                Dim OldValue As Guid? = ItemModel.VATCode
                If ChangePropertyValue(ItemModel.VATCode, value, "VATCode") Then
                    RaisePropertyChanged("VATCode")
                    RaisePropertyChanged("VATCode_Visible")
                    RaisePropertyChanged("VATCode_VATCodeLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("VATCode", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property VATCode_Label As String
        Get
            VATCode_Label = ""
            If UserGetLabelDsc("VATCode", VATCode_Label) = False Then
                VATCode_Label = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
        End Get
    End Property

    Public Overrides Property VATCode_IsChecked As Boolean
        Get
            Return VATCode.HasValue
        End Get
        Set(NewVal As Boolean)
            Dim AssignedLastTime As Boolean = VATCode.HasValue
            If NewVal = False Then
                VATCode = Nothing
            ElseIf Me.AvailableVATCodeLK.Count = 0 Then
                DisplayMessage("Select " & VATCode_Label, "No 'VATCodes' found. Please close this form and define at least one 'VATCode' in order to select this option")
            Else
                ' Checking the box selects the first available VAT code, so the order of
                ' AvailableVATCodeLK decides the default.
                VATCode_VATCodeLK = AvailableVATCodeLK(0)
                RaisePropertyChanged("VATCode_VATCodeLK")
            End If
            RaisePropertyChanged("VATCode_IsChecked")
            RaisePropertyChanged("VATCode_Visible")
            PropertyModified("VATCode_IsChecked", AssignedLastTime, True)
        End Set
    End Property

    Public Overrides ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode")
                Case CheckVisibilityEnum.IsHidden
                    VATCode_Visible = False
                Case CheckVisibilityEnum.IsVisible
                    VATCode_Visible = True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.View Then
                        If VATCode.HasValue Then
                            VATCode_Visible = True
                        Else
                            VATCode_Visible = False
                        End If
                    Else
                        VATCode_Visible = True
                    End If
                Case Else
                    VATCode_Visible = False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property VATCode_ToolTip As String
        Get
            VATCode_ToolTip = UserDefinedToolTip("VATCode")
            If VATCode_ToolTip = "" Then
                VATCode_ToolTip = ""
            End If
        End Get
    End Property
#End Region

#Region "VATRate Value"
    ''' <summary>
    ''' Unlike VATValue, VATRate is a Single, so fractional rates hold only Single precision.
    ''' </summary>
    Public Overrides Property VATRate As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1 so the designer shows a non-zero rate. With neither an
                ' ItemModel nor a lookup model, the rate is 0.
                Return 1
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.VATRate
            ElseIf Not LKHireViewModel Is Nothing Then
                Return LKHireViewModel.GetValue(Of Single)("VATRate")
            Else
                Return 0
            End If
        End Get
        Set(value As Single)
            If Not ItemModel Is Nothing Then
                Dim OldValue As Single = ItemModel.VATRate
                If ChangePropertyValue(ItemModel.VATRate, value, "VATRate") Then
                    RaisePropertyChanged("VATRate")
                    ' VATRate_Formatted depends on VATRate, so its binding must be refreshed
                    ' as well.
                    RaisePropertyChanged("VATRate_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("VATRate", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property VATRate_Label As String
        Get
            VATRate_Label = ""
            If UserGetLabelDsc("VATRate", VATRate_Label) = False Then
                VATRate_Label = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATRate")
                Case CheckVisibilityEnum.IsHidden
                    VATRate_Visible = False
                Case CheckVisibilityEnum.IsVisible
                    VATRate_Visible = True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.View Then
                        ' In View mode a rate of 0 is treated as empty and hidden, so a
                        ' genuine zero rate is also hidden.
                        If VATRate = 0 Then
                            VATRate_Visible = False
                        Else
                            VATRate_Visible = True
                        End If
                    Else
                        VATRate_Visible = True
                    End If
                Case Else
                    VATRate_Visible = False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property VATRate_ToolTip As String
        Get
            VATRate_ToolTip = UserDefinedToolTip("VATRate")
            If VATRate_ToolTip = "" Then
                VATRate_ToolTip = ""
            End If
        End Get
    End Property
#End Region

#Region "VATValue Value"
    Public Overrides Property VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.VATValue
            ElseIf Not LKHireViewModel Is Nothing Then
                Return LKHireViewModel.GetValue(Of Decimal)("VATValue")
            Else
                Return 0
            End If
        End Get
        Set(value As Decimal)
            If Not ItemModel Is Nothing Then
                Dim OldValue As Decimal = ItemModel.VATValue
                If ChangePropertyValue(ItemModel.VATValue, value, "VATValue") Then
                    RaisePropertyChanged("VATValue")
                    ' VATValue_Formatted depends on VATValue, so its binding must be refreshed
                    ' as well.
                    RaisePropertyChanged("VATValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("VATValue", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property VATValue_Label As String
        Get
            VATValue_Label = ""
            If UserGetLabelDsc("VATValue", VATValue_Label) = False Then
                VATValue_Label = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATValue")
                Case CheckVisibilityEnum.IsHidden
                    VATValue_Visible = False
                Case CheckVisibilityEnum.IsVisible
                    VATValue_Visible = True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.View Then
                        ' In View mode a value of 0 is treated as empty and hidden.
                        If VATValue = 0 Then
                            VATValue_Visible = False
                        Else
                            VATValue_Visible = True
                        End If
                    Else
                        VATValue_Visible = True
                    End If
                Case Else
                    VATValue_Visible = False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property VATValue_ToolTip As String
        Get
            VATValue_ToolTip = UserDefinedToolTip("VATValue")
            If VATValue_ToolTip = "" Then
                VATValue_ToolTip = ""
            End If
        End Get
    End Property
#End Region

#Region "Formatted Values"
    Public ReadOnly Property VATValue_Formatted As String
        Get
            VATValue_Formatted = ""
            ' A user-defined format takes precedence. Otherwise "{0:c}" uses the current
            ' culture's currency format, for example 12.5 shows as "£12.50" under en-GB.
            If UserGetFormattedValue("VATValue", VATValue_Formatted) = False Then
                VATValue_Formatted = String.Format("{0:c}", VATValue)
            End If
        End Get
    End Property
    Public ReadOnly Property VATRate_Formatted As String
        Get
            VATRate_Formatted = ""
            If UserGetFormattedValue("VATRate", VATRate_Formatted) = False Then
                ' "{0}" gives the plain culture-formatted number with no percent sign, for
                ' example 17.5 shows as "17.5".
                VATRate_Formatted = String.Format("{0}", VATRate)
            End If
        End Get
    End Property
#End Region
#End Region


#Region "Standard ViewModel Code"

#Region "Standard ViewModel Properties"
    Public Property HireAssignmentViewModelCollection As HireAssignmentViewModelCollection


    ''' <summary>
    ''' This reads and writes the collection's CurrentListViewModel directly. It relies on
    ''' HireAssignmentViewModelCollection, which the constructor always assigns.
    ''' </summary>
    Public Property CurrentHireAssignmentViewModel As HireAssignmentViewModel
        Get
            Return HireAssignmentViewModelCollection.CurrentListViewModel
        End Get
        Set(value As HireAssignmentViewModel)
            If ChangePropertyValue(HireAssignmentViewModelCollection.CurrentListViewModel, value, "") Then
                RaisePropertyChanged("CurrentHireAssignmentViewModel")
            End If
        End Set
    End Property
    Public ReadOnly Property LKHireViewModel As LKHireViewModel
        Get
            ' CType returns Nothing when LKViewModel is Nothing. It throws when LKViewModel
            ' holds a lookup view model of any other type.
            Return CType(LKViewModel, LKHireViewModel)
        End Get
    End Property

#End Region

#Region "Initialisation And Setup"
    Public Sub New(ParentCollection As HireViewModelCollection,
                                  Attach As Boolean,
                                  ItemModel As IBaseModel,
                                  Optional LKViewModel As ILKBaseViewModel = Nothing,
                                  Optional ComplexViewModel As Boolean = True)
        MyBase.New()
        ' ParentListCollection must be set before the Attach branch below, which adds this
        ' item to ParentCollection.VmList.
        Me.ParentListCollection = ParentCollection

        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        If Attach = True Then
            ' Once attached, property setters also flag ParentCollection.Modified.
            Me.ParentCollection.VmList.Add(Me)
        End If
        ItemTypeDsc = "Hires"
        ' The assignment collection is created before InitialiseViewModel runs, so it exists
        ' by then.
        HireAssignmentViewModelCollection = New HireAssignmentViewModelCollection(ParentUpdateableViewModel, ParentContainerViewModel, Me, True)
        InitialiseViewModel()
    End Sub

#End Region

#Region "Load Data Functions"
    '========================================================================================
    '== AsyncFunction Loads ItemModel only if model not already assigned                    ==
    '== Returns true if a ItemModel was successfully assigned (or already assigned)        ==
    '== otherwise false                                                                    ==
    '========================================================================================
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        Return Await GetItemAsync()
    End Function


    ''' <summary>
    ''' The ID is read from this view model's own "ID" value. A mask of 0 is passed unless
    ''' dependants are requested.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim HireProxy As New HireProxy
        Dim ReplyContext As ServerReplyContext = Await HireProxy.GetHireAsync(GetValue(Of Guid)("ID"), IncludeDependantsMask)
        Return ReplyContext
    End Function
    ''' <summary>
    ''' For an Integer parameter, Optional = Nothing means 0, so both overloads default to a
    ''' mask of 0.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = Nothing) As Task(Of ServerReplyContext)
        Dim HireProxy As New HireProxy
        Return Await HireProxy.GetHireAsync(ID, IncludeDependantsMask)
    End Function
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await LoadDependantsAsync()
    End Function
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' The collection is created here only if it was cleared after construction.
        If HireAssignmentViewModelCollection Is Nothing Then
            HireAssignmentViewModelCollection = New HireAssignmentViewModelCollection(Me.ParentUpdateableViewModel, ParentContainerViewModel, Me)
        End If
        ' An empty ServerReplyContext is returned when the assignments are already loaded.
        Dim ReplyContext = New ServerReplyContext
        If M_HireAssignmentCollectionLoaded = False Then
            ' ItemModel must be loaded at this point, because its HireAssignmentCollection is
            ' read.
            ReplyContext = Await HireAssignmentViewModelCollection.LoadDataAsync(ItemModel.HireAssignmentCollection)
        End If
        Return ReplyContext
    End Function

#End Region


#Region "Add And Delete Functions"
    Public Function AddHireAssignment() As HireAssignmentViewModel
        ' The model adds the assignment first, so the new view model wraps a model that
        ' already belongs to the hire.
        Dim MyModel As HireAssignmentModel = ItemModel.AddHireAssignment()
        ' Passing True attaches the new view model, which adds it to the collection's VmList.
        Dim MyViewModel As New HireAssignmentViewModel(HireAssignmentViewModelCollection, True, MyModel, Nothing, True)
        Modified = True
        ' LastRecord makes the newly added assignment the current record.
        HireAssignmentViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.LastRecord)
        Return MyViewModel
    End Function
#End Region

#Region "Save Data Procedures"
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim HireProxy As New HireProxy
        ' ItemModel is passed to the proxy as IHireModel.
        Dim EditModel As IHireModel = ItemModel
        Return Await HireProxy.SaveHireAsync(EditModel)
    End Function

    ''' <summary>
    ''' The caller supplies the proxy, so several lookup updates can share one HireProxy.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(HireProxy As HireProxy) As Task
        Dim EditModel As IHireModel = ItemModel
        Await HireProxy.UpdateHireLK(EditModel)
    End Function

#End Region

#End Region


#Region "LK ViewModel Stuff"


#Region "Load LK ViewModel"
    ''' <summary>
    ''' The lookup view model starts with an empty LKHireModel. LoadLookupsAsync fills it later.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim MyLK As New LKHireViewModel
        MyLK.LKHireModel = New LKHireModel
        LKViewModel = MyLK
    End Sub
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Return Await MyBase.LoadLookupsAsync()
    End Function


#End Region

#End Region

#Region "AcademicYear Lookup Control"
    Public Property AcademicYear_AcademicYearLK As LKAcademicYearViewModel
        Get
            If AcademicYear.HasValue Then
                ' This uses an exact type match, so a subclass of AcademicYearViewModel does
                ' not qualify. When the parent is an AcademicYearViewModel, its own lookup is
                ' returned without comparing IDs against AcademicYear.
                If Not ParentCollection Is Nothing AndAlso Not ParentCollection.ParentUpdateableViewModel Is Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(AcademicYearViewModel) Then
                    Return CType(ParentCollection.ParentUpdateableViewModel, AcademicYearViewModel).LKAcademicYearViewModel
                ElseIf Not ParentCollection Is Nothing AndAlso (ParentCollection.AcademicYearLK Is Nothing) Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso AcademicYearLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cached lookup is reused while its ID still matches AcademicYear.
                    ' Otherwise the list is searched linearly.
                    If m_AcademicYear_AcademicYearLK Is Nothing OrElse m_AcademicYear_AcademicYearLK.ID <> AcademicYear Then
                        ' The parent collection's list takes precedence over this view model's
                        ' own AcademicYearLK.
                        If Not ParentCollection Is Nothing Then
                            For Each Item As LKAcademicYearViewModel In ParentCollection.AcademicYearLK
                                If Item.ID = AcademicYear Then
                                    m_AcademicYear_AcademicYearLK = Item
                                    Exit For
                                End If
                            Next
                        Else
                            For Each Item As LKAcademicYearViewModel In AcademicYearLK
                                If Item.ID = AcademicYear Then
                                    m_AcademicYear_AcademicYearLK = Item
                                    Exit For
                                End If
                            Next

                        End If
                    End If
                    Return m_AcademicYear_AcademicYearLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKAcademicYearViewModel)
            ' Setting Nothing clears the cached lookup but leaves AcademicYear unchanged.
            m_AcademicYear_AcademicYearLK = value
            If Not m_AcademicYear_AcademicYearLK Is Nothing Then
                ' When AcademicYear is Nothing, the <> comparison yields Nothing rather than
                ' True. The HasValue test is what lets the first assignment happen.
                If AcademicYear <> m_AcademicYear_AcademicYearLK.ID OrElse Not AcademicYear.HasValue Then
                    AcademicYear = m_AcademicYear_AcademicYearLK.ID
                    ' Unlike the other setters, only one flag is set: the parent collection's
                    ' when attached, otherwise this item's.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property AcademicYear_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                Dim vm As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                ' With no matching lookup, Nothing is returned rather than an empty string.
                If vm Is Nothing Then Return Nothing
                Return vm.DisplayName

            End If
        End Get
    End Property

    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AcademicYearDsc Value)"
            Else
                Dim vm As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If vm Is Nothing Then Return Nothing
                Return vm.AcademicYearDsc

            End If
        End Get
    End Property
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
        Get
            AcademicYear_AcademicYearDsc_Label = ""
            ' The user label key carries the AcademicYear_ prefix, but the language key does
            ' not.
            If UserGetLabelDsc("AcademicYear_AcademicYearDsc", AcademicYear_AcademicYearDsc_Label) = False Then
                AcademicYear_AcademicYearDsc_Label = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            End If
        End Get
    End Property
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
                Case CheckVisibilityEnum.IsHidden
                    Return False
                Case CheckVisibilityEnum.IsVisible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.View Then
                        ' In VB, Nothing = "" is True, so a missing lookup also hides the
                        ' field in View mode.
                        If AcademicYear_AcademicYearDsc = "" Then
                            Return False

                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim vm As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                ' Nothing converts to 0 for an Integer, so a missing lookup gives 0, not an
                ' error.
                If vm Is Nothing Then Return Nothing
                Return vm.AcademicYearNo

            End If
        End Get
    End Property

#End Region

End Class
