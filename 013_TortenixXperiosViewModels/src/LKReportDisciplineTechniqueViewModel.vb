' Wraps one report discipline/technique lookup model for binding. The model is stored in the
' inherited LKBaseModel, and each data property reads from it. Each data property falls back to a
' fixed value in design mode or while no model is set. Each field also has a _Label property and a
' _Visible property. The _Label property prefers a user-defined label and otherwise asks
' XperiosLanguage, and the _Visible property maps the user visibility setting to a Boolean.
' EnsureItemLoadedAsync fetches the model from ReportDisciplineTechniqueProxy only when none is
' held yet.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKReportDisciplineTechniqueViewModel
    Inherits LKBaseViewModel
    Implements ILKReportDisciplineTechniqueViewModel

    ''' <summary>
    ''' Reads and writes the inherited LKBaseModel as this concrete type. The setter raises only
    ''' this property's name, so bindings to ID, ReportDiscipline and the other data properties are
    ''' not notified by it.
    ''' </summary>
    Public Property LKReportDisciplineTechniqueModel As LKReportDisciplineTechniqueModel Implements ILKReportDisciplineTechniqueViewModel.LKReportDisciplineTechniqueModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKReportDisciplineTechniqueModel)
            LKBaseModel = value
            RaisePropertyChanged("LKReportDisciplineTechniqueModel")
        End Set
    End Property

#Region " Constructor "

    Public Sub New()

    End Sub

#End Region

#Region " Properties "

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode or a missing model returns the parsed literal Guid instead of touching
            ' the model, so neither the designer nor an unloaded item dereferences Nothing.
            If (Bootstrapper.IsDesignMode) OrElse LKReportDisciplineTechniqueModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKReportDisciplineTechniqueModel.ID
        End Get
    End Property

    Public ReadOnly Property ReportDisciplineTechnique_Label As String
        Get
            Dim sLabel As String = ""
            ' UserGetLabelDsc fills sLabel and returns True when a user label exists for the key,
            ' and only then is that label used. Otherwise the XperiosLanguage string for the same
            ' key, given with its English text, is returned.
            If UserGetLabelDsc("ReportDisciplineTechnique", sLabel) Then Return sLabel

            Return XperiosLanguage.GetLanguageString("ReportDisciplineTechnique", "Report Discipline Technique")
        End Get
    End Property

    Public ReadOnly Property ReportDisciplineTechnique_Visible As Boolean
        Get
            ' Hide gives False, Show and Notspecified give True, and any other enum value falls to
            ' Case Else and hides the field.
            Select Case UserCodeCheckVisibility("ReportDisciplineTechnique")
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

    Public ReadOnly Property ReportDiscipline As Guid Implements ILKReportDisciplineTechniqueViewModel.ReportDiscipline
        Get
            If (Bootstrapper.IsDesignMode) OrElse LKReportDisciplineTechniqueModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKReportDisciplineTechniqueModel.ReportDiscipline
        End Get
    End Property

    Public ReadOnly Property ReportDiscipline_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ReportDiscipline", sLabel) Then Return sLabel

            Return XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
        End Get
    End Property

    Public ReadOnly Property ReportDiscipline_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportDiscipline")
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

    Public ReadOnly Property ReportTechnique As Guid Implements ILKReportDisciplineTechniqueViewModel.ReportTechnique
        Get
            If (Bootstrapper.IsDesignMode) OrElse LKReportDisciplineTechniqueModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKReportDisciplineTechniqueModel.ReportTechnique
        End Get
    End Property

    Public ReadOnly Property ReportTechnique_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ReportTechnique", sLabel) Then Return sLabel

            Return XperiosLanguage.GetLanguageString("ReportTechnique", "Report Technique")
        End Get
    End Property

    Public ReadOnly Property ReportTechnique_Visible As Boolean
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

    Public ReadOnly Property Position As Integer Implements ILKReportDisciplineTechniqueViewModel.Position
        Get
            ' Returns 1 when designing or unloaded. This also keeps Position_Visible showing in
            ' those cases, because only a Position of 0 hides it.
            If (Bootstrapper.IsDesignMode) OrElse LKReportDisciplineTechniqueModel Is Nothing Then
                Return 1
            End If
            Return LKReportDisciplineTechniqueModel.Position
        End Get
    End Property

    Public ReadOnly Property Position_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Position", sLabel) Then Return sLabel

            Return XperiosLanguage.GetLanguageString("Position", "Position")
        End Get
    End Property

    Public ReadOnly Property Position_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the other _Visible properties, an unspecified setting here depends on
                    ' the data. A loaded item with Position 0 is hidden, while Position 3, or the
                    ' design-time value 1, shows.
                    If Position = 0 Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base Archive so it reads the model's flag, returning False when designing or
    ''' when no model is loaded.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If (Bootstrapper.IsDesignMode) OrElse LKReportDisciplineTechniqueModel Is Nothing Then
                Return False
            End If
            Return LKReportDisciplineTechniqueModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Archive", sLabel) Then Return sLabel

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
            Return GetDisplayName()
        End Get
    End Property

#End Region

#Region " Load "

    ''' <summary>
    ''' Loads at most once. If a model is already held, the server is not called and the ID argument
    ''' is not compared with that model, and an empty ServerReplyContext is returned.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If Not LKReportDisciplineTechniqueModel Is Nothing Then Return New ServerReplyContext
        Dim fr = Await New ReportDisciplineTechniqueProxy().ReportDisciplineTechniqueLookupItemAsync(ID)
        ' On failure the proxy reply is converted and returned, and the model stays Nothing, so a
        ' later call will try again.
        If Not fr.Success Then Return fr.ToServerReplyContext

        ' Assigning through the property rather than LKBaseModel raises PropertyChanged for the
        ' model.
        LKReportDisciplineTechniqueModel = fr.Model

        Return New ServerReplyContext
    End Function

#End Region

End Class
