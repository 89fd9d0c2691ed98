' Stand-in for TwainDotNet's window message hook: the scan's events are delivered on this form's message loop.
Namespace WinFroms
    Public Class WinFormsWindowMessageHook
        Friend ReadOnly Property Form As Form

        Public Sub New(form As Form)
            Me.Form = form
        End Sub
    End Class
End Namespace
