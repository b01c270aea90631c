' Keeps a lookup list of SMS price entries fetched from the server through SMSPriceProxy, and
' wraps each returned LKSMSPriceModel in an item view model that exposes its fields with
' user-configurable labels, visibility and formatting. LoadLookupItemsAsync replaces the VMLK
' collection, links every item back through ParentCollection, raises a change notification for
' VMFilteredLK and can select a default entry. VMFilteredLK narrows VMLK by LKFilter, the archive
' setting and a take limit each time it is read. Items whose model is absent, or that run in
' design mode, return placeholder values, and EnsureItemLoadedAsync can fetch a single model on
' demand.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKSMSPriceViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Backing field for VMLK; it is only replaced through the VMLK setter, so the
    ''' CollectionChanged handler stays attached to the current collection alone.
    ''' </summary>
    Private m_vmLK As System.Collections.ObjectModel.ObservableCollection(Of LKSMSPriceViewModel)

    ''' <summary>
    ''' Nothing is cached: the filter runs again on every read, so callers get a fresh sequence
    ''' after VMLK or LKFilter changes.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKSMSPriceViewModel)
        Get
            ' A 36-character filter with a hyphen at index 8 matches the hyphenated 8-4-4-4-12
            ' text form of a Guid, so it is compared exactly with each item's ID; this branch
            ' applies neither the archive check nor the take limit.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) x.ID.ToString = LKFilter)
            Else
                Try
                    If VMLK Is Nothing Then Return Nothing
                    ' When the base class supplies its own filtered list, that list replaces the
                    ' description prefix match, and only the archive check and the LookupTakeNo
                    ' limit are applied to it.
                    Dim resItems As IEnumerable(Of LKSMSPriceViewModel) = GetFilteredLKList()
                    If resItems IsNot Nothing Then
                        If XperiosViewModel.IncludeArchive Then
                            Return resItems.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return resItems.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    Else

                        ' Fallback match: a case-insensitive prefix test on SMSPriceDsc, so the
                        ' filter "sta" matches "Standard" but not "Express Standard".
                        If XperiosViewModel.IncludeArchive Then
                            Return VMLK.Where(Function(x) x.SMSPriceDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return VMLK.Where(Function(x) x.Archive = False AndAlso x.SMSPriceDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If

                Catch ex As Exception
                    ' Any exception raised while filtering is swallowed here and bound views
                    ' receive Nothing instead of a list.
                    Return Nothing
                End Try
            End If

        End Get
    End Property


#Region " Constructors/Deconstructors/Destructors "
    Public Sub New()
    End Sub

#End Region

    Public Property VMLK As System.Collections.ObjectModel.ObservableCollection(Of LKSMSPriceViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As System.Collections.ObjectModel.ObservableCollection(Of LKSMSPriceViewModel))
            ' Detach from the outgoing collection first, so that it stops notifying this instance
            ' once it is replaced.
            If (m_vmLK IsNot Nothing) Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If (m_vmLK IsNot Nothing) Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged(NameOf(VMLK))
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Finds the first item whose ID matches and asks it to re-raise its lookup notifications
        ' through LookupChanged.
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault().LookupChanged("")
    End Sub
#Region " Method: LoadLookupItems() "
    ''' <summary>
    ''' The predicate is passed unchanged to the server lookup. Both outcomes assign a new
    ''' collection, so items from any earlier load are always dropped.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim replyContext As ServerLKModelListReplyContext(Of LKSMSPriceModel) = Await New SMSPriceProxy().SMSPriceLookupAsync(Predicate)
        If replyContext.Success = True Then
            ' Assigning through the VMLK setter rewires the CollectionChanged handler and raises
            ' VMLK's notification before any item is added.
            VMLK = New System.Collections.ObjectModel.ObservableCollection(Of LKSMSPriceViewModel)
            For Each aModel As LKSMSPriceModel In replyContext.ModelList
                ' ParentCollection links each item back to this collection so that it can reach
                ' the shared lookup state.
                Dim tmpVM As New LKSMSPriceViewModel() With {
                    .LKSMSPriceModel = aModel,
                    .ParentCollection = Me
                }
                VMLK.Add(tmpVM)
            Next
        Else
            VMLK = New System.Collections.ObjectModel.ObservableCollection(Of LKSMSPriceViewModel)
        End If

        ' With AutoSelect on, index -1 asks SetSelectedAsync for the unassigned placeholder entry
        ' rather than for a position.
        If AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)
        ' VMFilteredLK is computed rather than stored, so bindings only re-read it when it is
        ' notified explicitly.
        RaisePropertyChanged(NameOf(VMFilteredLK))
        ' The server reply is returned in both cases, so the caller can check Success and read any
        ' error details.
        Return replyContext
    End Function
