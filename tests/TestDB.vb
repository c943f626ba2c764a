' The tests share one registry and the forms: run them one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The test server that tests/run.sh starts, and a driver for the dialogs that the library opens.
''' </summary>
Friend Module TestDB
    Friend Const UID As String = "zvtest"
    Friend Const PWD As String = "zvpass"
    Friend Const DBN As String = "zvtest"
    Friend Const SRV As String = "127.0.0.1"
    Friend Const CONNECT As String = UID & "/" & PWD & "@" & DBN & ":" & SRV & "(3306)"

    ''' <summary>
    ''' Runs objWork while a WinForms timer, ticking inside the modal loops it opens, closes each
    ''' message box and hands each visible frmLogin to objStep; returns "title|text" of every
    ''' message box. After 50 ticks every form is closed, so no test hangs.
    ''' </summary>
    Friend Function gfnc_Drive(ByVal objWork As Action, Optional ByVal objStep As Action(Of Form) = Nothing) As List(Of String)
        Dim lstMessage As New List(Of String)
        Dim intTick As Integer = 0
        Using tmr As New Timer With {.Interval = 200}
            AddHandler tmr.Tick,
                Sub()
                    intTick += 1
                    Dim lstForm As List(Of Form) = Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible).ToList()
                    Dim lstBox As List(Of Form) = lstForm.Where(Function(f) f.Name <> "frmLogin").ToList()
                    For Each f As Form In lstBox
                        ' Mono's message box keeps its text in the field msgbox_text.
                        Dim objField As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                        lstMessage.Add(f.Text & "|" & If(objField Is Nothing, "", CStr(objField.GetValue(f))))
                        f.Close()
                    Next
                    For Each f As Form In lstForm.Except(lstBox)
                        If intTick > 50 OrElse objStep Is Nothing Then f.Close() Else If lstBox.Count = 0 Then objStep(f)
                    Next
                End Sub
            tmr.Start()
            objWork()
        End Using
        Return lstMessage
    End Function

    ''' <summary>
    ''' Types the keys on the X display (xdotool) into the focused box and lets the form take them.
    ''' </summary>
    Friend Sub gsub_Type(ByVal strKeys As String)
        Process.Start("xdotool", "type --delay 30 " & strKeys).WaitForExit()
        For intCnt As Integer = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Next
    End Sub

    Friend Function gfnc_Box(ByVal objForm As Form, ByVal strName As String) As ZenvaVex.CustomControl.cctTextBox
        Return CType(objForm.Controls(strName), ZenvaVex.CustomControl.cctTextBox)
    End Function

    ''' <summary>
    ''' Clicks the button once the tick has ended: a message box that the click opens inside the
    ''' tick would never be closed, since Mono's timer does not tick inside its own handler.
    ''' </summary>
    Friend Sub gsub_Click(ByVal objForm As Form, ByVal strName As String)
        objForm.BeginInvoke(New MethodInvoker(AddressOf CType(objForm.Controls(strName), Button).PerformClick))
    End Sub
End Module
