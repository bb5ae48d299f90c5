<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDialogSmallWithLargeImage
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDialogSmallWithLargeImage))
        Me.lblBody = New System.Windows.Forms.Label
        Me.lblButtonPressed = New System.Windows.Forms.Label
        Me.lblButtonNormal = New System.Windows.Forms.Label
        Me.lblButtonActive = New System.Windows.Forms.Label
        Me.lblButton = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.picAgent = New System.Windows.Forms.PictureBox
        CType(Me.picAgent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblBody
        '
        Me.lblBody.BackColor = System.Drawing.Color.Transparent
        Me.lblBody.Location = New System.Drawing.Point(160, 16)
        Me.lblBody.Name = "lblBody"
        Me.lblBody.Size = New System.Drawing.Size(216, 96)
        Me.lblBody.TabIndex = 3
        Me.lblBody.Text = "Вы действительно хотите выйти из чата ""Дальний Восток-пошлый, -русские, подайте" & _
            " рубликов ""?"
        Me.lblBody.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblButtonPressed
        '
        Me.lblButtonPressed.BackColor = System.Drawing.Color.Transparent
        Me.lblButtonPressed.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblButtonPressed.Image = CType(resources.GetObject("lblButtonPressed.Image"), System.Drawing.Image)
        Me.lblButtonPressed.Location = New System.Drawing.Point(320, 120)
        Me.lblButtonPressed.Name = "lblButtonPressed"
        Me.lblButtonPressed.Size = New System.Drawing.Size(119, 44)
        Me.lblButtonPressed.TabIndex = 14
        Me.lblButtonPressed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblButtonPressed.Visible = False
        '
        'lblButtonNormal
        '
        Me.lblButtonNormal.BackColor = System.Drawing.Color.Transparent
        Me.lblButtonNormal.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblButtonNormal.Image = CType(resources.GetObject("lblButtonNormal.Image"), System.Drawing.Image)
        Me.lblButtonNormal.Location = New System.Drawing.Point(320, 24)
        Me.lblButtonNormal.Name = "lblButtonNormal"
        Me.lblButtonNormal.Size = New System.Drawing.Size(119, 44)
        Me.lblButtonNormal.TabIndex = 13
        Me.lblButtonNormal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblButtonNormal.Visible = False
        '
        'lblButtonActive
        '
        Me.lblButtonActive.BackColor = System.Drawing.Color.Transparent
        Me.lblButtonActive.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblButtonActive.Image = CType(resources.GetObject("lblButtonActive.Image"), System.Drawing.Image)
        Me.lblButtonActive.Location = New System.Drawing.Point(320, 72)
        Me.lblButtonActive.Name = "lblButtonActive"
        Me.lblButtonActive.Size = New System.Drawing.Size(119, 44)
        Me.lblButtonActive.TabIndex = 12
        Me.lblButtonActive.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblButtonActive.Visible = False
        '
        'lblButton
        '
        Me.lblButton.BackColor = System.Drawing.Color.Transparent
        Me.lblButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblButton.ForeColor = System.Drawing.Color.White
        Me.lblButton.Image = CType(resources.GetObject("_lblButton.Image"), System.Drawing.Image)
        Me.lblButton.Location = New System.Drawing.Point(136, 104)
        Me.lblButton.Name = "_lblButton"
        Me.lblButton.Size = New System.Drawing.Size(119, 44)
        Me.lblButton.TabIndex = 11
        Me.lblButton.Text = "OK"
        Me.lblButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(9, 9)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(371, 42)
        Me.lblTitle.TabIndex = 15
        Me.lblTitle.Text = "Подтверждение действия"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTitle.Visible = False
        '
        'picAgent
        '
        Me.picAgent.BackColor = System.Drawing.Color.Transparent
        Me.picAgent.Image = CType(resources.GetObject("picAgent.Image"), System.Drawing.Image)
        Me.picAgent.Location = New System.Drawing.Point(8, 32)
        Me.picAgent.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.picAgent.Name = "picAgent"
        Me.picAgent.Size = New System.Drawing.Size(161, 110)
        Me.picAgent.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picAgent.TabIndex = 16
        Me.picAgent.TabStop = False
        '
        'frmDialogSmallWithLargeImage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(392, 176)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblButton)
        Me.Controls.Add(Me.lblBody)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.picAgent)
        Me.Controls.Add(Me.lblButtonPressed)
        Me.Controls.Add(Me.lblButtonNormal)
        Me.Controls.Add(Me.lblButtonActive)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDialogSmallWithLargeImage"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TransparencyKey = System.Drawing.Color.Magenta
        CType(Me.picAgent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblBody As System.Windows.Forms.Label
    Friend WithEvents lblButtonPressed As System.Windows.Forms.Label
    Friend WithEvents lblButtonNormal As System.Windows.Forms.Label
    Friend WithEvents lblButtonActive As System.Windows.Forms.Label
    Friend WithEvents lblButton As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents picAgent As System.Windows.Forms.PictureBox
End Class
