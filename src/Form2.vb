' Shows a short-lived notification window. On load it is centred horizontally at the top of the
' primary screen's working area and made topmost without taking focus; a timer then closes it
' after 8.2 seconds. Each repaint draws a gradient backdrop, a coloured ellipse and a caption.
Imports System.Drawing.Drawing2D
Public Class Form2

    Private x As Integer = 0
    Private y As Integer = 0

    Dim StrFont As New Font("Cambria", 20, FontStyle.Regular)

    <System.Runtime.InteropServices.DllImport("user32.dll", SetLastError:=True)> _
    Private Shared Function SetWindowPos(ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As SetWindowPosFlags) As Boolean
    End Function

    <Flags()> _
    Enum SetWindowPosFlags As UInteger
        SWP_ASYNCWINDOWPOS = &H4000
        SWP_DEFERERASE = &H2000
        SWP_DRAWFRAME = &H20
        SWP_FRAMECHANGED = &H20
        SWP_HIDEWINDOW = &H80
        SWP_NOACTIVATE = &H10
        SWP_NOCOPYBITS = &H100
        SWP_NOMOVE = &H2
        SWP_NOOWNERZORDER = &H200
        SWP_NOREDRAW = &H8
        SWP_NOREPOSITION = &H200
        SWP_NOSENDCHANGING = &H400
        SWP_NOSIZE = &H1
        SWP_NOZORDER = &H4
        SWP_SHOWWINDOW = &H40
    End Enum

    Enum SpecialWindowHandles As Integer
        HWND_TOP = 0
        HWND_BOTTOM = 1
        HWND_TOPMOST = -1
        HWND_NOTOPMOST = -2
    End Enum

    Private Sub Form2_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Me.ShowInTaskbar = False
        ' The Double result is converted to Integer; for example, a working width of 1920 and a
        ' form width of 500 give 960 - 250 = 710.
        x = Screen.PrimaryScreen.WorkingArea.Width / 2 - (Me.Width / 2)
        Try
            ' Nothing becomes 0 for cx and cy, which SWP_NOSIZE makes ignored; y is still 0, so
            ' the window sits at the top edge, and any exception is swallowed so the form still
            ' shows.
            SetWindowPos(Me.Handle, SpecialWindowHandles.HWND_TOPMOST, x, y, Nothing, Nothing, SetWindowPosFlags.SWP_NOACTIVATE Or SetWindowPosFlags.SWP_NOSIZE)
        Catch ex As Exception
        End Try
        ' The first Tick, 8200 ms after load, closes the form.
        Timer1.Interval = 8200
        Timer1.Start()
    End Sub

    Private Sub Form2_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias


        ' The fill starts at x = 100, so the leftmost 100 pixels get no backdrop.
        Dim BackgroundGrad As New LinearGradientBrush(New Point(100, 0), New Point(Me.Width, Me.Height), Color.White, Color.Silver)
        e.Graphics.FillRectangle(BackgroundGrad, 100, 0, Me.Width, Me.Height)
        Dim GradientBrush As New LinearGradientBrush(New Point(0, 0), New Point(Me.Width, Me.Height), Color.FromArgb(255, 255, 0, 0), Color.FromArgb(255, 0, 0, 255))
        Dim pen As New Pen(BackgroundGrad)
        e.Graphics.DrawLine(pen, 100, 10, 375, 10)
        e.Graphics.FillEllipse(GradientBrush, 100, 0, 373, 100)
        ' Text top sits 16 pixels above the vertical midpoint, e.g. a height of 100 gives y = 34.
        e.Graphics.DrawString("Toast Notification Example", StrFont, Brushes.White, 126, CInt(Me.Height / 2) - 16)
        ' Brushes and pen are rebuilt on each repaint, so they are released here.
        pen.Dispose()
        GradientBrush.Dispose()
        BackgroundGrad.Dispose()
    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Me.Close()
    End Sub
End Class
