' Backs the configuration record card. It offers culture and nationality lookups filtered by the
' record's country, and supplies labels, copy rules and tab visibility for the form. It adds an
' API-key generation button to the toolbar, shown only while the tab at index 4 is selected in
' edit mode with a live connection. It loads the configuration through ConfigurationProxy;
' GetItem(ID) stores the ID and then hands off to the parameterless GetItem, which does the fetch.
#Region "Imports"
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.Models.Culture
#End Region

Partial Public Class ConfigurationViewModel
    Inherits RecordCardBaseViewModel(Of ConfigurationModel)
#Region "Properties"

#Region "CultureCode related properties"
    Public ReadOnly Property CultureDefList() As IEnumerable(Of CultureDef)
        Get
            ' Only cultures whose Country3Code equals the current CountryCode are returned, so the
            ' list changes whenever CountryCode does.
            Return Zendevio.Models.Culture.CultureDefList.Where(Function(x) x.Country3Code = CountryCode)
        End Get
    End Property
    Public ReadOnly Property CultureName As String
        Get
            If CultureCode = "" Then Return ""
            ' The lookup uses the country-filtered list, so a code that belongs to another country
            ' yields "" here. An empty CultureCode short-circuits to "" without searching.
            Return If(CultureDefList.Where(Function(x) x.CultureCode = CultureCode).FirstOrDefault?.CultureName, "")
        End Get
    End Property
    Public ReadOnly Property CultureName_Visible As Boolean
        Get
            ' Hides the culture name whenever no culture code is set, matching the "" that
            ' CultureName returns in that case.
            Return CultureCode <> ""
        End Get
    End Property

    Public ReadOnly Property CultureName_Label As String
        Get
            Return Tortenix.ViewModels.Language.GetLanguageString("CultureName__Label", "Culture")
        End Get
    End Property

    Public ReadOnly Property NationalityList() As List(Of Nationality)
        Get
            Return Zendevio.Models.Culture.ZendevioNationalityList
        End Get
    End Property


    Public Property CultureDef As CultureDef
        Get
            ' In design mode no lookup is attempted, so the designer gets Nothing instead of
            ' querying the culture list.
            If Bootstrapper.isDesignMode Then Return Nothing
            ' Unlike CultureDefList, this searches every culture, not just those of the current
            ' country. It returns Nothing when no culture matches.
            Return Zendevio.Models.Culture.CultureDefList.FirstOrDefault(Function(x) x.CultureCode = CultureCode)
        End Get
        Set(value as CultureDef)
            ' Assigning Nothing is ignored, leaving CultureCode as it was and raising no
            ' notification.
            If value IsNot Nothing Then
                CultureCode = value.CultureCode
                RaisePropertyChanged("CultureDef")
            End If
        End Set
    End Property

#End Region

#End Region

