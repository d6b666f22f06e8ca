' Test helper for forms under Xvfb: pumps the message loop, and answers the modal windows
' (message boxes, dialogs) that the code under test opens while an action runs.
Imports System.Windows.Forms

Public Module UiTest

    ''' <summary>Lets the message loop run for a while, so that Load, Shown and timers happen.</summary>
    Public Sub Pump(Optional ByVal ms As Integer = 100)
        Dim until = DateTime.Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While DateTime.Now < until
    End Sub

    ''' <summary>
    ''' Runs action; each modal window that is open meanwhile is handed to answer (once), which
    ''' closes it, e.g. by clicking a button or setting DialogResult. Returns the texts of the
    ''' windows answered (title and the labels' text), so that a test can check what was said.
    ''' </summary>
    Public Function WithModals(ByVal answer As Action(Of Form), ByVal action As Action) As List(Of String)
        Dim seen As New List(Of Form)
        Dim said As New List(Of String)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If f.Modal AndAlso f.Visible AndAlso Not seen.Contains(f) Then
                                       seen.Add(f)
                                       said.Add(f.Text & ": " & String.Join(" ", AllText(f)))
                                       answer(f)
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return said
    End Function

    ''' <summary>Closes a modal window with its default answer (OK).</summary>
    Public Sub Accept(ByVal f As Form)
        f.DialogResult = DialogResult.OK
    End Sub

    Private Iterator Function AllText(ByVal c As Control) As IEnumerable(Of String)
        ' Mono's message box paints its text itself and keeps it in a private field.
        Dim msg = c.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If msg IsNot Nothing Then Yield CStr(msg.GetValue(c))
        For Each child As Control In c.Controls
            If TypeOf child Is Label OrElse TypeOf child Is TextBoxBase Then Yield child.Text
            For Each s In AllText(child)
                Yield s
            Next
        Next
    End Function

End Module
