' Wraps one prospectus item language record for binding, storing it in the base class's
' LKBaseModel field through the LKProspectusItemLanguageModel property. Each field
' (ProspectusItem, Language, Title, DescriptionDetail) gets a value getter, a _Label getter and a
' _Visible getter. Value getters read through the stored model and return an empty Guid or
' placeholder text in design mode or before a model is set. Labels prefer a user-defined
' description and otherwise use a localized string with an English default. EnsureItemLoadedAsync
' fills the model from the data proxy only when none is held yet.
Imports Tortenix.Xperios.Core

Public Class LKProspectusItemLanguageViewModel
    Inherits LKBaseViewModel
    Implements ILKProspectusItemLanguageViewModel

    Public Sub New()

    End Sub

    ''' <summary>
    ''' The model lives in the inherited LKBaseModel field, so the getter returns whatever was last
    ''' stored there. Every value getter below reads through this property on each access. The
    ''' setter raises change notification under this property's name only.
    ''' </summary>
    Public Property LKProspectusItemLanguageModel As Tortenix.Xperios.Models.LKProspectusItemLanguageModel Implements ILKProspectusItemLanguageViewModel.LKProspectusItemLanguageModel
        Get
            Return LKBaseModel
        End Get
        Set(value As Tortenix.Xperios.Models.LKProspectusItemLanguageModel)
            LKBaseModel = value
            RaisePropertyChanged("LKProspectusItemLanguageModel")
        End Set
    End Property
#Region "ID -ProspectusItemLanguage-"
    ''' <summary>
    ''' In design mode, or while no model is set, this returns the all-zero Guid, so an unloaded
    ''' item and a designer instance report the same ID.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKProspectusItemLanguageModel Is Nothing Then
                    Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    Return LKProspectusItemLanguageModel.ID
                End If
            End If
        End Get
    End Property
#End Region

#Region "ProspectusItemLanguage"
    Public ReadOnly Property ProspectusItemLanguage_Label() As String
        Get
            Dim tmpLabelDsc As String = ""
            ' When UserGetLabelDsc reports True, the text it left in tmpLabelDsc wins. Otherwise
            ' the localized string for the key is used, with the quoted English text as the
            ' default.
            If UserGetLabelDsc("ProspectusItemLanguage", tmpLabelDsc) = True Then Return tmpLabelDsc
            Return XperiosLanguage.GetLanguageString("ProspectusItemLanguage", "Prospectus Item Language")
        End Get
    End Property

    Public ReadOnly Property ProspectusItemLanguage_Visible() As Boolean
        Get
            ' Hide gives False, while Show and Notspecified both give True. Any other enum value
            ' falls through to the final Return False.
            Select Case UserCodeCheckVisibility("ProspectusItemLanguage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "ProspectusItem -Foreign Table: ProspectusItem-"
    ''' <summary>
    ''' Foreign key to the prospectus item. It falls back to the all-zero Guid in the same two cases
    ''' as ID.
    ''' </summary>
    Public ReadOnly Property ProspectusItem As Guid Implements ILKProspectusItemLanguageViewModel.ProspectusItem
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKProspectusItemLanguageModel Is Nothing Then
                    Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    Return LKProspectusItemLanguageModel.ProspectusItem
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Label() As String
        Get
            Dim tmpLabelDsc As String = ""
            If UserGetLabelDsc("ProspectusItem", tmpLabelDsc) = True Then Return tmpLabelDsc
            Return XperiosLanguage.GetLanguageString("ProspectusItem", "Prospectus Item")
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "Language -Foreign Table: Language-"
    ''' <summary>
    ''' Foreign key to the language, with the same all-zero Guid fallback.
    ''' </summary>
    Public ReadOnly Property Language As Guid Implements ILKProspectusItemLanguageViewModel.Language
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKProspectusItemLanguageModel Is Nothing Then
                    Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    Return LKProspectusItemLanguageModel.Language
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Language_Label() As String
        Get
            Dim tmpLabelDsc As String = ""
            If UserGetLabelDsc("Language", tmpLabelDsc) = True Then Return tmpLabelDsc
            Return XperiosLanguage.GetLanguageString("Language", "Language")
        End Get
    End Property

    Public ReadOnly Property Language_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Language")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Without a model this returns the placeholder "(Title Value)" rather than an empty string,
    ''' and that placeholder affects Title_Visible below.
    ''' </summary>
    Public ReadOnly Property Title As String Implements ILKProspectusItemLanguageViewModel.Title
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            Else
                If LKProspectusItemLanguageModel Is Nothing Then
                    Return "(Title Value)"
                Else
                    Return LKProspectusItemLanguageModel.Title
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Title_Label() As String
        Get
            Dim tmpLabelDsc As String = ""
            If UserGetLabelDsc("Title", tmpLabelDsc) = True Then Return tmpLabelDsc
            Return XperiosLanguage.GetLanguageString("Title", "Title")
        End Get
    End Property
    Public ReadOnly Property Title_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no explicit rule, the field is shown only when Title is non-empty. A
                    ' loaded model with an empty Title hides it. Nothing does too, since VB string
                    ' "=" treats Nothing as "". With no model, the placeholder text makes it
                    ' visible.
                    If Title = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the placeholder "(DescriptionDetail Value)" when there is no model or in
    ''' design mode.
    ''' </summary>
    Public ReadOnly Property DescriptionDetail As String Implements ILKProspectusItemLanguageViewModel.DescriptionDetail
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DescriptionDetail Value)"
            Else
                If LKProspectusItemLanguageModel Is Nothing Then
                    Return "(DescriptionDetail Value)"
                Else
                    Return LKProspectusItemLanguageModel.DescriptionDetail
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property DescriptionDetail_Label() As String
        Get
            Dim tmpLabelDsc As String = ""
            If UserGetLabelDsc("DescriptionDetail", tmpLabelDsc) = True Then Return tmpLabelDsc
            Return XperiosLanguage.GetLanguageString("DescriptionDetail", "Description Detail")
        End Get
    End Property
    Public ReadOnly Property DescriptionDetail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DescriptionDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same rule as Title_Visible: with Notspecified, an empty or Nothing
                    ' DescriptionDetail hides the field, and the placeholder shown without a model
                    ' keeps it visible.
                    If DescriptionDetail = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return GetDisplayName()
        End Get
    End Property

    Public Async Function EnsureItemLoadedAsync(ByVal ID As System.Guid) As Task(Of ServerReplyContext)
        ' If a model is already held, this returns a fresh default ServerReplyContext without
        ' calling the server, and the ID argument is ignored. A call with a different ID will
        ' therefore not replace the current record.
        If LKProspectusItemLanguageModel Is Nothing = False Then Return New ServerReplyContext
        ' Looks the record up by ID through a new ProspectusItemLanguageProxy on each call.
        Dim sPIL = Await New DataProxy.ProspectusItemLanguageProxy().ProspectusItemLanguageLookupItemAsync(ID)
        ' On failure the proxy's reply is converted and returned, and the model stays Nothing, so
        ' a later call will try the lookup again.
        If sPIL.Success = False Then Return sPIL.ToServerReplyContext()
        ' Assigning through the property raises its change notification, so bound views re-read
        ' the value getters.
        LKProspectusItemLanguageModel = sPIL.Model
        Return New ServerReplyContext()
    End Function
End Class
