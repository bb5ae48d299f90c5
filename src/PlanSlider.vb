''' <summary>
''' A small horizontal value bar on the master-plan screen. The filled part and the number show
''' Value, one area's funding in percent (0 to 100); the player sets it by clicking or dragging
''' along the bar.
''' </summary>
Public Class PlanSlider
    Inherits System.Windows.Forms.Control

    ' The MasterPlan table keeps each area's funding in percent.
    Private Const MaximumValue As Integer = 100

    Private _value As Integer

    ''' <summary>
    ''' Raised when the player moves the bar; X and Y are the mouse position on the bar.
    ''' </summary>
    Public Event ValueChanged(ByVal sender As PlanSlider, ByVal X As Integer, ByVal Y As Integer)

    Public Sub New()
        ' The designer gives the bar a transparent back colour over the form's picture, which a
        ' plain Control accepts only with this style.
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
    End Sub

    Public Property Value As Integer
        Get
            Return _value
        End Get
        Set(ByVal value As Integer)
            _value = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If e.Button = MouseButtons.Left Then SetFromMouse(e)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If e.Button = MouseButtons.Left Then SetFromMouse(e)
    End Sub

    ''' <summary>
    ''' The bar's width spans 0 to 100; a drag past either end stops at that end.
    ''' </summary>
    Private Sub SetFromMouse(ByVal e As MouseEventArgs)
        Dim newValue As Integer = Math.Max(0, Math.Min(MaximumValue, CInt(e.X * MaximumValue / Width)))
        If newValue = _value Then Return
        Value = newValue
        RaiseEvent ValueChanged(Me, e.X, e.Y)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim filled As Integer = CInt((Width - 1) * Math.Max(0, Math.Min(MaximumValue, _value)) / MaximumValue)
        Using fill As New SolidBrush(Color.FromArgb(215, 44, 0))
            e.Graphics.FillRectangle(fill, 0, 0, filled, Height - 1)
        End Using
        e.Graphics.DrawRectangle(Pens.White, 0, 0, Width - 1, Height - 1)
        TextRenderer.DrawText(e.Graphics, CStr(_value), Font, ClientRectangle, Color.White, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
    End Sub

End Class
