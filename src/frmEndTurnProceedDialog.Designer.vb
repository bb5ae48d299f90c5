Imports System.Windows.Forms

Partial Class frmEndTurnProceedDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEndTurnProceedDialog))
        Me.lblBody = New System.Windows.Forms.Label
        Me.lblButtonPressed = New System.Windows.Forms.Label
        Me.lblButtonNormal = New System.Windows.Forms.Label
        Me.lblButtonActive = New System.Windows.Forms.Label
        Me.lblYes = New System.Windows.Forms.Label
        Me.lblNo = New System.Windows.Forms.Label
        Me.picSymbol = New System.Windows.Forms.PictureBox
        Me.picRed = New System.Windows.Forms.PictureBox
        Me.picBlue = New System.Windows.Forms.PictureBox
        CType(Me.picSymbol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBlue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblBody
        '
        Me.lblBody.BackColor = System.Drawing.Color.Transparent
        Me.lblBody.Font = New System.Drawing.Font("Times New Roman", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblBody.Location = New System.Drawing.Point(8, 64)
        Me.lblBody.Name = "lblBody"
        Me.lblBody.Size = New System.Drawing.Size(376, 40)
        Me.lblBody.TabIndex = 3
        Me.lblBody.Text = "Proceed?"
        Me.lblBody.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblButtonPressed
        '
        Me.lblButtonPressed.BackColor = System.Drawing.Color.Transparent
        Me.lblButtonPressed.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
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
        Me.lblButtonNormal.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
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
        Me.lblButtonActive.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblButtonActive.Image = CType(resources.GetObject("lblButtonActive.Image"), System.Drawing.Image)
        Me.lblButtonActive.Location = New System.Drawing.Point(320, 72)
        Me.lblButtonActive.Name = "lblButtonActive"
        Me.lblButtonActive.Size = New System.Drawing.Size(119, 44)
        Me.lblButtonActive.TabIndex = 12
        Me.lblButtonActive.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblButtonActive.Visible = False
        '
        'lblYes
        '
        Me.lblYes.BackColor = System.Drawing.Color.Transparent
        Me.lblYes.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblYes.ForeColor = System.Drawing.Color.White
        Me.lblYes.Image = CType(resources.GetObject("lblYes.Image"), System.Drawing.Image)
        Me.lblYes.Location = New System.Drawing.Point(24, 104)
        Me.lblYes.Name = "lblYes"
        Me.lblYes.Size = New System.Drawing.Size(119, 44)
        Me.lblYes.TabIndex = 11
        Me.lblYes.Text = "Yes"
        Me.lblYes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNo
        '
        Me.lblNo.BackColor = System.Drawing.Color.Transparent
        Me.lblNo.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblNo.ForeColor = System.Drawing.Color.White
        Me.lblNo.Image = CType(resources.GetObject("lblNo.Image"), System.Drawing.Image)
        Me.lblNo.Location = New System.Drawing.Point(247, 104)
        Me.lblNo.Name = "lblNo"
        Me.lblNo.Size = New System.Drawing.Size(119, 44)
        Me.lblNo.TabIndex = 16
        Me.lblNo.Text = "No"
        Me.lblNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picSymbol
        '
        Me.picSymbol.BackColor = System.Drawing.Color.Transparent
        Me.picSymbol.Image = CType(resources.GetObject("picSymbol.Image"), System.Drawing.Image)
        Me.picSymbol.Location = New System.Drawing.Point(176, 16)
        Me.picSymbol.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.picSymbol.Name = "picSymbol"
        Me.picSymbol.Size = New System.Drawing.Size(44, 44)
        Me.picSymbol.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picSymbol.TabIndex = 17
        Me.picSymbol.TabStop = False
        '
        'picRed
        '
        Me.picRed.BackColor = System.Drawing.Color.Transparent
        Me.picRed.Image = CType(resources.GetObject("picRed.Image"), System.Drawing.Image)
        Me.picRed.Location = New System.Drawing.Point(-8, -8)
        Me.picRed.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.picRed.Name = "picRed"
        Me.picRed.Size = New System.Drawing.Size(44, 44)
        Me.picRed.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picRed.TabIndex = 18
        Me.picRed.TabStop = False
        Me.picRed.Visible = False
        '
        'picBlue
        '
        Me.picBlue.BackColor = System.Drawing.Color.Transparent
        Me.picBlue.Image = CType(resources.GetObject("picBlue.Image"), System.Drawing.Image)
        Me.picBlue.Location = New System.Drawing.Point(40, -8)
        Me.picBlue.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.picBlue.Name = "picBlue"
        Me.picBlue.Size = New System.Drawing.Size(44, 44)
        Me.picBlue.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picBlue.TabIndex = 19
        Me.picBlue.TabStop = False
        Me.picBlue.Visible = False
        '
        'frmEndTurnProceedDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(392, 176)
        Me.ControlBox = False
        Me.Controls.Add(Me.picBlue)
        Me.Controls.Add(Me.picRed)
        Me.Controls.Add(Me.picSymbol)
        Me.Controls.Add(Me.lblNo)
        Me.Controls.Add(Me.lblButtonPressed)
        Me.Controls.Add(Me.lblButtonNormal)
        Me.Controls.Add(Me.lblButtonActive)
        Me.Controls.Add(Me.lblYes)
        Me.Controls.Add(Me.lblBody)
        Me.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEndTurnProceedDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TransparencyKey = System.Drawing.Color.Magenta
        CType(Me.picSymbol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBlue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblBody As System.Windows.Forms.Label
    Friend WithEvents lblButtonPressed As System.Windows.Forms.Label
    Friend WithEvents lblButtonNormal As System.Windows.Forms.Label
    Friend WithEvents lblButtonActive As System.Windows.Forms.Label
    Friend WithEvents lblYes As System.Windows.Forms.Label
    Friend WithEvents lblNo As System.Windows.Forms.Label
    Friend WithEvents picSymbol As System.Windows.Forms.PictureBox
    Friend WithEvents picRed As PictureBox
    Friend WithEvents picBlue As PictureBox
End Class
