' Validates the hire and repair date-range filters, keeps the repair date picker visible only when
' repair dates matter, and shows the form through the IExtract display overloads, where a
' label-sort menu item preselects label output.
Imports Tortenix.CoreV4

Partial Public Class frmExtractResources
    Inherits Tortenix.CoreV4.frmBase
    Implements IExtract

#Region " Extract Type Enumeration Variables "

#End Region
    ''' <summary>
    ''' Stops at the first range that fails validation; a filter marked not relevant is skipped, so
    ''' the function returns True when both are skipped.
    ''' </summary>
    Private Function validateExtractParameters() As Boolean


        'Date Hired
        If Me.rdoHireNotRelevant.Checked = False Then
            If Me.PDRHire.ValidateDateRange = False Then Return False
        End If

        'Date of Last Job Repair
        If Me.rdoRepairNotRelevant.Checked = False Then
            If Me.PDRRepair.ValidateDateRange = False Then Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Handles both radio buttons so that either change resyncs the picker's visibility.
    ''' </summary>
    Private Sub rdoRepair_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoRepair.CheckedChanged, rdoRepairNotRelevant.CheckedChanged
        If Me.rdoRepairNotRelevant.Checked Then
            PDRRepair.Visible = False
        Else
            PDRRepair.Visible = True
        End If
    End Sub

    Public Overloads Sub Display() Implements IExtract.Display
        Me.Show()
    End Sub

    Public Overloads Sub Display(DynamicMenuItem As DynamicMenuItem, MenuCaption As String) Implements IExtract.Display
        ' The three-argument overload never reads Options, so the empty string changes nothing.
        Call Display(DynamicMenuItem, MenuCaption, "")
    End Sub

    Public Overloads Sub Display(DynamicMenuItem As DynamicMenuItem, MenuCaption As String, Options As String) Implements IExtract.Display
        ' A null menu item leaves the caption unchanged, but the form is still shown.
        If DynamicMenuItem Is Nothing = False Then
            Me.MenuCaption = MenuCaption
            Select Case DynamicMenuItem.DynamicMenuType
                Case DynamicMenuItem.DynamicMenuTypeEnum.LabelSortCustomer
                    Me.rdoProduceLabels.Checked = True
            End Select
        End If
        Me.Show()
    End Sub
End Class
