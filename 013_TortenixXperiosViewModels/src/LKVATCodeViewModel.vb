' Backs a lookup list of VAT codes. The collection loads model rows through a VAT code proxy and
' wraps each row in an item view model that points back to the collection. It then exposes a
' filtered, size-capped view of those items for display. Loading replaces the whole list, which
' moves the collection-changed handler to the new list, may select the first non-archived filtered
' item, and then announces that the filtered view changed. Each item reads its values from the
' wrapped model, falling back to placeholder values in design mode or when no model is set.
' Labels, formatting and visibility come from user-defined settings first and built-in defaults
' second.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Owns the loaded VAT code items and decides which of them the lookup shows and selects.
''' </summary>
Public Class LKVATCodeViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "Data Properties And Methods"

    ''' <summary>
    ''' Backing list. Replace it through VMLK so the CollectionChanged handler is moved along with
    ''' it.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKVATCodeViewModel)

#End Region

#Region "Lookup Properties TO BE OVERRIDDEN"

    ''' <summary>
    ''' Filtered view over VMLK, recomputed on every read. It returns Nothing when no list is loaded
    ''' or when filtering throws.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKVATCodeViewModel)
        Get
            ' A 36-character filter with a hyphen at index 8 has the shape of a GUID's text form.
            ' Such a filter matches by case-insensitive suffix of the description and skips both
            ' the archive rule and the take limit.
            If VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) x.VATCodeDsc.ToLower.EndsWith(LKFilter.ToLower))
            End If

            Try
                If VMLK Is Nothing Then Return Nothing

                ' A list from GetFilteredLKList takes precedence. When it returns Nothing, the
                ' fallback is a case-insensitive prefix match, so filter "st" keeps "Standard" but
                ' drops "Reduced".
                Dim myFilteredList As IEnumerable(Of LKVATCodeViewModel) = GetFilteredLKList()
                If myFilteredList IsNot Nothing Then
                    If XperiosViewModel.IncludeArchive Then
                        ' Take caps the result. With LookupTakeNo = 50 and 80 matches, only the
                        ' first 50 are returned, in list order.
                        Return myFilteredList.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return myFilteredList.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                    End If
                Else
                    If XperiosViewModel.IncludeArchive Then
                        Return VMLK.Where(Function(x) x.VATCodeDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return VMLK.Where(Function(x) x.VATCodeDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKVATCodeViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKVATCodeViewModel))
            ' Detach from the old list first, so a replaced list no longer calls ListChanged on
            ' this collection.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            m_vmLK = value

            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            RaisePropertyChanged("VMLK")
        End Set
    End Property

#End Region

#Region "Lookup List"

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Finds the item with the given ID and calls LookupChanged on it with an empty argument so
    ''' that it re-announces its values.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub

    ''' <summary>
    ''' Fetches lookup rows for the optional predicate and rebuilds VMLK from scratch. The server
    ''' reply is returned whether or not it succeeded.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim myProxy As New VATCodeProxy
        Dim myServerReply As ServerLKModelListReplyContext(Of LKVATCodeModel) = Await myProxy.VATCodeLookupAsync(Predicate)

        ' On failure the list is set to an empty collection rather than Nothing, so the Count
        ' check and the filtered view below still work.
        If Not myServerReply.Success Then
            VMLK = New ObservableCollection(Of LKVATCodeViewModel)
        Else
            VMLK = New ObservableCollection(Of LKVATCodeViewModel)
            For Each myRow In myServerReply.ModelList
                ' Each item gets this collection as ParentCollection, which links it back to the
                ' lookup that owns it.
                VMLK.Add(New LKVATCodeViewModel With {.LKVATCodeModel = myRow, .ParentCollection = Me})
            Next
        End If
        ' With AutoSelect on and at least one item loaded, index -1 selects the first non-archived
        ' entry of the filtered view.
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        End If

        ' Raised after the list is filled: the VMLK setter fired while the new list was still
        ' empty, so bound views need this to re-read the filtered items.
        RaisePropertyChanged("VMFilteredLK")
        Return myServerReply
    End Function


    ''' <summary>
    ''' Index -1 picks the first non-archived filtered item; any other index is a position in the
    ''' filtered view. For example, with a filtered view of [A (archived), B], -1 selects B and 0
    ''' selects A. Out-of-range indexes pass Nothing on.
    ''' </summary>
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.Archive = False).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If

    End Function

#End Region
End Class

