' Wraps a ward lookup record for display. Each field is exposed three ways: a value read from
' LKWardModel, a label, and a visibility flag. Values fall back to fixed placeholders in design
' mode or when no model is attached. Labels come from UserGetLabelDsc, or from a Language lookup
' with default text when that call returns False. Visibility maps UserCodeCheckVisibility results
' to a Boolean. GetItem fills LKWardModel from WardProxy. The same file holds a report view model
' that registers a single stored-procedure report.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels

Public Class LKWardViewModel
    Inherits LKBaseViewModel
    Implements ILKWardViewModel

    Public Property LKWardModel As Models.LKWardModel Implements ILKWardViewModel.LKWardModel

    ''' <summary>
    ''' Reads the model's ID, or a fixed parsed Guid in design mode or while no model is attached,
    ''' so callers always get a value.
    ''' </summary>
    Public Overrides ReadOnly Property ID As System.Guid
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKWardModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000") '//Return member search value for IsAssigned
            Else
                Return LKWardModel.ID
            End If
        End Get
    End Property


    Public ReadOnly Property Ward_Label As String
        Get
            Dim lbl As String = ""

            ' Uses the user-defined label when UserGetLabelDsc returns True; otherwise the
            ' language table is asked, with "Ward" as the fallback text.
            If UserGetLabelDsc("Ward", lbl) = False Then
                lbl = Language.GetLanguageString("Ward", "Ward")
            End If

            Return lbl
        End Get
    End Property

    Public ReadOnly Property Ward_Visible As Boolean
        Get
            ' Ghost is treated the same as Show here, because there is no value to test for
            ' emptiness.
            Select Case UserCodeCheckVisibility("Ward")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Ghost
                    Return True
                Case Else
                    Return False '//Default Visibility if View Available
            End Select

        End Get
    End Property

    Public ReadOnly Property WardDsc As String Implements ILKWardViewModel.WardDsc
        Get
            ' The placeholder text keeps designers non-empty, so WardDsc_Visible's Ghost branch
            ' shows the field at design time.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKWardModel Is Nothing Then
                Return "(WardDsc Value)"
            Else
                Return LKWardModel.WardDsc
            End If
        End Get

    End Property

    Public ReadOnly Property WardDsc_Label As String
        Get
            Dim userlabel As String = ""
            If UserGetLabelDsc("WardDsc", userlabel) = False Then
                ' Uses a different language key from Ward_Label but the same default text "Ward".
                userlabel = Language.GetLanguageString("WardDsc", "Ward")
            End If
            Return userlabel
        End Get
    End Property

    Public ReadOnly Property WardDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("WardDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Ghost
                    ' Ghost hides the field only when the description has no text.
                    If WardDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False '//Default Visibility if View Available
            End Select

        End Get
    End Property



    Public ReadOnly Property LocalAuthority As Nullable(Of Guid) Implements ILKWardViewModel.LocalAuthority
        Get
            ' Returns the fixed Guid rather than Nothing in design mode or with no model, so
            ' LocalAuthority_Visible's Ghost branch shows the field in those cases.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKWardModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000") '//Return member search value for IsAssigned
            Else
                If LKWardModel.LocalAuthority Is Nothing Then
                    Return Nothing
                Else
                    Return LKWardModel.LocalAuthority
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property LocalAuthority_Label As String
        Get
            Dim lbl As String = ""

            If UserGetLabelDsc("LocalAuthority", lbl) = False Then
                lbl = Language.GetLanguageString("LocalAuthority", "Local Authority")
            End If

            Return lbl
        End Get
    End Property

    Public ReadOnly Property LocalAuthority_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LocalAuthority")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Ghost
                    ' Under Ghost, the field is hidden only when the model's LocalAuthority has no
                    ' value.
                    If LocalAuthority Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False '//Default Visibility if View Available
            End Select

        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Without a model the item counts as not archived, so the collection's archive filters
            ' keep it.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKWardModel Is Nothing Then
                Return False
            Else
                Return LKWardModel.Archive
            End If

        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim lbl As String = ""

            If UserGetLabelDsc("Archive", lbl) = False Then
                lbl = Language.GetLanguageString("Archive", "Archive")
            End If

            Return lbl
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            ' As with Ward_Visible, Ghost and Show both make the field visible.
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Ghost
                    Return True
                Case Else
                    Return False '//Default Visibility if View Available
            End Select

        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' Falls back through a chain. For example, if GetAbbrv and GetDisplayName both return
            ' "", the abbreviation is built from WardDsc through DisplayName.
            Dim Abbrv As String = GetAbbrv()

            If Abbrv = "" Then
                Abbrv = Core.CoreFunctions.GetAbbreviation(DisplayName)
            End If

            Return Abbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' A display name from GetDisplayName takes priority; WardDsc is used only when it
            ' returns an empty string.
            Dim DisplayValue As String = GetDisplayName()

            If DisplayValue = "" Then
                DisplayValue = WardDsc
            End If

            Return DisplayValue
        End Get
    End Property


    ''' <summary>
    ''' Fetches one ward by ID. LKWardModel is replaced only on success; a failed reply is converted
    ''' and returned, and the current model stays as it was.
    ''' </summary>
    Public Async Function GetItem(ID As System.Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim proxy As New Tortenix.DataProxy.WardProxy

        Dim reply = Await proxy.WardLookupItemAsync(ID, False)

        If Not reply.Success Then
            Return reply.ToServerReplyContext
        End If

        ' The property is auto-implemented, so this assignment raises no change notification of
        ' its own.
        LKWardModel = reply.Model

        ' A success is reported as a new default ServerReplyContext, not the proxy's reply.
        Return New Tortenix.Xperios.Core.ServerReplyContext
    End Function

End Class

''' <summary>
''' Report-window view model that defines one report and supplies the window's tooltip and label
''' texts.
''' </summary>
Public Class rptActivityHierarchyViewModel
    Inherits ReportBaseViewModel

    Public Sub New()
        AddInfoVisible = False
        ItemTypeDsc = "rptActivityHierarchyViewModel" '//Must match Web or Windows View Name to ViewModel name
        ' Outside design mode, the initial state is set before the automatic and explicit lookups
        ' load.
        If Core.ViewModels.Bootstrapper.isDesignMode = False Then
            DefineInitialState()
            LoadAutoLookups()
            LoadLookups()
        End If
    End Sub


    Public Overrides Sub DefineInitialState()
        ' The base state is set up first; the window title is assigned afterwards.
        MyBase.DefineInitialState()

        ItemTypeDsc = "Print Activity Hierarchy Report"

    End Sub

    Public Overrides Function DefineReports() As Boolean

        Dim ReportName As String = "Activity Hierarchy Report"

        ' The report is built from the executing assembly under the same name as the stored
        ' procedure it runs.
        Dim NewReport As New TortenixReport(System.Reflection.Assembly.GetExecutingAssembly,
                                   "rptx_ActivityHierarchy")

        ' If the report failed to construct, nothing is added to DefinedReports and False is
        ' returned.
        If NewReport.ErrorStatus = False Then
            NewReport.ReportSQLCommand.CommandText = "rptx_ActivityHierarchy"
            NewReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure
            ' These runtime fields pass the current configuration's business details and the
            ' report title into the report.
            NewReport.RunTimeLocalFields.Add("__ReportBusinessName", EnsembleViewModel.CurrentConfiguration.BusinessName)
            NewReport.RunTimeLocalFields.Add("__ReportBusinessEmailAddress", EnsembleViewModel.CurrentConfiguration.EmailAddress)
            NewReport.RunTimeLocalFields.Add("__ReportBusinessTelNo", EnsembleViewModel.CurrentConfiguration.TelNo)
            NewReport.RunTimeLocalFields.Add("__ReportTitle", ReportName)
            DefinedReports.Add(NewReport)
            Return True
        Else
            Return False
        End If

    End Function

    Public ReadOnly Property Help_ToolTip As String
        Get

            Return Language.GetLanguageString("Help_ToolTip", "Show Help for this Window")
        End Get
    End Property

    Public ReadOnly Property DisplayReport_ToolTip As String
        Get

            Return Language.GetLanguageString("DisplayReport_ToolTip", "Display Report")
        End Get
    End Property

    Public ReadOnly Property EventDates_Label As String
        Get
            Return Language.GetLanguageString("EventDates_Label", "Events running between dates")
        End Get
    End Property

    ''' <summary>
    ''' Set to False in the constructor before any other initialisation.
    ''' </summary>
    Public Property AddInfoVisible As Boolean

End Class
