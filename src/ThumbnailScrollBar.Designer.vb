<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ThumbnailScrollBar
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ThumbnailScrollBar))
        Me.picThumb = New System.Windows.Forms.PictureBox
        Me.picScrollDown = New System.Windows.Forms.PictureBox
        Me.picScrollUp = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.picScrollDownPressed = New System.Windows.Forms.PictureBox
        Me.picScrollDownActive = New System.Windows.Forms.PictureBox
        Me.picScrollDownNormal = New System.Windows.Forms.PictureBox
        Me.picScrollUpPressed = New System.Windows.Forms.PictureBox
        Me.picScrollUpActive = New System.Windows.Forms.PictureBox
        Me.picScrollUpNormal = New System.Windows.Forms.PictureBox
        Me.picThumbDown = New System.Windows.Forms.PictureBox
        Me.picThumbUp = New System.Windows.Forms.PictureBox
        CType(Me.picThumb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picScrollDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picScrollUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picScrollDownPressed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picScrollDownActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picScrollDownNormal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picScrollUpPressed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picScrollUpActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picScrollUpNormal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picThumbDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picThumbUp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picThumb
        '
        Me.picThumb.BackColor = System.Drawing.Color.Transparent
        Me.picThumb.Image = CType(resources.GetObject("picThumb.Image"), System.Drawing.Image)
        Me.picThumb.Location = New System.Drawing.Point(2, 22)
        Me.picThumb.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.picThumb.Name = "picThumb"
        Me.picThumb.Size = New System.Drawing.Size(13, 38)
        Me.picThumb.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picThumb.TabIndex = 61
        Me.picThumb.TabStop = False
        '
        'picScrollDown
        '
        Me.picScrollDown.BackColor = System.Drawing.Color.Transparent
        Me.picScrollDown.Image = CType(resources.GetObject("picScrollDown.Image"), System.Drawing.Image)
        Me.picScrollDown.Location = New System.Drawing.Point(0, 352)
        Me.picScrollDown.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.picScrollDown.Name = "picScrollDown"
        Me.picScrollDown.Size = New System.Drawing.Size(17, 21)
        Me.picScrollDown.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picScrollDown.TabIndex = 60
        Me.picScrollDown.TabStop = False
        '
        'picScrollUp
        '
        Me.picScrollUp.BackColor = System.Drawing.Color.Transparent
        Me.picScrollUp.Image = CType(resources.GetObject("picScrollUp.Image"), System.Drawing.Image)
        Me.picScrollUp.Location = New System.Drawing.Point(0, 0)
        Me.picScrollUp.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.picScrollUp.Name = "picScrollUp"
        Me.picScrollUp.Size = New System.Drawing.Size(17, 21)
        Me.picScrollUp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picScrollUp.TabIndex = 59
        Me.picScrollUp.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(8, 16)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(1, 336)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 58
        Me.PictureBox1.TabStop = False
        '
        'picScrollDownPressed
        '
        Me.picScrollDownPressed.BackColor = System.Drawing.Color.Transparent
        Me.picScrollDownPressed.Image = CType(resources.GetObject("picScrollDownPressed.Image"), System.Drawing.Image)
        Me.picScrollDownPressed.Location = New System.Drawing.Point(80, 40)
        Me.picScrollDownPressed.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.picScrollDownPressed.Name = "picScrollDownPressed"
        Me.picScrollDownPressed.Size = New System.Drawing.Size(17, 22)
        Me.picScrollDownPressed.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picScrollDownPressed.TabIndex = 71
        Me.picScrollDownPressed.TabStop = False
        Me.picScrollDownPressed.Visible = False
        '
        'picScrollDownActive
        '
        Me.picScrollDownActive.BackColor = System.Drawing.Color.Transparent
        Me.picScrollDownActive.Image = CType(resources.GetObject("picScrollDownActive.Image"), System.Drawing.Image)
        Me.picScrollDownActive.Location = New System.Drawing.Point(56, 40)
        Me.picScrollDownActive.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.picScrollDownActive.Name = "picScrollDownActive"
        Me.picScrollDownActive.Size = New System.Drawing.Size(17, 21)
        Me.picScrollDownActive.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picScrollDownActive.TabIndex = 70
        Me.picScrollDownActive.TabStop = False
        Me.picScrollDownActive.Visible = False
        '
        'picScrollDownNormal
        '
        Me.picScrollDownNormal.BackColor = System.Drawing.Color.Transparent
        Me.picScrollDownNormal.Image = CType(resources.GetObject("picScrollDownNormal.Image"), System.Drawing.Image)
        Me.picScrollDownNormal.Location = New System.Drawing.Point(32, 40)
        Me.picScrollDownNormal.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.picScrollDownNormal.Name = "picScrollDownNormal"
        Me.picScrollDownNormal.Size = New System.Drawing.Size(17, 22)
        Me.picScrollDownNormal.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picScrollDownNormal.TabIndex = 69
        Me.picScrollDownNormal.TabStop = False
        Me.picScrollDownNormal.Visible = False
        '
        'picScrollUpPressed
        '
        Me.picScrollUpPressed.BackColor = System.Drawing.Color.Transparent
        Me.picScrollUpPressed.Image = CType(resources.GetObject("picScrollUpPressed.Image"), System.Drawing.Image)
        Me.picScrollUpPressed.Location = New System.Drawing.Point(80, 8)
        Me.picScrollUpPressed.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.picScrollUpPressed.Name = "picScrollUpPressed"
        Me.picScrollUpPressed.Size = New System.Drawing.Size(17, 22)
        Me.picScrollUpPressed.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picScrollUpPressed.TabIndex = 68
        Me.picScrollUpPressed.TabStop = False
        Me.picScrollUpPressed.Visible = False
        '
        'picScrollUpActive
        '
        Me.picScrollUpActive.BackColor = System.Drawing.Color.Transparent
        Me.picScrollUpActive.Image = CType(resources.GetObject("picScrollUpActive.Image"), System.Drawing.Image)
        Me.picScrollUpActive.Location = New System.Drawing.Point(56, 8)
        Me.picScrollUpActive.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.picScrollUpActive.Name = "picScrollUpActive"
        Me.picScrollUpActive.Size = New System.Drawing.Size(17, 22)
        Me.picScrollUpActive.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picScrollUpActive.TabIndex = 67
        Me.picScrollUpActive.TabStop = False
        Me.picScrollUpActive.Visible = False
        '
        'picScrollUpNormal
        '
        Me.picScrollUpNormal.BackColor = System.Drawing.Color.Transparent
        Me.picScrollUpNormal.Image = CType(resources.GetObject("picScrollUpNormal.Image"), System.Drawing.Image)
        Me.picScrollUpNormal.Location = New System.Drawing.Point(32, 8)
        Me.picScrollUpNormal.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.picScrollUpNormal.Name = "picScrollUpNormal"
        Me.picScrollUpNormal.Size = New System.Drawing.Size(17, 22)
        Me.picScrollUpNormal.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picScrollUpNormal.TabIndex = 66
        Me.picScrollUpNormal.TabStop = False
        Me.picScrollUpNormal.Visible = False
        '
        'picThumbDown
        '
        Me.picThumbDown.BackColor = System.Drawing.Color.Transparent
        Me.picThumbDown.Image = CType(resources.GetObject("picThumbDown.Image"), System.Drawing.Image)
        Me.picThumbDown.Location = New System.Drawing.Point(48, 80)
        Me.picThumbDown.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.picThumbDown.Name = "picThumbDown"
        Me.picThumbDown.Size = New System.Drawing.Size(13, 38)
        Me.picThumbDown.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picThumbDown.TabIndex = 73
        Me.picThumbDown.TabStop = False
        Me.picThumbDown.Visible = False
        '
        'picThumbUp
        '
        Me.picThumbUp.BackColor = System.Drawing.Color.Transparent
        Me.picThumbUp.Image = CType(resources.GetObject("picThumbUp.Image"), System.Drawing.Image)
        Me.picThumbUp.Location = New System.Drawing.Point(32, 80)
        Me.picThumbUp.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.picThumbUp.Name = "picThumbUp"
        Me.picThumbUp.Size = New System.Drawing.Size(13, 38)
        Me.picThumbUp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picThumbUp.TabIndex = 72
        Me.picThumbUp.TabStop = False
        Me.picThumbUp.Visible = False
        '
        'ThumbnailScrollBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.picThumbDown)
        Me.Controls.Add(Me.picThumbUp)
        Me.Controls.Add(Me.picScrollDownPressed)
        Me.Controls.Add(Me.picScrollDownActive)
        Me.Controls.Add(Me.picScrollDownNormal)
        Me.Controls.Add(Me.picScrollUpPressed)
        Me.Controls.Add(Me.picScrollUpActive)
        Me.Controls.Add(Me.picScrollUpNormal)
        Me.Controls.Add(Me.picThumb)
        Me.Controls.Add(Me.picScrollDown)
        Me.Controls.Add(Me.picScrollUp)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "VisualMediaNet"
        Me.Size = New System.Drawing.Size(199, 383)
        CType(Me.picThumb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picScrollDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picScrollUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picScrollDownPressed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picScrollDownActive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picScrollDownNormal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picScrollUpPressed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picScrollUpActive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picScrollUpNormal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picThumbDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picThumbUp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picThumb As System.Windows.Forms.PictureBox
    Friend WithEvents picScrollDown As System.Windows.Forms.PictureBox
    Friend WithEvents picScrollUp As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents picScrollDownPressed As System.Windows.Forms.PictureBox
    Friend WithEvents picScrollDownActive As System.Windows.Forms.PictureBox
    Friend WithEvents picScrollDownNormal As System.Windows.Forms.PictureBox
    Friend WithEvents picScrollUpPressed As System.Windows.Forms.PictureBox
    Friend WithEvents picScrollUpActive As System.Windows.Forms.PictureBox
    Friend WithEvents picScrollUpNormal As System.Windows.Forms.PictureBox
    Friend WithEvents picThumbDown As System.Windows.Forms.PictureBox
    Friend WithEvents picThumbUp As System.Windows.Forms.PictureBox

End Class
