' Drives an "Recalculate Invoice" dialog for one pupil activity. After construction,
' DefineForRecalculationAsync must be called: it runs the activity's calculation for its term and
' keeps the output. It then switches the activity into recalculate mode with recalculation on
' change. OKToSaveAsync blocks saving while the activity has no rate. The Save button appears only
' once the dialog is modified, and Exit is always shown.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class DLInvoiceRecalculateViewModel
    Inherits DialogViewModel

    Private m_PupilActivityViewModel As IPupilActivityViewModel
    Public Property PupilActivityViewModel As IPupilActivityViewModel
        Get
            Return m_PupilActivityViewModel
        End Get
        Set(value As IPupilActivityViewModel)
            If ChangePropertyValue(m_PupilActivityViewModel, value) Then
                RaisePropertyChanged
            End If
        End Set
    End Property

    Public CalculationOutput As CalculationOutput

    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
        MyBase.New()

        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel


        InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Reads PupilActivityViewModel, so DefineForRecalculationAsync must have set it first. A
    ''' missing rate is reported as an error on the returned reply rather than thrown.
    ''' </summary>
    Public Overrides Function OKToSaveAsync() As Task(Of ServerReplyContext)
        Dim Result As New ServerReplyContext

        If PupilActivityViewModel.ActivityRate Is Nothing Then
            Result.SetError("Validate Assignment", "Group Member requires an Activity Rate")
        End If

        Return Task.FromResult(Result)
    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        Select Case ToolBarItemKey
            Case "SaveRecord"
                Return Modified
            Case "ExitWindow"
                Return True
            Case Else
                Return MyBase.ShowToolBarTool(ToolBarItemKey)
        End Select

    End Function

    Public Async Function DefineForRecalculationAsync(ParentContanerViewModel As IContainerViewModel, PupilActivityViewModel As IPupilActivityViewModel) As Task(Of ServerReplyContext)

        DialogName = "Recalculate Invoice"
        Me.PupilActivityViewModel = PupilActivityViewModel

        Dim CalculateValuesResult = Await PupilActivityViewModel.CalculateValuesAsync(PupilActivityViewModel.CalculationAcademicYearTerm)
        ' On failure the error is shown and the failed reply is returned as is. CalculationOutput
        ' and the activity's flags are left untouched.
        If Not CalculateValuesResult.Success Then
            DisplayErrorMessage("Calculate", CalculateValuesResult.ErrorContext.Message, True)
            Return CalculateValuesResult
        End If

        CalculationOutput = CalculateValuesResult.ReplyObject

        ' These flags are set only after a successful calculation, leaving the activity modified
        ' and in Recalculate display mode.
        PupilActivityViewModel.PerformCalculationOnChange = True
        PupilActivityViewModel.Modified = True
        PupilActivityViewModel.DisplayMode = IPupilActivityViewModel.DisplayModeEnum.Recalculate


        Return New ServerReplyContext

    End Function
End Class
