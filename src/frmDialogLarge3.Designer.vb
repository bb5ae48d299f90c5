<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDialogLarge3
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDialogLarge3))
        Me.picEvent = New System.Windows.Forms.PictureBox
        Me.lblButton = New System.Windows.Forms.Label
        Me.lblButtonActive = New System.Windows.Forms.Label
        Me.lblButtonNormal = New System.Windows.Forms.Label
        Me.lblButtonPressed = New System.Windows.Forms.Label
        Me.lblHeadline = New System.Windows.Forms.Label
        Me.lblBody = New System.Windows.Forms.Label
        CType(Me.picEvent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picEvent
        '
        Me.picEvent.Image = CType(resources.GetObject("picEvent.Image"), System.Drawing.Image)
        Me.picEvent.Location = New System.Drawing.Point(32, 71)
        Me.picEvent.Name = "picEvent"
        Me.picEvent.Size = New System.Drawing.Size(364, 268)
        Me.picEvent.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picEvent.TabIndex = 3
        Me.picEvent.TabStop = False
        '
        'lblButton
        '
        Me.lblButton.BackColor = System.Drawing.Color.Transparent
        Me.lblButton.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblButton.ForeColor = System.Drawing.Color.White
        Me.lblButton.Image = CType(resources.GetObject("lblButton.Image"), System.Drawing.Image)
        Me.lblButton.Location = New System.Drawing.Point(596, 326)
        Me.lblButton.Name = "lblButton"
        Me.lblButton.Size = New System.Drawing.Size(170, 60)
        Me.lblButton.TabIndex = 4
        Me.lblButton.Text = "MENÜ LADEN"
        Me.lblButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblButtonActive
        '
        Me.lblButtonActive.BackColor = System.Drawing.Color.Transparent
        Me.lblButtonActive.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblButtonActive.Image = CType(resources.GetObject("lblButtonActive.Image"), System.Drawing.Image)
        Me.lblButtonActive.Location = New System.Drawing.Point(608, 88)
        Me.lblButtonActive.Name = "lblButtonActive"
        Me.lblButtonActive.Size = New System.Drawing.Size(170, 60)
        Me.lblButtonActive.TabIndex = 8
        Me.lblButtonActive.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblButtonActive.Visible = False
        '
        'lblButtonNormal
        '
        Me.lblButtonNormal.BackColor = System.Drawing.Color.Transparent
        Me.lblButtonNormal.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblButtonNormal.Image = CType(resources.GetObject("lblButtonNormal.Image"), System.Drawing.Image)
        Me.lblButtonNormal.Location = New System.Drawing.Point(608, 24)
        Me.lblButtonNormal.Name = "lblButtonNormal"
        Me.lblButtonNormal.Size = New System.Drawing.Size(170, 60)
        Me.lblButtonNormal.TabIndex = 9
        Me.lblButtonNormal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblButtonNormal.Visible = False
        '
        'lblButtonPressed
        '
        Me.lblButtonPressed.BackColor = System.Drawing.Color.Transparent
        Me.lblButtonPressed.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblButtonPressed.Image = CType(resources.GetObject("lblButtonPressed.Image"), System.Drawing.Image)
        Me.lblButtonPressed.Location = New System.Drawing.Point(608, 144)
        Me.lblButtonPressed.Name = "lblButtonPressed"
        Me.lblButtonPressed.Size = New System.Drawing.Size(170, 60)
        Me.lblButtonPressed.TabIndex = 10
        Me.lblButtonPressed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblButtonPressed.Visible = False
        '
        'lblHeadline
        '
        Me.lblHeadline.BackColor = System.Drawing.Color.Transparent
        Me.lblHeadline.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblHeadline.Location = New System.Drawing.Point(16, 16)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Size = New System.Drawing.Size(768, 48)
        Me.lblHeadline.TabIndex = 11
        Me.lblHeadline.Text = "Spiel beendet!"
        Me.lblHeadline.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBody
        '
        Me.lblBody.BackColor = System.Drawing.Color.Transparent
        Me.lblBody.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblBody.Location = New System.Drawing.Point(408, 72)
        Me.lblBody.Name = "lblBody"
        Me.lblBody.Size = New System.Drawing.Size(368, 272)
        Me.lblBody.TabIndex = 12
        Me.lblBody.Text = "Super Sondermission erfolgreich bestanden!" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Sehen Sie sich den exklusiven Abspann der " & _
        "Uncut Version von ""Us And Them"" an."
        '
        'frmDialogLarge3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(799, 427)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblButton)
        Me.Controls.Add(Me.lblBody)
        Me.Controls.Add(Me.lblHeadline)
        Me.Controls.Add(Me.lblButtonPressed)
        Me.Controls.Add(Me.lblButtonNormal)
        Me.Controls.Add(Me.lblButtonActive)
        Me.Controls.Add(Me.picEvent)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDialogLarge3"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TransparencyKey = System.Drawing.Color.Magenta
        CType(Me.picEvent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents picEvent As PictureBox
    Friend WithEvents lblButton As System.Windows.Forms.Label
    Friend WithEvents lblButtonActive As System.Windows.Forms.Label
    Friend WithEvents lblButtonNormal As System.Windows.Forms.Label
    Friend WithEvents lblButtonPressed As System.Windows.Forms.Label
    Friend WithEvents lblHeadline As System.Windows.Forms.Label
    Friend WithEvents lblBody As System.Windows.Forms.Label

End Class
