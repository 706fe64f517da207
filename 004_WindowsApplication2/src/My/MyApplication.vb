' Catches any exception nothing else handled, shows its message in a modal dialog, then sets
' ExitApplication so the program closes afterward.
Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_UnhandledException(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            MsgBox("系統發生了 [unhandled] 意外 ( " + e.Exception.Message + " )：感應程式必須關閉 請您重新打開感應程式 ", MsgBoxStyle.OkOnly)
            e.ExitApplication = True
        End Sub

    End Class

End Namespace
