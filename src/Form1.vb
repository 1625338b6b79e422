''' <summary>
''' Full-screen form: Timer1 moves the logo, Timer2 sets a new solid colour, and Timer3 draws one
''' gradient over it.
''' </summary>
Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Step sizes in pixels, 1 or 2 once drawn, because Next's upper bound is exclusive; stepY
    ''' moves Y and counts the side pause, and stepX moves X and counts the top/bottom pause.
    ''' </summary>
    Dim stepY, stepX As Integer
    Private mPoint As Point
    ''' <summary>
    ''' xb True moves the logo left, and yb True moves it up.
    ''' </summary>
    Private xb As Boolean
    Private yb As Boolean
    Private exitPoint As Point
    Private randomObject As New System.Random
    Dim x, y As Integer
    ''' <summary>
    ''' running and runningI hold the pause at a left or right edge; runningW and runningX hold the
    ''' pause at a top or bottom edge.
    ''' </summary>
    Dim running As Boolean
    Dim runningI As Integer
    Dim runningW As Boolean
    Dim runningX As Integer
    Dim ww, hh As Integer
    Dim color1 As System.Drawing.Color
    Dim color2 As System.Drawing.Color

    Private Function GetColor()
        Dim red As Integer
        Dim green As Integer
        Dim blue As Integer

        ' Each channel is 0 to 254 and the colour is opaque.
        red = randomObject.Next(0, 255)
        green = randomObject.Next(0, 255)
        blue = randomObject.Next(0, 255)
        GetColor = System.Drawing.Color.FromArgb(red, green, blue)

    End Function


    Private Sub MakeBG()
        ' Drawing through CreateGraphics is not kept, so the next repaint covers it with
        ' BackColor.
        Using gr As System.Drawing.Graphics = Me.CreateGraphics()
            FillGradient(gr)
        End Using
    End Sub
    Private Sub FillGradient(ByVal gr As System.Drawing.Graphics)


        Dim color3 As System.Drawing.Color = Me.GetColor()
        Dim color4 As System.Drawing.Color = Me.GetColor()
        ' The form has no border, so Width and Height match the client area.
        Dim rectangle As New System.Drawing.Rectangle(0, 0, Width, Height)
        Dim num As Integer

        Dim lGRect As System.Drawing.Drawing2D.LinearGradientBrush


        num = randomObject.Next(0, 4)
        Select Case num

            Case 0
                lGRect = New System.Drawing.Drawing2D.LinearGradientBrush(rectangle, color3, color4, System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal)
                gr.FillRectangle(lGRect, 0, 0, Width, Height)

            Case 1
                lGRect = New System.Drawing.Drawing2D.LinearGradientBrush(rectangle, color3, color4, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                gr.FillRectangle(lGRect, 0, 0, Width, Height)

            Case 2
                lGRect = New System.Drawing.Drawing2D.LinearGradientBrush(rectangle, color3, color4, System.Drawing.Drawing2D.LinearGradientMode.Horizontal)
                gr.FillRectangle(lGRect, 0, 0, Width, Height)

            Case 3
                lGRect = New System.Drawing.Drawing2D.LinearGradientBrush(rectangle, color3, color4, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
                gr.FillRectangle(lGRect, 0, 0, Width, Height)
        End Select
        lGRect.Dispose()
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        BackColor = GetColor()
        PictureBox1.BackColor = BackColor

        ' Setting BackColor invalidates the form, so a gradient drawn now would be erased by that
        ' repaint; Timer3 draws it 50 ms later instead.
        Timer3.Enabled = True
        ' The next change comes after 100,000 to 199,999 ms, about 100 to 200 seconds.
        Timer2.Interval = randomObject.Next(100000, 200000)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Pause length in step units, drawn again on every tick; with hh = 686, 686/8 and 686/3
        ' round to 86 and 229, giving 86 to 228.
        Dim runningRnd = randomObject.Next((hh / 8), (hh / 3))

        ' The logo may run 10 pixels past each edge before it turns.
        If (mPoint.X <= -10) Then
            xb = False
            runningW = False
            ' A pause starts only while its counter is below the limit; moving ticks reset the
            ' counter to zero.
            If runningI < runningRnd Then
                running = True
            End If

        End If
        If (mPoint.X >= (ww - PictureBox1.Width + 10)) Then
            stepY = randomObject.Next(1, 3)
            stepX = randomObject.Next(1, 3)
            xb = True
            runningW = False
            If runningI < runningRnd Then
                running = True
            End If

        End If
        ' Reaching a top or bottom edge ends any side pause, and a side edge ends any top/bottom
        ' pause.
        If (mPoint.Y <= -10) Then
            yb = False
            running = False
            If runningX < runningRnd Then
                runningW = True
            End If

        End If
        If (mPoint.Y >= (hh - PictureBox1.Height + 10)) Then

            stepY = randomObject.Next(1, 3)
            stepX = randomObject.Next(1, 3)

            yb = True
            running = False
            If runningX < runningRnd Then
                runningW = True
            End If

        End If
        If xb = True Then
            ' While paused the position stays put; e.g. with stepY = 2 and a limit of 150, the logo
            ' waits 75 ticks.
            If running = True Then
                If runningI < runningRnd Then
                    runningI += stepY
                Else
                    running = False

                End If
            Else

                mPoint.X -= stepX

                runningI = 0
                running = False
            End If
        Else
            If running = True Then
                If runningI < runningRnd Then
                    runningI += stepY
                Else
                    running = False

                End If
            Else
                mPoint.X += stepX

                runningI = 0
                running = False
            End If
        End If

        If yb = True Then
            If runningW = True Then
                If runningX < runningRnd Then
                    runningX += stepX
                Else
                    runningW = False
                End If
            Else
                mPoint.Y -= stepY

                runningX = 0
                runningW = False

            End If
        Else
            If runningW = True Then
                If runningX < runningRnd Then
                    runningX += stepX
                Else
                    runningW = False
                End If
            Else
                mPoint.Y += stepY
                runningX = 0
                runningW = False
            End If

        End If
        PictureBox1.Location = mPoint

    End Sub

    Private Sub Timer11_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim xxx = randomObject.Next(100, 250)


    End Sub
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BackColor = GetColor()
        ' MouseMove compares against this point, so the form closes only once the pointer has
        ' moved away from it.
        exitPoint = Control.MousePosition
        If m_Action = ActionType.actRun Then
            Cursor.Hide()
        Else
            'Disable Events in preview mode
            RemoveHandler Me.KeyDown, AddressOf Me.Form1_KeyDown
            RemoveHandler Me.MouseMove, AddressOf Me.Form1_MouseMove
            RemoveHandler Me.MouseDown, AddressOf Me.Form1_MouseDown
            RemoveHandler Me.Click, AddressOf Me.Form1_Click

            With PictureBox1
                .SizeMode = PictureBoxSizeMode.StretchImage
                ' The 165 by 105 logo is stretched down to 27 by 18 to fit the preview box.
                .Width = 27
                .Height = 18
            End With

            ' Faster steps and colour changes make movement visible in the small preview.
            Timer1.Interval = 50
            Timer2.Interval = 10000

        End If
        ' With assembly name "ixveren" the resource read is "ixveren.Ixveren_Logo2.gif"; if it
        ' is absent, the designer image stays.
        Dim a As System.Reflection.Assembly
        Dim s As String
        Dim ms As System.IO.Stream
        Dim bm As Bitmap

        'Get a reference to the currently executing assembly    
        a = System.Reflection.Assembly.GetEntryAssembly
        'Get the name of the assembly    
        s = a.GetName.Name
        'Set the application title bar to the assembly name    
        Me.Text = s
        'Get the assembly's actual manifest stream    
        ms = a.GetManifestResourceStream(s & ".Ixveren_Logo2.gif")
        'If we're able to load it (or not)    
        If ms IsNot Nothing Then
            ' we load it as a new bitmap    
            bm = New System.Drawing.Bitmap(ms)
            ' Set the image control to the new bitmap    
            PictureBox1.Image = bm
            ' the bitmap reads from the stream while it lives, so close it when the form goes
            AddHandler Me.Disposed, Sub() ms.Close()
        End If

        MakeBG()
        ' Timer1 uses these bounds, which are read once here and never updated on resize.
        hh = Me.ClientSize.Height
        ww = Me.ClientSize.Width
        stepY = randomObject.Next(1, 3)
        stepX = randomObject.Next(1, 3)
    End Sub

    Private Sub Form1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        If Control.MousePosition <> exitPoint Then Close()
    End Sub

    Private Sub Form1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        Close()
    End Sub


    Private Sub Form1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        Close()
    End Sub


    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' KeyPreview lets the form see keys even when a child control has focus.
        e.Handled = True
        Close()
    End Sub
    ''' <summary>
    ''' The function ends without a return value, so it returns False and normal key processing
    ''' continues.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        Close()
    End Function
    Private Sub Form1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Close()
    End Sub

    Private Sub CloseMe()

        'Set the focus on the password textbox
        TextBox1.Focus()
        'Make the form top most
        Me.TopMost = True
        'Activate the textbox for the user to write the password
        Me.Activate()
        'make the form top most again
        Me.TopMost = True
        'show the exit button
        Button1.Visible = True
        'show the password textbox
        TextBox1.Visible = True
        'set the focus again in the password textbox
        TextBox1.Focus()

        'make the form top most again
        Me.TopMost = True
    End Sub

    Private Sub Timer3_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        ' Turning the timer off first means each enable draws exactly one gradient; because the
        ' designer enables it, one is drawn 50 ms after start.
        Timer3.Enabled = False
        'create a new background
        MakeBG()

    End Sub

    Private Sub Form1_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Form1_Activated(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Form1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TextBox1.Text.Equals("marigold") Then
            Application.Exit()
        End If
    End Sub

End Class
