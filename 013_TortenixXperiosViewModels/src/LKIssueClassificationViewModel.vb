' Wraps one issue-classification lookup model for data binding. The model is kept in the base
' class's LKBaseModel slot and read back through the typed LKIssueClassificationModel property.
' ID, description and archive flag are read from it, with fixed fallbacks in design mode or while
' no model is set. Each field also has a label (a user override first, then a language string with
' an English default) and a visibility flag from the user visibility check. EnsureItemLoadedAsync
' fills the model from the proxy only if none is set yet.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKIssueClassificationViewModel
    Inherits LKBaseViewModel
    Implements ILKIssueClassificationViewModel

    Public Property LKIssueClassificationModel() As LKIssueClassificationModel Implements ILKIssueClassificationViewModel.LKIssueClassificationModel
        Get
            ' CType raises InvalidCastException if the base slot holds a model of another type.
            Return CType(LKBaseModel, LKIssueClassificationModel)
        End Get
        Set(value As LKIssueClassificationModel)
            LKBaseModel = value
            ' Only this property's name is notified, so bindings to IssueClassificationDsc,
            ' Archive or DisplayName are not told that they changed.
            RaisePropertyChanged("LKIssueClassificationModel")
        End Set
    End Property


    Public Overrides ReadOnly Property ID() As System.Guid
        Get
            ' In design mode, or before a model is set, a fixed value is returned, so the designer
            ' and early bindings never dereference a missing model.
            If Bootstrapper.IsDesignMode OrElse Me.LKIssueClassificationModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.LKIssueClassificationModel.ID
        End Get
    End Property

    Public ReadOnly Property IssueClassification_Label As String
        Get
            Dim OverRide As String = ""
            ' When the user label check returns True, the override it filled in wins; otherwise
            ' the language string is used, with "Issue Classification" as the default.
            If UserGetLabelDsc("IssueClassification", OverRide) Then Return OverRide
            Return XperiosLanguage.GetLanguageString("IssueClassification", "Issue Classification")
        End Get
    End Property

    Public ReadOnly Property IssueClassification_Visible As Boolean
        Get
            ' Hide maps to False, and Show or Notspecified map to True; any other enum value hides
            ' the field.
            Select Case UserCodeCheckVisibility("IssueClassification")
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

    Public ReadOnly Property IssueClassificationDsc As String Implements ILKIssueClassificationViewModel.IssueClassificationDsc
        Get
            ' The placeholder text makes the field show something in the designer or before
            ' loading.
            If Bootstrapper.IsDesignMode OrElse Me.LKIssueClassificationModel Is Nothing Then Return "(IssueClassificationDsc Value)"
            Return Me.LKIssueClassificationModel.IssueClassificationDsc
        End Get
    End Property

    Public ReadOnly Property IssueClassificationDsc_Label As String
        Get
            Dim OverRide As String = ""
            If UserGetLabelDsc("IssueClassificationDsc", OverRide) Then Return OverRide
            Return XperiosLanguage.GetLanguageString("IssueClassificationDsc", "Issue Classification")
        End Get
    End Property

    Public ReadOnly Property IssueClassificationDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueClassificationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the other fields, an unspecified rule hides an empty description; in
                    ' VB, Nothing = "" is True, so a missing description is hidden too.
                    If Me.IssueClassificationDsc = "" Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' With no model, the item counts as not archived, so archive filters keep it.
            If Bootstrapper.IsDesignMode OrElse Me.LKIssueClassificationModel Is Nothing Then Return False
            Return Me.LKIssueClassificationModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim OverRide As String = ""
            If UserGetLabelDsc("Archive", OverRide) Then Return OverRide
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

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Dim mDisplayName As String
            mDisplayName = MyBase.GetDisplayName
            ' The base display name wins; if it is empty or Nothing, the description is used, so a
            ' base name of "" with description "Defect" gives "Defect".
            If mDisplayName = "" Then mDisplayName = Me.IssueClassificationDsc
            Return mDisplayName
        End Get
    End Property

    ''' <summary>
    ''' An existing model is kept even if its ID differs from the ID passed in, because the proxy is
    ''' only called when no model is set.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As System.Guid) As Task(Of ServerReplyContext)
        If Me.LKIssueClassificationModel Is Nothing Then
            Dim sr As ServerLKModelReplyContext(Of LKIssueClassificationModel) = Await (New IssueClassificationProxy).IssueClassificationLookupItemAsync(ID)
            ' On failure, the proxy's reply is passed back and the model stays Nothing.
            If sr.Success = False Then Return sr.ToServerReplyContext
            Me.LKIssueClassificationModel = sr.Model
        End If
        ' A fresh reply context signals success in both the already-loaded and the just-loaded
        ' cases.
        Return New ServerReplyContext
    End Function

End Class
