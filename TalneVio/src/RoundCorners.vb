''' <summary>
''' The window-region calls the splash windows use to round their corners, done with Windows
''' Forms regions (there is no user32/gdi32 under Mono): CreateRoundRectRgn makes the rounded
''' region and SetWindowRgn gives it to the window whose handle it is handed.
''' </summary>
Public Module RoundCorners

    Public Function CreateRoundRectRgn(ByVal left As Integer, ByVal top As Integer, ByVal right As Integer, ByVal bottom As Integer, ByVal ellipseWidth As Integer, ByVal ellipseHeight As Integer) As System.Drawing.Region
        Dim path As New System.Drawing.Drawing2D.GraphicsPath
        path.AddArc(left, top, ellipseWidth, ellipseHeight, 180, 90)
        path.AddArc(right - ellipseWidth, top, ellipseWidth, ellipseHeight, 270, 90)
        path.AddArc(right - ellipseWidth, bottom - ellipseHeight, ellipseWidth, ellipseHeight, 0, 90)
        path.AddArc(left, bottom - ellipseHeight, ellipseWidth, ellipseHeight, 90, 90)
        path.CloseFigure()
        Return New System.Drawing.Region(path)
    End Function

    Public Function SetWindowRgn(ByVal hWnd As Integer, ByVal region As System.Drawing.Region, ByVal redraw As Boolean) As Integer
        Dim window As Control = Control.FromHandle(New IntPtr(hWnd))
        If window Is Nothing Then Return 0
        window.Region = region
        If redraw Then window.Invalidate()
        Return 1
    End Function

End Module
