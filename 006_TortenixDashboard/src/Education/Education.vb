' Education helpers that read their settings from the education parameter record. GetPupilDuration
' picks how long a pupil's session lasts, using a provision's latest schedule and an activity
' rate. GetExternalPupil builds an ExternalPupil from one DataRow, taking each source column name
' from the parameter record and collecting a message for every configured column the row lacks;
' any message or exception makes it return Nothing, with the text in ErrMsg. GetSchoolYear turns a
' date of birth into a school year, using the month in which the academic year starts.
Imports Tortenix.DataObject
Imports System.Text

Namespace Education
Public Module Education
    ''' <summary>
    ''' Returns the shorter of the latest schedule duration and the rate's PupilDuration, with a
    ''' PupilDuration of 0 treated as no limit. Schedule 45 and rate 30 give 30; schedule 20 and
    ''' rate 30 give 20; rate 0 gives the schedule's 45. The result is returned as Object.
    ''' </summary>
    Public Function GetPupilDuration(ByVal ConnectionKey As ConnectionContext, ByVal ActivityRate As Guid, ByVal tblProvision As DataObject.Models.tblProvision) As Object

        Dim tblActivityratetblActivityrate As DataObject.Models.tblActivityRate
        Using AR As New ActivityRate(ConnectionKey)
            tblActivityratetblActivityrate = AR.GetActivityRate(ActivityRate)
        End Using

        If tblProvision.getLatestScheduleRow.Duration < tblActivityratetblActivityrate.PupilDuration OrElse tblActivityratetblActivityrate.PupilDuration = 0 Then
            Return tblProvision.getLatestScheduleRow.Duration
        Else
            Return tblActivityratetblActivityrate.PupilDuration
        End If

    End Function

    ''' <summary>
    ''' Fills a new ExternalPupil field by field, with every field following one pattern. If the
    ''' parameter record names a column for the field and the row's table has that column, a
    ''' non-null value is copied. If the named column is absent, a line is added to the message
    ''' list. If the name is empty, the field is skipped with no message. Fields left alone keep the
    ''' defaults set below.
    ''' </summary>
    Public Function GetExternalPupil(ConnectionKey As ConnectionContext, dr As DataRow, ByRef ErrMsg As String) As ExternalPupil

        Dim pupil As New ExternalPupil
        ' Strings start as empty text and flags as False, so a field that is unmapped or DBNull
        ' never comes back as Nothing. EthnicGroup and CurrentSchoolStartDate start as Nothing.
        With pupil
            .FirstName = ""
            .MiddleName = ""
            .LastName = ""
            .ParentFirstName = ""
            .ParentMiddleName = ""
            .ParentLastName = ""
            .AddressLine1 = ""
            .AddressLine2 = ""
            .Town = ""
            .County = ""
            .Country = ""
            .PostCode = ""
            .ParentHomeTelNo = ""
            .ParentBusinessTelNo = ""
            .UPN = ""
            .SEN = ""
            .EthnicGroupCode = ""
            .EthnicGroup = Nothing
            .ParentEmailAddress = ""
            .ParentMobileTelNo = ""
            .ParentTitle = ""
            .Gender = ""
            .LookedAfterChild = False
            .FreeSchoolMeals = False
            .currentSchoolDfesNo = ""
            .CurrentSchoolStartDate = Nothing

        End With

        ' Collects one line for each field that could not be imported; whether it is empty decides
        ' the outcome at the end.
        Dim sb As New StringBuilder

        Try
            ' Every field's column name comes from this parameter record, and an error while
            ' reading it lands in the Catch like any other error.
            Dim pEducation As DataObject.Models.tblParameterEducation = ParameterEducation.tblParameterEducation(ConnectionKey)

            If pEducation.EPAddressLine1 <> "" Then
                If dr.Table.Columns.Contains(pEducation.EPAddressLine1) Then
                    If dr(pEducation.EPAddressLine1) IsNot DBNull.Value Then
                        ' Trim(" ") removes spaces only, so tabs or line breaks at either end stay
                        ' in the value; the other text fields are trimmed the same way.
                        pupil.AddressLine1 = dr(pEducation.EPAddressLine1).ToString.Trim(" ")
                    End If
                Else
                    ' Each message names the missing column and ends with a line break, so every
                    ' problem sits on its own line in ErrMsg.
                    sb.Append(String.Format("Pupil Address Line 1 could not be imported - Field: {0} could not be found. {1}", pEducation.EPAddressLine1, vbNewLine))
                End If
            End If

            If pEducation.EPAddressLine2 <> "" Then
                If dr.Table.Columns.Contains(pEducation.EPAddressLine2) Then
                    If dr(pEducation.EPAddressLine2) IsNot DBNull.Value Then
                        pupil.AddressLine2 = dr(pEducation.EPAddressLine2).ToString.Trim(" ")
                    End If
                Else
                    sb.Append(String.Format("Pupil Address Line 2 could not be imported - Field: {0} could not be found. {1}", pEducation.EPAddressLine2, vbNewLine))
                End If
            End If

            If pEducation.EPCountry <> "" Then
                If dr.Table.Columns.Contains(pEducation.EPCountry) Then
                    If dr(pEducation.EPCountry) IsNot DBNull.Value Then
                        pupil.Country = dr(pEducation.EPCountry).ToString.Trim(" ")
                    End If
                Else
                    sb.Append(String.Format("Pupil country could not be imported - Field: {0} could not be found. {1}", pEducation.EPCountry, vbNewLine))
                End If
            End If

            If pEducation.EPCounty <> "" Then
                If dr.Table.Columns.Contains(pEducation.EPCounty) Then
                    If dr(pEducation.EPCounty) IsNot DBNull.Value Then
                        pupil.County = dr(pEducation.EPCounty).ToString.Trim(" ")
                    End If
                Else
                    sb.Append(String.Format("Pupil County could not be imported - Field: {0} could not be found. {1}", pEducation.EPCounty, vbNewLine))
                End If
            End If

            If pEducation.EPDOB <> "" Then
                If dr.Table.Columns.Contains(pEducation.EPDOB) Then
                    If dr(pEducation.EPDOB) IsNot DBNull.Value Then
                        ' DOB takes the cell as it stands, with no trimming or parsing, unlike the
                        ' text fields.
                        pupil.DOB = dr(pEducation.EPDOB)
                    End If
                Else
                    sb.Append(String.Format("Pupil DOB could not be imported - Field: {0} could not be found. {1}", pEducation.EPDOB, vbNewLine))
                End If
            End If

            If pEducation.EPEthnicGroup <> "" Then
                If dr.Table.Columns.Contains(pEducation.EPEthnicGroup) Then
                    If Not dr(pEducation.EPEthnicGroup) Is DBNull.Value Then
                        ' The ethnic group column may hold a text code or a Guid. Text goes to
                        ' EthnicGroupCode for the lookup further down, a Guid goes straight to
                        ' EthnicGroup, and any other type leaves both at their defaults.
                        If dr(pEducation.EPEthnicGroup).GetType Is GetType(String) Then
                            pupil.EthnicGroupCode = dr(pEducation.EPEthnicGroup)
                        ElseIf dr(pEducation.EPEthnicGroup).GetType Is GetType(Guid) Then
                            pupil.EthnicGroup = If(dr(pEducation.EPEthnicGroup), Nothing)
                        End If
                    End If
                Else
                    sb.Append(String.Format("Pupil Ethnic Group could not be imported - Field: {0} could not be found. {1}", pEducation.EPEthnicGroup, vbNewLine))
                End If
            End If

            If pEducation.EPFirstName <> "" Then
                If dr.Table.Columns.Contains(pEducation.EPFirstName) Then
                    If dr(pEducation.EPFirstName) IsNot DBNull.Value Then
                        pupil.FirstName = dr(pEducation.EPFirstName).ToString.Trim(" ")
                    End If
                Else
                    sb.Append(String.Format("Pupil First Name could not be imported - Field: {0} could not be found. {1}", pEducation.EPFirstName, vbNewLine))
                End If
            End If

            If pEducation.EPGender <> "" Then
                If dr.Table.Columns.Contains(pEducation.EPGender) Then
                    If dr(pEducation.EPGender) IsNot DBNull.Value Then
                        pupil.Gender = dr(pEducation.EPGender).ToString.Trim(" ")
                    End If
                Else
                    sb.Append(String.Format("Pupil Gender could not be imported - Field: {0} could not be found. {1}", pEducation.EPGender, vbNewLine))
                End If
            End If

            If pEducation.EPLastName <> "" Then
                If dr.Table.Columns.Contains(pEducation.EPLastName) Then
                    If dr(pEducation.EPLastName) IsNot DBNull.Value Then
                        pupil.LastName = dr(pEducation.EPLastName).ToString.Trim(" ")
                    End If
                Else
                    sb.Append(String.Format("Pupil Last Name could not be imported - Field: {0} could not be found. {1}", pEducation.EPLastName, vbNewLine))
                End If
            End If

            If pEducation.EPMiddleName <> "" Then
                If dr.Table.Columns.Contains(pEducation.EPMiddleName) Then
                    If dr(pEducation.EPMiddleName) IsNot DBNull.Value Then
                        pupil.MiddleName = dr(pEducation.EPMiddleName).ToString.Trim(" ")
                    End If
                Else
                    sb.Append(String.Format("Pupil Middle Name could not be imported - Field: {0} could not be found. {1}", pEducation.EPMiddleName, vbNewLine))
                End If
            End If

            If pEducation.EPParentBusinessTelNo <> "" Then
                If dr.Table.Columns.Contains(pEducation.EPParentBusinessTelNo) Then
                    If dr(pEducation.EPParentBusinessTelNo) IsNot DBNull.Value Then
                        pupil.ParentBusinessTelNo = dr(pEducation.EPParentBusinessTelNo).ToString.Trim(" ")
                    End If
                Else
                    sb.Append(String.Format("Parent Business TelNo could not be imported - Field: {0} could not be found. {1}", pEducation.EPParentBusinessTelNo, vbNewLine))
                End If
            End If
            If pEducation.EPParentEmailAddress <> "" Then
                If dr.Table.Columns.Contains(pEducation.EPParentEmailAddress) Then
                    If dr(pEducation.EPParentEmailAddress) IsNot DBNull.Value Then
                        pupil.ParentEmailAddress = dr(pEducation.EPParentEmailAddress).ToString.Trim(" ")
                    End If
                Else
                    sb.Append(String.Format("Parent Email Address could not be imported - Field: {0} could not be found. {1}", pEducation.EPParentEmailAddress, vbNewLine))
                End If
            End If

            If pEducation.EPParentFirstName <> "" Then
                If dr.Table.Columns.Contains(pEducation.EPParentFirstName) Then
                    If dr(pEducation.EPParentFirstName) IsNot DBNull.Value Then
                        pupil.ParentFirstName = dr(pEducation.EPParentFirstName).ToString.Trim(" ")
                    End If
                Else
                    sb.Append(String.Format("Parent First Name could not be imported - Field: {0} could not be found. {1}", pEducation.EPParentFirstName, vbNewLine))
                End If
            End If

            If pEducation.EPParentHomeTelNo <> "" Then
                If dr.Table.Columns.Contains(pEducation.EPParentHomeTelNo) Then
                    If dr(pEducation.EPParentHomeTelNo) IsNot DBNull.Value Then
                        pupil.ParentHomeTelNo = dr(pEducation.EPParentHomeTelNo).ToString.Trim(" ")
                    End If
                Else
                    sb.Append(String.Format("Parent Home TelNo could not be imported - Field: {0} could not be found. {1}", pEducation.EPParentHomeTelNo, vbNewLine))
                End If
            End If

            If pEducation.EPParentLastName <> "" Then
                If dr.Table.Columns.Contains(pEducation.EPParentLastName) Then
                    If dr(pEducation.EPParentLastName) IsNot DBNull.Value Then
                        pupil.ParentLastName = dr(pEducation.EPParentLastName).ToString.Trim(" ")
                    End If
                Else
                    sb.Append(String.Format("Parent Last Name could not be imported - Field: {0} could not be found. {1}", pEducation.EPParentLastName, vbNewLine))
                End If
            End If

            If pEducation.EPParentMiddleName <> "" Then
                If dr.Table.Columns.Contains(pEducation.EPParentMiddleName) Then
                    If dr(pEducation.EPParentMiddleName) IsNot DBNull.Value Then
                        pupil.ParentMiddleName = dr(pEducation.EPParentMiddleName).ToString.Trim(" ")
                    End If
                Else
                    sb.Append(String.Format("Parent Middle Name could not be imported - Field: {0} could not be found. {1}", pEducation.EPParentMiddleName, vbNewLine))
                End If
            End If

            If pEducation.EPParentMobileTelNo <> "" Then
                If dr.Table.Columns.Contains(pEducation.EPParentMobileTelNo) Then
                    If dr(pEducation.EPParentMobileTelNo) IsNot DBNull.Value Then
                        pupil.ParentMobileTelNo = dr(pEducation.EPParentMobileTelNo).ToString.Trim(" ")
                    End If
                Else
                    sb.Append(String.Format("Parent Mobile TelNo could not be imported - Field: {0} could not be found. {1}", pEducation.EPParentMobileTelNo, vbNewLine))
                End If
            End If

            If pEducation.EPParentTitle <> "" Then
                If dr.Table.Columns.Contains(pEducation.EPParentTitle) Then
                    If dr(pEducation.EPParentTitle) IsNot DBNull.Value Then
                        pupil.ParentTitle = dr(pEducation.EPParentTitle).ToString.Trim(" ")
                    End If
                Else
                    sb.Append(String.Format("Parent Title could not be imported - Field: {0} could not be found. {1}", pEducation.EPParentTitle, vbNewLine))
                End If
            End If

            If pEducation.EPPostCode <> "" Then
                If dr.Table.Columns.Contains(pEducation.EPPostCode) Then
                    If dr(pEducation.EPPostCode) IsNot DBNull.Value Then
                        pupil.PostCode = dr(pEducation.EPPostCode).ToString.Trim(" ")
                    End If
                Else
                    sb.Append(String.Format("Pupil Post Code could not be imported - Field: {0} could not be found. {1}", pEducation.EPPostCode, vbNewLine))
                End If
            End If

            If pEducation.EPSEN <> "" Then
                If dr.Table.Columns.Contains(pEducation.EPSEN) Then
                    If dr(pEducation.EPSEN) IsNot DBNull.Value Then
                        pupil.SEN = dr(pEducation.EPSEN).ToString.Trim(" ")
                    End If
                Else
                    sb.Append(String.Format("Pupil SEN could not be imported - Field: {0} could not be found. {1}", pEducation.EPSEN, vbNewLine))
                End If
            End If

            If pEducation.EPTown <> "" Then
                If dr.Table.Columns.Contains(pEducation.EPTown) Then
                    If dr(pEducation.EPTown) IsNot DBNull.Value Then
                        pupil.Town = dr(pEducation.EPTown).ToString.Trim(" ")
                    End If
                Else
                    sb.Append(String.Format("Pupil Town could not be imported - Field: {0} could not be found. {1}", pEducation.EPTown, vbNewLine))
                End If
            End If

            If pEducation.EPUPN <> "" Then
                If dr.Table.Columns.Contains(pEducation.EPUPN) Then
                    If dr(pEducation.EPUPN) IsNot DBNull.Value Then
                        pupil.UPN = dr(pEducation.EPUPN).ToString.Trim(" ")
                    End If
                Else
                    sb.Append(String.Format("Pupil UPN could not be imported - Field: {0} could not be found. {1}", pEducation.EPUPN, vbNewLine))
                End If
            End If

            If pEducation.EPLookedAfterChild <> "" Then
                If dr.Table.Columns.Contains(pEducation.EPLookedAfterChild) Then
                    If dr(pEducation.EPLookedAfterChild) IsNot DBNull.Value Then
                        ' Only a value equal to 1, or a boolean true, counts as looked after. A value that cannot be
                        ' compared with a number, such as a letter, raises an exception, and the
                        ' whole pupil then fails through the Catch.
                        If dr(pEducation.EPLookedAfterChild) = 1 OrElse (TypeOf dr(pEducation.EPLookedAfterChild) Is Boolean AndAlso CBool(dr(pEducation.EPLookedAfterChild))) Then
                            pupil.LookedAfterChild = True
                        Else
                            pupil.LookedAfterChild = False
                        End If
                    End If
                Else
                    sb.Append(String.Format("Pupil Looked After Child could not be imported - Field: {0} could not be found. {1}", pEducation.EPLookedAfterChild, vbNewLine))
                End If
            End If

            If pEducation.EPFreeSchoolMeals <> "" Then
                If dr.Table.Columns.Contains(pEducation.EPFreeSchoolMeals) Then
                    If dr(pEducation.EPFreeSchoolMeals) IsNot DBNull.Value Then
                        ' Any value other than 0 counts as free school meals, whereas
                        ' LookedAfterChild needs exactly 1: a value of 2 sets FreeSchoolMeals True
                        ' but LookedAfterChild False. Text that cannot be read as a number raises
                        ' an error and sends the pupil to the Catch.
                        If dr(pEducation.EPFreeSchoolMeals) = 0 Then
                            pupil.FreeSchoolMeals = False
                        Else
                            pupil.FreeSchoolMeals = True
                        End If
                    End If
                Else
                    sb.Append(String.Format("Pupil Free School Meals could not be imported - Field: {0} could not be found. {1}", pEducation.EPFreeSchoolMeals, vbNewLine))
                End If
            End If

            'Convert gender to single letter stored in database.....
            If pupil.Gender <> "" Then
                ' Gender is compared with the parameter record's EPMale value. Only a match
                ' becomes M; every other value, such as "Unknown" or an empty one, becomes F.
                If pupil.Gender = ParameterEducation.tblParameterEducation(ConnectionKey).EPMale Then
                    pupil.Gender = "M"
                Else
                    pupil.Gender = "F"
                End If
            Else
                pupil.Gender = "F"
            End If

            'If no Ethnic group get the code from EMS Ethnic group
            If pupil.EthnicGroup <> Nothing Then
                pupil.EthnicGroupCode = ""
            Else
                Dim EthnicGroupID As Guid? = Nothing
                Using EthnicGroupDac As New EthnicGroup(ConnectionKey)
                    EthnicGroupID = EthnicGroupDac.GetEthnicGroupFromEMSCode(pupil.EthnicGroupCode)
                End Using

                If EthnicGroupID IsNot Nothing Then
                    pupil.EthnicGroup = EthnicGroupID
                End If
            End If

            If pEducation.EPCurrentSchoolDFENo <> "" Then
                If dr.Table.Columns.Contains(pEducation.EPCurrentSchoolDFENo) Then
                    If dr(pEducation.EPCurrentSchoolDFENo) IsNot DBNull.Value Then
                        ' The DfES number is taken as it stands, without trimming.
                        pupil.currentSchoolDfesNo = dr(pEducation.EPCurrentSchoolDFENo)
                    End If
                Else
                    sb.Append(String.Format("Current School DFES No could not be imported - Field: {0} could not be found. {1}", pEducation.EPCurrentSchoolDFENo, vbNewLine))
                End If
            End If

            If pEducation.EPCurrentSchoolStartDate <> "" Then
                If dr.Table.Columns.Contains(pEducation.EPCurrentSchoolStartDate) Then
                    If dr(pEducation.EPCurrentSchoolStartDate) IsNot DBNull.Value Then
                        ' TryParse reads the cell's text form. A value that does not parse adds no
                        ' message, so the pupil can still be returned.
                        Date.TryParse(dr(pEducation.EPCurrentSchoolStartDate), pupil.CurrentSchoolStartDate)
                    End If
                Else
                    sb.Append(String.Format("Current School Start Date could not be imported - Field: {0} could not be found. {1}", pEducation.EPCurrentSchoolStartDate, vbNewLine))
                End If
            End If

        Catch ex As Exception
            ' The format puts a line break before and after the exception message. Messages
            ' gathered before the failure stay ahead of it in ErrMsg.
            sb.Append(String.Format("There was a problem importing the pupil data: {1} {0} {1}", ex.Message, vbNewLine))
            ErrMsg = sb.ToString
            Return Nothing
        End Try

        ' Any message, even one for a single missing column, discards the whole pupil: the caller
        ' gets Nothing, and ErrMsg lists every problem found. ErrMsg is left unchanged on success.
        If sb.Length > 0 Then
            'return the errors
            ErrMsg = sb.ToString
            Return Nothing
        Else
            Return pupil
        End If

    End Function

    ''' <summary>
    ''' Works out a school year from a date of birth. startYear holds StartAcademicYearMonth, a
    ''' month number. Today and the birth date are each moved into the academic year they fall in by
    ''' taking one off the year when their month comes before that start month. The difference minus
    ''' 5 is the school year, held between 0 and 14.
    ''' </summary>
    Public Function GetSchoolYear(ByVal ConnectionKey As ConnectionContext, ByVal DOB As Date) As Short

        Dim startYear As Integer = ParameterEducation.tblParameterEducation(ConnectionKey).StartAcademicYearMonth
        Dim nowYear As Integer = Date.Now.Year
        Dim doByear As Integer = DOB.Year

        If Date.Now.Month < startYear Then nowYear = nowYear - 1
        If DOB.Month < startYear Then doByear = doByear - 1

        ' Example with start month 9: today in month 3 of year N counts as N-1, and a birth in
        ' month 10 of year N-9 stays N-9, so (N-1) - (N-9) - 5 = 3.
        Dim currentSchoolYear As Integer = nowYear - doByear - 5

        ' Results below 1 become 0 and results above 13 become 14, so 0 and 14 catch everything
        ' outside the range, while 1 to 13 pass through unchanged.
        If currentSchoolYear < 1 Then
            currentSchoolYear = 0
        ElseIf currentSchoolYear > 13 Then
            currentSchoolYear = 14
        End If

        ' The Integer is narrowed to Short on return, which always fits after the clamp.
        Return currentSchoolYear

    End Function

End Module
End Namespace
