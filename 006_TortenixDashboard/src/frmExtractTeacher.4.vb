' Sets up a teacher-extract wizard form and keeps its controls in step with the user's choices.
' The Display overloads chain into the three-argument version, which stores the menu item and
' caption, picks an output option from the menu type and then shows the form. Two helpers reword
' the group and event date-range pickers to match the selected attendance option. Toggling a
' checkbox shows or hides its combo box, and changing tabs enables or disables the Next and
' Previous toolbar tools.
Imports Tortenix.Core
Imports Tortenix.CoreV4

Partial Public Class frmExtractTeacher
    Inherits Tortenix.CoreV4.frmBase
    Implements Tortenix.CoreV4.IExtract


    ''' <summary>
    ''' Uses negative wording when Not Attend is checked and positive wording otherwise. When the
    ''' Not Relevant option is checked, neither branch runs and the picker keeps whatever text it
    ''' last had.
    ''' </summary>
    Private Sub updateGroupDateRangeText()
        If rdoGroupNotAttend.Checked = True Then
            PDRGroup.CalendarDateRangeDescription = "Select Teachers Not delivering Groups during a Specified Period"
            PDRGroup.DateRangeDescription = "Select Teachers Not delivering Groups during a Specified Date Range"
            PDRGroup.SpecificDateDescription = "Select Teachers Not delivering Groups on a Specific Date"
        ElseIf rdoGroupNotRelevant.Checked = False Then
            PDRGroup.CalendarDateRangeDescription = "Select Teachers delivering Groups during a Specified Period"
            PDRGroup.DateRangeDescription = "Select Teachers delivering Groups during a Specified Date Range"
            PDRGroup.SpecificDateDescription = "Select Teachers delivering Groups on a Specific Date"
        End If
    End Sub

    ''' <summary>
    ''' Follows the same three-way rule as the group version, but for the events picker and its
    ''' radio buttons.
    ''' </summary>
    Private Sub updateEventDateRangeText()
        If rdoEventNotAttend.Checked = True Then
            pdrEvents.CalendarDateRangeDescription = "Select Teachers Not delivering Events during a Specified Period"
            pdrEvents.DateRangeDescription = "Select Teachers Not delivering Events during a Specified Date Range"
            pdrEvents.SpecificDateDescription = "Select Teachers Not delivering Events on a Specific Date"
        ElseIf rdoEventNotRelevant.Checked = False Then
            pdrEvents.CalendarDateRangeDescription = "Select Teachers delivering Events during a Specified Period"
            pdrEvents.DateRangeDescription = "Select Teachers delivering Events during a Specified Date Range"
            pdrEvents.SpecificDateDescription = "Select Teachers delivering Events on a Specific Date"
        End If
    End Sub

    Public Sub Display() Implements IExtract.Display
        Me.Show()
    End Sub

    Public Sub Display(DynamicMenuItem As DynamicMenuItem, MenuCaption As String) Implements IExtract.Display
        ' Passes an empty options string so that both overloads share one path.
        Me.Display(DynamicMenuItem, MenuCaption, "")
    End Sub

    Public Sub Display(DynamicMenuItem As DynamicMenuItem, MenuCaption As String, Options As String) Implements IExtract.Display

        ' With no menu item, the form is only shown: the stored item, the caption and the output
        ' radio buttons stay unchanged.
        If DynamicMenuItem IsNot Nothing Then
            Me.DynamicMenuItem = DynamicMenuItem
            Me.MenuCaption = MenuCaption
            ' A menu type and its Transition variant select the same option, so WriteTransition
            ' checks rdoWrite. Types not listed here leave the output selection as it was.
            Select Case DynamicMenuItem.DynamicMenuType
                Case DynamicMenuItem.DynamicMenuTypeEnum.Write, DynamicMenuItem.DynamicMenuTypeEnum.WriteTransition
                    rdoWrite.Checked = True
                Case DynamicMenuItem.DynamicMenuTypeEnum.Label, DynamicMenuItem.DynamicMenuTypeEnum.LabelTransition
                    rdoProduceLabels.Checked = True
                Case DynamicMenuItem.DynamicMenuTypeEnum.EMail
                    rdoEmail.Checked = True
                Case DynamicMenuItem.DynamicMenuTypeEnum.SMS
                    rdoSendSMS.Checked = True
                Case DynamicMenuItem.DynamicMenuTypeEnum.MailMerge, DynamicMenuItem.DynamicMenuTypeEnum.MailMergeTransition
                    rdoMailMerge.Checked = True
            End Select
        End If
        Me.Show()
    End Sub

    ''' <summary>
    ''' The combo box is visible only while its checkbox is ticked.
    ''' </summary>
    Private Sub chkSchoolArea_CheckedChanged(sender As Object, e As EventArgs) Handles chkSchoolArea.CheckedChanged
        cbxSchoolArea.Visible = chkSchoolArea.Checked
    End Sub

    Private  Sub chkSchoolSector_CheckedChanged(sender As Object, e As EventArgs) Handles chkSchoolDepartment.CheckedChanged
        cbxSchoolDepartment.Visible = chkSchoolDepartment.Checked
    End Sub

    Private  Sub tcWizard_SelectedTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tcWizard.SelectedTabChanged
        ' Compares against visible tabs only. With four visible tabs, index 3 disables Next and
        ' index 0 disables Previous, while a single visible tab disables both.
        If tcWizard.SelectedTab.VisibleIndex = (tcWizard.VisibleTabs.Count - 1) Then tbManager.Tools("Next").SharedProps.Enabled = False Else tbManager.Tools("Next").SharedProps.Enabled = True
        If tcWizard.SelectedTab.VisibleIndex = 0 Then tbManager.Tools("Previous").SharedProps.Enabled = False Else tbManager.Tools("Previous").SharedProps.Enabled = True
    End Sub

End Class
