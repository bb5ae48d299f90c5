''' <summary>
''' The quantity picker beside each unit type on the game screen's order-units page (frmGame's
''' sbOU* fields). The form only places it, so it carries no members of its own.
''' </summary>
Public Class OrderUnitBar
    Inherits System.Windows.Forms.UserControl
End Class
