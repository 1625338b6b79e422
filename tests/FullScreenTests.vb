''' <summary>
''' Runs the saver full screen through Saver.RunMain and inspects the live Form1 from the watcher's
''' callback, which returns False to be polled again and True once it has seen enough. Results are
''' gathered in closure locals and asserted only after Main returns. WithinForm is checked on every
''' poll, so the logo must stay within the edge allowance for the whole run.
''' </summary>
Public Class FullScreenTests

    ''' <summary>The logo may run 10 pixels past an edge, plus one step of up to 2, before it turns.</summary>
    Private Shared Function WithinForm(ByVal frm As ixveren.Form1) As Boolean
        Dim logo = frm.PictureBox1
        ' With a client width of 800 and a logo width of 100, Left must lie between -12 and 712.
        Return logo.Left >= -12 AndAlso logo.Left <= frm.ClientSize.Width - logo.Width + 12 AndAlso
               logo.Top >= -12 AndAlso logo.Top <= frm.ClientSize.Height - logo.Height + 12
    End Function

    <Theory>
    <InlineData("")>
    <InlineData("/s")>
    <InlineData("-s")>
    Public Sub RunsFullScreenUntilAnInput(ByVal switch As String)
        ' An empty switch gives Main no arguments at all, not one empty string.
        Dim args = If(switch = "", New String() {}, New String() {switch})
        Dim moved = False, inBounds = True

        Dim closedByInput = Saver.RunMain(args,
            Function(frm)
                inBounds = inBounds AndAlso WithinForm(frm)
                ' While the logo still sits at (0,0) it has not moved, so the test keeps polling.
                If frm.PictureBox1.Location = Point.Empty Then Return False
                moved = True
                ' The mouse-down must end Main; closedByInput is True only if the form closed
                ' before the 60-second deadline.
                Saver.Raise(frm, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                Return True
            End Function)

        Assert.Equal(ixveren.Module1.ActionType.actRun, ixveren.Module1.m_Action)
        Assert.True(moved)
        Assert.True(inBounds)
        Assert.True(closedByInput)
    End Sub

    <Fact>
    Public Sub LogoTurnsAtTheEdges()
        Dim last As Point, dx, dy As Integer
        Dim turnedX = False, turnedY = False, inBounds = True

        Saver.RunMain(New String() {},
            Function(frm)
                ' A 1 ms interval makes the logo reach both edges quickly.
                frm.Timer1.Interval = 1
                Dim now = frm.PictureBox1.Location
                inBounds = inBounds AndAlso WithinForm(frm)
                ' A turn is a step against the last direction moved on that axis.
                If now.X <> last.X Then
                    ' The sign of the step is compared with the last one. With dx at +1, a step
                    ' from X 10 to 8 gives -1, which counts as a turn. When dx is 0 there was no
                    ' earlier move, so nothing counts.
                    turnedX = turnedX OrElse (dx <> 0 AndAlso Math.Sign(now.X - last.X) <> dx)
                    dx = Math.Sign(now.X - last.X)
                End If
                If now.Y <> last.Y Then
                    turnedY = turnedY OrElse (dy <> 0 AndAlso Math.Sign(now.Y - last.Y) <> dy)
                    dy = Math.Sign(now.Y - last.Y)
                End If
                last = now
                If Not (turnedX AndAlso turnedY) Then Return False
                frm.Close()
                Return True
            End Function)

        Assert.True(turnedX)
        Assert.True(turnedY)
        Assert.True(inBounds)
    End Sub

    <Fact>
    Public Sub ColourChangeSetsBothBackColoursAndTheNextInterval()
        Dim before, after, logoAfter As Color, interval As Integer

        Saver.RunMain(New String() {},
            Function(frm)
                before = frm.BackColor
                ' Calling Timer.OnTick through reflection raises Tick at once rather than after
                ' Timer2's interval.
                GetType(Timer).GetMethod("OnTick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm.Timer2, {EventArgs.Empty})
                after = frm.BackColor
                logoAfter = frm.PictureBox1.BackColor
                interval = frm.Timer2.Interval
                frm.Close()
                Return True
            End Function)

        Assert.NotEqual(before, after)
        Assert.Equal(after, logoAfter)
        ' The next interval must be between 100000 and 199999 ms.
        Assert.InRange(interval, 100000, 199999)
    End Sub

End Class
