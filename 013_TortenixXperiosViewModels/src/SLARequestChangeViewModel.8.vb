' Exposes fields of the linked school lookup (SchoolID_SchoolLK) as read-only view-model
' properties, each paired with a label property and a visibility property, and loads the SLA
' request change item from the server. Labels take a user-defined text from UserGetLabelDsc when
' one exists, otherwise a language string. Visibility follows UserCodeCheckVisibility first and,
' when that is not specified, hides empty values only in search-result mode. Loading runs through
' GetItemAsync(ID): it checks whether an update is needed, loads lookups for standalone use,
' fetches the model through SLARequestChangeProxy, then loads linked tables, runs the after-load
' hook and clears the Modified flag.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' ViewModel for a SLA Request change
''' </summary>
Partial Public Class SLARequestChangeViewModel
#Region " User controlled properties (including custom fields) "

    Public ReadOnly Property SchoolID_FundingDsc_Label As String
        Get
            ' UserGetLabelDsc may supply a user-defined label through label; only when it returns
            ' False is the language string keyed "FundingDsc" used, with "Funding" passed
            ' alongside the key.
            Dim label As String = ""
            If UserGetLabelDsc("SchoolID_FundingDsc", label) = False Then
                label = XperiosLanguage.GetLanguageString("FundingDsc", "Funding")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property SchoolID_FundingDsc_Visible As Boolean
        Get
            ' An explicit Hide or Show from user code always wins; Notspecified falls through to
            ' the view-mode rule below, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("SchoolID_FundingDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only search results hide blank values. A school with no funding description
                    ' returns False in SearchResult mode but True in every other view mode.
                    If ViewMode = ViewModeEnum.SearchResult Then
                        If SchoolID_FundingDsc = "" Then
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

    <VSEditor("", "WardDsc", MaxLength:=100)>
    Public ReadOnly Property SchoolID_WardDsc As String
        Get
            ' In design mode a fixed text is returned so the designer shows a value without
            ' needing a loaded school lookup.
            If Bootstrapper.IsDesignMode Then Return "(WardDsc Value)"
            ' The null-conditional returns Nothing rather than throwing when no school lookup is
            ' attached.
            Return SchoolID_SchoolLK?.WardDsc
        End Get
    End Property

    Public ReadOnly Property SchoolID_WardDsc_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("SchoolID_WardDsc", label) = False Then
                label = XperiosLanguage.GetLanguageString("WardDsc", "Ward")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property SchoolID_WardDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_WardDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.SearchResult Then
                        ' In Visual Basic, Nothing = "" is True, so a missing school lookup hides
                        ' the ward in search results just as an empty string does.
                        If SchoolID_WardDsc = "" Then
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

    <VSEditor("", "LocalAuthorityDsc", MaxLength:=50)>
    Public ReadOnly Property SchoolID_LocalAuthorityDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LocalAuthorityDsc Value)"
            ' As with the ward, a missing lookup yields Nothing, which the visibility check treats
            ' the same as an empty string.
            Return SchoolID_SchoolLK?.LocalAuthorityDsc
        End Get
    End Property

    Public ReadOnly Property SchoolID_LocalAuthorityDsc_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("SchoolID_LocalAuthorityDsc", label) = False Then
                label = XperiosLanguage.GetLanguageString("LocalAuthorityDsc", "Local Authority")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property SchoolID_LocalAuthorityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_LocalAuthorityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.SearchResult Then
                        If SchoolID_LocalAuthorityDsc = "" Then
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

    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property SchoolID_ZendevioContactID As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The result is a nullable Guid, so a missing lookup or a lookup without a contact
            ' both give Nothing.
            Return SchoolID_SchoolLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property SchoolID_ZendevioContactID_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("SchoolID_ZendevioContactID", label) = False Then
                label = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property SchoolID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.SearchResult Then
                        ' A nullable Guid cannot be compared to "", so emptiness is tested with Is
                        ' Nothing instead.
                        If SchoolID_ZendevioContactID Is Nothing Then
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

#End Region

#Region " Public "

    ''' <summary>
    ''' Ensure that the item model is loaded, whether the item has been loaded previously or an item model has been constructed manually
    ''' </summary>
    ''' <remarks>To handle circumstances where member values on which other properties may depend are missing</remarks>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' An existing model, whether loaded earlier or built by hand, is kept and an empty reply
        ' is returned, so unsaved values on it are not overwritten by a reload.
        If ItemModel Is Nothing Then
            Return Await GetItemAsync()
        Else
            Return New ServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' Retrieves the object from the database using its preset ID, optionally loading dependant data
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' SLARequestChange supplies the preset ID, and the call is forwarded to the ID-based
        ' overload with the same mask.
        Return Await GetItemAsync(SLARequestChange, IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Retrieves the object from the database using the provided Guid, optionally loading dependant data
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored before the update check, so it is recorded even when no fetch
        ' follows.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is required, an empty reply is returned and ItemModel is left unchanged.
        If (Await UpdateRequiredAsync()) = False Then Return New ServerReplyContext
        ' Lookups are loaded only when the item stands alone; when it belongs to a parent
        ' collection this step is skipped.
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        BeforeGetItem()
        ' UseMaster is passed through to the proxy together with False as its second argument.
        Dim result As ServerModelReplyContext(Of SLARequestChangeModel) = Await New SLARequestChangeProxy(UseMaster, False).GetSLARequestChangeModelAsync(ID)
        If result.Success Then
            ' A successful call that returns no model is turned into a failure with a not-found
            ' error, and ItemModel is not replaced.
            If result.Model Is Nothing Then
                result.ResultInformation = ""
                result.Success = False
                result.ErrorContext = New ErrorContext($"SLARequestChange with ID {ID} not found", "", "")
                Return result.ToServerReplyContext
            End If
            ItemModel = result.Model
            ' The With blocks only await the calls; their replies are discarded, so they do not
            ' change the result returned to the caller.
            With Await LoadLinkedTablesAsync()
            End With
            With Await AfterGetItemAsync()
            End With
            ' Cleared last so that values set while loading linked tables or in AfterGetItemAsync
            ' do not leave a freshly loaded item marked as changed.
            Modified = False
        End If
        Return result.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Loads the linked tables if required
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        'Any additional work done when loading linked data
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Responsible for loading the data (or ItemModeled data in this instance) for this objects underlying tables
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Completes at once with an empty reply; GetItemAsync awaits it after assigning ItemModel
        ' and before AfterGetItemAsync.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

#End Region

End Class
