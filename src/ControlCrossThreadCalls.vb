''' <summary>
''' Runs a handler on the control's owning thread, using a blocking Invoke only when called from
''' another thread.
''' </summary>
Public NotInheritable Class ControlCrossThreadCalls

    Public Delegate Sub InvokeHandler()

    Public Shared Sub SafeInvoke(control As Control, handler As InvokeHandler)
        If control.InvokeRequired Then
            control.Invoke(handler)
        Else
            handler.Invoke()
        End If
    End Sub

End Class
