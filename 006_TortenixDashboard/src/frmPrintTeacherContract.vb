' A print form for teacher contract reports: the user either picks one teacher or leaves the box
' clear and chooses a contract-staff option, then sets a period or ad hoc date range.
' DefineReports turns these choices into the parameters for the rptx_TeacherContract stored
' procedure and the report's run-time fields. PrintFromRecordCard and RecordCardDisplay preset a
' teacher before the form is shown.
Imports Tortenix.CoreV4
Imports System.ServiceModel

Public Class frmPrintTeacherContract
    Inherits frmPrintBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintTeacherContract"
    End Sub


  Public Sub New()
    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.

        ComboLookup.LookupTeacher(cbxTeacher)

        TortenixProvisionType1.Display(False)
        TortenixProvisionType1.AdhocDateRangeRequired = True

  End Sub
  ''' <summary>
  ''' Passes the function key and an empty list to the delegate, which fills the list; only if it
  ''' returns True is the first item taken as the teacher, and the choice is locked so it cannot be
  ''' changed or cleared.
  ''' </summary>
  Public Overrides Sub PrintFromRecordCard(ByVal FunctionKey As String, ByVal dGetReportParameters As [Delegate])
    Dim FunctionParameters As New List(Of Object)
    If CBool(dGetReportParameters.DynamicInvoke(FunctionKey, FunctionParameters)) Then
      Me.Show()
      cbxTeacher.Value = FunctionParameters(0)
      chkTeacher.Checked = True
      cbxTeacher.ReadOnly = True
      chkTeacher.Enabled = False
    End If
  End Sub
    Private Sub chkTeacher_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTeacher.CheckedChanged
        ' When one teacher is chosen, the contract-staff option is forced to 9 and hidden, so
        ' @ContractStaff is always 9 for a single-teacher report.
        If chkTeacher.Checked Then
            cbxTeacher.Visible = True
            optContractStaff.Value = 9
            optContractStaff.Visible = False
        Else
            cbxTeacher.Visible = False
            optContractStaff.Visible = True
        End If

    End Sub
    Protected Overrides Sub DefineReports()

    ' On this error Reports is neither cleared nor refilled, so it keeps whatever it held before.
    If chkTeacher.Checked AndAlso cbxTeacher.Value Is Nothing Then
      CoreFunctions.ShowErrorMessage("Please select a teacher", "Print Teacher Contract")
    Else
      Me.Reports.Clear()

      Dim r As New Report(System.Reflection.Assembly.GetExecutingAssembly, "TeacherContract")

      If chkTeacher.Checked Then
                r.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", cbxTeacher.Value)
            Else
                r.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", System.Guid.Empty)
            End If

            ' Period type "T" uses the provision period dates and any other type uses the ad hoc
            ' dates; the same pair feeds both the SQL parameters and the Start and Finish fields.
            If TortenixProvisionType1.ProvisionPeriodType = "T" Then
                r.ReportSQLCommand.Parameters.AddWithValue("@FromDate", TortenixProvisionType1.ProvisionPeriodFromDate)
                r.ReportSQLCommand.Parameters.AddWithValue("@ToDate", TortenixProvisionType1.ProvisionPeriodToDate)
        r.RunTimeLocalFields.Add("StartDate", Format(TortenixProvisionType1.ProvisionPeriodFromDate, "Medium Date"))
        r.RunTimeLocalFields.Add("FinishDate", Format(TortenixProvisionType1.ProvisionPeriodToDate, "Medium Date"))
      Else
        r.ReportSQLCommand.Parameters.AddWithValue("@FromDate", TortenixProvisionType1.AdhocFromDate)
        r.ReportSQLCommand.Parameters.AddWithValue("@ToDate", TortenixProvisionType1.AdhocToDate)
        r.RunTimeLocalFields.Add("StartDate", Format(TortenixProvisionType1.AdhocFromDate, "Medium Date"))
                r.RunTimeLocalFields.Add("FinishDate", Format(TortenixProvisionType1.AdhocToDate, "Medium Date"))
            End If

            r.ReportSQLCommand.Parameters.AddWithValue("@ContractStaff", optContractStaff.Value)
            r.ReportSQLCommand.Parameters.AddWithValue("@ProvisionType", TortenixProvisionType1.ProvisionType)

            r.ReportSQLCommand.CommandText = "rptx_TeacherContract"
      r.ReportSQLCommand.CommandType = CommandType.StoredProcedure

      r.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
      ' Type "U" gives a title with only the year; any other type adds "/" and the period
      ' description.
      If TortenixProvisionType1.ProvisionPeriodType = "U" Then
        r.RunTimeLocalFields.Add("__ReportTitle", String.Format("Teacher Contract For Academic Year {0}", TortenixProvisionType1.PeriodYear))
      Else
        r.RunTimeLocalFields.Add("__ReportTitle", String.Format("Teacher Contract For Academic Year {0}/{1}", TortenixProvisionType1.PeriodYear, TortenixProvisionType1.ProvisionPeriodDsc))
      End If
      ' Each flag is read through a separate lookup on the current connection key.
      r.RunTimeLocalFields.Add("UseBreaks", ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseBreaks)
        r.RunTimeLocalFields.Add("UseTravel", ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseTravel)
        r.RunTimeLocalFields.Add("UseTravelMileage", ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseTravelMileage)

        Reports.Add(r)

    End If

  End Sub

  Private Sub frmPrintTimeSheets_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    InitialiseFunction()
  End Sub

  ''' <summary>
  ''' Ticking the box runs chkTeacher_CheckedChanged if its state changes, which shows the teacher
  ''' combo. Unlike PrintFromRecordCard, the teacher is not locked and the form opens modally.
  ''' </summary>
  Public Sub RecordCardDisplay(ByVal FunctionListID As Integer, ByVal dr As DataRow)
    cbxTeacher.Value = dr.Item("TeacherID")
    chkTeacher.Checked = True
    Me.ShowDialog()
  End Sub

End Class
