' Signup option lookup lists are built here from server data and exposed in filtered form.
' LoadLookupItemsAsync fetches models through SignupOptionProxy, wraps each one in an
' LKSignupOptionViewModel that points back to its collection, and replaces VMLK. After that it may
' auto-select an item and then raises a change notice for VMFilteredLK, so bound views read the
' filter again. SetSelectedAsync works on VMFilteredLK rather than VMLK, so the current filter and
' archive rules decide which items can be selected. Each item view model reads its values from the
' shared model and works out captions and visibility from user settings.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LKSignupOptionViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' The result depends on LKFilter, IncludeArchive and LookupTakeNo, and it is built again each
    ''' time the property is read. Callers must handle Nothing, which comes back when VMLK is
    ''' Nothing or when the text branch throws.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKSignupOptionViewModel)
        Get
            ' The filter is read once, so the ID test and the ID branch use the same value.
            Dim lLKFilter As String = Me.LKFilter
            Dim lGUIDSearch As Boolean = False
            ' A filter is treated as an ID only if it has 36 characters and a hyphen at zero-based
            ' position 8. A 36-character text with its first hyphen elsewhere still goes to the
            ' text branch.
            If lLKFilter.Length = 36 Then
                If lLKFilter.Substring(8, 1) = "-" Then
                    lGUIDSearch = True
                End If
            End If
            ' This branch matches by item ID. It applies neither the archive rule nor
            ' the LookupTakeNo cap, and it runs outside the Try.
            If lGUIDSearch Then
                Return VMLK.Where(
                    Function(x) x.ID.ToString.ToLower = lLKFilter.ToLower
                )
            Else
                Try
                    If VMLK Is Nothing Then
                        Return Nothing
                    End If
                    ' GetFilteredLKList takes precedence. Only when it returns Nothing does the
                    ' code fall back to the built-in prefix match below.
                    Dim lTmp As IEnumerable(Of LKSignupOptionViewModel) = GetFilteredLKList()
                    If lTmp IsNot Nothing Then
                        If XperiosViewModel.IncludeArchive Then
                            ' The results are capped at LookupTakeNo. For example, with a cap of
                            ' 50, 200 matches yield the first 50 in collection order.
                            Return lTmp.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return lTmp.Where(
                                Function(x) x.Archive = False
                                ).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    Else
                        If XperiosViewModel.IncludeArchive Then
                            ' The match is a case-insensitive prefix test on SignupDsc. For
                            ' example, the filter "Sp" matches "spring signup" but not "Late
                            ' spring".
                            Return VMLK.Where(
                                Function(x) x.SignupDsc.ToLower.StartsWith(Me.LKFilter.ToLower)
                            ).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return VMLK.Where(
                                Function(x) x.SignupDsc.ToLower.StartsWith(Me.LKFilter.ToLower) _
                                    AndAlso
                                    x.Archive = False
                            ).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    ''' <summary>
    ''' This is the backing field for VMLK. The setter uses it to move the CollectionChanged
    ''' subscription from one collection to the next.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKSignupOptionViewModel)
    Public Property VMLK As ObservableCollection(Of LKSignupOptionViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKSignupOptionViewModel))
            ' The handler is removed from the outgoing collection so that it no longer holds a
            ' subscription to this object after being replaced.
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
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' The item is located by ID and told to refresh its bindings. An ID that is not in VMLK does
    ''' nothing.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim lTmp = (VMLK.Where(
            Function(x) x.ID = ID
            )).FirstOrDefault
        If lTmp IsNot Nothing Then
            lTmp.LookupChanged("")
        End If
    End Sub


    ''' <summary>
    ''' The Predicate is passed unchanged to the server lookup. The reply is returned whether or not
    ''' it succeeded, so callers can inspect Success themselves.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim lSR As ServerReplyContext

        Dim lProxy As New Xperios.DataProxy.SignupOptionProxy
        Dim lResult As ServerLKModelListReplyContext(Of LKSignupOptionModel) = Await lProxy.SignupOptionLookupAsync(Predicate)
        If lResult.Success = False Then
            ' On failure VMLK becomes an empty collection rather than Nothing, so bound lists
            ' clear and VMFilteredLK takes its normal path.
            Me.VMLK = New ObservableCollection(Of LKSignupOptionViewModel)
        Else
            ' A new collection is assigned before filling, so the VMLK setter raises its notice
            ' once. The Add calls after it fire CollectionChanged, which goes to the empty
            ' handler.
            Me.VMLK = New ObservableCollection(Of LKSignupOptionViewModel)
            For Each mdl As LKSignupOptionModel In lResult.ModelList
                Dim vm As New LKSignupOptionViewModel
                vm.LKSignupOptionModel = mdl
                ' The back-reference lets each item reach the collection that holds it.
                vm.ParentCollection = Me
                Me.VMLK.Add(vm)
            Next
        End If
        ' Auto-selection is skipped when the list is empty. The -1 passed here asks
        ' SetSelectedAsync to pick the item flagged as current.
        If AutoSelect = True AndAlso Me.VMLK.Count > 0 Then
            Await Me.SetSelectedAsync(-1)
        End If
        ' This is raised after loading and any selection, so views pick up the new contents.
        RaisePropertyChanged("VMFilteredLK")
        lSR = lResult
        Return lSR
    End Function


    ''' <summary>
    ''' An index of -1 selects the first item in the filtered view that has IsCurrent set, or
    ''' Nothing if there is none. Any other index is a position within VMFilteredLK, not within
    ''' VMLK, so the same index can refer to different items under different filters.
    ''' </summary>
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync((From x In VMFilteredLK Where x.IsCurrent).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function
End Class


Public Class LKSignupOptionViewModel
    Inherits LKBaseViewModel
    Implements ILKSignupOptionViewModel


    ''' <summary>
    ''' The model is held in the base class's LKBaseModel. Every value property below reads from it,
    ''' so replacing it changes them all at once.
    ''' </summary>
    Public Property LKSignupOptionModel As LKSignupOptionModel Implements ILKSignupOptionViewModel.LKSignupOptionModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKSignupOptionModel)
            Me.LKBaseModel = value
            RaisePropertyChanged("LKSignupOptionModel")
        End Set
    End Property

    ''' <summary>
    ''' In design mode, or before a model is assigned, a fixed ID is returned instead of the
    ''' model's.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If (Bootstrapper.IsDesignMode OrElse LKSignupOptionModel Is Nothing) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKSignupOptionModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property SignupOption_Label As String
        Get
            Dim lReturn As String = ""
            ' A user-defined caption returned through the ByRef argument wins. Otherwise the
            ' language table is used, with the English text as its default.
            If UserGetLabelDsc("SignupOption", lReturn) = False Then
                lReturn = XperiosLanguage.GetLanguageString("SignupOption", "Signup Option")
            End If
            Return lReturn
        End Get
    End Property

    Public ReadOnly Property SignupOption_Visible As Boolean
        Get
            ' Hide and Show are followed exactly, and Notspecified shows the field. Any other enum
            ' value hides it.
            Select Case UserCodeCheckVisibility("SignupOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property SignupDsc As String Implements ILKSignupOptionViewModel.SignupDsc
        Get
            If (Bootstrapper.IsDesignMode OrElse LKSignupOptionModel Is Nothing) Then
                Return "(SignupDsc Value)"
            Else
                Return Me.LKSignupOptionModel.SignupDsc
            End If
        End Get
    End Property

    Public ReadOnly Property SignupDsc_Label As String
        Get
            Dim lReturn As String = ""
            If UserGetLabelDsc("SignupDsc", lReturn) = False Then
                lReturn = XperiosLanguage.GetLanguageString("SignupDsc", "Signup")
            End If
            Return lReturn
        End Get
    End Property

    Public ReadOnly Property SignupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' When nothing is specified, the field is hidden if its text is empty, so
                    ' blank values take up no space.
                    If Me.SignupDsc = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property SignupFullDsc As String Implements ILKSignupOptionViewModel.SignupFullDsc
        Get
            If (Bootstrapper.IsDesignMode OrElse LKSignupOptionModel Is Nothing) Then
                Return "(SignupFullDsc Value)"
            Else
                Return Me.LKSignupOptionModel.SignupFullDsc
            End If
        End Get
    End Property

    Public ReadOnly Property SignupFullDsc_Label As String
        Get
            Dim lReturn As String = ""
            If UserGetLabelDsc("SignupFullDsc", lReturn) = False Then
                lReturn = XperiosLanguage.GetLanguageString("SignupFullDsc", "Signup Full")
            End If
            Return lReturn
        End Get
    End Property

    Public ReadOnly Property SignupFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignupFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The same rule applies here: with nothing specified, an empty full
                    ' description hides the field.
                    If Me.SignupFullDsc = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TemplateNo As Integer Implements ILKSignupOptionViewModel.TemplateNo
        Get
            ' Without a model, or in design mode, the value is 1. With it, the value comes from
            ' the model.
            If (Bootstrapper.IsDesignMode OrElse LKSignupOptionModel Is Nothing) Then
                Return 1
            Else
                ' TemplateNo on the model is nullable. An empty value is read as 0.
                Return Me.LKSignupOptionModel.TemplateNo.GetValueOrDefault()
            End If
        End Get
    End Property

    Public ReadOnly Property TemplateNo_Label As String
        Get
            Dim lReturn As String = ""
            If UserGetLabelDsc("TemplateNo", lReturn) = False Then
                lReturn = XperiosLanguage.GetLanguageString("TemplateNo", "Template No")
            End If
            Return lReturn
        End Get
    End Property

    Public ReadOnly Property TemplateNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TemplateNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With nothing specified, a TemplateNo of 0 hides the field. That includes a
                    ' model whose TemplateNo has no value.
                    If Me.TemplateNo = 0 Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Without a model the item counts as not archived, so it passes the archive rule in
            ' VMFilteredLK.
            If (Bootstrapper.IsDesignMode OrElse LKSignupOptionModel Is Nothing) Then
                Return False
            Else
                Return Me.LKSignupOptionModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim lReturn As String = ""
            If UserGetLabelDsc("Archive", lReturn) = False Then
                lReturn = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return lReturn
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' A display name from the base class takes precedence. When it is empty, SignupDsc is
            ' shown instead.
            Dim lTmp As String = GetDisplayName()
            If lTmp = "" Then
                lTmp = Me.SignupDsc
            End If
            Return lTmp
        End Get
    End Property

    ''' <summary>
    ''' The server is queried only when no model is held yet. If a model is already present, the ID
    ''' argument is ignored and a new ServerReplyContext is returned.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        Dim lSR As ServerReplyContext
        If Me.LKSignupOptionModel Is Nothing Then
            Dim lProxy As New Xperios.DataProxy.SignupOptionProxy
            Dim lResult As ServerLKModelReplyContext(Of LKSignupOptionModel) = Await lProxy.SignupOptionLookupItemAsync(ID)
            If lResult.Success = False Then
                ' On failure the server's reply is converted and returned, and the model is left
                ' unset, so a later call will try again.
                Return lResult.ToServerReplyContext
            End If
            ' Assigning the model through the property raises its change notice, which refreshes
            ' bindings to the item.
            Me.LKSignupOptionModel = lResult.Model
        End If
        lSR = New ServerReplyContext
        Return lSR
    End Function

End Class
