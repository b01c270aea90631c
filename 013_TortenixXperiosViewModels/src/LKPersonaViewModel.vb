' Wraps one persona lookup model for data binding, exposing its identifier, description, full
' description and archive flag, with a label and a visibility flag for each field. Every value
' getter reads through LKPersonaModel, which keeps the model in the base class slot LKBaseModel.
' When in design mode or when no model is set, each getter returns a fixed value so bindings never
' dereference Nothing. Labels prefer a user-defined caption and otherwise fall back to
' XperiosLanguage with an English default. EnsureItemLoadedAsync fills the model on demand through
' PersonaProxy while it is still empty.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' LKPersonaViewModelCollection builds instances with the model and ParentCollection already set;
''' an instance created without a model can load one later through EnsureItemLoadedAsync.
''' </summary>
Public Class LKPersonaViewModel
    Inherits LKBaseViewModel

    Implements ILKPersonaViewModel

#Region "Primary Properties"

    ''' <summary>
    ''' Typed view of the base class LKBaseModel; setting it raises a change notification only for
    ''' this property, so dependent fields such as PersonaDsc and Archive are not announced here.
    ''' </summary>
    Public Property LKPersonaModel() As LKPersonaModel Implements ILKPersonaViewModel.LKPersonaModel
        Get
            Return LKBaseModel
        End Get
        Set(ByVal value As LKPersonaModel)
            LKBaseModel = value
            RaisePropertyChanged("LKPersonaModel")
        End Set
    End Property

#End Region

#Region "ILKPersonaViewModel Interface"

    Public Overrides ReadOnly Property ID() As Guid
        Get
            ' Design mode and a missing model both return a fixed Guid, so a designer surface or
            ' an unloaded item still binds without error.
            If Bootstrapper.IsDesignMode OrElse LKPersonaModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKPersonaModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property Persona_Label() As String
        Get
            Dim label As String = ""
            ' UserGetLabelDsc returns True and fills label when a user-defined caption exists;
            ' only when it returns False is the language lookup used, with "Persona" as the
            ' fallback text for the key "Persona".
            If Not UserGetLabelDsc("Persona", label) Then
                label = XperiosLanguage.GetLanguageString("Persona", "Persona")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property Persona_Visible() As Boolean
        Get
            ' Hide gives False, Show and Notspecified give True, and any other result of
            ' UserCodeCheckVisibility hides the field.
            Select Case UserCodeCheckVisibility("Persona")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PersonaDsc() As String Implements ILKPersonaViewModel.PersonaDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKPersonaModel Is Nothing Then
                Return "(PersonaDsc Value)"
            Else
                Return LKPersonaModel.PersonaDsc
            End If
        End Get
    End Property
    Public ReadOnly Property PersonaDsc_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PersonaDsc", label) Then
                label = XperiosLanguage.GetLanguageString("PersonaDsc", "Persona")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property PersonaDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PersonaDsc")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike Persona and Archive, an unspecified setting here depends on content:
                    ' VB's = "" is also True for Nothing, so a missing or empty description hides
                    ' the field, while a PersonaDsc of "Admin" shows it.
                    If PersonaDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PersonaFullDsc() As String Implements ILKPersonaViewModel.PersonaFullDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKPersonaModel Is Nothing Then
                Return "(PersonaFullDsc Value)"
            Else
                Return LKPersonaModel.PersonaFullDsc
            End If
        End Get
    End Property
    Public ReadOnly Property PersonaFullDsc_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PersonaFullDsc", label) Then
                label = XperiosLanguage.GetLanguageString("PersonaFullDsc", "Persona Full")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property PersonaFullDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PersonaFullDsc")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same content rule as PersonaDsc_Visible, applied to the full description.
                    If PersonaFullDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            ' An unloaded or design-time item reports not archived, so the collection's archive
            ' filter keeps it.
            If Bootstrapper.IsDesignMode OrElse LKPersonaModel Is Nothing Then
                Return False
            Else
                Return LKPersonaModel.Archive
            End If
        End Get
    End Property
    Public ReadOnly Property Archive_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Archive", label) Then
                label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            ' The base class GetDisplayName is tried first; only when it yields an empty string
            ' does the persona description become the display name.
            Dim DN As String = GetDisplayName()
            If DN = "" Then
                DN = PersonaDsc
            End If
            Return DN
        End Get
    End Property

    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' Fetches only when no model is set, so repeated calls cost nothing after the first
        ' success; a failed lookup returns the proxy's failure converted to ServerReplyContext and
        ' leaves LKPersonaModel as Nothing, so a later call tries again.
        If LKPersonaModel Is Nothing Then
            Dim repLkModel As ServerLKModelReplyContext(Of LKPersonaModel) = Await New PersonaProxy().PersonaLookupItemAsync(ID)
            If Not repLkModel.Success Then Return repLkModel.ToServerReplyContext
            LKPersonaModel = repLkModel.Model
        End If
        ' Reached both after a successful fetch and when the model was already present.
        Return New ServerReplyContext
    End Function

#End Region

End Class
