' Builds the SQL for a school extract from the form's filter controls, and prepares the form when
' it is opened from a menu item. GetSQL copies the checkbox, radio, combo, activity list and
' date-range selections into a dtoExtractSchoolParameters object. It passes that object to
' School.GetSchoolExtract and returns only the generated command text. updateLessonDateRangeText
' relabels the date-range picker to match the lessons radio choice. The Display overloads funnel
' into the three-argument version, which stores the menu item and caption and presets the
' output-mode radio before showing the form.
Imports Tortenix.Model.School
Imports Tortenix.Models
Imports Tortenix.DataProxy.Core
Imports Tortenix.DataObject
Imports School


Partial Public Class frmExtractSchools
    Inherits Tortenix.CoreV4.frmBase
    Implements Tortenix.CoreV4.IExtract


#Region "SQL Routine"
    ''' <summary>
    ''' Only builds and returns the query text; nothing here executes it against the data source.
    ''' </summary>
    Private Function GetSQL() As String
        Dim dtoExtactParamaters As New dtoExtractSchoolParameters

        dtoExtactParamaters.IncludeNotes = chkIncludeNotes.Checked
        dtoExtactParamaters.IncludeUserFields = chkIncludeUserFields.Checked
        If rdoSchoolSpecific.Checked Then
            dtoExtactParamaters.SpecificSchool = CType(cbxSchoolSpecific.Value, Guid?)
        End If
        'Area
        If rdoSchoolsAll.Checked AndAlso chkArea.Checked Then
            dtoExtactParamaters.Area = CType(cbxArea.Value, Guid?)
        End If
        'Sector
        If rdoSchoolsAll.Checked AndAlso chkSector.Checked Then
            dtoExtactParamaters.Department = CType(cbxSector.Value, Guid?)
        End If
        'ChargeCategory
        If rdoSchoolsAll.Checked AndAlso chkChargeCategory.Checked Then
            dtoExtactParamaters.ChargeCategory = CType(cbxChargeCategory.Value, Guid?)
        End If

        'School Type
        If rdoSchoolsAll.Checked AndAlso chkSchoolType.Checked Then
            dtoExtactParamaters.SchoolType = CType(cbxSchoolType.Value, Guid?)
        End If

        'IncludeLessons
        If rdoLessons.Checked = True Then
            dtoExtactParamaters.IncludeLessons = True
        ElseIf rdoLessonsNone.Checked Then
            dtoExtactParamaters.IncludeLessons = False
        End If

        'Process Where There isnt any Lessons
        If dtoExtactParamaters.IncludeLessons = False Then
            dtoExtactParamaters.FromDate = PDRLessons.FromDate
            dtoExtactParamaters.ToDate = PDRLessons.ToDate
            ' ProvisionType is copied only when it differs from its type's default value, so a
            ' default leaves the parameter unset.
            If PDRLessons.ProvisionType <> Nothing Then
                dtoExtactParamaters.ProvisionType = PDRLessons.ProvisionType
            End If
        End If

        'Process Where There is Lessons
        If dtoExtactParamaters.IncludeLessons = True Then
            dtoExtactParamaters.FromDate = PDRLessons.FromDate
            ' The only difference from the no-lessons branch is the upper bound, which comes from
            ' ToDatePlusOne rather than ToDate.
            dtoExtactParamaters.ToDate = PDRLessons.ToDatePlusOne
            If PDRLessons.ProvisionType <> Nothing Then
                dtoExtactParamaters.ProvisionType = PDRLessons.ProvisionType
            End If
            'Lesson Detail
            If rdoDontIncludeLessons.Checked = True Then
                ' These three checks are independent, so a later match overwrites an earlier one
                ' (T over A over D). With none checked, LessonDetail is left unset.
                dtoExtactParamaters.LessonDetail = "D"
            End If
            If rdoIncludeActivityPlan.Checked Then
                dtoExtactParamaters.LessonDetail = "A"
            End If
            If rdoIncludeLessons.Checked Then
                dtoExtactParamaters.LessonDetail = "T"
            End If
        End If

        'Process the Activities and add them to the instance
        If rdoActivitiesAny.Checked = False And lvSelectedActivities.Items.Count > 0 Then
            dtoExtactParamaters.ActivityList = New List(Of Guid)
            For Each li As Infragistics.Win.UltraWinListView.UltraListViewItem In lvSelectedActivities.Items
                dtoExtactParamaters.ActivityList.Add(Guid.Parse(li.Key))
            Next
        End If

        'Process Debt
        If rdoNoDebt.Checked = True Then
            dtoExtactParamaters.OutstandingDebt = False
        End If

        If rdoOutstandingDebt.Checked = True Then
            dtoExtactParamaters.OutstandingDebt = True
        End If

        'Create School Object to fire the SQL
        Dim dtoRst As New dtoExtactResult ' To Hold returned SQL
        ' The School instance is disposed as soon as the extract call returns; only its
        ' CommandText is kept.
        Using clsSchool As New School(CoreV4.Common.ConnectionKey)
            'Return data
            dtoRst = clsSchool.GetSchoolExtract(dtoExtactParamaters)
        End Using
        Return dtoRst.CommandText
    End Function


    ''' <summary>
    ''' If neither lessons radio is checked, the picker's three descriptions keep their current
    ''' text.
    ''' </summary>
    Private Sub updateLessonDateRangeText()
        If rdoLessonsNone.Checked Then
            Me.PDRLessons.CalendarDateRangeDescription = "Select Schools Not Taking Lessons during a Specified Period"
            Me.PDRLessons.DateRangeDescription = "Select Schools Not Taking Lessons during a Specified Date Range"
            Me.PDRLessons.SpecificDateDescription = "Select Schools Not Taking Lessons on as Specific Date"
        ElseIf rdoLessons.Checked Then
            Me.PDRLessons.CalendarDateRangeDescription = "Select Schools Taking Lessons during a Specified Period"
            Me.PDRLessons.DateRangeDescription = "Select Schools Taking Lessons during a Specified Date Range"
            Me.PDRLessons.SpecificDateDescription = "Select Schools Taking Lessons on as Specific Date"
        End If
    End Sub
#End Region

#Region "Display"
    Public Sub Display() Implements CoreV4.IExtract.Display
        Me.Show()
    End Sub

    ''' <summary>
    ''' Forwards to the full overload with an empty Options string.
    ''' </summary>
    Public Sub Display(DynamicMenuItem As CoreV4.DynamicMenuItem, MenuCaption As String) Implements CoreV4.IExtract.Display
        Display(DynamicMenuItem, MenuCaption, "")
    End Sub

    ''' <summary>
    ''' With a Nothing menu item, the form opens with its current settings. Menu types not matched
    ''' below also leave the output radios as they were.
    ''' </summary>
    Public Sub Display(DynamicMenuItem As CoreV4.DynamicMenuItem, MenuCaption As String, Options As String) Implements CoreV4.IExtract.Display


        If DynamicMenuItem IsNot Nothing Then
            Me.DynamicMenuItem = DynamicMenuItem
            Me.MenuCaption = MenuCaption

            'MessageType
            Select Case DynamicMenuItem.DynamicMenuType
                Case CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.Excel,
                     CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.ODBC
                    rdoWrite.Checked = True
                Case CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.LabelMaker,
                     CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.ODBCLabels
                    rdoProduceLabels.Checked = True
                Case CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.EmailCSVExtract
                    rdoEmail.Checked = True
                Case CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.TextMessage
                    rdoSendSMS.Checked = True
                Case CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.MailMerge,
                     CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.MailMergeWithInvoiceFile
                    rdoMailMerge.Checked = True
            End Select

        End If
        Me.Show()
    End Sub
#End Region

End Class
