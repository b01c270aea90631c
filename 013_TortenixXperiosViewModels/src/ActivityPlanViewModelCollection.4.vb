Option Strict On

Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Imports VelneNor.SDKCore.Common
Imports VelneNor.SDKCore.EmailDocument
Imports VelneNor.SDKCore.PdfDocument
Imports SkiaSharp

Partial Public Class ActivityPlanViewModelCollection
    Inherits ListBaseViewModelCollection(Of ActivityPlanViewModel)
    Implements IHelpPopup
    Implements IActivityClientViewModel
    Implements IExcelViewModel

#Region "Client Facing Functions"


    ''' <summary>
    ''' The order matters: years are saved, then plans, then years again, waiting lists and
    ''' finally service agreements. The first failed reply is returned and the later steps are
    ''' skipped.
    ''' </summary>
    Public Async Function UpdateActivityPlansAsync() As Task(Of ServerReplyContext)
        Dim obj As ServerReplyContext

        For Each oVM As ActivityPlanViewModel In Me.VmList

            If oVM.ActivityPlanYearViewModelCollection IsNot Nothing Then
                obj = Await oVM.ActivityPlanYearViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.ClientSave)
                If obj.Success = False Then
                    Return obj
                End If
            End If
        Next

        ' Plans are saved after their years and before the second pass below.
        obj = Await Me.UpdateListAsync(DataEnums.ObjectStateActionEnum.ClientSave)
        If obj.Success = False Then
            Return obj
        End If

        'Load items in prevent duplicates -> delete + add when saving
        For Each oVM As ActivityPlanViewModel In Me.VmList
            If oVM.ActivityPlanYearViewModelCollection IsNot Nothing Then
                ' This pass runs after the plan save, so it sees the saved plans.
                obj = Await oVM.ActivityPlanYearViewModelCollection.UpdateActivityPlanYearsAsync
                If obj.Success = False Then
                    Return obj
                End If
            End If

            If Me.WaitingListViewModelCollection IsNot Nothing Then
                obj = Await Me.WaitingListViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.ClientSave)
                If obj.Success = False Then
                    Return obj
                End If
            End If

            'Load in order to prevent duplicate addd
            oVM.Modified = False
        Next

        ' Service agreements are saved once, after every plan is done.
        If Me.SLAViewModelCollection IsNot Nothing Then
            obj = Await Me.SLAViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.ClientSave)
            If obj.Success = False Then
                Return obj
            End If
        End If

        ' With no service agreements, this is the reply from the last save that ran. After the
        ' plan save above it is never Nothing.
        Return obj
    End Function

#End Region

End Class
