''' <summary>
''' A label subclass whose one event reports itself with X and Y.
''' </summary>
Public Class AllocationSlider
 Inherits System.Windows.Forms.Label
 Public Event ValueChanged(ByVal sender As AllocationSlider, ByVal X As Integer, ByVal Y As Integer)
End Class
