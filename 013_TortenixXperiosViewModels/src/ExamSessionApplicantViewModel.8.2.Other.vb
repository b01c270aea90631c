Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ExamSessionApplicantViewModel

    ''' <summary>
    ''' Every field is assigned before InitialiseViewModel, so that call runs on a fully populated
    ''' instance.
    ''' </summary>
    Public Sub New(ParentCollection As ExamSessionApplicantsViewModel, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = True)
        MyBase.New
        MyBase.ParentListCollection = ParentCollection
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Only attached instances are added to the parent's VmList. Detached ones are never
        ' registered there.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        Me.ItemTypeDsc = "ExamSessionApplicants"
        Me.InitialiseViewModel()
    End Sub

    Public Async Function UpdateLKDataAsync(ExamSessionApplicantProxy As ExamSessionApplicantProxy) As Task
        Using StackFrame As New StackFrame(Me, Reflection.MethodBase.GetCurrentMethod)
            ' The item model is reloaded from the proxy in place. Nothing happens when there is no
            ' item model, and no property change is raised here.
            If ItemModel IsNot Nothing Then
                With DirectCast(ItemModel, ExamSessionApplicantModel)
                    .Load(ExamSessionApplicantProxy)
                End With
            End If
        End Using
    End Function
    ''' <summary>
    ''' Each call replaces LKViewModel with a new lookup view model over an empty model. The result
    ''' is always True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Dim TokenSource As CancellationTokenSource
        Using StackFrame As New StackFrame(Me)
            TokenSource = StackFrame.TokenSource()
            Dim m_LKExamSessionApplicantViewModel As New LKExamSessionApplicantViewModel With {.LKExamSessionApplicantModel = New LKExamSessionApplicantModel}
            LKViewModel = m_LKExamSessionApplicantViewModel
            Return True
        End Using
    End Function

End Class
