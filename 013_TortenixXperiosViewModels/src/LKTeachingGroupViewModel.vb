' Wraps one teaching-group lookup model for display, exposing its ID, description and archive
' flag, each with a label and a visibility flag. The model lives in the inherited LKBaseModel
' slot, and every value getter reads it through the typed LKTeachingGroupModel property. In design
' mode, or while no model is set, those getters return fixed placeholders instead. Labels and
' visibility come from per-field user settings first, with the language table and built-in rules
' as fallback. EnsureItemLoadedAsync fetches the model from the server on demand when the view
' model was created without one.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKTeachingGroupViewModel
    Inherits LKBaseViewModel
    Implements ILKTeachingGroupViewModel

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Casts the shared base model back to the teaching-group type; setting it raises change
    ''' notification under this property's name so bindings on the typed model refresh.
    ''' </summary>
    Public Property LKTeachingGroupModel As LKTeachingGroupModel Implements ILKTeachingGroupViewModel.LKTeachingGroupModel
        Get
            Return CType(LKBaseModel, LKTeachingGroupModel)
        End Get
        Set(value As LKTeachingGroupModel)
            LKBaseModel = value
            RaisePropertyChanged("LKTeachingGroupModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' A fixed placeholder ID is returned in design mode or when no model is attached, so
            ' designers and empty view models do not read a missing model.
            If Bootstrapper.IsDesignMode OrElse LKTeachingGroupModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return LKTeachingGroupModel.ID
        End Get
    End Property


    Public ReadOnly Property TeachingGroup_Label As String
        Get
            Dim lang As String = ""
            ' A user-specific label wins when UserGetLabelDsc reports success; otherwise the
            ' language table is asked for the same key, with the English text passed as its second
            ' argument.
            If Not UserGetLabelDsc("TeachingGroup", lang) Then lang = XperiosLanguage.GetLanguageString("TeachingGroup", "Teaching Group")
            Return lang
        End Get
    End Property

    Public ReadOnly Property TeachingGroup_Visible As Boolean
        Get
            ' Values other than the three named ones fall to Case Else and hide the field, while
            ' Notspecified shows it.
            Select Case UserCodeCheckVisibility("TeachingGroup")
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

    Public ReadOnly Property TeachingGroupDsc As String Implements ILKTeachingGroupViewModel.TeachingGroupDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKTeachingGroupModel Is Nothing Then Return "(TeachingGroupDsc Value)" Else Return LKTeachingGroupModel.TeachingGroupDsc
        End Get
    End Property

    Public ReadOnly Property TeachingGroupDsc_Label As String
        Get
            Dim lang As String = ""
            If Not UserGetLabelDsc("TeachingGroupDsc", lang) Then lang = XperiosLanguage.GetLanguageString("TeachingGroupDsc", "Teaching Group")
            Return lang
        End Get
    End Property

    Public ReadOnly Property TeachingGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the other fields, the description is hidden by default when empty:
                    ' with no user setting, a blank description yields False and any non-empty one
                    ' yields True.
                    If TeachingGroupDsc = "" Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse LKTeachingGroupModel Is Nothing Then Return False Else Return LKTeachingGroupModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim lang As String = ""
            If Not UserGetLabelDsc("Archive", lang) Then lang = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return lang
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
            ' The base display name takes precedence; only an empty result falls back to the
            ' description.
            Dim str As String = GetDisplayName()
            If str = "" Then str = TeachingGroupDsc
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Fetches only when no model is attached yet, so repeated calls do not hit the server again. A
    ''' failed lookup returns the converted proxy reply and leaves the model unset, while success
    ''' and the already-loaded case both return a new ServerReplyContext.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If LKTeachingGroupModel Is Nothing Then
            Dim mdlRpl = Await New TeachingGroupProxy().TeachingGroupLookupItemAsync(ID)
            If Not mdlRpl.Success Then Return mdlRpl.ToServerReplyContext
            LKTeachingGroupModel = mdlRpl.Model
        End If
        Return New ServerReplyContext
    End Function

End Class
