' Holds the portal parameter form's control fields and the button handlers that change its header
' and footer logo images. The control fields are declared WithEvents, so methods in this class can
' bind to them through Handles clauses. Each logo handler writes straight to its picture box and
' then sets the inherited Modified flag. No handler here reads or writes the private parameter
' record.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmParameterPortal
    Inherits frmSingleBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets any method in this partial class attach to these controls with a Handles
    ''' clause instead of calling AddHandler.
    ''' </summary>
    Friend WithEvents chkSyncPupilContactDetail As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkSyncMedAndDiet As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraLabel11 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkCanChangeSessionDuration As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkCanAddPupils As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraTabPageControl15 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents txtPupilText As Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor
    Friend WithEvents UltraLabel18 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel20 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtPupilDsc As Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor
    Friend WithEvents UltraGroupBox6 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkIncludeBusinessAddressOnEmail As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkIncludeBusinessTelNoOnEmail As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkIncludeBusinessEmailOnEmail As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkOfferAdultTuition As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraTabPageControl16 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents txtWelcomeText As Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor
    Friend WithEvents UltraLabel21 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkIncludeAdultPupils As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraTabPageControl17 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents txtVenue As Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor
    Friend WithEvents lblVenue As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkCanAddPupilsFromWaitingList As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkPrivacyCheckedByDefault As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkRequestAssessmentInformation As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkShowAssessmentOnManagersReports As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkDDMandatory As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraTabPageControl18 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents txtCheckout As Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor
    Friend WithEvents lblCheckout As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkRequestPupilSchool As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraGroupBox7 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkShowOutstandingInvoices As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkConvertToProperCase As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    ''' <summary>
    ''' This is a public field with no initializer, so it is Nothing until some caller assigns a
    ''' list.
    ''' </summary>
    Public OnlineThemes As List(Of OnlineTheme)
    ''' <summary>
    ''' This field has no initializer and nothing shown assigns it, so code that reads it must allow
    ''' for Nothing.
    ''' </summary>
    Private m_tblParameterPortal As DataObject.Models.tblParameterPortal

    ''' <summary>
    ''' The logo buttons work as the setup wizard's do: a picked image replaces the logo, Delete
    ''' clears it; either change marks the parameters modified.
    ''' </summary>
    Private Sub btnHeaderLogo_Click(sender As Object, e As EventArgs) Handles btnHeaderLogo.Click
        ' The Using block disposes the dialog on every path out of the handler, including the Exit
        ' Sub below.
        Using dg As New frmGetImage(False)
            ' The current header image goes to the dialog with the title, so an empty picture box
            ' passes Nothing.
            Dim result As DialogResult = dg.Display("Header Logo", pbxHeaderLogo.Image)
            ' Any result other than OK, such as Cancel, leaves both the picture box and Modified
            ' as they were.
            If result <> Windows.Forms.DialogResult.OK Then Exit Sub
            ' The image is read from the dialog while it is still inside the Using block, before
            ' it is disposed.
            pbxHeaderLogo.Image = dg.GetImage()
            ' Modified is set only on the OK path, after the new image is in place.
            Modified = True
        End Using
    End Sub

    ''' <summary>
    ''' The logo is cleared without a confirmation step, and Modified becomes True even if the box
    ''' was already empty.
    ''' </summary>
    Private Sub btnDeleteHeaderLogo_Click(sender As Object, e As EventArgs) Handles btnDeleteHeaderLogo.Click
        pbxHeaderLogo.Image = Nothing
        Modified = True
    End Sub

    ''' <summary>
    ''' This handler mirrors the header logo handler but uses the footer picture box and title.
    ''' </summary>
    Private Sub btnFooterLogo_Click(sender As Object, e As EventArgs) Handles btnFooterLogo.Click
        Using dg As New frmGetImage(False)
            Dim result As DialogResult = dg.Display("Footer Logo", pbxFooterLogo.Image)
            If result <> Windows.Forms.DialogResult.OK Then Exit Sub
            pbxFooterLogo.Image = dg.GetImage()
            Modified = True
        End Using
    End Sub

    ''' <summary>
    ''' Like the header delete handler, this sets Modified even when there is no footer image to
    ''' clear.
    ''' </summary>
    Private Sub btnDeleteFooterLogo_Click(sender As Object, e As EventArgs) Handles btnDeleteFooterLogo.Click
        pbxFooterLogo.Image = Nothing
        Modified = True
    End Sub
End Class