''' <summary>
''' One VAT code row for the lookup. Each value, label, format and visibility is resolved from the
''' wrapped LKVATCodeModel and user settings.
''' </summary>
Public Class LKVATCodeViewModel
    Inherits LKBaseViewModel
    Implements ILKVATCodeViewModel

    ''' <summary>
    ''' Falls back to a fixed Guid in design mode or when no model is attached.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKVATCodeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKVATCodeModel.ID
        End Get
    End Property

    Public ReadOnly Property VATCode_Label As String
        Get
            Dim myLabel As String = ""
            ' A user-defined label wins. Otherwise the language string for the key is used, with
            ' the second argument as its default text.
            If UserGetLabelDsc("VATCode", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return myLabel
        End Get
    End Property

    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            ' Hidden only by an explicit Hide or an unrecognised value. Show and Notspecified both
            ' display the field.
            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VATCodeDsc As String Implements ILKVATCodeViewModel.VATCodeDsc
        Get
            If Bootstrapper.IsDesignMode Then Return "(VATCodeDsc Value)"
            If LKVATCodeModel Is Nothing Then Return "(VATCodeDsc Value)"
            Return LKVATCodeModel.VATCodeDsc
        End Get
    End Property

    Public ReadOnly Property VATCodeDsc_Label As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("VATCodeDsc", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
            End If
            Return myLabel
        End Get
    End Property

    Public ReadOnly Property VATCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' When the user has not decided visibility, an empty description hides the
                    ' field. Without a model the placeholder text is not empty, so the field
                    ' shows.
                    If Me.VATCodeDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VATRate As [Decimal] Implements ILKVATCodeViewModel.VATRate
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If LKVATCodeModel Is Nothing Then Return 1
            Return LKVATCodeModel.VATRate
        End Get
    End Property

    Public ReadOnly Property VATRate_Formatted As String
        Get
            Dim myFormattedString As String = ""
            If UserGetFormattedValue("VATRate", myFormattedString) = False Then
                ' The default format uses the current culture: a rate of 21.5 gives "21.5", or
                ' "21,5" under a comma-decimal culture.
                myFormattedString = String.Format("{0}", VATRate)
            End If
            Return myFormattedString
        End Get
    End Property

    Public ReadOnly Property VATRate_Label As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("VATRate", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return myLabel
        End Get
    End Property

    Public ReadOnly Property VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' When the user has not decided visibility, a zero rate hides the field.
                    ' Without a model VATRate is 1, so the field stays visible.
                    If Me.VATRate = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VATCodeRef As String Implements ILKVATCodeViewModel.VATCodeRef
        Get
            If Bootstrapper.IsDesignMode Then Return "(VATCodeRef Value)"
            If LKVATCodeModel Is Nothing Then Return "(VATCodeRef Value)"
            Return LKVATCodeModel.VATCodeRef
        End Get
    End Property

    Public ReadOnly Property VATCodeRef_Label As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("VATCodeRef", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("VATCodeRef", "VATCode Ref")
            End If
            Return myLabel
        End Get
    End Property

    Public ReadOnly Property VATCodeRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.VATCodeRef = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Without a model the item counts as not archived, so it passes the non-archive
            ' filters in the collection.
            If Bootstrapper.IsDesignMode Then Return False
            If LKVATCodeModel Is Nothing Then Return False
            Return LKVATCodeModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("Archive", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return myLabel
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' A display name from GetDisplayName wins; an empty result falls back to the VAT code
            ' description.
            Dim myDisplayName As String = GetDisplayName()
            If myDisplayName = "" Then
                myDisplayName = Me.VATCodeDsc
            End If
            Return myDisplayName
        End Get
    End Property

    ''' <summary>
    ''' Stored in the base LKBaseModel. The setter notifies only this property's name, not the value
    ''' properties derived from it.
    ''' </summary>
    Public Property LKVATCodeModel As LKVATCodeModel Implements ILKVATCodeViewModel.LKVATCodeModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKVATCodeModel)
            LKBaseModel = value
            RaisePropertyChanged("LKVATCodeModel")
        End Set
    End Property

    ''' <summary>
    ''' Fetches the model by the given ID only when none is attached; an existing model is kept even
    ''' if its ID differs. On failure the model stays Nothing and the converted reply is returned.
    ''' After a successful fetch, or when a model is already attached, a new ServerReplyContext is
    ''' returned.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If LKVATCodeModel Is Nothing Then
            Dim myServerReply As ServerLKModelReplyContext(Of LKVATCodeModel) = Await New VATCodeProxy().VATCodeLookupItemAsync(ID)
            If Not myServerReply.Success Then
                Return myServerReply.ToServerReplyContext
            End If
            LKVATCodeModel = myServerReply.Model
        End If

        Return New ServerReplyContext
    End Function
End Class
