<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDialogSmall
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDialogSmall))
        Me.lblMessage = New System.Windows.Forms.Label
        Me.lblButtonPressed = New System.Windows.Forms.Label
        Me.lblButtonNormal = New System.Windows.Forms.Label
        Me.lblButtonActive = New System.Windows.Forms.Label
        Me.lblButton = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.BackColor = System.Drawing.Color.Transparent
        Me.lblMessage.Location = New System.Drawing.Point(24, 32)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(344, 80)
        Me.lblMessage.TabIndex = 3
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblButtonPressed
        '
        Me.lblButtonPressed.BackColor = System.Drawing.Color.Transparent
        Me.lblButtonPressed.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblButtonPressed.Image = CType(resources.GetObject("lblButtonPressed.Image"), System.Drawing.Image)
        Me.lblButtonPressed.Location = New System.Drawing.Point(320, 120)
        Me.lblButtonPressed.Name = "lblButtonPressed"
        Me.lblButtonPressed.Size = New System.Drawing.Size(119, 44)
        Me.lblButtonPressed.TabIndex = 18
        Me.lblButtonPressed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblButtonPressed.Visible = False
        '
        'lblButtonNormal
        '
        Me.lblButtonNormal.BackColor = System.Drawing.Color.Transparent
        Me.lblButtonNormal.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblButtonNormal.Image = CType(resources.GetObject("lblButtonNormal.Image"), System.Drawing.Image)
        Me.lblButtonNormal.Location = New System.Drawing.Point(320, 24)
        Me.lblButtonNormal.Name = "lblButtonNormal"
        Me.lblButtonNormal.Size = New System.Drawing.Size(119, 44)
        Me.lblButtonNormal.TabIndex = 17
        Me.lblButtonNormal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblButtonNormal.Visible = False
        '
        'lblButtonActive
        '
        Me.lblButtonActive.BackColor = System.Drawing.Color.Transparent
        Me.lblButtonActive.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblButtonActive.Image = CType(resources.GetObject("lblButtonActive.Image"), System.Drawing.Image)
        Me.lblButtonActive.Location = New System.Drawing.Point(320, 72)
        Me.lblButtonActive.Name = "lblButtonActive"
        Me.lblButtonActive.Size = New System.Drawing.Size(119, 44)
        Me.lblButtonActive.TabIndex = 16
        Me.lblButtonActive.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblButtonActive.Visible = False
        '
        'lblButton
        '
        Me.lblButton.BackColor = System.Drawing.Color.Transparent
        Me.lblButton.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblButton.ForeColor = System.Drawing.Color.White
        Me.lblButton.Image = CType(resources.GetObject("lblButton.Image"), System.Drawing.Image)
        Me.lblButton.Location = New System.Drawing.Point(136, 104)
        Me.lblButton.Name = "lblButton"
        Me.lblButton.Size = New System.Drawing.Size(119, 44)
        Me.lblButton.TabIndex = 15
        Me.lblButton.Text = "MENÜ LADEN"
        Me.lblButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmDialogSmall
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(392, 176)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblButtonPressed)
        Me.Controls.Add(Me.lblButtonNormal)
        Me.Controls.Add(Me.lblButtonActive)
        Me.Controls.Add(Me.lblButton)
        Me.Controls.Add(Me.lblMessage)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDialogSmall"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TransparencyKey = System.Drawing.Color.Magenta
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents lblButtonPressed As System.Windows.Forms.Label
    Friend WithEvents lblButtonNormal As System.Windows.Forms.Label
    Friend WithEvents lblButtonActive As System.Windows.Forms.Label
    Friend WithEvents lblButton As System.Windows.Forms.Label

End Class
