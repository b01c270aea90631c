Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Partial Public Class Pupil

    ''' <summary>
    ''' Finds the pupil of a tuition batch line (Tuition.FindTuitionBatchPupils): by the line's
    ''' UPID, then by name and date of birth. A pupil found in neither way is looked up in the
    ''' external pupil database, when the customer has one, and imported from there; otherwise, when
    ''' InsertWhereNotFound, the pupil is added from the line's own details. Gives the pupil's id,
    ''' or Guid.Empty when none is found or added.
    ''' </summary>
    Public Function FindOrImportPupil(ByVal UpdateContext As UpdateContext, ByVal DomainLoginID As String, ByVal InsertWhereNotFound As Boolean,
                                      ByVal TuitionBatchItem As dtoTuitionBatch, ByVal ExternalPupilDatabase As Boolean) As Guid
        Dim tblPupil As tblPupil = Nothing
        If Not String.IsNullOrWhiteSpace(TuitionBatchItem.UPID) Then tblPupil = GetPupilByUPID(TuitionBatchItem.UPID)
        If tblPupil Is Nothing Then tblPupil = GetPupilByNameDOB(TuitionBatchItem.FirstName, TuitionBatchItem.LastName, TuitionBatchItem.DOB)
        If tblPupil IsNot Nothing Then Return tblPupil.PupilID

        Dim ExternalRow As DataRow = Nothing
        If ExternalPupilDatabase Then
            Dim ds As DataSet = DoExternalPupilLookup(DomainLoginID, TuitionBatchItem.FirstName, TuitionBatchItem.LastName, TuitionBatchItem.DOB,
                                                     If(TuitionBatchItem.UPID, ""), If(TuitionBatchItem.Gender, ""), If(TuitionBatchItem.PostCode, ""), New DataSet)
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count = 1 Then ExternalRow = ds.Tables(0).Rows(0)
        End If
        If ExternalRow Is Nothing AndAlso Not InsertWhereNotFound Then Return Guid.Empty

        tblPupil = NewPupilFromBatch(TuitionBatchItem)
        If ExternalRow IsNot Nothing Then FillFromExternalPupil(tblPupil, ExternalRow)
        UpdatePupil(UpdateContext, tblPupil)
        Return tblPupil.PupilID
    End Function

    ''' <summary>
    ''' A new pupil with the details the batch line gives.
    ''' </summary>
    Private Shared Function NewPupilFromBatch(ByVal TuitionBatchItem As dtoTuitionBatch) As tblPupil
        Dim tblPupil As New tblPupil
        With tblPupil.tblContact
            .Individual = True
            .FirstName = TuitionBatchItem.FirstName
            .MiddleName = TuitionBatchItem.MiddleName
            .LastName = TuitionBatchItem.LastName
            .DOB = TuitionBatchItem.DOB
            .AddressLine1 = TuitionBatchItem.AddressLine1
            .AddressLine2 = TuitionBatchItem.AddressLine2
            .Town = TuitionBatchItem.Town
            .County = TuitionBatchItem.County
            .PostCode = TuitionBatchItem.PostCode
        End With
        tblPupil.Gender = TuitionBatchItem.Gender
        tblPupil.UPID = TuitionBatchItem.UPID
        tblPupil.SEN = TuitionBatchItem.SEN
        tblPupil.FreeSchoolMeals = TuitionBatchItem.FreeSchoolMeals
        tblPupil.LookedAfterChild = TuitionBatchItem.LookedAfterChild
        Return tblPupil
    End Function

    ''' <summary>
    ''' Takes the external pupil's details, through the column names mapped in the education
    ''' parameters, as the pupil record card does; a column that is not mapped leaves the detail as
    ''' the batch line gave it.
    ''' </summary>
    Private Sub FillFromExternalPupil(ByVal tblPupil As tblPupil, ByVal dr As DataRow)
        Dim p As tblParameterEducation = ParameterEducation.tblParameterEducation(ConnectionKey)
        With tblPupil.tblContact
            .FirstName = ExternalValue(dr, p.EPFirstName, .FirstName)
            .MiddleName = ExternalValue(dr, p.EPMiddleName, .MiddleName)
            .LastName = ExternalValue(dr, p.EPLastName, .LastName)
            .AddressLine1 = ExternalValue(dr, p.EPAddressLine1, .AddressLine1)
            .AddressLine2 = ExternalValue(dr, p.EPAddressLine2, .AddressLine2)
            .Town = ExternalValue(dr, p.EPTown, .Town)
            .County = ExternalValue(dr, p.EPCounty, .County)
            .PostCode = ExternalValue(dr, p.EPPostCode, .PostCode)
            .LandLine1 = ExternalValue(dr, p.EPParentHomeTelNo, .LandLine1)
        End With
        tblPupil.UPID = ExternalValue(dr, p.EPUPN, tblPupil.UPID)
        tblPupil.SEN = ExternalValue(dr, p.EPSEN, tblPupil.SEN)
        Dim Gender As String = ExternalValue(dr, p.EPGender, "")
        If Gender <> "" Then
            If p.EPMale <> "" AndAlso String.Equals(Gender, p.EPMale, StringComparison.OrdinalIgnoreCase) Then tblPupil.Gender = "M"
            If p.EPFemale <> "" AndAlso String.Equals(Gender, p.EPFemale, StringComparison.OrdinalIgnoreCase) Then tblPupil.Gender = "F"
        End If
    End Sub

    Private Shared Function ExternalValue(ByVal dr As DataRow, ByVal ColumnName As String, ByVal CurrentValue As String) As String
        If String.IsNullOrEmpty(ColumnName) OrElse Not dr.Table.Columns.Contains(ColumnName) Then Return CurrentValue
        If IsDBNull(dr(ColumnName)) Then Return CurrentValue
        Return dr(ColumnName).ToString.Trim
    End Function

End Class
