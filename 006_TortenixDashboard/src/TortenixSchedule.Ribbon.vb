Imports Tortenix.CoreV4

Partial Public Class TortenixSchedule
    Inherits System.Windows.Forms.UserControl

#Region "Ribbon"

    ''' <summary>
    ''' Merges the schedule's own ribbon (tbManager) into the host's "Schedule" tab under the
    ''' "Schedule_" prefix and keeps the host's manager as ContainerToolBarManager, which the
    ''' layout and display code work through. Of the four new activity groups only the one of
    ''' OwnerType ("S" school, "C" centre, "G" group, "T" teacher) stays, under the key
    ''' Schedule_NewActivity that doFormLayout shows and hides.
    ''' </summary>
    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab, ByVal OwnerType As String)

        ContainerToolBarManager = RibbonTab.Ribbon.ToolbarsManager

        CoreFunctions.MergeRibbon("Schedule_", RibbonTab, Me.tbManager, 0)

        Dim NewActivityGroup As String = ""
        Select Case OwnerType
            Case "S"
                NewActivityGroup = "School_NewActivity"
            Case "C"
                NewActivityGroup = "Centre_NewActivity"
            Case "G"
                NewActivityGroup = "Group_NewActivity"
            Case "T"
                NewActivityGroup = "Teacher_NewActivity"
        End Select

        For Each GroupKey As String In New String() {"School_NewActivity", "Centre_NewActivity", "Group_NewActivity", "Teacher_NewActivity"}
            If Not RibbonTab.Groups.Exists("Schedule_" & GroupKey) Then Continue For
            If GroupKey = NewActivityGroup Then
                RibbonTab.Groups("Schedule_" & GroupKey).Key = "Schedule_NewActivity"
                RibbonTab.Groups("Schedule_NewActivity").Caption = "New Activity"
            Else
                RibbonTab.Groups.Remove("Schedule_" & GroupKey)
            End If
        Next

        ' The merge copies the academic year tool by key and caption only; the combo it holds is
        ' this control's own, which Display reads the year from.
        ContainerToolBarManager.Tools("Schedule_AcademicYear").Control = cbxAcademicYear

    End Sub

#End Region

End Class
