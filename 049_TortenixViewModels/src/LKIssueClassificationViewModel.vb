' View model for a single issue classification lookup entry; it wraps a LKIssueClassificationModel
' and exposes its ID, description and archive flag for binding, with a label and a visibility flag
' for each field. Getters return fixed values in design mode or while no model is set, so bindings
' never read through a null model. GetItem fills the model from the data proxy, and
' LKIssueClassificationViewModelCollection sets it directly when it loads a whole list.
Imports Tortenix.Core.ViewModels


Public Class LKIssueClassificationViewModel
    Inherits LKBaseViewModel
    Implements ILKIssueClassificationViewModel

    Public Property LKIssueClassificationModel As Tortenix.Models.LKIssueClassificationModel Implements ILKIssueClassificationViewModel.LKIssueClassificationModel

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In design mode, or before a model is assigned, a constant Guid is returned instead
            ' of reading the model.
            If Bootstrapper.isDesignMode OrElse LKIssueClassificationModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKIssueClassificationModel.ID
        End Get
    End Property

    Public ReadOnly Property IssueClassification_Label As String
        Get
            Dim tmpLabel As String = ""
            ' The label comes from UserGetLabelDsc when that call reports success; otherwise the
            ' language table is asked with the field key and the given fallback text.
            If Not UserGetLabelDsc("IssueClassification", tmpLabel) Then tmpLabel = Language.GetLanguageString("IssueClassification", "Issue Classification")
            Return tmpLabel
        End Get
    End Property

    Public ReadOnly Property IssueClassification_Visible As Boolean
        Get
            ' Only AlwaysEnabled and CheckValue give True here; any other result of
            ' UserCodeCheckVisibility falls through to False.
            Select Case UserCodeCheckVisibility("IssueClassification")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysEnabled
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property IssueClassificationDsc As String Implements ILKIssueClassificationViewModel.IssueClassificationDsc
        Get
            ' The placeholder text is non-empty, so in design mode the CheckValue rule below shows
            ' the field.
            If Bootstrapper.isDesignMode OrElse LKIssueClassificationModel Is Nothing Then Return "(IssueClassificationDsc Value)"
            Return LKIssueClassificationModel.IssueClassificationDsc
        End Get
    End Property

    Public ReadOnly Property IssueClassificationDsc_Label As String
        Get
            Dim tmpLabel As String = ""
            If Not UserGetLabelDsc("IssueClassificationDsc", tmpLabel) Then tmpLabel = Language.GetLanguageString("IssueClassificationDsc", "Issue Classification")
            Return tmpLabel
        End Get
    End Property

    Public ReadOnly Property IssueClassificationDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueClassificationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysEnabled
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    ' Under CheckValue the description is shown only when it has text, e.g. ""
                    ' hides it and "Hardware" shows it.
                    Return If(IssueClassificationDsc = "", False, True)
            End Select
            Return False
        End Get
    End Property
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKIssueClassificationModel Is Nothing Then Return False
            Return LKIssueClassificationModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim tmpLabel As String = ""
            If Not UserGetLabelDsc("Archive", tmpLabel) Then tmpLabel = Language.GetLanguageString("Archive", "Archive")
            Return tmpLabel
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysEnabled
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' Falls back through DisplayName, which itself falls back to the description, so with
            ' no abbreviation and no display name the result is
            ' GetAbbreviation(IssueClassificationDsc).
            Dim abbrv = GetAbbrv()
            If abbrv = "" Then abbrv = Tortenix.Core.CoreFunctions.GetAbbreviation(DisplayName)
            Return abbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim DispName = GetDisplayName()
            ' An empty display name from the base class is replaced by the description, so lookups
            ' always show some text when a model is loaded.
            If DispName = "" Then DispName = IssueClassificationDsc
            Return DispName
        End Get
    End Property


    Public Async Function GetItem(ID As System.Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim proxy As New Tortenix.DataProxy.IssueClassificationProxy
        ' The False argument is passed on to the proxy unchanged.
        Dim reply = Await proxy.IssueClassificationLookupItemAsync(ID, False)
        ' On failure the current model is left as it was and the proxy's error is converted and
        ' returned.
        If Not reply.Success Then Return reply.ToServerReplyContext
        LKIssueClassificationModel = reply.Model
        ' A new context is returned on success rather than the proxy reply, after the model has
        ' been replaced.
        Return New Tortenix.Xperios.Core.ServerReplyContext
    End Function
End Class
