Namespace My

    Partial Friend Class MyApplication

        Private FMonitor As Global.LiveDocMonitor.FormMain

        ' The main view draws its family groups only with visual styles on.
        Public Sub New()
            Me.EnableVisualStyles = True
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            FMonitor = Global.LiveDocMonitor.FormMain
            Me.MainForm = FMonitor
        End Sub

        ' FormMain ends the program from its Load with Application.Exit when it must not start;
        ' under Mono the message loop then still tries to show the disposed form.
        Protected Overrides Sub OnRun()
            Try
                MyBase.OnRun()
            Catch ex As ObjectDisposedException
            End Try
            ' The tray icon is taken down here, on the message loop's thread: Mono would otherwise
            ' take it down from the finalizer thread and never end.
            FMonitor.NotifyIcon.Visible = False
        End Sub

    End Class

End Namespace
