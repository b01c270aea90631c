' Wraps one export lookup record for data binding, exposing each field as a value property plus
' _Label and _Visible companions. The value properties read through LKExportModel, which shares
' its storage with LKBaseModel. Labels come from a user override via UserGetLabelDsc first, then
' from XperiosLanguage with an English default. Visibility asks UserCodeCheckVisibility, and when
' nothing is specified some fields hide themselves if their value is empty or zero. In design mode
' or before a model is set, the value properties return fixed sample values instead of
' dereferencing a missing model, and EnsureItemLoadedAsync fills the model from ExportProxy when
' none is set.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

Public Class LKExportViewModel
    Inherits LKBaseViewModel
    Implements ILKExportViewModel

    ''' <summary>
    ''' Reads and writes LKBaseModel, so the base class and this typed property see the same object.
    ''' The setter raises a change notification only for LKExportModel; derived properties such as
    ''' ExportDsc or DisplayName get no notification of their own here.
    ''' </summary>
    Public Property LKExportModel As LKExportModel Implements ILKExportViewModel.LKExportModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKExportModel)
            LKBaseModel = value
            RaisePropertyChanged("LKExportModel")
        End Set
    End Property

    ''' <summary>
    ''' In design mode or with no model, a fixed Guid is returned instead of touching the model. The
    ''' collection's ID filter and RefreshModifiedItem compare against this value like any other ID.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.IsDesignMode OrElse LKExportModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKExportModel.ID
            End If
        End Get
    End Property

