' Formats invoices as fixed-width text records for two external ledger layouts. The Guernsey
' routine writes straight to a StreamWriter. It writes an "H" header, then for each invoice line,
' in line-number order, an "I" item record and a "T" text record. It also adds to class-level
' invoice, line and value counters that persist across calls. The Cyleno routine returns a list of
' strings instead: a "1" header first, then each line's "2" record and its wrapped "3" text
' records. The header is built last, because its order number depends on departments found while
' scanning the lines.
Imports System.IO
Imports System.Text
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Common
Imports Tortenix.DataObject
Imports Tortenix.DataObject.ExternalSync
Imports Tortenix.DataObject.Insight
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject
Imports Tortenix.Manager.DataProxy
Imports Zendevio.Models.Directory
Imports Zendevio.Models.Education
Imports Zendevio.Models.Education.Client
Imports Zendevio.Models.Files
Imports Zendevio.Models.Sales

Partial Public Class ExternalSync
	Inherits Tortenix.CoreV4.DashboardWCFClientBase(Of Tortenix.IDataAccess.IExternalSync)


#Region "Class Level Variables"

#End Region

#Region "Guernsey Export"

	Private Sub GuernseyWriteInvoice(sw As StreamWriter, dtoInvoice As dtoInvoice)

		' This GUID selects which integer user field on the payer's record supplies the 10-column
		' identifier in the header.
		Dim TAOGuid As Guid = Guid.Parse("6FBBB3A0-A867-47A6-AFE5-AE9685BDE5C8")

		' These totals grow with every call and are never reset in this method.
		m_GuernseyNoOfInvoices += 1
		m_GuernseyTotalValue += dtoInvoice.TransValue

		'Write the invoice Header
		Dim InvoiceRef As String = New String(dtoInvoice.InvoiceNo.ToString()).PadRight(12)
		Dim line As New StringBuilder
		line.Append("H")
		line.Append(InvoiceRef)
		Dim UpnData As New wrapUserData
		Using oUserData As New UserData(Common.ConnectionKey)
			' The payer contact looked up is dtoInvoice.dtoDebtor.Debtor; the UserData object is
			' disposed straight after this single read.
			UpnData = oUserData.GetUserData("PupilPayerIndividual", dtoInvoice.dtoDebtor.Debtor)
		End Using
		' First throws InvalidOperationException when the payer has no value for the field. That
		' happens after the counters were incremented but before anything is written for this
		' invoice.
		Dim UpnDatas = UpnData.tblUserDataInts.Where(Function(m As tblUserDataInt) m.UserField = TAOGuid).Select(Function(m As tblUserDataInt) New String(m.UserData.ToString())).First
		line.Append(New String(UpnDatas.ToString()).PadRight(10))
		' The sign picks the code: zero or positive gives "Z01", negative gives "Z31"; for
		' example, TransValue -12.50 gives "Z31".
		line.Append(New String(IIf(dtoInvoice.TransValue >= 0, "Z01", "Z31")).PadRight(4))
		line.Append(New String("1000").PadRight(4))
		line.Append(New String("10").PadRight(2))
		line.Append(New String("ED").PadRight(2))
		line.Append(New String("ED3").PadRight(4))
		line.Append(New String(String.Empty).PadRight(35))
		' Only negative invoices fill this 3-column field with "Z07"; the others leave it blank.
		line.Append(New String(IIf(dtoInvoice.TransValue >= 0, String.Empty, "Z07")).PadRight(3))
		line.Append(New String(String.Empty).PadRight(12))
		line.Append(New String(String.Empty).PadRight(8))
		line.Append(New String(String.Empty).PadRight(4))
		' With no field overflowing, the header is 101 characters: 1+12+10+4+4+2+2+4+35+3+12+8+4.
		sw.WriteLine(line.ToString)

		'Loop thru the invoice lines
		For Each dtoInvoiceLine In dtoInvoice.dtoInvoiceLineList.OrderBy(Function(o) (o.TransLineNo))

			m_GuernseyNoOfInvoiceLines += 1

			'Write the Transaction Line
			Dim line1 As New StringBuilder
			' InvoiceRef plus this 3-column line number ties each "I" record to its following "T"
			' record.
			Dim TransLineNo As String = New String(dtoInvoiceLine.TransLineNo.ToString()).PadRight(3)
			line1.Append("I")
			line1.Append(InvoiceRef)
			line1.Append(TransLineNo)
			' The ledger short description is padded to 10 but not truncated.
			line1.Append(New String(GetLedgerCode(dtoInvoiceLine.LedgerCodeID).LedgerCodeShortDsc).PadRight(10))
			line1.Append(New String("1").PadRight(13))
			line1.Append(New String(String.Empty).PadRight(40))
			' Unlike the Cyleno format, the goods value keeps its sign. The decimal separator
			' follows the current culture.
			line1.Append(String.Format("{0:0.00}", dtoInvoiceLine.GoodsValue).PadRight(11))
			line1.Append(New String(String.Empty).PadRight(10))
			line1.Append(New String(String.Empty).PadRight(24))
			line1.Append(New String(String.Empty).PadRight(10))
			' The item record is 134 characters when no field overflows.
			sw.WriteLine(line1.ToString)

			'Write the Description Line
			Dim line2 As New StringBuilder
			line2.Append("T")
			line2.Append(InvoiceRef)
			line2.Append(TransLineNo)
			line2.Append(New String("1").PadRight(2))
			' Truncating to 132 and then padding to 132 keeps the narrative field fixed, so each
			' "T" record is 150 characters.
			line2.Append(New String(Truncate(dtoInvoiceLine.Narrative, 132)).PadRight(132))
			sw.WriteLine(line2.ToString)

		Next

	End Sub
