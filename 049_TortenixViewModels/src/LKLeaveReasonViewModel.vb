' Wraps one leave reason lookup record for display, exposing its description and archive flag
' along with a label and a visibility rule for each field. Getters that read the model return
' fixed values in design mode or while LKLeaveReasonModel is unset, so bindings still work before
' a record is loaded. Labels come from UserGetLabelDsc first and fall back to a language string
' with an English default. Visibility comes from UserCodeCheckVisibility. DisplayName and AbbrvDsc
' each fall back step by step, ending at the description.
Imports Tortenix.Models.ListModels
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class LKLeaveReasonViewModel
    Inherits LKBaseViewModel
    Implements ILKLeaveReasonViewModel

    ''' <summary>
    ''' Backing record for every value getter here; GetItem sets it, and so does the owning
    ''' collection when it builds its items.
    ''' </summary>
    Public Property LKLeaveReasonModel As LKLeaveReasonModel Implements ILKLeaveReasonViewModel.LKLeaveReasonModel

    Public Overrides ReadOnly Property ID() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKLeaveReasonModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKLeaveReasonModel.ID
        End Get
    End Property

#Region "LeaveReason"
    Public ReadOnly Property LeaveReason_Label() As String
        Get
            Dim sDsc As String = ""
            ' Uses the user-defined label when UserGetLabelDsc reports one through sDsc; otherwise
            ' it uses the language string for the key LeaveReason, with Leave Reason as the
            ' default.
            If Not UserGetLabelDsc("LeaveReason", sDsc) Then sDsc = Language.GetLanguageString("LeaveReason", "Leave Reason")
            Return sDsc
        End Get
    End Property
    Public ReadOnly Property LeaveReason_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleValue
                    Return True
            End Select
            ' Any visibility result outside the three listed cases hides the field.
            Return False
        End Get
    End Property
#End Region

#Region "LeaveReasonDsc"
    Public ReadOnly Overloads Property LeaveReasonDsc() As String Implements ILKLeaveReasonViewModel.LeaveReasonDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKLeaveReasonModel Is Nothing Then Return "(LeaveReasonDsc Value)"
            Return LKLeaveReasonModel.LeaveReasonDsc
        End Get
    End Property
    Public ReadOnly Property LeaveReasonDsc_Label() As String
        Get
            Dim sDsc As String = ""
            If Not UserGetLabelDsc("LeaveReasonDsc", sDsc) Then sDsc = Language.GetLanguageString("LeaveReasonDsc", "Leave Reason")
            Return sDsc
        End Get
    End Property
    Public ReadOnly Property LeaveReasonDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReasonDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleValue
                    ' VisibleValue hides the field only when the description is empty. Without a
                    ' model the description is the design text, which is not empty, so the field
                    ' stays visible.
                    If LeaveReasonDsc = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Archive"
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKLeaveReasonModel Is Nothing Then Return False
            Return LKLeaveReasonModel.Archive
        End Get
    End Property
    Public ReadOnly Property Archive_Label() As String
        Get
            Dim sDsc As String = ""
            If Not UserGetLabelDsc("Archive", sDsc) Then sDsc = Language.GetLanguageString("Archive", "Archive")
            Return sDsc
        End Get
    End Property
    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleValue
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

    Public Overrides ReadOnly Property AbbrvDsc() As String
        Get
            Dim strAbbrv As String = GetAbbrv()
            ' With no configured abbreviation, one is derived from DisplayName, which may itself
            ' come from the description. A record with neither an abbreviation nor a display name
            ' therefore still gets an abbreviation built from its description.
            If strAbbrv = "" Then strAbbrv = CoreFunctions.GetAbbreviation(DisplayName)
            Return strAbbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim strLKName As String = GetDisplayName()
            If strLKName = "" Then strLKName = LeaveReasonDsc
            Return strLKName
        End Get
    End Property

    ''' <summary>
    ''' Fetches one record by ID through the leave reason proxy. On failure the converted reply is
    ''' returned and LKLeaveReasonModel keeps its previous value. On success the model is replaced
    ''' and a new ServerReplyContext is returned.
    ''' </summary>
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim DPC As New DataProxy.LeaveReasonProxy
        Dim WcfReply As ServerLKModelReplyContext(Of LKLeaveReasonModel) = Await DPC.LeaveReasonLookupItemAsync(ID, False)
        If Not WcfReply.Success Then Return WcfReply.ToServerReplyContext
        LKLeaveReasonModel = WcfReply.Model
        Return New ServerReplyContext
    End Function

End Class
