<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectLanguage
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
    Friend WithEvents lblGreek As System.Windows.Forms.Label
    Friend WithEvents lblEnglish As System.Windows.Forms.Label
    Friend WithEvents lblGerman As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectLanguage))
        Me.lblGreek = New System.Windows.Forms.Label
        Me.lblEnglish = New System.Windows.Forms.Label
        Me.lblGerman = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblGreek
        '
        Me.lblGreek.BackColor = System.Drawing.Color.Transparent
        Me.lblGreek.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblGreek.Location = New System.Drawing.Point(383, 258)
        Me.lblGreek.Name = "lblGreek"
        Me.lblGreek.Size = New System.Drawing.Size(119, 112)
        Me.lblGreek.TabIndex = 20
        '
        'lblEnglish
        '
        Me.lblEnglish.BackColor = System.Drawing.Color.Transparent
        Me.lblEnglish.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblEnglish.Location = New System.Drawing.Point(99, 258)
        Me.lblEnglish.Name = "lblEnglish"
        Me.lblEnglish.Size = New System.Drawing.Size(119, 112)
        Me.lblEnglish.TabIndex = 21
        '
        'lblGerman
        '
        Me.lblGerman.BackColor = System.Drawing.Color.Transparent
        Me.lblGerman.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblGerman.Location = New System.Drawing.Point(241, 258)
        Me.lblGerman.Name = "lblGerman"
        Me.lblGerman.Size = New System.Drawing.Size(119, 112)
        Me.lblGerman.TabIndex = 22
        '
        'frmSelectLanguage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(600, 400)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblGerman)
        Me.Controls.Add(Me.lblEnglish)
        Me.Controls.Add(Me.lblGreek)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectLanguage"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TransparencyKey = System.Drawing.Color.Magenta
        Me.ResumeLayout(False)

    End Sub

End Class