#Region "Properties"

    ''' <summary>
    ''' A label defined through UserGetLabelDsc wins. Only when it reports False is the language
    ''' string looked up, with "Export ID" as the default text. Every other _Label property follows
    ''' this pattern with its own key and default.
    ''' </summary>
    Public ReadOnly Property ExportID_Label As String
        Get
            Dim label = ""
            If Not UserGetLabelDsc("ExportID", label) Then
                label = XperiosLanguage.GetLanguageString("ExportID", "Export ID")
            End If

            Return label
        End Get
    End Property

    ''' <summary>
    ''' Hide gives False, Show and Notspecified give True, and any other enum value falls to Case
    ''' Else and hides the field. QueryID, Archive and the three ExportType option flags use the
    ''' same mapping.
    ''' </summary>
    Public ReadOnly Property ExportID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExportID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The literal "(ExportDsc Value)" is non-empty, so in design mode ExportDsc_Visible shows the
    ''' field and DisplayName can fall back to this text.
    ''' </summary>
    Public ReadOnly Property ExportDsc As String Implements ILKExportViewModel.ExportDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKExportModel Is Nothing Then
                Return "(ExportDsc Value)"
            Else
                Return LKExportModel.ExportDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ExportDsc_Label As String
        Get
            Dim label = ""
            If Not UserGetLabelDsc("ExportDsc", label) Then
                label = XperiosLanguage.GetLanguageString("ExportDsc", "Export")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property ExportDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExportDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user rule, an empty description hides the field. A Nothing value
                    ' also compares equal to "" under Visual Basic string comparison, so it hides
                    ' too.
                    If ExportDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property QueryID As Guid Implements ILKExportViewModel.QueryID
        Get
            If Bootstrapper.IsDesignMode OrElse LKExportModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKExportModel.QueryID
            End If
        End Get
    End Property

    Public ReadOnly Property QueryID_Label As String
        Get
            Dim label = ""
            If Not UserGetLabelDsc("QueryID", label) Then
                label = XperiosLanguage.GetLanguageString("QueryID", "Query ID")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property QueryID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gives 1 in design mode or without a model, which ExportType_Formatted renders as "Text".
    ''' </summary>
    Public ReadOnly Property ExportType As Integer Implements ILKExportViewModel.ExportType
        Get
            If Bootstrapper.IsDesignMode OrElse LKExportModel Is Nothing Then
                Return 1
            Else
                Return LKExportModel.ExportType
            End If
        End Get
    End Property

    ''' <summary>
    ''' A formatted value from UserGetFormattedValue takes precedence. Otherwise codes 1, 2 and 3
    ''' map to Text, CSV and Report, and any other code, including 0, gives an empty string.
    ''' Example: ExportType 2 with no override yields "CSV".
    ''' </summary>
    Public ReadOnly Property ExportType_Formatted As String
        Get
            Dim fmtValue = ""
            If Not UserGetFormattedValue("ExportType", fmtValue) Then
                Select Case ExportType
                    Case 1
                        Return "Text"
                    Case 2
                        Return "CSV"
                    Case 3
                        Return "Report"
                End Select
                Return ""
            End If

            Return fmtValue
        End Get
    End Property

    Public ReadOnly Property ExportType_Label As String
        Get
            Dim label = ""
            If Not UserGetLabelDsc("ExportType", label) Then
                label = XperiosLanguage.GetLanguageString("ExportType", "Export Type")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property ExportType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExportType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Zero counts as no type set, so with no user rule the field hides. Any other
                    ' number keeps it visible, even one such as 4 that ExportType_Formatted turns
                    ' into an empty string.
                    If ExportType = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each export-type option has its own visibility key, "ExportType_" plus the option name. A
    ''' user rule can therefore hide a single choice without hiding the ExportType field.
    ''' </summary>
    Public ReadOnly Property ExportType_Text_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExportType_Text")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ExportType_CSV_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExportType_CSV")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ExportType_Report_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExportType_Report")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ExportDefinition As String Implements ILKExportViewModel.ExportDefinition
        Get
            If Bootstrapper.IsDesignMode OrElse LKExportModel Is Nothing Then
                Return "(ExportDefinition Value)"
            Else
                Return LKExportModel.ExportDefinition
            End If
        End Get
    End Property

    Public ReadOnly Property ExportDefinition_Label As String
        Get
            Dim label = ""
            If Not UserGetLabelDsc("ExportDefinition", label) Then
                label = XperiosLanguage.GetLanguageString("ExportDefinition", "Export Definition")
            End If

            Return label
        End Get
    End Property

    ''' <summary>
    ''' Like ExportDsc_Visible, an empty or Nothing definition hides the field unless a user rule
    ''' says Show; ExportFileName_Visible behaves the same way.
    ''' </summary>
    Public ReadOnly Property ExportDefinition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExportDefinition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ExportDefinition = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ExportFileName As String Implements ILKExportViewModel.ExportFileName
        Get
            If Bootstrapper.IsDesignMode OrElse LKExportModel Is Nothing Then
                Return "(ExportFileName Value)"
            Else
                Return LKExportModel.ExportFileName
            End If
        End Get
    End Property

    Public ReadOnly Property ExportFileName_Label As String
        Get
            Dim label = ""
            If Not UserGetLabelDsc("ExportFileName", label) Then
                label = XperiosLanguage.GetLanguageString("ExportFileName", "Export File Name")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property ExportFileName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExportFileName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ExportFileName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gives False in design mode or without a model. Such items therefore pass the collection's
    ''' archive filters and can be picked by SetSelectedAsync(-1).
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse LKExportModel Is Nothing Then
                Return False
            Else
                Return LKExportModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim label = ""
            If Not UserGetLabelDsc("Archive", label) Then
                label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return label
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
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' GetDisplayName is tried first, and an empty result falls back to ExportDsc. In design mode
    ''' with no name set, the text is therefore "(ExportDsc Value)".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim dspName = GetDisplayName()
            If dspName = "" Then
                dspName = ExportDsc
            End If

            Return dspName
        End Get
    End Property

    ''' <summary>
    ''' Loads only when no model is set; an already loaded model is kept even if its ID differs from
    ''' the argument. On a failed lookup the proxy's reply is converted and returned, leaving the
    ''' model Nothing. On success, or when nothing needed loading, a new ServerReplyContext is
    ''' returned.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        'Check if CurrentItem has been loaded. 
        If LKExportModel Is Nothing Then
            Dim expProxy = New ExportProxy

            Dim response = Await expProxy.ExportLookupItemAsync(ID)
            If response.Success = False Then
                Return response.ToServerReplyContext
            End If

            ' Assigning through the property rather than LKBaseModel raises the LKExportModel
            ' change notification.
            Me.LKExportModel = response.Model

        End If

        Return New ServerReplyContext
    End Function

End Class
