<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintDirectDebitListing
  Inherits Tortenix.Dashboard.frmPrintBase

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel

  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (Me.components Is Nothing) Then
        Me.components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub

#Region " Windows Form Designer generated code "

  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
    Me.frmBase_Fill_Panel.SuspendLayout()
    CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'frmBase_Fill_Panel
    '
    Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel1)
    Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
    Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(604, 179)
    Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
    '
    'UltraLabel1
    '
    Appearance1.TextHAlignAsString = "Left"
    Appearance1.TextVAlignAsString = "Top"
    Me.UltraLabel1.Appearance = Appearance1
    Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
    Me.UltraLabel1.Cursor = System.Windows.Forms.Cursors.Arrow
    Me.UltraLabel1.Location = New System.Drawing.Point(53, 47)
    Me.UltraLabel1.Name = "UltraLabel1"
    Me.UltraLabel1.Size = New System.Drawing.Size(199, 27)
    Me.UltraLabel1.TabIndex = 64
    Me.UltraLabel1.Text = "Click preview to view the report."
    '
    'frmPrintDirectDebitListing
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.ClientSize = New System.Drawing.Size(604, 363)
    Me.Name = "frmPrintDirectDebitListing"
    Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
    Me.Text = "Print Direct Debit Listing"
    Me.frmBase_Fill_Panel.ResumeLayout(False)
    CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

#End Region
End Class
