' Runs Form1 from a copy of the program's folder, for the tests that meet a message box:
' it prints the text of each message box and closes it. With "sec", Button1 is pressed once the form is shown.
Module Driver
    Sub Main(args As String())
        Dim form As New ScanVB.Form1
        Dim timer As New Timer With {.Interval = 100, .Enabled = True}
        AddHandler timer.Tick, Sub()
                                   For Each box In Application.OpenForms.OfType(Of Form).Where(Function(f) f IsNot form).ToList()
                                       Console.WriteLine(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
                                       box.Close()
                                   Next
                               End Sub
        form.Show()
        If args.Contains("sec") Then CType(form.Controls("Button1"), Button).PerformClick()
        If Not form.IsDisposed Then Application.Run(form)
    End Sub
End Module
