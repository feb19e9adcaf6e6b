''' <summary>
''' Shows a card-style tip with three bands: a gradient header holding the title, a white body with
''' the wrapped description, and a footer with the time text right-aligned. CreateParams and ShowTip
''' together make it a top-level, topmost tool window that appears without taking focus. WndProc
''' lets mouse hit-tests fall through to whatever lies beneath. The description sets the height: the
''' constructor that takes the texts and the Description setter both re-measure it through
''' AdjustHeight, while Title and Time only store their values. Whenever the window moves, its left
''' edge is shifted to keep it inside the right edge of its screen.
''' </summary>
Public Class CSuperTip
    Inherits Control

    'winApi Declarations----
    Private Declare Function SetParent Lib "user32" (ByVal hWndChild As IntPtr, ByVal hWndNewParent As IntPtr) As Integer
    Private Declare Function ShowWindow Lib "user32" (ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Integer

    Private Const WM_NCHITTEST As Integer = &H84
    Private Const HTTRANSPARENT As Integer = (-1)

    ''' <summary>
    ''' Show state that displays the window without activating it, used by ShowTip.
    ''' </summary>
    Private Const SW_SHOWNA As Integer = 8

    Private Const WS_EX_TOOLWINDOW As Integer = &H80
    Private Const WS_EX_NOACTIVATE As Integer = &H8000000
    Private Const WS_EX_TOPMOST As Integer = &H8

    Private m_Title As String
    Private m_Description As String
    Private m_Time As String
    ''' <summary>
    ''' AdjustHeight and OnPaint both use the header and footer heights, so changing either one
    ''' changes both the measured height and the drawn layout.
    ''' </summary>
    Private m_TitleHeight As Integer = 24
    Private m_FooterHeight As Integer = 17
    Private m_TitleFont As New Font("Arial", 10.0F, FontStyle.Bold)
    Private m_Font As New Font("Arial", 8.0F)

    Private Sub AdjustHeight()
        ' Height is the header plus the footer plus 8 pixels of padding plus the wrapped
        ' description, capped at 400. The description wraps at 392, which is the 400 width less 4
        ' on each side. For example, 24 + 17 + 8 + 30 = 79. The Description setter and the
        ' constructor that takes the texts call this.
        Using Gfx As Graphics = CreateGraphics()
            Height = CInt(Math.Min(400, m_TitleHeight + m_FooterHeight + 8 + Gfx.MeasureString(m_Description, m_Font, 392).Height))
        End Using
    End Sub

    ''' <summary>
    ''' The extended styles keep the window off the taskbar, stop it taking focus and keep it above
    ''' other windows. A zero parent makes it a top-level window rather than a child.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            With cp
                .ExStyle = .ExStyle Or _
                      WS_EX_TOOLWINDOW Or WS_EX_NOACTIVATE Or _
                      WS_EX_TOPMOST
                .Parent = IntPtr.Zero
            End With
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' Paints in layers, each drawn over the earlier ones: header, separator, title, body,
    ''' description, footer, separator, time and border.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        With e.Graphics
            Dim textSize As SizeF

            ' Draw Header
            .FillRectangle( _
                  New Drawing2D.LinearGradientBrush( _
                        New PointF(0, 0), _
                        New PointF(Width, m_TitleHeight), _
                        Color.FromArgb(-328976), _
                        Color.White _
                  ), _
                  New RectangleF(0, 0, Width, m_TitleHeight) _
            )
            e.Graphics.DrawLine( _
                  New Pen( _
                        New Drawing2D.LinearGradientBrush( _
                              New PointF(0, m_TitleHeight), _
                              New PointF(Width, m_TitleHeight), _
                              Color.Gray, _
                              Color.White _
                        ) _
                  ), _
                  0, _
                  m_TitleHeight, _
                  Width, _
                  m_TitleHeight _
            )

            ' Draw Title
            e.Graphics.DrawString(m_Title, m_TitleFont, Brushes.SteelBlue, 0, (m_TitleHeight - e.Graphics.MeasureString(m_Title, m_TitleFont).Height) / 2)

            ' Draw Body
            e.Graphics.FillRectangle( _
                  Brushes.White, _
                  New RectangleF(0, m_TitleHeight + 1, Width, Height - m_TitleHeight - m_FooterHeight - 1) _
            )

            ' The text box is inset 4 pixels on each side, so at the 400 width it is 392 wide, the
            ' same wrap width AdjustHeight measures with. For a height of 79 it starts at y 28 and
            ' spans 79 - 24 - 17 - 8 = 30 pixels.
            e.Graphics.DrawString(m_Description, m_Font, Brushes.Black, _
                         New RectangleF(4, m_TitleHeight + 4, Width - 8, Height - m_TitleHeight - m_FooterHeight - 8))

            ' Draw Footer
            e.Graphics.FillRectangle( _
                  New Drawing2D.LinearGradientBrush( _
                        New PointF(0, Height - m_FooterHeight + 1), _
                        New PointF(Width, Height), _
                        Color.White, _
                        Color.FromArgb(-986896) _
                  ), _
                  New RectangleF(0, Height - m_FooterHeight + 1, Width, m_FooterHeight) _
            )
            ' The footer fill starts one pixel below this separator, so the line at Height - 17 is
            ' not painted over.
            e.Graphics.DrawLine( _
                  New Pen( _
                        New Drawing2D.LinearGradientBrush( _
                              New PointF(0, Height - m_FooterHeight), _
                              New PointF(Width, Height - m_FooterHeight), _
                              Color.White, _
                              Color.Gray _
                        ) _
                  ), _
                  0, _
                  Height - m_FooterHeight, _
                  Width, _
                  Height - m_FooterHeight _
            )
            textSize = e.Graphics.MeasureString(m_Time, m_Font)
            ' The time is right-aligned and centred in the footer, raised one pixel. With Height
            ' 79 and a 13-pixel text height it is drawn at y 62 + 2 - 1 = 63.
            e.Graphics.DrawString(m_Time, m_Font, Brushes.Gray, Width - textSize.Width, Height - m_FooterHeight + (m_FooterHeight - textSize.Height) / 2 - 1)

            ' Draw Border
            e.Graphics.DrawRectangle( _
                  SystemPens.ControlDarkDark, 0, 0, ClientRectangle.Width - 1, ClientRectangle.Height - 1 _
            )
        End With
    End Sub

    ''' <summary>
    ''' Every non-client hit test is answered with HTTRANSPARENT, so the window ignores the mouse
    ''' and clicks and hovering go to the window beneath. All other messages get normal handling.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = WM_NCHITTEST Then
            m.Result = New IntPtr(HTTRANSPARENT)
        Else
            MyBase.WndProc(m)
        End If
    End Sub

    Sub New()
        ' Height keeps the control's default until Description is set.
        Width = 400
    End Sub

    Sub New(ByVal Title As String, ByVal Description As String, ByVal Time As String)
        ' The texts must be stored before AdjustHeight runs, because it measures m_Description.
        m_Title = Title
        m_Description = Description
        m_Time = Time
        Width = 400
        AdjustHeight()
    End Sub

    Sub New(ByVal Left As Integer, ByVal Top As Integer, ByVal Width As Integer, ByVal Height As Integer)
        ' Uses the given bounds as they are; the height is not fitted to any text.
        SetBounds(Left, Top, Width, Height)
    End Sub

    Public Sub ShowTip()
        If Handle.Equals(IntPtr.Zero) Then CreateControl()

        ' Detaching the window from any parent and then showing it with SW_SHOWNA puts the tip on
        ' screen without taking focus from the active window.
        SetParent(Handle, IntPtr.Zero)
        ShowWindow(Handle, SW_SHOWNA)
    End Sub

    Public Property Description() As String
        Get
            Return m_Description
        End Get
        Set(ByVal Val As String)
            m_Description = Val
            ' Re-measures so the height fits the new text.
            Call AdjustHeight()
        End Set
    End Property

    Public Property Time() As String
        Get
            Return m_Time
        End Get
        Set(ByVal Val As String)
            m_Time = Val
        End Set
    End Property

    Public Property Title() As String
        Get
            Return m_Title
        End Get
        Set(ByVal Val As String)
            m_Title = Val
        End Set
    End Property

    Private Sub CSuperTip_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LocationChanged
        Dim currentScreen As Screen = Screen.FromControl(Me)
        ' This pulls the tip left so its right edge stays within the screen's right edge. For
        ' example, Right = 1300 on a 1280-wide screen moves Left by 20. Moving Left raises this
        ' event again, but then the test is false.
        If Right > currentScreen.Bounds.Right Then Left -= Right - currentScreen.Bounds.Right
    End Sub
End Class
