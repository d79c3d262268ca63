Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Rubber.MyClassLib

' Standard error is redirected while a test runs, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Helpers

    ''' <summary>Steps behind the licence with the library's own key, read from its private field.</summary>
    Sub Register(rb As Main)
        rb.BoxPassWord = CStr(GetType(Main).GetField("PassWordVerification", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(rb))
    End Sub

    <DllImport("libc")> Private Function dup(fd As Integer) As Integer
    End Function
    <DllImport("libc")> Private Function dup2(fd As Integer, fd2 As Integer) As Integer
    End Function
    <DllImport("libc")> Private Function close(fd As Integer) As Integer
    End Function

    ''' <summary>Runs the action and returns what was drawn meanwhile, one Rectangle call a line, as the
    ''' gdi32 stand-in reports it on standard error: "x1,y1,x2,y2 pen style S mix M".</summary>
    Function Drawn(action As Action) As String()
        Const Prefix = "gdi32 stand-in: Rectangle "
        Dim path = IO.Path.GetTempFileName()
        Dim saved = dup(2)
        Using file As New IO.FileStream(path, IO.FileMode.Create)
            dup2(file.SafeFileHandle.DangerousGetHandle().ToInt32(), 2)
            Try
                action()
            Finally
                dup2(saved, 2)
                close(saved)
            End Try
        End Using
        Dim lines = IO.File.ReadAllLines(path)
        IO.File.Delete(path)
        Return lines.Where(Function(l) l.StartsWith(Prefix)).Select(Function(l) l.Substring(Prefix.Length)).ToArray()
    End Function

    ''' <summary>Runs an action that shows a modal MsgBox, closes the box from a timer on this thread and
    ''' returns its text (Mono's MessageBoxForm keeps it in msgbox_text), or Nothing when no box was shown.</summary>
    Function Dialog(action As Action) As String
        Dim text As String = Nothing
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    For Each box As Form In Application.OpenForms
                        If box.GetType().Name = "MessageBoxForm" Then
                            text = CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                            box.Close()
                            Exit For
                        End If
                    Next
                End Sub
            timer.Start()
            action()
        End Using
        Return text
    End Function

    ''' <summary>Raises a control's event the way the control itself does, through its On method.</summary>
    Sub Raise(control As Control, eventName As String, e As EventArgs)
        control.GetType().GetMethod("On" & eventName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(control, {e})
    End Sub

End Module
