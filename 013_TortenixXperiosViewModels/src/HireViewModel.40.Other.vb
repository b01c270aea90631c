Imports Tortenix.Xperios.Models

' Lines of another version moved out of HireViewModel.40.vb (out of the build, see the vbproj)
Partial Public Class HireViewModel

    Public Async Function LoadSchool() As Task
        Dim result As Core.ServerReplyContext = Await Me.LoadLookupSchoolAsync()
    End Function

    Public Async Function LoadCentre() As Task
        Dim result As Core.ServerReplyContext = Await Me.LoadLookupCentreAsync()
    End Function

    ''' <summary>
    ''' Returns a multiline array of values that are used in the summary output in a treeview
    ''' </summary>
    Public Overrides ReadOnly Property OutputInformation As String()
        Get
            Dim out As New List(Of String)
            ' The hire ID is the first summary line, ahead of the base lines.
            out.Add(HireID)
            out.AddRange(MyBase.OutputInformation)

            Return out.ToArray()
        End Get
    End Property


End Class
