''' <summary>
''' Fills a control's area with a six-stop gradient that runs from the current theme's left colors
''' through its middle color to its right color, either left to right or turned 45 degrees. Both
''' routines build a LinearGradientBrush whose placeholder black colors are replaced by the
''' ColorBlend. Each then fills on the caller's Graphics and disposes the brush.
''' </summary>
Module modPainting
    Public Sub PaintHorizontalGradient(ByRef ctrl As Control, grph As Drawing.Graphics)
        ' A zero-sized control is skipped, because an empty rectangle can't define a gradient
        ' brush.
        If ctrl.Width = 0 OrElse ctrl.Height = 0 Then Exit Sub
        Dim pltepnl As Rectangle = New Rectangle(0, 0, ctrl.Width, ctrl.Height)
        Dim FrmPlatteGradient As Drawing2D.LinearGradientBrush = New Drawing2D.LinearGradientBrush(pltepnl, Drawing.Color.Black, Drawing.Color.Black, 0.0F, False)
        Dim FrmPlatteBlend As New Drawing2D.ColorBlend
        Dim frmplatteClrs As Drawing2D.ColorBlend
        FrmPlatteBlend.Positions = New Single() {0.0!, 0.115384616!, 0.23076923!, 0.5192308!, 0.78846157!, 1.0!}
        ' The right color fills both of the last two stops, so the final stretch of the gradient
        ' is solid.
        FrmPlatteBlend.Colors = New Drawing.Color() {
            modStartUp.CurrentTheme.COLOR_THEME_LEFT1,
            modStartUp.CurrentTheme.COLOR_THEME_LEFT2,
            modStartUp.CurrentTheme.COLOR_THEME_LEFT3,
            modStartUp.CurrentTheme.COLOR_THEME_MIDDLE,
            modStartUp.CurrentTheme.COLOR_THEME_RIGHT,
            modStartUp.CurrentTheme.COLOR_THEME_RIGHT
            }
        frmplatteClrs = FrmPlatteBlend
        FrmPlatteGradient.InterpolationColors = frmplatteClrs
        grph.FillRectangle(FrmPlatteGradient, pltepnl)
        FrmPlatteGradient.Dispose()
    End Sub
    Public Sub PaintDiagonalGradient(ByRef ctrl As Control, grph As Drawing.Graphics)
        If ctrl.Width = 0 OrElse ctrl.Height = 0 Then Exit Sub
        ' The square's side is the control's diagonal, e.g. 300 by 400 gives 500, so the gradient
        ' still spans the whole control after rotation.
        Dim bigRow As Integer = Math.Ceiling(Math.Sqrt((ctrl.Width ^ 2) + (ctrl.Height ^ 2)))
        Dim pltepnl As Rectangle = New Rectangle(0, 0, bigRow, bigRow)
        Dim FrmPlatteGradient As Drawing2D.LinearGradientBrush = New Drawing2D.LinearGradientBrush(pltepnl, Drawing.Color.Black, Drawing.Color.Black, 0.0F, False)
        Dim FrmPlatteBlend As New Drawing2D.ColorBlend
        Dim frmplatteClrs As Drawing2D.ColorBlend
        FrmPlatteBlend.Positions = New Single() {0.0!, 0.115384616!, 0.23076923!, 0.5192308!, 0.78846157!, 1.0!}
        FrmPlatteBlend.Colors = New Drawing.Color() {
            modStartUp.CurrentTheme.COLOR_THEME_LEFT1,
            modStartUp.CurrentTheme.COLOR_THEME_LEFT2,
            modStartUp.CurrentTheme.COLOR_THEME_LEFT3,
            modStartUp.CurrentTheme.COLOR_THEME_MIDDLE,
            modStartUp.CurrentTheme.COLOR_THEME_RIGHT,
            modStartUp.CurrentTheme.COLOR_THEME_RIGHT
            }
        frmplatteClrs = FrmPlatteBlend
        FrmPlatteGradient.InterpolationColors = frmplatteClrs
        FrmPlatteGradient.RotateTransform(45) ' Rotate by 45 degrees, adjust as necessary
        grph.FillRectangle(FrmPlatteGradient, pltepnl)
        FrmPlatteGradient.Dispose()
    End Sub

End Module
