<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBlocksInfo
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

    'Attention : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBlocksInfo))
        Me.lblClose = New System.Windows.Forms.Label
        Me.lblCapitalistSymbol = New System.Windows.Forms.Label
        Me.lblCommunistSymbol = New System.Windows.Forms.Label
        Me.lbl10 = New System.Windows.Forms.Label
        Me.lbl8 = New System.Windows.Forms.Label
        Me.lbl7 = New System.Windows.Forms.Label
        Me.lbl6 = New System.Windows.Forms.Label
        Me.lbl1 = New System.Windows.Forms.Label
        Me.lbl2 = New System.Windows.Forms.Label
        Me.lbl3 = New System.Windows.Forms.Label
        Me.lbl4 = New System.Windows.Forms.Label
        Me.lbl5 = New System.Windows.Forms.Label
        Me.lbl9 = New System.Windows.Forms.Label
        Me.lblGlobeSymbol = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblClose
        '
        Me.lblClose.BackColor = System.Drawing.Color.Transparent
        Me.lblClose.Location = New System.Drawing.Point(945, 48)
        Me.lblClose.Name = "lblClose"
        Me.lblClose.Size = New System.Drawing.Size(25, 23)
        Me.lblClose.TabIndex = 0
        '
        'lblCapitalistSymbol
        '
        Me.lblCapitalistSymbol.BackColor = System.Drawing.Color.Transparent
        Me.lblCapitalistSymbol.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCapitalistSymbol.Image = CType(resources.GetObject("lblCapitalistSymbol.Image"), System.Drawing.Image)
        Me.lblCapitalistSymbol.Location = New System.Drawing.Point(48, 38)
        Me.lblCapitalistSymbol.Name = "lblCapitalistSymbol"
        Me.lblCapitalistSymbol.Size = New System.Drawing.Size(39, 37)
        Me.lblCapitalistSymbol.TabIndex = 1
        '
        'lblCommunistSymbol
        '
        Me.lblCommunistSymbol.BackColor = System.Drawing.Color.Transparent
        Me.lblCommunistSymbol.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCommunistSymbol.Image = CType(resources.GetObject("lblCommunistSymbol.Image"), System.Drawing.Image)
        Me.lblCommunistSymbol.Location = New System.Drawing.Point(88, 38)
        Me.lblCommunistSymbol.Name = "lblCommunistSymbol"
        Me.lblCommunistSymbol.Size = New System.Drawing.Size(39, 37)
        Me.lblCommunistSymbol.TabIndex = 2
        '
        'lbl10
        '
        Me.lbl10.BackColor = System.Drawing.Color.Transparent
        Me.lbl10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl10.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lbl10.ForeColor = System.Drawing.Color.Black
        Me.lbl10.Location = New System.Drawing.Point(880, 80)
        Me.lbl10.Name = "lbl10"
        Me.lbl10.Size = New System.Drawing.Size(104, 20)
        Me.lbl10.TabIndex = 26
        Me.lbl10.Tag = "Player10Name"
        Me.lbl10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl8
        '
        Me.lbl8.BackColor = System.Drawing.Color.Transparent
        Me.lbl8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl8.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lbl8.ForeColor = System.Drawing.Color.Black
        Me.lbl8.Location = New System.Drawing.Point(704, 80)
        Me.lbl8.Name = "lbl8"
        Me.lbl8.Size = New System.Drawing.Size(88, 20)
        Me.lbl8.TabIndex = 25
        Me.lbl8.Tag = "Player8Name"
        Me.lbl8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl7
        '
        Me.lbl7.BackColor = System.Drawing.Color.Transparent
        Me.lbl7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl7.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lbl7.ForeColor = System.Drawing.Color.Black
        Me.lbl7.Location = New System.Drawing.Point(608, 80)
        Me.lbl7.Name = "lbl7"
        Me.lbl7.Size = New System.Drawing.Size(96, 20)
        Me.lbl7.TabIndex = 24
        Me.lbl7.Tag = "Player7Name"
        Me.lbl7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl6
        '
        Me.lbl6.BackColor = System.Drawing.Color.Transparent
        Me.lbl6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl6.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lbl6.ForeColor = System.Drawing.Color.Black
        Me.lbl6.Location = New System.Drawing.Point(520, 80)
        Me.lbl6.Name = "lbl6"
        Me.lbl6.Size = New System.Drawing.Size(88, 20)
        Me.lbl6.TabIndex = 23
        Me.lbl6.Tag = "Player6Name"
        Me.lbl6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl1
        '
        Me.lbl1.BackColor = System.Drawing.Color.Transparent
        Me.lbl1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl1.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lbl1.ForeColor = System.Drawing.Color.Black
        Me.lbl1.Location = New System.Drawing.Point(56, 80)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(104, 20)
        Me.lbl1.TabIndex = 27
        Me.lbl1.Tag = "Player1Name"
        Me.lbl1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl2
        '
        Me.lbl2.BackColor = System.Drawing.Color.Transparent
        Me.lbl2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl2.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lbl2.ForeColor = System.Drawing.Color.Black
        Me.lbl2.Location = New System.Drawing.Point(160, 80)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(88, 20)
        Me.lbl2.TabIndex = 28
        Me.lbl2.Tag = "Player2Name"
        Me.lbl2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl3
        '
        Me.lbl3.BackColor = System.Drawing.Color.Transparent
        Me.lbl3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl3.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lbl3.ForeColor = System.Drawing.Color.Black
        Me.lbl3.Location = New System.Drawing.Point(248, 80)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(96, 20)
        Me.lbl3.TabIndex = 29
        Me.lbl3.Tag = "Player3Name"
        Me.lbl3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl4
        '
        Me.lbl4.BackColor = System.Drawing.Color.Transparent
        Me.lbl4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl4.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lbl4.ForeColor = System.Drawing.Color.Black
        Me.lbl4.Location = New System.Drawing.Point(344, 80)
        Me.lbl4.Name = "lbl4"
        Me.lbl4.Size = New System.Drawing.Size(88, 20)
        Me.lbl4.TabIndex = 30
        Me.lbl4.Tag = "Player4Name"
        Me.lbl4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl5
        '
        Me.lbl5.BackColor = System.Drawing.Color.Transparent
        Me.lbl5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl5.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lbl5.ForeColor = System.Drawing.Color.Black
        Me.lbl5.Location = New System.Drawing.Point(432, 80)
        Me.lbl5.Name = "lbl5"
        Me.lbl5.Size = New System.Drawing.Size(88, 20)
        Me.lbl5.TabIndex = 31
        Me.lbl5.Tag = "Player5Name"
        Me.lbl5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl9
        '
        Me.lbl9.BackColor = System.Drawing.Color.Transparent
        Me.lbl9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl9.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lbl9.ForeColor = System.Drawing.Color.Black
        Me.lbl9.Location = New System.Drawing.Point(792, 80)
        Me.lbl9.Name = "lbl9"
        Me.lbl9.Size = New System.Drawing.Size(88, 20)
        Me.lbl9.TabIndex = 32
        Me.lbl9.Tag = "Player9Name"
        Me.lbl9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGlobeSymbol
        '
        Me.lblGlobeSymbol.BackColor = System.Drawing.Color.Transparent
        Me.lblGlobeSymbol.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblGlobeSymbol.Image = CType(resources.GetObject("lblGlobeSymbol.Image"), System.Drawing.Image)
        Me.lblGlobeSymbol.Location = New System.Drawing.Point(129, 39)
        Me.lblGlobeSymbol.Name = "lblGlobeSymbol"
        Me.lblGlobeSymbol.Size = New System.Drawing.Size(39, 37)
        Me.lblGlobeSymbol.TabIndex = 62
        '
        'frmBlocksInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(1024, 768)
        Me.Controls.Add(Me.lblGlobeSymbol)
        Me.Controls.Add(Me.lbl9)
        Me.Controls.Add(Me.lbl5)
        Me.Controls.Add(Me.lbl4)
        Me.Controls.Add(Me.lbl3)
        Me.Controls.Add(Me.lbl2)
        Me.Controls.Add(Me.lbl1)
        Me.Controls.Add(Me.lbl10)
        Me.Controls.Add(Me.lbl8)
        Me.Controls.Add(Me.lbl7)
        Me.Controls.Add(Me.lbl6)
        Me.Controls.Add(Me.lblCommunistSymbol)
        Me.Controls.Add(Me.lblCapitalistSymbol)
        Me.Controls.Add(Me.lblClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmBlocksInfo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Blocks Info"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblClose As System.Windows.Forms.Label
    Friend WithEvents lblCapitalistSymbol As System.Windows.Forms.Label
    Friend WithEvents lblCommunistSymbol As System.Windows.Forms.Label
    Friend WithEvents lbl10 As System.Windows.Forms.Label
    Friend WithEvents lbl8 As System.Windows.Forms.Label
    Friend WithEvents lbl7 As System.Windows.Forms.Label
    Friend WithEvents lbl6 As System.Windows.Forms.Label
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents lbl3 As System.Windows.Forms.Label
    Friend WithEvents lbl4 As System.Windows.Forms.Label
    Friend WithEvents lbl5 As System.Windows.Forms.Label
    Friend WithEvents lbl9 As System.Windows.Forms.Label
    Friend WithEvents lblGlobeSymbol As System.Windows.Forms.Label
End Class