#End Region

#Region " Property: 'Selected' "
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        ' Index -1 picks the first filtered item that has no model or whose model is flagged
        ' Unassigned; FirstOrDefault yields Nothing when there is no such item. Any other index is
        ' a position within VMFilteredLK, not within VMLK.
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.LKSMSPriceModel Is Nothing OrElse x.LKSMSPriceModel.Unassigned = True).FirstOrDefault())
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If

    End Function
#End Region

End Class
''' <summary>
''' A single lookup row: it reads its values from the typed model stored in the base class and adds
''' per-field labels, visibility flags and formatting.
''' </summary>
Public Class LKSMSPriceViewModel
    Inherits LKBaseViewModel
    Implements ILKSMSPriceViewModel

    Public Sub New()
    End Sub


    ''' <summary>
    ''' A typed view over the base class's LKBaseModel; setting it stores the model in the base and
    ''' raises a notification for this property name.
    ''' </summary>
    Public Property LKSMSPriceModel As LKSMSPriceModel Implements ILKSMSPriceViewModel.LKSMSPriceModel
        Get
            Return LKBaseModel
        End Get
        Set(ByVal value As LKSMSPriceModel)
            LKBaseModel = value
            RaisePropertyChanged(NameOf(LKSMSPriceModel))
        End Set
    End Property


#Region " Model Property Overrides "


    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Items with no model, and design-time instances, report Guid.Empty, so they never
            ' match a Guid-shaped filter.
            If Bootstrapper.IsDesignMode OrElse LKSMSPriceModel Is Nothing Then Return System.Guid.Empty
            Return LKSMSPriceModel.ID
        End Get
    End Property

