<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMoneyAllocationForMilitaryInterventionDialog
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not components Is Nothing Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub
  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer
  Friend WithEvents lblProbability As System.Windows.Forms.Label
  Friend WithEvents lblProceed As System.Windows.Forms.Label
  Friend WithEvents lblTitle As System.Windows.Forms.Label
  Friend WithEvents lblCancel As System.Windows.Forms.Label
  Friend WithEvents lblMessage As System.Windows.Forms.Label
  Friend WithEvents lblButtonActive As System.Windows.Forms.Label
  Friend WithEvents lblButtonNormal As System.Windows.Forms.Label
  Friend WithEvents lblButtonPressed As System.Windows.Forms.Label
  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMoneyAllocationForMilitaryInterventionDialog))
    Me.lblProbability = New System.Windows.Forms.Label()
    Me.lblProceed = New System.Windows.Forms.Label()
    Me.lblTitle = New System.Windows.Forms.Label()
    Me.lblCancel = New System.Windows.Forms.Label()
    Me.lblMessage = New System.Windows.Forms.Label()
    Me.lblButtonActive = New System.Windows.Forms.Label()
    Me.lblButtonNormal = New System.Windows.Forms.Label()
    Me.lblButtonPressed = New System.Windows.Forms.Label()
    Me.SuspendLayout()
    '
    'lblProbability
    '
    Me.lblProbability.BackColor = System.Drawing.Color.Transparent
    Me.lblProbability.Font = New System.Drawing.Font(StringTable.GetString(-820908844), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
    Me.lblProbability.Location = New System.Drawing.Point(24, 36)
    Me.lblProbability.Name = StringTable.GetString(-820945032)
    Me.lblProbability.Size = New System.Drawing.Size(344, 32)
    Me.lblProbability.TabIndex = 3
    Me.lblProbability.Text = StringTable.GetString(-820945964)
    Me.lblProbability.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'lblProceed
    '
    Me.lblProceed.BackColor = System.Drawing.Color.Transparent
    Me.lblProceed.Font = New System.Drawing.Font(StringTable.GetString(-820905819), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
    Me.lblProceed.ForeColor = System.Drawing.Color.White
    Me.lblProceed.Image = CType(resources.GetObject(StringTable.GetString(-820944989)), System.Drawing.Image)
    Me.lblProceed.Location = New System.Drawing.Point(24, 104)
    Me.lblProceed.Name = StringTable.GetString(-820943988)
    Me.lblProceed.Size = New System.Drawing.Size(119, 44)
    Me.lblProceed.TabIndex = 11
    Me.lblProceed.Text = StringTable.GetString(-820907097)
    Me.lblProceed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lblTitle
    '
    Me.lblTitle.BackColor = System.Drawing.Color.Transparent
    Me.lblTitle.Font = New System.Drawing.Font(StringTable.GetString(-820905819), 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
    Me.lblTitle.Location = New System.Drawing.Point(0, 4)
    Me.lblTitle.Name = StringTable.GetString(-820908684)
    Me.lblTitle.Size = New System.Drawing.Size(392, 28)
    Me.lblTitle.TabIndex = 15
    Me.lblTitle.Text = StringTable.GetString(-820945928)
    Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lblCancel
    '
    Me.lblCancel.BackColor = System.Drawing.Color.Transparent
    Me.lblCancel.Font = New System.Drawing.Font(StringTable.GetString(-820905819), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
    Me.lblCancel.ForeColor = System.Drawing.Color.White
    Me.lblCancel.Image = CType(resources.GetObject(StringTable.GetString(-820944898)), System.Drawing.Image)
    Me.lblCancel.Location = New System.Drawing.Point(247, 104)
    Me.lblCancel.Name = StringTable.GetString(-820943972)
    Me.lblCancel.Size = New System.Drawing.Size(119, 44)
    Me.lblCancel.TabIndex = 17
    Me.lblCancel.Text = StringTable.GetString(-820947940)
    Me.lblCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lblMessage
    '
    Me.lblMessage.BackColor = System.Drawing.Color.Transparent
    Me.lblMessage.Location = New System.Drawing.Point(24, 73)
    Me.lblMessage.Name = StringTable.GetString(-820908706)
    Me.lblMessage.Size = New System.Drawing.Size(344, 16)
    Me.lblMessage.TabIndex = 18
    Me.lblMessage.Text = StringTable.GetString(-820947951)
    Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'lblButtonActive
    '
    Me.lblButtonActive.BackColor = System.Drawing.Color.Transparent
    Me.lblButtonActive.Font = New System.Drawing.Font(StringTable.GetString(-820905819), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
    Me.lblButtonActive.Image = CType(resources.GetObject(StringTable.GetString(-820907051)), System.Drawing.Image)
    Me.lblButtonActive.Location = New System.Drawing.Point(320, 72)
    Me.lblButtonActive.Name = StringTable.GetString(-820907015)
    Me.lblButtonActive.Size = New System.Drawing.Size(119, 40)
    Me.lblButtonActive.TabIndex = 12
    Me.lblButtonActive.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.lblButtonActive.Visible = False
    '
    'lblButtonNormal
    '
    Me.lblButtonNormal.BackColor = System.Drawing.Color.Transparent
    Me.lblButtonNormal.Font = New System.Drawing.Font(StringTable.GetString(-820905819), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
    Me.lblButtonNormal.Image = CType(resources.GetObject(StringTable.GetString(-820907033)), System.Drawing.Image)
    Me.lblButtonNormal.Location = New System.Drawing.Point(320, 24)
    Me.lblButtonNormal.Name = StringTable.GetString(-820909045)
    Me.lblButtonNormal.Size = New System.Drawing.Size(119, 40)
    Me.lblButtonNormal.TabIndex = 13
    Me.lblButtonNormal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.lblButtonNormal.Visible = False
    '
    'lblButtonPressed
    '
    Me.lblButtonPressed.BackColor = System.Drawing.Color.Transparent
    Me.lblButtonPressed.Font = New System.Drawing.Font(StringTable.GetString(-820905819), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
    Me.lblButtonPressed.Image = CType(resources.GetObject(StringTable.GetString(-820909007)), System.Drawing.Image)
    Me.lblButtonPressed.Location = New System.Drawing.Point(320, 120)
    Me.lblButtonPressed.Name = StringTable.GetString(-820908970)
    Me.lblButtonPressed.Size = New System.Drawing.Size(119, 40)
    Me.lblButtonPressed.TabIndex = 14
    Me.lblButtonPressed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.lblButtonPressed.Visible = False
    '
    'frmMoneyAllocationForMilitaryInterventionDialog
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackgroundImage = CType(resources.GetObject(StringTable.GetString(-820908880)), System.Drawing.Image)
    Me.ClientSize = New System.Drawing.Size(392, 176)
    Me.ControlBox = False
    Me.Controls.Add(Me.lblProbability)
    Me.Controls.Add(Me.lblMessage)
    Me.Controls.Add(Me.lblCancel)
    Me.Controls.Add(Me.lblTitle)
    Me.Controls.Add(Me.lblButtonPressed)
    Me.Controls.Add(Me.lblButtonNormal)
    Me.Controls.Add(Me.lblButtonActive)
    Me.Controls.Add(Me.lblProceed)
    Me.Font = New System.Drawing.Font(StringTable.GetString(-820908844), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
    Me.KeyPreview = True
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = StringTable.GetString(-820947909)
    Me.ShowIcon = False
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.TransparencyKey = System.Drawing.Color.Magenta
    Me.ResumeLayout(False)

  End Sub

End Class
