' Wraps one issue-area lookup model for display and binding, exposing its ID, description and
' archive flag, each with a label and a visibility flag. The model is kept in the base class's
' LKBaseModel slot. When the app is in design mode or no model is set yet, the data properties
' return placeholders instead of reading the model. Labels and visibility first ask the base
' class's per-user settings, and fall back to language strings or to showing the field.
' EnsureItemLoadedAsync fetches the model through the proxy only when none is present.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKIssueAreaViewModel
    Inherits LKBaseViewModel
    Implements ILKIssueAreaViewModel

    ''' <summary>
    ''' Shadows the base model property with a typed view of the same LKBaseModel storage, so
    ''' base-class members and this property always see one instance. The setter raises the change
    ''' notification under this property's name.
    ''' </summary>
    Public Shadows Property LKIssueAreaModel As LKIssueAreaModel Implements ILKIssueAreaViewModel.LKIssueAreaModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKIssueAreaModel)
            LKBaseModel = value
            RaisePropertyChanged("LKIssueAreaModel")
        End Set
    End Property
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Guards against a null model, and against design-time binding, by returning a fixed
            ' GUID.
            If Bootstrapper.IsDesignMode OrElse Me.LKIssueAreaModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKIssueAreaModel.ID
        End Get
    End Property
    Public ReadOnly Property IssueArea_Label As String
        Get
            Dim dsc As String = ""
            ' A user-defined label takes precedence. Otherwise the language lookup is used, with
            ' "Issue Area" as its default text.
            If UserGetLabelDsc("IssueArea", dsc) Then
                Return dsc
            End If
            Return XperiosLanguage.GetLanguageString("IssueArea", "Issue Area")
        End Get
    End Property
    Public ReadOnly Property IssueArea_Visible As Boolean
        Get
            ' A field is hidden only by an explicit Hide or by an unrecognised value. Notspecified
            ' shows it.
            Select Case UserCodeCheckVisibility("IssueArea")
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
    Public ReadOnly Property IssueAreaDsc As String Implements ILKIssueAreaViewModel.IssueAreaDsc
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKIssueAreaModel Is Nothing Then Return "(IssueAreaDsc Value)"
            Return LKIssueAreaModel.IssueAreaDsc
        End Get
    End Property
    Public ReadOnly Property IssueAreaDsc_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("IssueAreaDsc", dsc) Then
                Return dsc
            End If
            Return XperiosLanguage.GetLanguageString("IssueAreaDsc", "Issue Area")
        End Get
    End Property
    Public ReadOnly Property IssueAreaDsc_Visible As Boolean
        Get
            ' Unlike the other fields, Notspecified here depends on the data. A description of ""
            ' hides the field, and "Hardware" shows it. In design mode the placeholder text makes
            ' it visible.
            Select Case UserCodeCheckVisibility("IssueAreaDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.IssueAreaDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKIssueAreaModel Is Nothing Then Return False
            Return LKIssueAreaModel.Archive
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Archive", dsc) Then
                Return dsc
            End If
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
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
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' A display name from the base class wins, and an empty result falls back to the
            ' description.
            Dim dispName = GetDisplayName()
            If dispName = "" Then dispName = Me.IssueAreaDsc
            Return dispName
        End Get
    End Property

    ''' <summary>
    ''' Lazy loader: when a model is already set, ID is ignored and a new default reply is returned
    ''' without a server call.
    ''' </summary>
    Public Overloads Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If Me.LKIssueAreaModel Is Nothing Then
            'lazy-load
            Dim proxy As New IssueAreaProxy
            Dim result As ServerLKModelReplyContext(Of LKIssueAreaModel) = Await proxy.IssueAreaLookupItemAsync(ID)
            ' On failure the model stays Nothing and the proxy's reply is converted and passed
            ' back, so callers must check it before using the data properties.
            If Not result.Success Then
                Return result.ToServerReplyContext
            Else
                Me.LKIssueAreaModel = result.Model
            End If
        End If
        Return New ServerReplyContext
    End Function


End Class