#Region " Model Property: 'SMSPrice' "
    Public ReadOnly Property SMSPrice_Label() As String
        Get
            Dim useLabel As String = ""
            ' A label set by user code wins when UserGetLabelDsc returns True; otherwise the
            ' language lookup is used, with the second argument as its default text. The other
            ' _Label properties follow the same pattern.
            If UserGetLabelDsc("SMSPrice", useLabel) = False Then
                useLabel = XperiosLanguage.GetLanguageString("SMSPrice", "SMSPrice")
            End If
            Return useLabel
        End Get
    End Property
    Public ReadOnly Property SMSPrice_Visible() As Boolean
        Get
            ' Notspecified counts as visible, while any value outside the three listed cases hides
            ' the field.
            Select Case UserCodeCheckVisibility("SMSPrice")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " Model Property: 'SMSPriceDsc' "
    Public ReadOnly Property SMSPriceDsc() As String Implements ILKSMSPriceViewModel.SMSPriceDsc
        Get
            ' The placeholder text gives designers a visible sample value; at runtime it only
            ' appears when the model is Nothing.
            If Bootstrapper.IsDesignMode OrElse LKSMSPriceModel Is Nothing Then Return "(SMSPriceDsc Value)"
            Return LKSMSPriceModel.SMSPriceDsc
        End Get
    End Property
    Public ReadOnly Property SMSPriceDsc_Label() As String
        Get
            Dim useLabel As String = ""
            If UserGetLabelDsc("SMSPriceDsc", useLabel) = False Then
                useLabel = XperiosLanguage.GetLanguageString("SMSPriceDsc", "SMSPrice")
            End If
            Return useLabel
        End Get
    End Property
    Public ReadOnly Property SMSPriceDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SMSPriceDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' When no rule is set, an empty description hides the field: "" gives False
                    ' and "Standard" gives True.
                    If SMSPriceDsc = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " Model Property: 'NoOfTexts' "
    Public ReadOnly Property NoOfTexts() As Integer Implements ILKSMSPriceViewModel.NoOfTexts
        Get
            ' The fallback of 1, rather than 0, keeps NoOfTexts_Visible True for design-time
            ' instances and for items without a model.
            If Bootstrapper.IsDesignMode OrElse LKSMSPriceModel Is Nothing Then Return 1
            Return LKSMSPriceModel.NoOfTexts
        End Get
    End Property
    Public ReadOnly Property NoOfTexts_Label() As String
        Get
            Dim useLabel As String = ""
            If UserGetLabelDsc("NoOfTexts", useLabel) = False Then
                useLabel = XperiosLanguage.GetLanguageString("NoOfTexts", "No Of Texts")
            End If
            Return useLabel
        End Get
    End Property
    Public ReadOnly Property NoOfTexts_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoOfTexts")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Zero texts hides the field under Notspecified, while an explicit Show rule
                    ' displays it even at 0.
                    If NoOfTexts = 0 Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " Model Property: 'Price' "
    Public ReadOnly Property Price() As Decimal Implements ILKSMSPriceViewModel.Price
        Get
            If Bootstrapper.IsDesignMode OrElse LKSMSPriceModel Is Nothing Then Return 1D
            Return LKSMSPriceModel.Price
        End Get
    End Property
    Public ReadOnly Property Price_Formatted() As String
        Get
            Dim tmpValue As String = ""
            ' A user-code formatter wins; otherwise the "c" specifier formats the price as
            ' currency in the current culture, so 1.5 becomes "$1.50" under en-US.
            If UserGetFormattedValue("Price", tmpValue) = False Then
                tmpValue = String.Format("{0:c}", Me.Price)
            End If
            Return tmpValue
        End Get
    End Property
    Public ReadOnly Property Price_Label() As String
        Get
            Dim useLabel As String = ""
            If UserGetLabelDsc("Price", useLabel) = False Then
                useLabel = XperiosLanguage.GetLanguageString("Price", "Price")
            End If
            Return useLabel
        End Get
    End Property
    Public ReadOnly Property Price_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Price")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' A zero price hides the field unless a rule forces Show; for items without a
                    ' model the fallback 1D keeps it visible.
                    If Price = 0 Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Returning False here means items without a model count as active and pass the
            ' archive filter in VMFilteredLK.
            If Bootstrapper.IsDesignMode OrElse LKSMSPriceModel Is Nothing Then Return False
            Return LKSMSPriceModel.Archive
        End Get
    End Property
    Public ReadOnly Property Archive_Label() As String
        Get
            Dim useLabel As String = ""
            If UserGetLabelDsc("Archive", useLabel) = False Then
                useLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return useLabel
        End Get
    End Property
    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public Overrides ReadOnly Property DisplayName As String
        Get
            'Returns the DisplayName from Appstate/user code if this has been set, otherwise it returns the first
            'availale discriptive 255 Column (Maybe Override this In special cases)
            Dim tmpReturnValue As String = GetDisplayName()
            ' An empty result from GetDisplayName falls back to the description, which is the
            ' placeholder text in design mode.
            If tmpReturnValue = "" Then
                tmpReturnValue = SMSPriceDsc
            End If
            Return tmpReturnValue
        End Get
    End Property

#End Region


    ''' <summary>
    ''' The server is only called while no model is present. A failed reply is returned and leaves
    ''' the model unset, while success returns a new default ServerReplyContext rather than the
    ''' server's reply.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If LKSMSPriceModel Is Nothing Then
            Dim replyContext As ServerLKModelReplyContext(Of LKSMSPriceModel) = Await New SMSPriceProxy().SMSPriceLookupItemAsync(ID)
            If replyContext.Success = False Then Return replyContext.ToServerReplyContext()
            LKSMSPriceModel = replyContext.Model
        End If
        Return New ServerReplyContext()
    End Function

End Class
