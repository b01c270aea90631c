' Wraps one LKVisionWorkflowModel for display, reading its ID, description and archive flag
' through from the model. In design mode, or while no model is set, these properties return fixed
' placeholder values instead. Each shown field has a _Label property, which prefers a user label
' over a language lookup with an English default, and a _Visible property, which turns the
' UserCodeCheckVisibility result into a Boolean. DisplayName and AbbrvDsc use values from
' GetDisplayName and GetAbbrv when these are non-empty, and otherwise derive them from the
' description. GetItem fills the model from the server by ID; the collection class can also assign
' the model directly.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKVisionWorkflowViewModel
    Inherits LKBaseViewModel
    Implements ILKVisionWorkflowViewModel  ' Base Methods / Properties

    Public Property LKVisionWorkflowModel As LKVisionWorkflowModel Implements ILKVisionWorkflowViewModel.LKVisionWorkflowModel

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is checked before the model, so designer previews get the placeholder
            ' even if a model happens to be set.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf LKVisionWorkflowModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKVisionWorkflowModel.ID
            End If
        End Get
    End Property

    ' Properties 
    Public ReadOnly Property VisionWorkflow_Label As String
        Get
            Dim strOvr As String = ""
            ' Only when UserGetLabelDsc returns False is the language lookup used, with "Vision
            ' Workflow" as its default text.
            If UserGetLabelDsc("VisionWorkflow", strOvr) = False Then
                strOvr = Language.GetLanguageString("VisionWorkflow", "Vision Workflow")
            End If
            Return strOvr
        End Get
    End Property

    Public ReadOnly Property VisionWorkflow_Visible As Boolean
        Get
            ' Here VisibleEmpty counts as visible without looking at any value, unlike
            ' VisionWorkflowDsc_Visible; any value not handled below hides the field.
            Select Case UserCodeCheckVisibility("VisionWorkflow")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowDsc As String Implements ILKVisionWorkflowViewModel.VisionWorkflowDsc
        Get
            ' Returning placeholder text rather than Nothing keeps DisplayName, the visibility
            ' check and the collection's prefix filter working on an item with no model.
            If Bootstrapper.isDesignMode Then
                Return "(VisionWorkflowDsc Value)"
            ElseIf LKVisionWorkflowModel Is Nothing Then
                Return "(VisionWorkflowDsc Value)"
            Else
                Return LKVisionWorkflowModel.VisionWorkflowDsc
            End If
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowDsc_Label As String
        Get
            Dim strOvr As String = ""
            If UserGetLabelDsc("VisionWorkflowDsc", strOvr) = False Then
                strOvr = Language.GetLanguageString("VisionWorkflowDsc", "Vision Workflow")
            End If
            Return strOvr
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEmpty
                    ' VisibleEmpty hides the field only when the description is blank; with no
                    ' model the placeholder text is non-empty, so the field stays visible.
                    If Me.VisionWorkflowDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            ElseIf LKVisionWorkflowModel Is Nothing Then
                Return False
            Else
                Return LKVisionWorkflowModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim strOvr As String = ""
            If UserGetLabelDsc("Archive", strOvr) = False Then
                strOvr = Language.GetLanguageString("Archive", "Archive")
            End If
            Return strOvr
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ' Build Display Name & Abbrv Dsc
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            '   generaly VM abbrv is built from the model data in the server code
            Dim ReturnString As String = GetAbbrv()
            ' Example: if GetAbbrv gives "" and GetDisplayName also gives "", the abbreviation is
            ' built from DisplayName, which here is the workflow description.
            If ReturnString = "" Then ReturnString = Tortenix.Core.CoreFunctions.GetAbbreviation(DisplayName)
            Return ReturnString
        End Get

    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' generally DisplayName (if not set in server code)
            ' should be the priamry string fields concatonated together
            ' for lookups that mean an extra call to the server  just to 
            '   populate DisplayName, developers should implement 
            '   it in the Server code
            Dim ReturnString As String = GetDisplayName()
            ' Falls back to the description, which itself falls back to the placeholder when no
            ' model is loaded.
            If ReturnString = "" Then ReturnString = VisionWorkflowDsc
            Return ReturnString
        End Get
    End Property


    ' Commands

    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim SPP As New VisionWorkflowProxy
        Dim SR As ServerLKModelReplyContext(Of LKVisionWorkflowModel) = Await SPP.VisionWorkflowLookupItemAsync(ID, False)

        ' On failure the current model is left unchanged, and the server reply is converted and
        ' handed back to the caller.
        If SR.Success() = False Then
            Return SR.ToServerReplyContext
        End If

        ' Replaces the model, so ID, VisionWorkflowDsc, Archive and DisplayName all read from the
        ' new data from now on.
        LKVisionWorkflowModel = SR.Model

        ' On success a new ServerReplyContext is returned rather than SR itself.
        Return New ServerReplyContext

    End Function


End Class
