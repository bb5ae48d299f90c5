''' <summary>
''' The small bar under the game screen's header that names the selected country. frmGame creates
''' it on load, calls LoadButtons, and writes the country name into TitleLabel; a map click shrinks
''' the bar back to the height of its title.
''' </summary>
Public Class ToolbarControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The caption line at the top of the bar.
    ''' </summary>
    Public TitleLabel As New System.Windows.Forms.Label

    ''' <summary>
    ''' Puts the title line into the bar, across its full width.
    ''' </summary>
    Public Sub LoadButtons()
        TitleLabel.Dock = System.Windows.Forms.DockStyle.Top
        TitleLabel.Height = Me.Height
        TitleLabel.BackColor = System.Drawing.Color.Transparent
        TitleLabel.ForeColor = System.Drawing.Color.White
        TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Controls.Add(TitleLabel)
    End Sub

End Class
