Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.LiveDocMonitor.FormMain
        End Sub

        ' FormMain ends the program from its Load with Application.Exit when it must not start;
        ' under Mono the message loop then still tries to show the disposed form.
        Protected Overrides Sub OnRun()
            Try
                MyBase.OnRun()
            Catch ex As ObjectDisposedException
            End Try
        End Sub

    End Class

End Namespace
