<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMasterPlan
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblCancel = New System.Windows.Forms.Label()
        Me.lblProceed = New System.Windows.Forms.Label()
        Me.sbMPPolitical = New PlanSlider()
        Me.sbMPTechnology = New PlanSlider()
        Me.sbMPMilitary = New PlanSlider()
        Me.sbMPFinancial = New PlanSlider()
        Me.sbMPResource = New PlanSlider()
        Me.sbMPRevolution = New PlanSlider()
        Me.sbMPAssassination = New PlanSlider()
        Me.SuspendLayout()
        '
        'lblCancel
        '
        Me.lblCancel.BackColor = System.Drawing.Color.Transparent
        Me.lblCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblCancel.ForeColor = System.Drawing.Color.White
        Me.lblCancel.Location = New System.Drawing.Point(483, 344)
        Me.lblCancel.Name = "lblCancel"
        Me.lblCancel.Size = New System.Drawing.Size(139, 33)
        Me.lblCancel.TabIndex = 4
        Me.lblCancel.Text = "CANCEL"
        Me.lblCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblCancel.Visible = False
        '
        'lblProceed
        '
        Me.lblProceed.BackColor = System.Drawing.Color.Transparent
        Me.lblProceed.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblProceed.ForeColor = System.Drawing.Color.White
        Me.lblProceed.Location = New System.Drawing.Point(58, 344)
        Me.lblProceed.Name = "lblProceed"
        Me.lblProceed.Size = New System.Drawing.Size(139, 33)
        Me.lblProceed.TabIndex = 18
        Me.lblProceed.Text = "PROCEED"
        Me.lblProceed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblProceed.Visible = False
        '
        'sbMPPolitical
        '
        Me.sbMPPolitical.BackColor = System.Drawing.Color.Transparent
        Me.sbMPPolitical.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.sbMPPolitical.Location = New System.Drawing.Point(560, 132)
        Me.sbMPPolitical.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.sbMPPolitical.Name = "sbMPPolitical"
        Me.sbMPPolitical.Size = New System.Drawing.Size(72, 16)
        Me.sbMPPolitical.TabIndex = 48
        Me.sbMPPolitical.Tag = "MASTER PLAN"
        Me.sbMPPolitical.Value = 0
        Me.sbMPPolitical.Visible = False
        '
        'sbMPTechnology
        '
        Me.sbMPTechnology.BackColor = System.Drawing.Color.Transparent
        Me.sbMPTechnology.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.sbMPTechnology.Location = New System.Drawing.Point(560, 296)
        Me.sbMPTechnology.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.sbMPTechnology.Name = "sbMPTechnology"
        Me.sbMPTechnology.Size = New System.Drawing.Size(72, 16)
        Me.sbMPTechnology.TabIndex = 46
        Me.sbMPTechnology.Tag = "MASTER PLAN"
        Me.sbMPTechnology.Value = 0
        Me.sbMPTechnology.Visible = False
        '
        'sbMPMilitary
        '
        Me.sbMPMilitary.BackColor = System.Drawing.Color.Transparent
        Me.sbMPMilitary.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.sbMPMilitary.Location = New System.Drawing.Point(560, 250)
        Me.sbMPMilitary.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.sbMPMilitary.Name = "sbMPMilitary"
        Me.sbMPMilitary.Size = New System.Drawing.Size(72, 16)
        Me.sbMPMilitary.TabIndex = 44
        Me.sbMPMilitary.Tag = "MASTER PLAN"
        Me.sbMPMilitary.Value = 0
        Me.sbMPMilitary.Visible = False
        '
        'sbMPFinancial
        '
        Me.sbMPFinancial.BackColor = System.Drawing.Color.Transparent
        Me.sbMPFinancial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.sbMPFinancial.Location = New System.Drawing.Point(560, 208)
        Me.sbMPFinancial.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.sbMPFinancial.Name = "sbMPFinancial"
        Me.sbMPFinancial.Size = New System.Drawing.Size(72, 16)
        Me.sbMPFinancial.TabIndex = 42
        Me.sbMPFinancial.Tag = "MASTER PLAN"
        Me.sbMPFinancial.Value = 0
        Me.sbMPFinancial.Visible = False
        '
        'sbMPResource
        '
        Me.sbMPResource.BackColor = System.Drawing.Color.Transparent
        Me.sbMPResource.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.sbMPResource.Location = New System.Drawing.Point(560, 168)
        Me.sbMPResource.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.sbMPResource.Name = "sbMPResource"
        Me.sbMPResource.Size = New System.Drawing.Size(72, 16)
        Me.sbMPResource.TabIndex = 40
        Me.sbMPResource.Tag = "MASTER PLAN"
        Me.sbMPResource.Value = 0
        Me.sbMPResource.Visible = False
        '
        'sbMPRevolution
        '
        Me.sbMPRevolution.BackColor = System.Drawing.Color.Transparent
        Me.sbMPRevolution.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.sbMPRevolution.Location = New System.Drawing.Point(560, 112)
        Me.sbMPRevolution.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.sbMPRevolution.Name = "sbMPRevolution"
        Me.sbMPRevolution.Size = New System.Drawing.Size(72, 16)
        Me.sbMPRevolution.TabIndex = 38
        Me.sbMPRevolution.Tag = "FINANCIAL/INDUSTRIAL"
        Me.sbMPRevolution.Value = 0
        Me.sbMPRevolution.Visible = False
        '
        'sbMPAssassination
        '
        Me.sbMPAssassination.BackColor = System.Drawing.Color.Transparent
        Me.sbMPAssassination.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.sbMPAssassination.Location = New System.Drawing.Point(560, 80)
        Me.sbMPAssassination.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.sbMPAssassination.Name = "sbMPAssassination"
        Me.sbMPAssassination.Size = New System.Drawing.Size(72, 16)
        Me.sbMPAssassination.TabIndex = 36
        Me.sbMPAssassination.Tag = "POLITICAL/MARTIAL"
        Me.sbMPAssassination.Value = 0
        Me.sbMPAssassination.Visible = False
        '
        'frmMasterPlan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(680, 400)
        Me.ControlBox = False
        Me.Controls.Add(Me.sbMPPolitical)
        Me.Controls.Add(Me.sbMPTechnology)
        Me.Controls.Add(Me.sbMPMilitary)
        Me.Controls.Add(Me.sbMPFinancial)
        Me.Controls.Add(Me.sbMPResource)
        Me.Controls.Add(Me.sbMPRevolution)
        Me.Controls.Add(Me.sbMPAssassination)
        Me.Controls.Add(Me.lblProceed)
        Me.Controls.Add(Me.lblCancel)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMasterPlan"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TransparencyKey = System.Drawing.Color.Magenta
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblCancel As System.Windows.Forms.Label
    Friend WithEvents lblProceed As System.Windows.Forms.Label
    Friend WithEvents sbMPAssassination As PlanSlider
    Friend WithEvents sbMPRevolution As PlanSlider
    Friend WithEvents sbMPResource As PlanSlider
    Friend WithEvents sbMPTechnology As PlanSlider
    Friend WithEvents sbMPMilitary As PlanSlider
    Friend WithEvents sbMPFinancial As PlanSlider
    Friend WithEvents sbMPPolitical As PlanSlider
End Class
