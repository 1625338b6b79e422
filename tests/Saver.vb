''' <summary>
''' Starts the saver through Module1.Main, as the program starts, and hands its open Form1 to the
''' test while Main runs.
''' </summary>
Friend Module Saver

    ''' <summary>
    ''' A WinForms timer, started before Main, passes the open Form1 to look every few milliseconds
    ''' until look returns True. After 60 seconds it closes the form itself so that Main returns.
    ''' Returns True when the form closed without that.
    ''' </summary>
    Function RunMain(ByVal args As String(), ByVal look As Func(Of ixveren.Form1, Boolean)) As Boolean
        Dim deadline = Date.Now.AddSeconds(60)
        Dim done = False, timedOut = False
        Using watcher As New Timer With {.Interval = 5}
            AddHandler watcher.Tick,
                Sub()
                    Dim frm = Application.OpenForms.OfType(Of ixveren.Form1)().FirstOrDefault()
                    If frm Is Nothing Then Return
                    If Date.Now > deadline Then
                        timedOut = True
                        watcher.Stop()
                        frm.Close()
                    ElseIf Not done Then
                        done = look(frm)
                    End If
                End Sub
            watcher.Start()
            ixveren.Module1.Main(args)
        End Using
        Return Not timedOut
    End Function

    ''' <summary>Raises an input event on the control as if it came from the user.</summary>
    Sub Raise(ByVal target As Control, ByVal onEvent As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(onEvent, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {e})
    End Sub

End Module
