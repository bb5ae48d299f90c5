<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMoneyAllocationForBribeDialog
    Inherits System.Windows.Forms.Form

    'Форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание. Следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMoneyAllocationForBribeDialog))
        Me.lblProbability = New System.Windows.Forms.Label
        Me.lblProceed = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblCancel = New System.Windows.Forms.Label
        Me.lblButtonActive = New System.Windows.Forms.Label
        Me.lblButtonNormal = New System.Windows.Forms.Label
        Me.lblButtonPressed = New System.Windows.Forms.Label
        Me.lblLeftArrowPressed = New System.Windows.Forms.Label
        Me.lblLeftArrowNormal = New System.Windows.Forms.Label
        Me.lblLeftArrowActive = New System.Windows.Forms.Label
        Me.lblRightArrowPressed = New System.Windows.Forms.Label
        Me.lblRightArrowNormal = New System.Windows.Forms.Label
        Me.lblRightArrowActive = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblProbability
        '
        Me.lblProbability.BackColor = System.Drawing.Color.Transparent
        Me.lblProbability.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblProbability.Location = New System.Drawing.Point(24, 36)
        Me.lblProbability.Name = "lblProbability"
        Me.lblProbability.Size = New System.Drawing.Size(344, 32)
        Me.lblProbability.TabIndex = 3
        Me.lblProbability.Text = "N людей заслуживают взятку в сумме X денег. Вы предлагаете меньшую сумму."
        Me.lblProbability.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblProceed
        '
        Me.lblProceed.BackColor = System.Drawing.Color.Transparent
        Me.lblProceed.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblProceed.ForeColor = System.Drawing.Color.White
        Me.lblProceed.Image = CType(resources.GetObject("lblProceed.Image"), System.Drawing.Image)
        Me.lblProceed.Location = New System.Drawing.Point(24, 104)
        Me.lblProceed.Name = "lblProceed"
        Me.lblProceed.Size = New System.Drawing.Size(119, 44)
        Me.lblProceed.TabIndex = 11
        Me.lblProceed.Text = "ОК"
        Me.lblProceed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(0, 4)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(392, 28)
        Me.lblTitle.TabIndex = 15
        Me.lblTitle.Text = "Проверка вероятности"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCancel
        '
        Me.lblCancel.BackColor = System.Drawing.Color.Transparent
        Me.lblCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblCancel.ForeColor = System.Drawing.Color.White
        Me.lblCancel.Image = CType(resources.GetObject("lblCancel.Image"), System.Drawing.Image)
        Me.lblCancel.Location = New System.Drawing.Point(247, 104)
        Me.lblCancel.Name = "lblCancel"
        Me.lblCancel.Size = New System.Drawing.Size(119, 44)
        Me.lblCancel.TabIndex = 17
        Me.lblCancel.Text = "Отмена"
        Me.lblCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblButtonActive
        '
        Me.lblButtonActive.BackColor = System.Drawing.Color.Transparent
        Me.lblButtonActive.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblButtonActive.Image = CType(resources.GetObject("lblButtonActive.Image"), System.Drawing.Image)
        Me.lblButtonActive.Location = New System.Drawing.Point(320, 72)
        Me.lblButtonActive.Name = "lblButtonActive"
        Me.lblButtonActive.Size = New System.Drawing.Size(119, 40)
        Me.lblButtonActive.TabIndex = 12
        Me.lblButtonActive.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblButtonActive.Visible = False
        '
        'lblButtonNormal
        '
        Me.lblButtonNormal.BackColor = System.Drawing.Color.Transparent
        Me.lblButtonNormal.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblButtonNormal.Image = CType(resources.GetObject("lblButtonNormal.Image"), System.Drawing.Image)
        Me.lblButtonNormal.Location = New System.Drawing.Point(320, 24)
        Me.lblButtonNormal.Name = "lblButtonNormal"
        Me.lblButtonNormal.Size = New System.Drawing.Size(119, 40)
        Me.lblButtonNormal.TabIndex = 13
        Me.lblButtonNormal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblButtonNormal.Visible = False
        '
        'lblButtonPressed
        '
        Me.lblButtonPressed.BackColor = System.Drawing.Color.Transparent
        Me.lblButtonPressed.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblButtonPressed.Image = CType(resources.GetObject("lblButtonPressed.Image"), System.Drawing.Image)
        Me.lblButtonPressed.Location = New System.Drawing.Point(320, 120)
        Me.lblButtonPressed.Name = "lblButtonPressed"
        Me.lblButtonPressed.Size = New System.Drawing.Size(119, 40)
        Me.lblButtonPressed.TabIndex = 14
        Me.lblButtonPressed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblButtonPressed.Visible = False
        '
        'lblLeftArrowPressed
        '
        Me.lblLeftArrowPressed.BackColor = System.Drawing.Color.Transparent
        Me.lblLeftArrowPressed.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblLeftArrowPressed.Image = CType(resources.GetObject("lblLeftArrowPressed.Image"), System.Drawing.Image)
        Me.lblLeftArrowPressed.Location = New System.Drawing.Point(8, 56)
        Me.lblLeftArrowPressed.Name = "lblLeftArrowPressed"
        Me.lblLeftArrowPressed.Size = New System.Drawing.Size(15, 16)
        Me.lblLeftArrowPressed.TabIndex = 25
        Me.lblLeftArrowPressed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblLeftArrowPressed.Visible = False
        '
        'lblLeftArrowNormal
        '
        Me.lblLeftArrowNormal.BackColor = System.Drawing.Color.Transparent
        Me.lblLeftArrowNormal.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblLeftArrowNormal.Image = CType(resources.GetObject("lblLeftArrowNormal.Image"), System.Drawing.Image)
        Me.lblLeftArrowNormal.Location = New System.Drawing.Point(8, 8)
        Me.lblLeftArrowNormal.Name = "lblLeftArrowNormal"
        Me.lblLeftArrowNormal.Size = New System.Drawing.Size(15, 16)
        Me.lblLeftArrowNormal.TabIndex = 24
        Me.lblLeftArrowNormal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblLeftArrowNormal.Visible = False
        '
        'lblLeftArrowActive
        '
        Me.lblLeftArrowActive.BackColor = System.Drawing.Color.Transparent
        Me.lblLeftArrowActive.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblLeftArrowActive.Image = CType(resources.GetObject("lblLeftArrowActive.Image"), System.Drawing.Image)
        Me.lblLeftArrowActive.Location = New System.Drawing.Point(8, 32)
        Me.lblLeftArrowActive.Name = "lblLeftArrowActive"
        Me.lblLeftArrowActive.Size = New System.Drawing.Size(15, 16)
        Me.lblLeftArrowActive.TabIndex = 23
        Me.lblLeftArrowActive.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblLeftArrowActive.Visible = False
        '
        'lblRightArrowPressed
        '
        Me.lblRightArrowPressed.BackColor = System.Drawing.Color.Transparent
        Me.lblRightArrowPressed.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblRightArrowPressed.Image = CType(resources.GetObject("lblRightArrowPressed.Image"), System.Drawing.Image)
        Me.lblRightArrowPressed.Location = New System.Drawing.Point(8, 152)
        Me.lblRightArrowPressed.Name = "lblRightArrowPressed"
        Me.lblRightArrowPressed.Size = New System.Drawing.Size(15, 16)
        Me.lblRightArrowPressed.TabIndex = 28
        Me.lblRightArrowPressed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblRightArrowPressed.Visible = False
        '
        'lblRightArrowNormal
        '
        Me.lblRightArrowNormal.BackColor = System.Drawing.Color.Transparent
        Me.lblRightArrowNormal.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblRightArrowNormal.Image = CType(resources.GetObject("lblRightArrowNormal.Image"), System.Drawing.Image)
        Me.lblRightArrowNormal.Location = New System.Drawing.Point(8, 104)
        Me.lblRightArrowNormal.Name = "lblRightArrowNormal"
        Me.lblRightArrowNormal.Size = New System.Drawing.Size(15, 16)
        Me.lblRightArrowNormal.TabIndex = 27
        Me.lblRightArrowNormal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblRightArrowNormal.Visible = False
        '
        'lblRightArrowActive
        '
        Me.lblRightArrowActive.BackColor = System.Drawing.Color.Transparent
        Me.lblRightArrowActive.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblRightArrowActive.Image = CType(resources.GetObject("lblRightArrowActive.Image"), System.Drawing.Image)
        Me.lblRightArrowActive.Location = New System.Drawing.Point(8, 128)
        Me.lblRightArrowActive.Name = "lblRightArrowActive"
        Me.lblRightArrowActive.Size = New System.Drawing.Size(15, 16)
        Me.lblRightArrowActive.TabIndex = 26
        Me.lblRightArrowActive.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblRightArrowActive.Visible = False
        '
        'frmMoneyAllocationForBribeDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(392, 176)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblRightArrowPressed)
        Me.Controls.Add(Me.lblRightArrowNormal)
        Me.Controls.Add(Me.lblRightArrowActive)
        Me.Controls.Add(Me.lblLeftArrowPressed)
        Me.Controls.Add(Me.lblLeftArrowNormal)
        Me.Controls.Add(Me.lblLeftArrowActive)
        Me.Controls.Add(Me.lblProbability)
        Me.Controls.Add(Me.lblCancel)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lblButtonPressed)
        Me.Controls.Add(Me.lblButtonNormal)
        Me.Controls.Add(Me.lblButtonActive)
        Me.Controls.Add(Me.lblProceed)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMoneyAllocationForBribeDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TransparencyKey = System.Drawing.Color.Magenta
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblProbability As System.Windows.Forms.Label
    Friend WithEvents lblProceed As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblCancel As System.Windows.Forms.Label
    Friend WithEvents lblButtonActive As System.Windows.Forms.Label
    Friend WithEvents lblButtonNormal As System.Windows.Forms.Label
    Friend WithEvents lblButtonPressed As System.Windows.Forms.Label
    Friend WithEvents lblLeftArrowPressed As System.Windows.Forms.Label
    Friend WithEvents lblLeftArrowNormal As System.Windows.Forms.Label
    Friend WithEvents lblLeftArrowActive As System.Windows.Forms.Label
    Friend WithEvents lblRightArrowPressed As System.Windows.Forms.Label
    Friend WithEvents lblRightArrowNormal As System.Windows.Forms.Label
    Friend WithEvents lblRightArrowActive As System.Windows.Forms.Label
End Class
