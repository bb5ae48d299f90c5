<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNuclearAndDevicesDialog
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
        Me.picCF = New System.Windows.Forms.PictureBox
        Me.lblHeader = New System.Windows.Forms.Label
        Me.rtfMessage = New System.Windows.Forms.RichTextBox
        Me.lblExtraInformation = New System.Windows.Forms.Label
        Me.lblButton = New System.Windows.Forms.Label
        CType(Me.picCF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picCF
        '
        Me.picCF.BackColor = System.Drawing.Color.Transparent
        Me.picCF.Location = New System.Drawing.Point(16, 64)
        Me.picCF.Name = "picCF"
        Me.picCF.Size = New System.Drawing.Size(160, 200)
        Me.picCF.TabIndex = 0
        Me.picCF.TabStop = False
        '
        'lblHeader
        '
        Me.lblHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblHeader.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblHeader.Location = New System.Drawing.Point(16, 13)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(602, 44)
        Me.lblHeader.TabIndex = 1
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rtfMessage
        '
        Me.rtfMessage.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtfMessage.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.rtfMessage.Location = New System.Drawing.Point(184, 64)
        Me.rtfMessage.Name = "rtfMessage"
        Me.rtfMessage.ReadOnly = True
        Me.rtfMessage.Size = New System.Drawing.Size(434, 216)
        Me.rtfMessage.TabIndex = 2
        Me.rtfMessage.TabStop = False
        '
        'lblExtraInformation
        '
        Me.lblExtraInformation.BackColor = System.Drawing.Color.Transparent
        Me.lblExtraInformation.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblExtraInformation.Location = New System.Drawing.Point(184, 288)
        Me.lblExtraInformation.Name = "lblExtraInformation"
        Me.lblExtraInformation.Size = New System.Drawing.Size(434, 48)
        Me.lblExtraInformation.TabIndex = 3
        '
        'lblButton
        '
        Me.lblButton.BackColor = System.Drawing.Color.Transparent
        Me.lblButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblButton.Location = New System.Drawing.Point(448, 344)
        Me.lblButton.Name = "lblButton"
        Me.lblButton.Size = New System.Drawing.Size(170, 40)
        Me.lblButton.TabIndex = 4
        Me.lblButton.Text = "OK"
        Me.lblButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmNuclearAndDevicesDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 400)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblButton)
        Me.Controls.Add(Me.lblExtraInformation)
        Me.Controls.Add(Me.rtfMessage)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.picCF)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNuclearAndDevicesDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TransparencyKey = System.Drawing.Color.Magenta
        CType(Me.picCF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picCF As System.Windows.Forms.PictureBox
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents rtfMessage As System.Windows.Forms.RichTextBox
    Friend WithEvents lblExtraInformation As System.Windows.Forms.Label
    Friend WithEvents lblButton As System.Windows.Forms.Label
End Class
