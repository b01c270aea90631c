' Wraps one report discipline comment lookup model for display, exposing its ID, ReportDiscipline,
' ReportComment and Archive values with a label and a visibility flag for each. The value getters
' read through LKReportDisciplineCommentModel, which is stored in the inherited LKBaseModel. When
' in design mode or when no model is set, they fall back to constants. Labels and flags come from
' per-user settings keyed by field name. EnsureItemLoadedAsync fetches the model on demand.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LKReportDisciplineCommentViewModel
    Inherits LKBaseViewModel
    Implements ILKReportDisciplineCommentViewModel

    ''' <summary>
    ''' Storage is the inherited LKBaseModel, so the base class and this typed property share one
    ''' object. The setter raises change notification under this property's name only.
    ''' </summary>
    Public Property LKReportDisciplineCommentModel() As LKReportDisciplineCommentModel Implements ILKReportDisciplineCommentViewModel.LKReportDisciplineCommentModel
        Get
            Return LKBaseModel
        End Get
        Set(ByVal value As LKReportDisciplineCommentModel)
            LKBaseModel = value
            RaisePropertyChanged("LKReportDisciplineCommentModel")
        End Set
    End Property

    Overrides ReadOnly Property ID() As Guid
        Get
            ' In the designer, or before a model is assigned, a fixed parsed GUID is returned
            ' instead of reading through a missing model.
            If Bootstrapper.IsDesignMode OrElse LKReportDisciplineCommentModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKReportDisciplineCommentModel.ID
        End Get
    End Property

    Public ReadOnly Property ReportDisciplineComment_Label As String
        Get
            Dim l_Label As String = ""
            ' A user-defined label wins: when UserGetLabelDsc returns True, l_Label is returned as
            ' that call left it. Otherwise the language string for the key is used, with the
            ' English text as its default.
            If Not UserGetLabelDsc("ReportDisciplineComment", l_Label) Then
                l_Label = XperiosLanguage.GetLanguageString("ReportDisciplineComment", "Report Discipline Comment")
            End If
            Return l_Label
        End Get
    End Property

    Public ReadOnly Property ReportDisciplineComment_Visible As Boolean
        Get
            ' Hide gives False and Show gives True. Notspecified also gives True, so a field with
            ' no user setting is shown. Any other enum value hides it.
            Select Case UserCodeCheckVisibility("ReportDisciplineComment")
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

    Public ReadOnly Property ReportDiscipline As Guid Implements ILKReportDisciplineCommentViewModel.ReportDiscipline
        Get
            If Bootstrapper.IsDesignMode OrElse LKReportDisciplineCommentModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKReportDisciplineCommentModel.ReportDiscipline
        End Get
    End Property

    Public ReadOnly Property ReportDiscipline_Label As String
        Get
            Dim l_Label As String = ""
            If Not UserGetLabelDsc("ReportDiscipline", l_Label) Then
                l_Label = XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
            End If
            Return l_Label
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

    Public ReadOnly Property ReportComment As Guid? Implements ILKReportDisciplineCommentViewModel.ReportComment
        Get
            ' The nullable result is Nothing only when a loaded model has no linked comment.
            ' Design mode and a missing model give the fixed GUID instead.
            If Bootstrapper.IsDesignMode OrElse LKReportDisciplineCommentModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKReportDisciplineCommentModel IsNot Nothing Then If LKReportDisciplineCommentModel.ReportComment IsNot Nothing Then Return LKReportDisciplineCommentModel.ReportComment
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ReportComment_Label As String
        Get
            Dim l_Label As String = ""
            If Not UserGetLabelDsc("ReportComment", l_Label) Then
                l_Label = XperiosLanguage.GetLanguageString("ReportComment", "Report Comment")
            End If
            Return l_Label
        End Get
    End Property

    Public ReadOnly Property ReportComment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportComment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the other flags, with no user setting this field shows only when a
                    ' comment is linked. In design mode or with no model, ReportComment is not
                    ' Nothing, so it shows.
                    If ReportComment Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse LKReportDisciplineCommentModel Is Nothing Then Return False
            Return LKReportDisciplineCommentModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim l_Label As String = ""
            If Not UserGetLabelDsc("Archive", l_Label) Then
                l_Label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return l_Label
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

    Overrides ReadOnly Property DisplayName() As String
        Get
            Return GetDisplayName()
        End Get
    End Property

    Public Async Function EnsureItemLoadedAsync(ID As System.Guid) As Task(Of ServerReplyContext)
        ' The server is asked only while no model is set. Once loaded, later calls return success
        ' at once, even for a different ID.
        If LKReportDisciplineCommentModel Is Nothing Then
            Dim l_ServerReply As ServerLKModelReplyContext(Of LKReportDisciplineCommentModel) = Await New Tortenix.Xperios.DataProxy.ReportDisciplineCommentProxy().ReportDisciplineCommentLookupItemAsync(ID)
            ' On failure the error reply is passed back and the model stays Nothing, so a later
            ' call tries again.
            If Not l_ServerReply.Success Then
                Return l_ServerReply.ToServerReplyContext()
            End If
            ' Assigning through the property raises PropertyChanged, so bound getters re-read the
            ' new model.
            LKReportDisciplineCommentModel = l_ServerReply.Model
        End If
        Return New ServerReplyContext()
    End Function

End Class