#End Region


	''' <summary>
	''' Builds one Cyleno invoice as a header record ("1") followed by a "2" transaction record
	''' and "3" text records for each line. Nothing is written to disk here.
	''' </summary>
	Private Function CylenoWriteInvoice(dtoInvoice As dtoInvoice, isPayerInvoice As Boolean) As List(Of String)

		Dim sb As New StringBuilder
		Dim cOrderDsc As String = ""
		Dim cServiceDsc As String = ""
		Dim cSchoolDsc As String = ""
		Dim cDepartmentDsc As String = ""
		Dim cSchoolRunDsc As String = ""
		Dim cWorkPackageDsc As String = ""
		Dim cAdjustmentDsc As String = ""
		' Collects every line's "2" and "3" records; the "1" header is placed in front of them at
		' the end.
		Dim OrderDetailsPerInvoice As New List(Of String)

		'Loop thru the invoice lines
		For Each dtoInvoiceLine In dtoInvoice.dtoInvoiceLineList.OrderBy(Function(o) (o.TransLineNo)).ToList

			'Write the Transaction Line
			sb = New StringBuilder
			sb.Append("2")
			sb.Append("1000")
			' Line records carry the opposite sign to the header: a negative line value writes "+
			' ", anything else "- ".
			If dtoInvoiceLine.LineValue < 0 Then
				sb.Append("+ ")
			Else
				sb.Append("- ")
			End If
			sb.Append(Space(8))
			sb.Append(Space(8))
			sb.Append(Space(16))
			sb.Append(Space(25))
			sb.Append("724000" & Space(11))
			sb.Append(Space(24))
			Dim Description As String = GetLedgerCode(dtoInvoiceLine.LedgerCodeID).LedgerCodeShortDsc
			' Appending spaces and then taking Mid to 24 pads short text and cuts long text, so
			' the field is always exactly 24 columns.
			sb.Append(Mid(Description & Space(24), 1, 24))
			sb.Append(Space(24))
			sb.Append(Space(24))
			sb.Append(Space(50))

			' Only the absolute value is written, because the sign is already carried earlier in
			' the record; -7.5 becomes "7.50" in 14 columns.
			sb.Append(Mid(Format(Math.Abs(dtoInvoiceLine.LineValue), "0.00") & Space(14), 1, 14))
			sb.Append("AS")
			sb.Append(Mid(Format(Math.Abs(dtoInvoiceLine.VATValue), "0.00") & Space(14), 1, 14))
			OrderDetailsPerInvoice.Add(sb.ToString)

			Dim TextDetails As New List(Of String)

			Dim PupilName As String = ""
			If dtoInvoiceLine.dtoPupil IsNot Nothing Then PupilName = dtoInvoiceLine.dtoPupil.FullName

			Dim PupilDuration As Integer = 0
			Dim PupilDurationDsc As String = ""
			Dim ActivityDsc As String = ""
			Dim TeacherName As String = ""
			' The department candidates persist across lines. cServiceDsc is overwritten by later
			' non-payer lines of types 1, 4, 6 and 7, while every other candidate keeps the first
			' value found.
			Select Case dtoInvoiceLine.SourceType

				Case 1 ' PupilTuition

					' Payer invoices trace the billing period to its rate, its tuition and the
					' tuition's latest activity plan. Other invoices use the debtor contact and
					' the line narrative instead.
					If isPayerInvoice Then
						Using oPupilTuition As New PupilTuition(Common.ConnectionKey)
							TeacherName = oPupilTuition.GetTeacherNameFromPupilBillingPeriod(dtoInvoiceLine.SourceId)

							'Get the Duration for the Activity
							Dim pupilBillingPeriod As tblPupilBillingPeriod = oPupilTuition.GetPupilBillingPeriod(dtoInvoiceLine.SourceId)
							Dim ActivityRate As Guid = pupilBillingPeriod.ActivityRate
							Using oActivityRate As New ActivityRate(Common.ConnectionKey)
								PupilDuration = oActivityRate.GetActivityRate(ActivityRate).PupilDuration
							End Using
							Dim PupilTuition As tblPupilTuition = oPupilTuition.GetPupilTuition(pupilBillingPeriod.PupilTuitionID)
							' The detail with the latest StartDate supplies the plan; if the
							' tuition has no details, FirstOrDefault returns Nothing and reading
							' ActivityPlan throws.
							Dim ActivityPlanId As Guid = PupilTuition.tblPupilTuitionDetails.OrderByDescending(Function(o) (o.StartDate)).FirstOrDefault.ActivityPlan
							Using oSchedule As New Schedule(Common.ConnectionKey)
								Dim ActivityPlan As tblActivityPlan = oSchedule.GetActivityPlan(ActivityPlanId)

								Dim Activity As Guid = ActivityPlan.Activity
								Using oActivity As New Activity(Common.ConnectionKey)
									ActivityDsc = oActivity.GetActivityDsc(Activity)
								End Using

								If cServiceDsc = "" Then
									'Get the Department from the Venue
									Dim VenueContactID As Guid = ActivityPlan.VenueContactID.Value
									' The centre lookup is tried first; the school is consulted
									' only when no centre matches and no school department is
									' known yet.
									Dim Centre As dtoCentreLookup = GetCentre(VenueContactID)
									If Centre IsNot Nothing Then
										cServiceDsc = Centre.DepartmentDsc
									Else
										If cSchoolDsc = "" Then
											Dim School As dtoSchoolLookup = GetSchool(VenueContactID)
											If School IsNot Nothing Then cSchoolDsc = School.DepartmentDsc
										End If

									End If
								End If
							End Using
						End Using

					Else

						Dim ContactId As Guid = dtoInvoice.dtoDebtor.Debtor
						Dim Centre As dtoCentreLookup = GetCentre(ContactId)
						If Centre IsNot Nothing Then
							cServiceDsc = Centre.DepartmentDsc
						Else
							If cSchoolDsc = "" Then
								Dim School As dtoSchoolLookup = GetSchool(ContactId)
								If School IsNot Nothing Then cSchoolDsc = School.DepartmentDsc
							End If

						End If
						ActivityDsc = dtoInvoiceLine.Narrative
					End If

				Case 2 ' Group

					Using oGroup As New Group(ConnectionKey)
						Dim GroupId As Guid = oGroup.GetGroupMember(dtoInvoiceLine.SourceId).GroupId
						Dim Group As tblGroup = oGroup.GetGroup(GroupId)
						ActivityDsc = Group.tblContact.ContactName
						If cDepartmentDsc = "" Then cDepartmentDsc = GetDepartment(Group.Department).DepartmentDsc
					End Using


				Case 3 ' Resource/Hire

					Using oResourceHireLoan As New ResourceHireLoan(Common.ConnectionKey)
						Dim ResourceHire As dtoResourceHireLoanRequirement = oResourceHireLoan.GetResourceHireLoanRequirement(dtoInvoiceLine.SourceId)
						' With no resource type set, ActivityDsc stays empty for this line.
						If ResourceHire.ResourceType.HasValue Then
							Using ResourceType As New ResourceType(Common.ConnectionKey)
								ActivityDsc = ResourceType.GetResourceType(ResourceHire.ResourceType.Value).ResourceTypeDsc
							End Using
						End If
					End Using

				Case 4 ' Service

					Dim ContactId As Guid = dtoInvoice.dtoDebtor.Debtor
					Dim Centre As dtoCentreLookup = GetCentre(ContactId)
					If Centre IsNot Nothing Then
						cServiceDsc = Centre.DepartmentDsc
					Else
						If cSchoolDsc = "" Then
							Dim School As dtoSchoolLookup = GetSchool(ContactId)
							If School IsNot Nothing Then cSchoolDsc = School.DepartmentDsc
						End If
					End If

				Case 6 ' SchoolRun

					Dim ContactId As Guid = dtoInvoice.dtoDebtor.Debtor
					Dim Centre As dtoCentreLookup = GetCentre(ContactId)
					If Centre IsNot Nothing Then
						cServiceDsc = Centre.DepartmentDsc
					Else
						If cSchoolDsc = "" Then
							Dim School As dtoSchoolLookup = GetSchool(ContactId)
							If School IsNot Nothing Then cSchoolDsc = School.DepartmentDsc
						End If
					End If

				Case 7 ' Hire

					Dim ContactId As Guid = dtoInvoice.dtoDebtor.Debtor
					Dim Centre As dtoCentreLookup = GetCentre(ContactId)
					If Centre IsNot Nothing Then
						cServiceDsc = Centre.DepartmentDsc
					Else
						If cSchoolDsc = "" Then
							Dim School As dtoSchoolLookup = GetSchool(ContactId)
							If School IsNot Nothing Then cSchoolDsc = School.DepartmentDsc
						End If
					End If

				Case 8 ' Adjustment

					Dim DepartmentId As Guid = GetAdjustmentDepartmentFromAdjustmentID(dtoInvoiceLine.SourceId)
					If cAdjustmentDsc = "" Then cAdjustmentDsc = GetDepartment(DepartmentId).DepartmentDsc


				Case 10 ' Subscription 
					Using oSubscription As New Subscription(Common.ConnectionKey)
						Dim SubscriptionId As Guid = oSubscription.GetSubscriptionMember(dtoInvoiceLine.SourceId).SubscriptionId
						Dim Subscription As tblSubscription = oSubscription.GetSubscription(SubscriptionId)
						ActivityDsc = Subscription.Name
						If cWorkPackageDsc = "" Then cWorkPackageDsc = GetDepartment(Subscription.Department).DepartmentDsc
					End Using


				Case 12 ' Event 			
					Using oEvent As New Events(Common.ConnectionKey)

						' This case requires the line to have a pupil, because dtoPupil.PupilId is
						' read directly.
						Dim EventsForPupil As List(Of tblEventSchedule) = oEvent.GetEventsForPupil(dtoInvoiceLine.dtoPupil.PupilId)

						Dim EventDelegate As tblEventDelegate = EventsForPupil.SelectMany(Function(o) (o.tblEventDelegates)).Where(Function(o) (dtoInvoiceLine.SourceId = o.EventDelegate)).FirstOrDefault
						' If no delegate matches SourceId, EventDelegate is Nothing and this
						' lambda throws.
						Dim Event1 As tblEventSchedule = EventsForPupil.Where(Function(o) o.EventSchedule = EventDelegate.EventSchedule).FirstOrDefault
						ActivityDsc = Event1.EventTitle
						If cSchoolRunDsc = "" Then
							Dim Venue As dtoCentreLookup = GetCentre(Event1.VenueID)
							If Venue IsNot Nothing Then
								cSchoolRunDsc = Venue.DepartmentDsc
							End If

						End If
					End Using

			End Select

			'Build the duration text
			If PupilDuration <> 0 Then
				' For example, a duration of 45 gives "45 mins".
				PupilDurationDsc = PupilDuration.ToString & " mins"
			End If

			Dim Level2defaultvalue As String = ""
			' Type 8 uses the cleaned adjustment narrative and types 4, 6 and 7 the cleaned line
			' narrative. All other types join pupil name, duration, activity and teacher with ",
			' ", starting a new text entry whenever the next part plus its separator would pass 72
			' characters.
			Select Case dtoInvoiceLine.SourceType
				Case 8
					Level2defaultvalue = GetAdjustmentNarrativeFromAdjustmentID(dtoInvoiceLine.SourceId)
					Level2defaultvalue = TextValueClean(Level2defaultvalue)
				Case 4, 6, 7
					Level2defaultvalue = TextValueClean(dtoInvoiceLine.Narrative)
				Case Else
					Level2defaultvalue &= PupilName
					If PupilDurationDsc <> "" Then
						' For example, a 30-character name plus "45 mins" plus 2 makes 39, which
						' is within 72, giving "Name, 45 mins".
						If Level2defaultvalue.Length + PupilDurationDsc.Length + 2 <= 72 Then
							Level2defaultvalue &= If(Level2defaultvalue <> "", ", ", "") & PupilDurationDsc
						Else
							TextDetails.Add(Level2defaultvalue)
							Level2defaultvalue = PupilDurationDsc
						End If
					End If

					If ActivityDsc <> "" Then
						If Level2defaultvalue.Length + ActivityDsc.Length + 2 <= 72 Then
							If Level2defaultvalue <> "" Then Level2defaultvalue &= ", "
							Level2defaultvalue &= ActivityDsc
						Else
							TextDetails.Add(Level2defaultvalue)
							Level2defaultvalue = ActivityDsc
						End If
					End If

					If TeacherName <> "" Then
						If Level2defaultvalue.Length + TeacherName.Length + 2 <= 72 Then
							Level2defaultvalue &= If(Level2defaultvalue <> "", ", ", "") & TeacherName
						Else
							TextDetails.Add(Level2defaultvalue)
							Level2defaultvalue = TeacherName
						End If
					End If
			End Select


			' The last accumulated text is always added, even when empty, so each line yields at
			' least one "3" record.
			TextDetails.Add(Level2defaultvalue)

			For Each TextDetail As String In TextDetails
				' Entries over 50 characters are split at the last space between index 2 and 48,
				' and the space stays on the first piece. With a space at index 40, the record
				' takes characters 0 to 40 and the rest continues from 41. If no space is found,
				' the cut falls after 49 characters.
				Do While TextDetail.Length > 50
					Dim SpaceIndex As Integer = 48
					Do While TextDetail.Chars(SpaceIndex) <> " " AndAlso SpaceIndex > 1
						SpaceIndex -= 1
					Loop
					If SpaceIndex = 1 Then
						SpaceIndex = 48
					End If
					sb = New StringBuilder
					sb.Append("3")
					' Each text record is "3" followed by exactly 72 columns.
					sb.Append(Mid(TextDetail.Substring(0, SpaceIndex + 1) & Space(72), 1, 72))
					OrderDetailsPerInvoice.Add(sb.ToString)
					TextDetail = TextDetail.Substring(SpaceIndex + 1)
				Loop

				sb = New StringBuilder
				sb.Append("3")
				sb.Append(Mid(TextDetail & Space(72), 1, 72))
				OrderDetailsPerInvoice.Add(sb.ToString)

			Next

		Next


		Dim OrderDetails As New List(Of String)
		Dim OrderDetailLine As String

		' The order number combines fixed text with today's local date as yyMMdd; two department
		' characters are appended below.
		Dim OrderNo As String = "Activities" & "  M9X" & "05" & Format(Now, "yyMMdd")

		' Candidates are taken in this fixed priority: service, group department, event venue,
		' school, subscription, then adjustment.
		If cServiceDsc <> "" Then
			cOrderDsc = cServiceDsc
		ElseIf cDepartmentDsc <> "" Then
			cOrderDsc = cDepartmentDsc
		ElseIf cSchoolRunDsc <> "" Then
			cOrderDsc = cSchoolRunDsc
		ElseIf cSchoolDsc <> "" Then
			cOrderDsc = cSchoolDsc
		ElseIf cWorkPackageDsc <> "" Then
			cOrderDsc = cWorkPackageDsc
		ElseIf cAdjustmentDsc <> "" Then
			cOrderDsc = cAdjustmentDsc
		End If

		'Fall back to the default department
		If cOrderDsc = "" Then
			' The department list is cached in a class field, loaded on first need and reused by
			' later invoices.
			If m_dtoDepartmentLookupList Is Nothing Then
				Using oDepartment As New Department(Common.ConnectionKey)
					m_dtoDepartmentLookupList = oDepartment.DepartmentLookup(True)
				End Using
			End If
			' If no description contains "Default", FirstOrDefault returns Nothing and reading
			' DepartmentDsc throws.
			cOrderDsc = m_dtoDepartmentLookupList.Where(Function(o) (o.DepartmentDsc.Contains("Default"))).FirstOrDefault.DepartmentDsc

		End If

		' Substring throws ArgumentOutOfRangeException when the chosen description is shorter than
		' 2 characters.
		OrderNo &= cOrderDsc.Substring(0, 2)


		sb = New StringBuilder
		sb.Append("1")
		sb.Append("1000")
		' The header sign follows the invoice value directly: negative writes "- ", anything else
		' "+ ".
		If dtoInvoice.TransValue < 0 Then
			sb.Append("- ")
		Else
			sb.Append("+ ")
		End If
		' The transaction date comes first, then today's date, both as ddMMyyyy.
		sb.Append(Format(dtoInvoice.TransDate, "ddMMyyyy"))
		sb.Append(Format(Date.Today, "ddMMyyyy"))
		sb.Append(Mid(dtoInvoice.InvoiceNo & Space(16), 1, 16)) 'Invoice number
		sb.Append(Mid(OrderNo & Space(25), 1, 25)) 'Order number
		sb.Append(Mid(dtoInvoice.dtoDebtor.AccountNo & Space(17), 1, 17)) 'Customer account number
		sb.Append(Space(96))
		sb.Append(Mid(dtoInvoice.InvoiceHeading & Space(50), 1, 50)) 'Invoice heading
		sb.Append(Mid(Format(Math.Abs(dtoInvoice.TransValue), "0.00") & Space(14), 1, 14)) 'Invoice value
		sb.Append(Space(2))

		' VAT is summed from the lines rather than read from the invoice, and its absolute value
		' is written.
		Dim totalvat As Decimal = dtoInvoice.dtoInvoiceLineList.Sum(Function(o) (o.VATValue))

		sb.Append(Mid(Format(Math.Abs(totalvat), "0.00") & Space(14), 1, 14)) 'Sum of VAT
		sb.Append(Space(16))
		sb.Append(Space(2))
		sb.Append(Space(1))
		sb.Append(Space(279))
		sb.Append(Space(18))
		sb.Append(Space(10))
		sb.Append(Space(4))

		' The header goes first, followed by the line records in the order they were built.
		OrderDetails.Add(sb.ToString)


		For Each OrderDetailLine In OrderDetailsPerInvoice
			OrderDetails.Add(OrderDetailLine)
		Next

		Return OrderDetails

	End Function


End Class   'ExternalSync
