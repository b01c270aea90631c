' Implements the IExtract entry points that open this extract form. The two shorter Display
' overloads either show the form as it is or pass an empty options string to the three-argument
' overload. That overload stores the menu item and caption, picks the output radio button that
' matches the item's menu type, and then shows the form.
Imports System.Data.SqlClient
Imports Tortenix.CoreV4
Imports Tortenix.Core
Imports Tortenix.DataObject
Imports Tortenix.Manager.DataObject
Partial Public Class frmExtractCentres
    Inherits Tortenix.CoreV4.frmBase
    Implements IExtract

#Region "IExtract"

    ''' <summary>
    ''' Shows the form without changing the stored menu item, the caption or the radio selection.
    ''' </summary>
    Public Sub Display() Implements IExtract.Display
        Me.Show()
    End Sub

    Public Sub Display(DynamicMenuItem As DynamicMenuItem, MenuCaption As String) Implements IExtract.Display
        Display(DynamicMenuItem, MenuCaption, "")
    End Sub

    Public Sub Display(ByVal DynamicMenuItem As DynamicMenuItem, ByVal MenuCaption As String, ByVal Options As String) Implements IExtract.Display
        ' A null menu item skips storing and preselection, but the form is still shown.
        If DynamicMenuItem IsNot Nothing Then

            Me.DynamicMenuItem = DynamicMenuItem
            Me.MenuCaption = MenuCaption

            With DynamicMenuItem

                ' Menu types not listed here leave the current radio selection unchanged.
                Select Case .DynamicMenuType
                    ' For example, a WordReport item checks rdoWrite, the same button as a
                    ' TextReport item.
                    Case DynamicMenuItem.DynamicMenuTypeEnum.TextReport, DynamicMenuItem.DynamicMenuTypeEnum.WordReport
                        rdoWrite.Checked = True
                    Case DynamicMenuItem.DynamicMenuTypeEnum.Label, DynamicMenuItem.DynamicMenuTypeEnum.WordLabel
                        rdoProduceLabels.Checked = True
                    Case DynamicMenuItem.DynamicMenuTypeEnum.Email
                        rdoEmail.Checked = True
                    Case DynamicMenuItem.DynamicMenuTypeEnum.SMS
                        rdoSendSMS.Checked = True
                    Case DynamicMenuItem.DynamicMenuTypeEnum.MailMerge, DynamicMenuItem.DynamicMenuTypeEnum.ExpressMailMerge
                        rdoMailMerge.Checked = True

                End Select

            End With

        End If

        Me.Show()

    End Sub

#End Region

    ''' <summary>
    ''' The Load event of PDRLessons triggers no action here.
    ''' </summary>
    Private Sub PDRLessons_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PDRLessons.Load

    End Sub

End Class
