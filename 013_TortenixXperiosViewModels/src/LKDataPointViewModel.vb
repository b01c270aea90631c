' Wraps a data point model for binding, keeping it in the base view model's LKBaseModel slot and
' exposing its fields with a label and a visibility property for each one. Each value getter
' returns a fixed placeholder in design mode or when no model is set, and otherwise reads the
' model. Labels come from UserGetLabelDsc first and fall back to XperiosLanguage with an English
' default. Visibility maps the rule that UserCodeCheckVisibility returns for the field.
' EnsureItemLoadedAsync fills the model through the data point proxy only when none is present
' yet.
Imports System
Imports System.ComponentModel
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy


Public Class LKDataPointViewModel
    Inherits LKBaseViewModel
    Implements ILKDataPointViewModel

#Region " PROPERTIES "

    Public Sub New()
        MyBase.New()
    End Sub


    ''' <summary>
    ''' The model is stored in the base class's LKBaseModel, so base members and this property share
    ''' one instance. The setter announces only the name LKDataPointModel; derived properties such
    ''' as DataPointDsc or Award_Visible are not raised here.
    ''' </summary>
    Public Property LKDataPointModel() As LKDataPointModel Implements ILKDataPointViewModel.LKDataPointModel
        Get
            Return LKBaseModel
        End Get
        Set(ByVal value As LKDataPointModel)
            LKBaseModel = value
            RaisePropertyChanged("LKDataPointModel")
        End Set
    End Property


    Public Overrides ReadOnly Property ID() As Guid
        Get
            ' The design-mode test comes before the null test, so a designer always gets the
            ' placeholder even if a model happens to be set.
            If Bootstrapper.IsDesignMode OrElse LKDataPointModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKDataPointModel.ID
            End If
        End Get
    End Property

    ' Data Point
    Public ReadOnly Property DataPoint_Label() As String
        Get
            Dim V As String = ""
            ' A user-defined label, handed back in V, wins whenever UserGetLabelDsc reports
            ' success. Otherwise the language string for key DataPoint is used, with "Data Point"
            ' as its default.
            If UserGetLabelDsc("DataPoint", V) Then
                Return V
            Else
                Return XperiosLanguage.GetLanguageString("DataPoint", "Data Point")
            End If
        End Get
    End Property
    Public ReadOnly Property DataPoint_Visible() As Boolean
        Get
            ' Hide gives False, while Show and Notspecified both give True. Any other enum value
            ' is treated as hidden.
            Select Case UserCodeCheckVisibility("DataPoint")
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

    Public ReadOnly Property DataPointDsc() As String Implements ILKDataPointViewModel.DataPointDsc
        Get
            ' Returns readable placeholder text rather than an empty string, so the designer shows
            ' something in the bound control.
            If Bootstrapper.IsDesignMode OrElse LKDataPointModel Is Nothing Then
                Return "(DataPointDsc Value)"
            Else
                Return LKDataPointModel.DataPointDsc
            End If
        End Get
    End Property

    Public ReadOnly Property DataPointDsc_Label() As String
        Get
            Dim V As String = ""
            If UserGetLabelDsc("DataPointDsc", V) Then
                Return V
            Else
                ' The default text is "Data Point", the same as DataPoint_Label, so both labels
                ' read alike unless a language entry or user label differs.
                Return XperiosLanguage.GetLanguageString("DataPointDsc", "Data Point")
            End If
        End Get
    End Property
    Public ReadOnly Property DataPointDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DataPointDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike DataPoint, this field hides itself when no rule is set and the text
                    ' is empty. Without a model the placeholder "(DataPointDsc Value)" is not
                    ' empty, so the field stays visible.
                    If DataPointDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ' Campaign
    Public ReadOnly Property Campaign() As Guid Implements ILKDataPointViewModel.Campaign
        Get
            If Bootstrapper.IsDesignMode OrElse LKDataPointModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKDataPointModel.Campaign
            End If
        End Get
    End Property

    Public ReadOnly Property Campaign_Label() As String
        Get
            Dim V As String = ""
            If UserGetLabelDsc("Campaign", V) Then
                Return V
            Else
                Return XperiosLanguage.GetLanguageString("Campaign", "Campaign")
            End If
        End Get
    End Property
    Public ReadOnly Property Campaign_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Campaign")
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

    ' Award
    Public ReadOnly Property Award() As Integer Implements ILKDataPointViewModel.Award
        Get
            If Bootstrapper.IsDesignMode OrElse LKDataPointModel Is Nothing Then
                ' The placeholder is 1 rather than 0, so Award_Visible still shows the field in
                ' the designer under Notspecified.
                Return 1
            Else
                Return LKDataPointModel.Award
            End If
        End Get
    End Property

    Public ReadOnly Property Award_Label() As String
        Get
            Dim V As String = ""
            If UserGetLabelDsc("Award", V) Then
                Return V
            Else
                Return XperiosLanguage.GetLanguageString("Award", "Award")
            End If
        End Get
    End Property
    Public ReadOnly Property Award_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Award")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no rule set, an award of 0 hides the field and an award of 5 shows it.
                    If Award = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ' RecordRepeats
    Public ReadOnly Property RecordRepeats() As Boolean Implements ILKDataPointViewModel.RecordRepeats
        Get
            ' False is the placeholder here, and RecordRepeats_Visible does not depend on the
            ' value, so the field shows either way under Notspecified.
            If Bootstrapper.IsDesignMode OrElse LKDataPointModel Is Nothing Then
                Return False
            Else
                Return LKDataPointModel.RecordRepeats
            End If
        End Get
    End Property
    Public ReadOnly Property RecordRepeats_Label() As String
        Get
            Dim V As String = ""
            If UserGetLabelDsc("RecordRepeats", V) Then
                Return V
            Else
                Return XperiosLanguage.GetLanguageString("RecordRepeats", "Record Repeats")
            End If
        End Get
    End Property
    Public ReadOnly Property RecordRepeats_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RecordRepeats")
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

    ' Archive
    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            ' Overrides the base Archive so that base logic reads the model's flag. Without a
            ' model the record is treated as not archived.
            If Bootstrapper.IsDesignMode OrElse LKDataPointModel Is Nothing Then
                Return False
            Else
                Return LKDataPointModel.Archive
            End If
        End Get
    End Property
    Public ReadOnly Property Archive_Label() As String
        Get
            Dim V As String = ""
            If UserGetLabelDsc("Archive", V) Then
                Return V
            Else
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
        End Get
    End Property
    Public ReadOnly Property Archive_Visible() As Boolean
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
            Dim sDsp As String
            ' A name from GetDisplayName takes priority. An empty result falls back to the
            ' description, which is the placeholder text when no model is loaded.
            sDsp = GetDisplayName()
            If sDsp = "" Then sDsp = DataPointDsc
            Return sDsp
        End Get
    End Property
#End Region

#Region " METHODS "

    ''' <summary>
    ''' The ID parameter shadows the ID property inside this method.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of Core.ServerReplyContext)
        ' A model that is already present is kept and reported as success without any lookup, even
        ' if its ID differs from the argument.
        If Not LKDataPointModel Is Nothing Then Return New ServerReplyContext

        Dim LKDP As ServerLKModelReplyContext(Of LKDataPointModel) = Await New DataProxy.DataPointProxy().DataPointLookupItemAsync(ID)
        ' On failure the proxy's reply is converted and returned, and the model stays Nothing, so
        ' a later call will try the lookup again.
        If Not LKDP.Success Then Return LKDP.ToServerReplyContext
        ' Assigning through the property raises the LKDataPointModel change notification for the
        ' newly loaded model.
        LKDataPointModel = LKDP.Model
        Return New ServerReplyContext

    End Function

#End Region
End Class
