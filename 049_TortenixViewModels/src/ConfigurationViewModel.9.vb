' Loads language lookups, customer API keys and the stored logo for a configuration record card,
' and saves logo changes after an update. After an item is fetched, AfterGetItem reads the current
' customer, then GetMediaData reads the logo and clears change tracking. After a save,
' AfterUpdateUserCode writes or deletes the logo, runs the lead-time step, and only when both
' succeed publishes the model as the current configuration and refreshes the console. The logo
' sits in the Media store under the current customer's number, in the Media container under the
' name Logo.
Imports Zendevio.Core
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums

''' <summary>
''' View Model for tblConfiguration.
''' </summary>
''' <remarks></remarks>
Partial Public Class ConfigurationViewModel
    Inherits RecordCardBaseViewModel(Of Tortenix.Models.ConfigurationModel)

#Region "Lookups"
    ''' <summary>
    ''' The flag is set before the first await, so a call made while the lookup is pending does
    ''' nothing. True is returned even when the lookup fails, which leaves an empty language list.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If Not Me.LookupsLoaded Then
            Me.LookupsLoaded = True
            Dim ctlLanguage As New LanguageProxy
            Dim srcLanguage As ServerLKModelListReplyContext(Of LKLanguageModel) = Await ctlLanguage.LanguageLookupAsync("", False).ConfigureAwait(False)
            Dim lstLanguageViewModel As New List(Of LKLanguageViewModel)
            If srcLanguage.Success = True Then
                For Each Language As LKLanguageModel In srcLanguage.ModelList
                    Dim vwLanguage As New LKLanguageViewModel
                    vwLanguage.LKLanguageModel = Language
                    lstLanguageViewModel.Add(vwLanguage)
                Next
                Me.LanguageLK = lstLanguageViewModel
            Else
                Me.LanguageLK = New List(Of LKLanguageViewModel)
            End If
            ' Raised after the list is replaced so bindings to the available languages and the
            ' displayed language name read it again.
            Me.RaisePropertyChanged("AvailableLanguageLK")
            Me.RaisePropertyChanged("Language_DisplayName")
            Me.RaisePropertyChanged("Language_DisplayName")
        End If
        Return True
    End Function
#End Region

#Region "Lifetime Events"
    ''' <summary>
    ''' As an Async Sub it cannot be awaited, so the keys and logo arrive after it returns. If the
    ''' customer fetch fails, an error is shown and the logo is not loaded.
    ''' </summary>
    Public Overrides Async Sub AfterGetItem()
        Dim srcCustomer As ServerModelReplyContext(Of CustomerModel)
        Dim ctlCustomer As New CustomerProxy
        srcCustomer = Await ctlCustomer.GetCustomerAsync(EnsembleViewModel.CurrentCustomer.CustomerID, 0, False, True)
        If srcCustomer.Success = False Then
            BaseViewModel.DisplayErrorMessage("Get Record", srcCustomer.ErrorContext) : Return
        End If
        ' A key is copied only when present, so a missing key leaves the property's earlier value.
        If srcCustomer.Model.APIKey1.HasValue Then
            Me.APIKey1 = srcCustomer.Model.APIKey1.ToString
        End If
        If srcCustomer.Model.APIKey2.HasValue Then
            Me.APIKey2 = srcCustomer.Model.APIKey2.ToString
        End If
        Me.GetMediaData()
    End Sub

    ''' <summary>
    ''' The step that follows a saved configuration for its lead times. V5's configuration model
    ''' holds no lead times, so there is nothing to process and the step succeeds.
    ''' </summary>
    Private Function PostProcessLeadTimes() As Task(Of ServerReplyContext)
        Return Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Each step runs only if the previous reply succeeded, and the first failing reply is returned
    ''' as it is.
    ''' </summary>
    Public Overrides Async Function AfterUpdateUserCode() As Task(Of ServerReplyContext)
        Dim srcReplyPreview As ServerReplyContext = Await Me.UpdateMediaData()
        If srcReplyPreview.Success = True Then
            srcReplyPreview = Await Me.PostProcessLeadTimes()
        End If
        If srcReplyPreview.Success = True Then
            EnsembleViewModel.CurrentConfiguration = Me.ItemModel
            If EnsembleViewModel.ConsoleViewModel.SubMenuItems.ContainsKey("Setting_Band") Then
                EnsembleViewModel.ConsoleViewModel.SubMenuItems.Remove("Setting_Band")
            End If
            EnsembleViewModel.ConsoleViewModel.RefreshCurrentUser()
        End If
        Return srcReplyPreview
    End Function

    Private Async Sub GetMediaData()
        If Me.LogoExists Then
            Dim ctlImage As New AzureBlobManagerProxy
            Dim srcImage As ServerObjectReplyContext(Of Byte()) = Await ctlImage.ReadByteArrayAsync(AzureStoreAccountEnum.Media, EnsembleViewModel.CurrentCustomer.CustomerNo, "Media", "Logo")
            If srcImage.Success = True Then
                Me.MediaData = srcImage.ReplyObject
            Else
                BaseViewModel.DisplayErrorMessage("Get Media Data", srcImage.ErrorContext)
            End If
        Else
            Me.MediaData = Nothing
        End If
        ' Reset even when the read failed, so the loaded logo and the key assignments made before
        ' it do not mark the record as modified.
        Me.MediaHasChanged = False
        Me.ItemModel.AcceptAllChanges()
        MyBase.Modified = False
    End Sub

    ''' <summary>
    ''' With no logo change it returns a new default reply and makes no storage call. A Nothing
    ''' MediaData means the logo was removed, so the blob is deleted rather than saved.
    ''' </summary>
    Private Async Function UpdateMediaData() As Task(Of ServerReplyContext)
        Dim srcImage As New ServerReplyContext
        If Me.MediaHasChanged = True Then
            Dim ctlImage As New AzureBlobManagerProxy
            If Me.MediaData Is Nothing Then
                srcImage = Await ctlImage.DeleteBlobAsync(AzureStoreAccountEnum.Media, EnsembleViewModel.CurrentCustomer.CustomerNo, "Media", "Logo")
            Else
                srcImage = Await ctlImage.SaveByteArrayAsync(AzureStoreAccountEnum.Media, EnsembleViewModel.CurrentCustomer.CustomerNo, "Media", "Logo", Me.MediaData, Me.ContentType, BlobCreateOptionEnum.ReplaceAlways)
            End If
        End If
        Return srcImage
    End Function
#End Region


End Class
