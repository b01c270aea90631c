Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

Namespace TeacherPay
    Public Module TeacherPay
        Public Function isTeacherContracted(ConnectionKey As ConnectionContext, TeacherId As Guid) As Boolean
            Dim myTeacher As New tblTeacher
            Using TeacherDB As New Teacher(ConnectionKey)
                myTeacher = TeacherDB.GetTeacher(TeacherId)
            End Using
            ' Returns True for every contract basis other than CasualRate.
            Return (myTeacher.ContractBasis <> ContractBasisEnum.CasualRate)
        End Function
    End Module
End Namespace


Namespace Tuition
    Public Module Tuition

        Public Sub FindTuitionBatchPupils(UpdateContext As UpdateContext,
                                          ConnectionKey As ConnectionContext,
                                          InsertWhereNotFound As Boolean,
                                          TuitionBatchList As List(Of dtoTuitionBatch),
                                          dSetProgrssMaximum As [Delegate],
                                          dSetProgressValue As [Delegate],
                                          dsetStatusText As [Delegate],
                                          dTuitionBatchUpdated As [Delegate])
            ' The delegates are called with DynamicInvoke, so they must accept an Integer, an
            ' Integer, a String and the batch row respectively; a mismatch throws only at run
            ' time.
            Dim Count As Integer = TuitionBatchList.Count
            Dim CounterProcessed As Integer = 0
            dSetProgrssMaximum.DynamicInvoke(Count)
            dSetProgressValue.DynamicInvoke(0)
            dsetStatusText.DynamicInvoke(String.Format("Searching for pupils ({0}/{1})", 0, Count))

            Dim tblParameterEducation = Tortenix.Dashboard.ParameterEducation.tblParameterEducation(ConnectionKey)

            Using PupilDB As New Pupil(ConnectionKey)
                For Each dtoTuitionBateItem In TuitionBatchList
                    CounterProcessed += 1
                    dSetProgressValue.DynamicInvoke(CounterProcessed)
                    dsetStatusText.DynamicInvoke(String.Format("Searching for pupils ({0}/{1})", CounterProcessed, Count))

                    ' Rows with status P still advance the counter, but they are neither looked up
                    ' nor passed to dTuitionBatchUpdated.
                    If dtoTuitionBateItem.Status <> "P" Then
                        Dim PupilGuid As Guid
                        Dim MyDOB As Date = Nothing
                        Dim isInvalidDOB As Boolean = False

                        ' A DOB that does not parse leaves MyDOB empty, so the pupil is still
                        ' looked up and the DOB text stays as given.
                        If Date.TryParse(dtoTuitionBateItem.DOB, MyDOB) Then
                            If MyDOB.Year < Now.Year - 100 OrElse MyDOB.Year > Now.Year Then
                                dtoTuitionBateItem.StatusText = "Invalid DOB"
                                dtoTuitionBateItem.PupilID = Nothing
                                isInvalidDOB = True
                                dtoTuitionBateItem.Status = "I"
                            Else
                                MyDOB = dtoTuitionBateItem.DOB
                            End If
                        End If

                        Dim YearGroup As Integer
                        If Integer.TryParse(dtoTuitionBateItem.SchoolYear, YearGroup) = False Then
                            YearGroup = -1
                        End If

                        If isInvalidDOB = False Then
                            ' InsertWhereNotFound and the education parameter's external pupil
                            ' database setting decide how FindOrImportPupil searches for or
                            ' creates the pupil.
                            PupilGuid = PupilDB.FindOrImportPupil(UpdateContext, Common.CurrenttblUser.ActualLoginID, InsertWhereNotFound, dtoTuitionBateItem, tblParameterEducation.ExternalPupilDatabase)
                            dtoTuitionBateItem.PupilID = PupilGuid
                            ' An empty Guid means no pupil was found or created.
                            If PupilGuid = Nothing Then
                                dtoTuitionBateItem.Status = "I"
                            Else
                                dtoTuitionBateItem.Status = "R"
                                If MyDOB <> Nothing Then
                                    ' The stored DOB is rewritten as day-month-year only for
                                    ' matched rows whose date parsed.
                                    dtoTuitionBateItem.DOB = Format(MyDOB, "dd-MM-yyyy")
                                End If
                            End If
                        End If

                        dTuitionBatchUpdated.DynamicInvoke(dtoTuitionBateItem)
                    End If
                Next dtoTuitionBateItem
            End Using

            ' Progress is reset to zero once the loop ends, while the maximum keeps the batch
            ' count.
            dSetProgressValue.DynamicInvoke(0)
            dsetStatusText.DynamicInvoke("Processing complete.")
        End Sub

        Public Sub CreateTuitionBatch(TuitionBatchInfo As PupilTuition.TuitionBatchInfo)
            ' Uses the shared Common.ConnectionKey, not a connection passed in by the caller.
            Using TuitionDB As New PupilTuition(Common.ConnectionKey)
                TuitionDB.CreateTuitionBatch(TuitionBatchInfo)
            End Using
        End Sub

    End Module

End Namespace
