' Presents one pupil-level report record to the UI, exposing its ID, three Guid fields (pupil,
' technique, level), and a label and visibility flag for each field. The record is held in the
' base class's LKBaseModel, and every value getter reads it from there. In design mode, or before
' a record is assigned, the value getters return a fixed Guid instead of touching the model.
' EnsureItemLoadedAsync fetches the record through ReportPupilLevelProxy and assigns it through
' the LKReportPupilLevelModel setter, so the field values are meaningful only after that call
' succeeds or after a model is set directly.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKReportPupilLevelViewModel
    Inherits LKBaseViewModel
    Implements ILKReportPupilLevelViewModel

    Public Sub New()
    End Sub

    Public Property LKReportPupilLevelModel() As LKReportPupilLevelModel Implements ILKReportPupilLevelViewModel.LKReportPupilLevelModel
        Get
            ' The model lives in the base class's LKBaseModel, so code that writes that field
            ' directly also changes what this getter returns, but it skips the notification raised
            ' by the setter.
            Return Me.LKBaseModel
        End Get
        Set(value As LKReportPupilLevelModel)
            Me.LKBaseModel = value
            ' Only this property name is announced. ID, ReportPupil, ReportTechnique and
            ' ReportLevel read the same model but raise no notification of their own here.
            RaisePropertyChanged("LKReportPupilLevelModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' The design-mode test comes first, so the designer never dereferences a model. The
            ' Nothing test keeps an unloaded view model from throwing.
            If Bootstrapper.IsDesignMode OrElse Me.LKReportPupilLevelModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKReportPupilLevelModel.ID
            End If
        End Get
    End Property

    'ReportPupilLevel
    Public ReadOnly Property [ReportPupilLevel_Label] As String
        Get
            Dim sLabel As String = ""
            ' When UserGetLabelDsc returns True, sLabel holds the user-defined label. Otherwise
            ' the language string for the same key is returned, with the English text as the
            ' fallback.
            If Not UserGetLabelDsc("ReportPupilLevel", sLabel) Then
                Return XperiosLanguage.GetLanguageString("ReportPupilLevel", "Report Pupil Level")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property [ReportPupilLevel_Visible] As Boolean
        Get
            ' Hide gives False, while Show and Notspecified both give True, so a field with no
            ' user setting is shown. Any other enum value hides the field.
            Select Case UserCodeCheckVisibility("ReportPupilLevel")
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

    'ReportPupil
    Public ReadOnly Property [ReportPupil] As Guid Implements ILKReportPupilLevelViewModel.ReportPupil
        Get
            ' This uses the same design-mode and missing-model guard as ID, so bindings always
            ' receive a Guid.
            If Bootstrapper.IsDesignMode OrElse Me.LKReportPupilLevelModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKReportPupilLevelModel.ReportPupil
            End If
        End Get
    End Property
    Public ReadOnly Property [ReportPupil_Label] As String
        Get
            Dim sLabel As String = ""
            ' This follows the same label lookup order as ReportPupilLevel_Label, with
            ' "ReportPupil" as the key.
            If Not UserGetLabelDsc("ReportPupil", sLabel) Then
                Return XperiosLanguage.GetLanguageString("ReportPupil", "Report Pupil")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property [ReportPupil_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportPupil")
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

    'ReportTechnique
    Public ReadOnly Property [ReportTechnique] As Guid Implements ILKReportPupilLevelViewModel.ReportTechnique
        Get
            ' This reads ReportTechnique from the model under the same guard as ReportPupil.
            If Bootstrapper.IsDesignMode OrElse Me.LKReportPupilLevelModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKReportPupilLevelModel.ReportTechnique
            End If
        End Get
    End Property
    Public ReadOnly Property [ReportTechnique_Label] As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ReportTechnique", sLabel) Then
                Return XperiosLanguage.GetLanguageString("ReportTechnique", "Report Technique")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property [ReportTechnique_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTechnique")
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

    'ReportLevel
    Public ReadOnly Property [ReportLevel] As Guid Implements ILKReportPupilLevelViewModel.ReportLevel
        Get
            ' This reads ReportLevel from the model under the same guard as the other Guid fields.
            If Bootstrapper.IsDesignMode OrElse Me.LKReportPupilLevelModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKReportPupilLevelModel.ReportLevel
            End If
        End Get
    End Property
    Public ReadOnly Property [ReportLevel_Label] As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ReportLevel", sLabel) Then
                Return XperiosLanguage.GetLanguageString("ReportLevel", "Report Level")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property [ReportLevel_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportLevel")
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
            ' The text comes from the base class's GetDisplayName and is not built here.
            Return Me.GetDisplayName
        End Get
    End Property

    ''' <summary>
    ''' The load runs only while no model is set. If a model is already present, the ID argument is
    ''' ignored, so passing a different ID does not reload.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        'first ensure data loaded
        If Me.LKReportPupilLevelModel Is Nothing Then
            Dim oReply = Await (New ReportPupilLevelProxy).ReportPupilLevelLookupItemAsync(ID)
            ' On failure the proxy's reply is converted and returned. The model stays Nothing, so
            ' a later call tries the lookup again.
            If Not oReply.Success Then Return oReply.ToServerReplyContext
            ' Assigning through the property, rather than LKBaseModel, raises the change
            ' notification for bound views.
            Me.LKReportPupilLevelModel = oReply.Model
        End If

        ' A new ServerReplyContext signals success, both when the record was just loaded and when
        ' it was already present.
        Return New ServerReplyContext
    End Function

End Class