#Region "Configuration ViewModel UI Control Property Overrides"

    ''' <summary>
    ''' Returns True and fills FormattedValue only for UseGroups and PupilDsc. For any other
    ''' property it returns False and leaves FormattedValue untouched, so the caller keeps its
    ''' default label.
    ''' </summary>
    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName
            Case "UseGroups"
                FormattedValue = Tortenix.ViewModels.Language.GetLanguageString("UseGroups", "Use User Groups")
                Return True
            Case "PupilDsc"
                FormattedValue = Tortenix.ViewModels.Language.GetLanguageString("PupilDsc", "Describe Pupils as")
                Return True
        End Select

        Return False

    End Function


    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum

        Select Case PropertyName
            ' AlwaysCopy lets the two database version fields be copied even though the form shows
            ' them read-only. Every other property keeps the Normal rule.
            Case "DatabaseMajor", "DatabaseMinor"
                'These props are readonly on the form, but we want to allow them to be be copied
                Return TortenixCoreEnums.CheckVisibilityEnum.AlwaysCopy
            Case Else
                Return TortenixCoreEnums.CheckVisibilityEnum.Normal
        End Select

    End Function

    Public Overrides Sub PropertyModified(Of T)(PropertyName As String, OldValue As T, Optional SetModified As Boolean = True)
        ' Only passes the change through to the base class; no configuration-specific handling is
        ' added.
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
    End Sub

    Public Overrides Function GetTabVisible(parameter As Object) As Boolean

        Select Case parameter
            Case "API Keys"
                ' The API Keys tab is shown only while editing. In any other view mode it is
                ' hidden, and every other tab is always visible.
                Return Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditRecord
            Case Else
                Return True
        End Select

    End Function


    Public Overrides ReadOnly Property ItemTypeIconPath As String
        Get
            ' Fixed vector path data used as this record type's icon.
            Return "M25.871937,25.24879L25.24995,25.871784 25.24995,26.75378 25.871937,27.375768 26.754972,27.375768 27.377966,26.75378 27.377966,25.871784 26.754972,25.24879z M20.886896,15.660887L28.441973,23.213806C29.884981,24.657793 29.884981,26.996774 28.441973,28.439752 26.998964,29.882745 24.658941,29.882745 23.215931,28.439752L14.819811,20.04384 16.888834,17.97686 18.750854,19.83884 21.029901,17.558864 20.860893,17.226867C20.602896,16.721881,20.624899,16.138879,20.886896,15.660887z M27.234959,1.1000282L32.001003,5.8639803 23.355917,14.509898C22.530926,14.086898 21.496887,14.219892 20.8059,14.910895 20.11589,15.600891 19.982893,16.63587 20.404896,17.459865L18.749878,19.114849 16.887857,17.251874 9.024763,25.116787 9.1007527,25.191783 8.9677552,25.98978 5.605718,28.355753 4.7936972,27.543766 7.109733,24.131795 7.9087533,23.998802 7.9837354,24.074806 15.847837,16.211877 13.985817,14.349896 15.639828,12.695921C16.464849,13.117914 17.499864,12.984904 18.189875,12.294923 18.879885,11.603921 19.012882,10.568943 18.590879,9.743939z M6.937734,4.0504114E-05C8.6967562,0.0070441014 10.452788,0.68103335 11.793775,2.0220237 13.530825,3.7590056 14.143808,6.1879821 13.645817,8.4189554L17.439865,12.213915C17.196852,12.345918 16.925852,12.424912 16.641853,12.424912 16.374851,12.424912 16.109835,12.359911 15.874845,12.238925L15.541834,12.068928 13.26181,14.349896 15.125814,16.210886 13.054807,18.279865 8.4197453,13.644901C6.1887325,14.141905 3.7596892,13.529913 2.0226701,11.793922 0.23364872,10.004938 -0.36834778,7.4789701 0.21567391,5.1939888L5.0387257,10.017938 8.43476,8.4329553 10.017786,5.037992 5.1937264,0.21504215C5.7647165,0.070039388,6.3517288,-0.0019584947,6.937734,4.0504114E-05z"
        End Get
    End Property

 
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)

        ' The base call fills ToolBarItems first, so the separator and the API button below are
        ' appended after the standard items. The base's return value is not used; the list itself
        ' is returned at the end.
        MyBase.DefineMenuToolBar()
        ' Add the Generate New API Keys option to the toolbar
        Me.ToolBarItems.Add(New ToolBarItem() With
                                {
                                .ToolBarItemKey = "Sep1",
                                .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator
                            })
        ' Visibility is a deferred function, so ShowToolBarTool is consulted each time the toolbar
        ' is evaluated rather than once when it is built.
        Me.ToolBarItems.Add(New ToolBarItem() With
                                {
                                .ToolBarItemKey = "GenerateAPIs",
                                .ToolBarToolTip = Tortenix.ViewModels.Language.GetLanguageString("GenerateNewAPIKeys_ToolTip", "Generate New API Keys"),
                                .ButtonPath = "M26.198955,20.527069C24.352949,20.527069,22.776931,21.597138,21.981927,23.391086L21.849922,23.688083 1.207761,23.663059C1.096768,23.723117 1.0247612,23.808078 1.0057641,23.903049 0.98476758,24.008029 1.0327569,24.123142 1.1417666,24.225071L2.1417747,25.096044 3.3947752,26.645117 4.641794,25.688085 5.2017959,25.688085 6.4937986,26.987037 7.784809,25.688085 8.3828205,25.688085 9.6738313,26.987037 10.965834,25.688085 21.415927,25.688085 21.467931,26.128027C21.76992,28.646096 23.493932,30.090068 26.198955,30.090068 28.846986,30.090068 31.000995,27.945045 31.000995,25.30808 31.000995,22.671114 28.846986,20.527069 26.198955,20.527069z M26.198955,19.527067C29.397985,19.527068 32.001005,22.121065 32.001005,25.30808 32.001005,28.497048 29.397985,31.090069 26.198955,31.090069 23.136936,31.090069 21.051927,29.455057 20.541913,26.688087L11.381837,26.688087 9.6738313,28.405129 8.0838226,26.806129 6.4937986,28.405129 4.8707999,26.773047 3.2297805,28.033058 1.4237665,25.787084 0.4697642,24.966039C0.091755205,24.611058 -0.065243713,24.157078 0.024753389,23.707126 0.11575747,23.251071 0.45676356,22.872042 0.93575599,22.691134L1.0307579,22.655123 1.8347653,22.688081 21.207919,22.688081C22.206935,20.702118,24.050943,19.527068,26.198955,19.527067z M16.162011,9.758956C18.708011,9.758956,20.909011,11.372042,21.767011,13.668164L20.132011,15.26125C19.884012,13.265143 18.177011,11.759062 16.162011,11.759062 14.146011,11.759062 12.44001,13.265143 12.19201,15.262249L10.51501,13.767169C11.345011,11.416044,13.578011,9.758956,16.162011,9.758956z M16.161998,4.7590113C20.033998,4.7590113,23.646997,6.8449974,25.614997,10.140975L24.091998,11.535966C22.521997,8.5869856 19.522998,6.7589979 16.161998,6.7589979 12.714999,6.7589979 9.6379979,8.6739855 8.1039985,11.756965L6.5329984,10.447973C8.4559987,6.975997,12.170998,4.7590113,16.161998,4.7590113z M16.162004,0C21.431005,0,26.255004,2.5260124,29.254005,6.8040352L27.763006,8.1710424C25.150005,4.2990227 20.859004,2.0000114 16.162004,2.0000114 11.301002,2.0000114 6.8720015,4.4590235 4.2910012,8.5800447L2.7460006,7.292038C5.7140015,2.7220135,10.697002,0,16.162004,0z",
                                .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("GenerateAPIs")
                            })

        Return Me.ToolBarItems
    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        Dim Value As Boolean? = False
        Select Case ToolBarItemKey
            Case "EditRecord", "AddRecord" 'Actions Editing this record should not be permitted
                ' When the tab at index 4 is selected, Edit and Add are hidden immediately,
                ' without asking the base class.
                If Me.SelectedTabIndex = 4 Then
                    Return False
                End If
        End Select
        Value = MyBase.ShowToolBarTool(ToolBarItemKey)
        Select Case ToolBarItemKey
            Case "GenerateAPIs"
                ' The button appears only if all three conditions hold: not in ViewRecord mode,
                ' the tab at index 4 selected, and a live connection. In EditRecord mode on that
                ' tab with a live connection this gives True; on any other tab it gives False,
                ' overriding whatever the base returned.
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewRecord OrElse Me.SelectedTabIndex <> 4 OrElse BaseProxy.LiveConnection = False Then
                    Value = False
                Else
                    Value = True
                End If
        End Select

        Return Value

    End Function


    Public Overrides Async Function GetItem(ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        'Cause lookup item to be found 
        Me.ID = ID

        ' Delegates to the parameterless overload. In that overload the fetch takes no ID, and the
        ' ID appears only in the not-found message.
        Return Await Me.GetItem(IncludeDependantsMask)

    End Function

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The mask is stored before UpdateRequired runs, so that check and later loading see the
        ' current value.
        Me.IncludeDependantsMask = IncludeDependantsMask
        If UpdateRequired() Then

            ' Lookups are loaded before BeforeGetItem and before the fetch, so they are in place
            ' when the model arrives.
            Me.LookupsLoaded = Await LoadLookups()

            BeforeGetItem()

            Dim DB As New ConfigurationProxy

            ' The proxy returns the single configuration record; a failed reply skips the
            ' assignment block and is passed back unchanged.
            Dim SMRC As ServerModelReplyContext(Of ConfigurationModel) = Await DB.GetConfigurationAsync(False)
            If SMRC.Success Then
                ' A successful reply with no model is turned into a failure carrying a not-found
                ' error, so callers never receive success without data.
                If SMRC.Model Is Nothing Then
                    SMRC.ResultInformation = ""
                    SMRC.Success = False
                    SMRC.ErrorContext = New ErrorContext(String.Format("Configuration with ID {0} not found", Me.ID), "", "")
                    Return SMRC.ToServerReplyContext
                End If
                ItemModel = SMRC.Model
                ' Linked tables are loaded after ItemModel is assigned, because they work from the
                ' newly loaded model.
                LoadLinkedTables()

                AfterGetItem()

                ' An empty property name refreshes every binding at once after the whole model has
                ' been replaced.
                RaisePropertyChanged("")
                ' Cleared last, so the record is not left flagged as changed by the loading and
                ' refresh steps above.
                Modified = False

            End If
            Return SMRC.ToServerReplyContext
        End If

        ' When no update is required, nothing is fetched and a new default reply is returned.
        Return New ServerReplyContext

    End Function

    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)

        ' Returns an already completed task with an empty reply; no lookup item is fetched for the
        ' configuration.
        Return Await Task.FromResult(New ServerReplyContext)

    End Function

#End Region

End Class
