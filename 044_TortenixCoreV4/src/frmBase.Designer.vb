<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBase
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBase))
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraFormManager1 = New Infragistics.Win.UltraWinForm.UltraFormManager(Me.components)
        Me._frmBase_UltraFormManager_Dock_Area_Left = New Infragistics.Win.UltraWinForm.UltraFormDockArea()
        Me._frmBase_UltraFormManager_Dock_Area_Right = New Infragistics.Win.UltraWinForm.UltraFormDockArea()
        Me._frmBase_UltraFormManager_Dock_Area_Top = New Infragistics.Win.UltraWinForm.UltraFormDockArea()
        Me._frmBase_UltraFormManager_Dock_Area_Bottom = New Infragistics.Win.UltraWinForm.UltraFormDockArea()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraFormManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraToolTipManager1
        '
        Appearance1.AlphaLevel = CType(255, Short)
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Appearance1.BackColor2 = System.Drawing.Color.Transparent
        Appearance1.BackColorAlpha = Infragistics.Win.Alpha.Opaque
        Appearance1.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Appearance1.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Appearance1.ForeColor = System.Drawing.SystemColors.HotTrack
        Appearance1.ForegroundAlpha = Infragistics.Win.Alpha.Transparent
        Appearance1.ImageAlpha = Infragistics.Win.Alpha.Transparent
        Me.UltraToolTipManager1.Appearance = Appearance1
        Me.UltraToolTipManager1.AutoPopDelay = 15000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.WindowsVista
        Me.UltraToolTipManager1.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        Appearance2.AlphaLevel = CType(255, Short)
        Appearance2.BackColor = System.Drawing.Color.White
        Appearance2.BackColor2 = System.Drawing.Color.White
        Appearance2.BackColorAlpha = Infragistics.Win.Alpha.Opaque
        Appearance2.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Appearance2.ForeColor = System.Drawing.SystemColors.HotTrack
        Appearance2.ForegroundAlpha = Infragistics.Win.Alpha.Transparent
        Appearance2.Image = resources.GetObject("Appearance3.Image")
        Me.UltraToolTipManager1.ToolTipTitleAppearance = Appearance2
        '
        'UltraFormManager1
        '
        Me.UltraFormManager1.Form = Me
        Appearance3.BackColor = System.Drawing.Color.Transparent
        Me.UltraFormManager1.FormStyleSettings.CaptionAreaActiveAppearance = Appearance3
        Me.UltraFormManager1.FormStyleSettings.FormDisplayStyle = Infragistics.Win.UltraWinToolbars.FormDisplayStyle.None
        Me.UltraFormManager1.FormStyleSettings.IsGlassSupported = False
        '
        '_frmBase_UltraFormManager_Dock_Area_Left
        '
        Me._frmBase_UltraFormManager_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_UltraFormManager_Dock_Area_Left.BackColor = System.Drawing.Color.Transparent
        Me._frmBase_UltraFormManager_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinForm.DockedPosition.Left
        Me._frmBase_UltraFormManager_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_UltraFormManager_Dock_Area_Left.FormManager = Me.UltraFormManager1
        Me._frmBase_UltraFormManager_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_UltraFormManager_Dock_Area_Left.Name = "_frmBase_UltraFormManager_Dock_Area_Left"
        Me._frmBase_UltraFormManager_Dock_Area_Left.Size = New System.Drawing.Size(0, 311)
        '
        '_frmBase_UltraFormManager_Dock_Area_Right
        '
        Me._frmBase_UltraFormManager_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_UltraFormManager_Dock_Area_Right.BackColor = System.Drawing.Color.Transparent
        Me._frmBase_UltraFormManager_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinForm.DockedPosition.Right
        Me._frmBase_UltraFormManager_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_UltraFormManager_Dock_Area_Right.FormManager = Me.UltraFormManager1
        Me._frmBase_UltraFormManager_Dock_Area_Right.Location = New System.Drawing.Point(456, 0)
        Me._frmBase_UltraFormManager_Dock_Area_Right.Name = "_frmBase_UltraFormManager_Dock_Area_Right"
        Me._frmBase_UltraFormManager_Dock_Area_Right.Size = New System.Drawing.Size(0, 311)
        '
        '_frmBase_UltraFormManager_Dock_Area_Top
        '
        Me._frmBase_UltraFormManager_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_UltraFormManager_Dock_Area_Top.BackColor = System.Drawing.Color.Transparent
        Me._frmBase_UltraFormManager_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinForm.DockedPosition.Top
        Me._frmBase_UltraFormManager_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_UltraFormManager_Dock_Area_Top.FormManager = Me.UltraFormManager1
        Me._frmBase_UltraFormManager_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_UltraFormManager_Dock_Area_Top.Name = "_frmBase_UltraFormManager_Dock_Area_Top"
        Me._frmBase_UltraFormManager_Dock_Area_Top.Size = New System.Drawing.Size(456, 0)
        '
        '_frmBase_UltraFormManager_Dock_Area_Bottom
        '
        Me._frmBase_UltraFormManager_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_UltraFormManager_Dock_Area_Bottom.BackColor = System.Drawing.Color.Transparent
        Me._frmBase_UltraFormManager_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinForm.DockedPosition.Bottom
        Me._frmBase_UltraFormManager_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_UltraFormManager_Dock_Area_Bottom.FormManager = Me.UltraFormManager1
        Me._frmBase_UltraFormManager_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 311)
        Me._frmBase_UltraFormManager_Dock_Area_Bottom.Name = "_frmBase_UltraFormManager_Dock_Area_Bottom"
        Me._frmBase_UltraFormManager_Dock_Area_Bottom.Size = New System.Drawing.Size(456, 0)
        '
        'frmBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(456, 311)
        Me.Controls.Add(Me._frmBase_UltraFormManager_Dock_Area_Left)
        Me.Controls.Add(Me._frmBase_UltraFormManager_Dock_Area_Right)
        Me.Controls.Add(Me._frmBase_UltraFormManager_Dock_Area_Top)
        Me.Controls.Add(Me._frmBase_UltraFormManager_Dock_Area_Bottom)
        Me.Name = "frmBase"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[True]))
        Me.Text = "frmBase"
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraFormManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Public WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents _frmBase_UltraFormManager_Dock_Area_Left As Infragistics.Win.UltraWinForm.UltraFormDockArea
    Friend WithEvents UltraFormManager1 As Infragistics.Win.UltraWinForm.UltraFormManager
    Friend WithEvents _frmBase_UltraFormManager_Dock_Area_Right As Infragistics.Win.UltraWinForm.UltraFormDockArea
    Friend WithEvents _frmBase_UltraFormManager_Dock_Area_Top As Infragistics.Win.UltraWinForm.UltraFormDockArea
    Friend WithEvents _frmBase_UltraFormManager_Dock_Area_Bottom As Infragistics.Win.UltraWinForm.UltraFormDockArea

End Class
