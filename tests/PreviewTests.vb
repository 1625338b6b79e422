''' <summary>
''' Starts the saver in preview mode with "/p" and the handle of a borderless 152 by 112 form that
''' the test shows as the preview box. It checks the form's height, logo size and timer intervals,
''' and that the form is still open after mouse and key input.
''' </summary>
Public Class PreviewTests

    <Fact>
    Public Sub RunsInsideThePreviewBoxAndIgnoresInputs()
        Dim boxHeight, height As Integer, logo As Size
        Dim interval1, interval2 As Integer, openAfterInputs As Boolean

        Using box As New Form With {.FormBorderStyle = FormBorderStyle.None, .StartPosition = FormStartPosition.Manual,
                                    .ClientSize = New Size(152, 112)}
            ' The box is shown before its handle is passed on.
            box.Show()
            boxHeight = box.ClientSize.Height

            Dim closedByTest = Saver.RunMain(New String() {"/p", box.Handle.ToString()},
                Function(frm)
                    height = frm.Height
                    logo = frm.PictureBox1.Size
                    interval1 = frm.Timer1.Interval
                    interval2 = frm.Timer2.Interval

                    ' Both the cursor and the event report a 40-pixel move.
                    Cursor.Position = New Point(Control.MousePosition.X + 40, Control.MousePosition.Y)
                    Saver.Raise(frm, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 40, 0, 0))
                    Saver.Raise(frm, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                    Saver.Raise(frm, "OnClick", EventArgs.Empty)
                    Saver.Raise(frm, "OnKeyDown", New KeyEventArgs(Keys.A))
                    ' The form is checked before the test closes it itself.
                    openAfterInputs = Application.OpenForms.OfType(Of ixveren.Form1)().Contains(frm)

                    frm.Close()
                    Return True
                End Function)
            ' True means the test's own Close ended Main, not the 60-second deadline.
            Assert.True(closedByTest)
        End Using

        Assert.Equal(ixveren.Module1.ActionType.actPreview, ixveren.Module1.m_Action)
        Assert.Equal(boxHeight, height)
        Assert.Equal(New Size(27, 18), logo)
        Assert.Equal(50, interval1)
        Assert.Equal(10000, interval2)
        Assert.True(openAfterInputs)
    End Sub

End Class
