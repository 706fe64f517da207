' Catches any exception that escapes the application, offers the same choice as Form1_Load's
' handler to stop point reading by persisting READPOINT_STARTED as False, and always ends the
' process afterwards.
Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            If MsgBox("讀簡訊點數時發生錯誤(有可能是系統資源分配的問題)。 您要取消讀取簡訊點數嗎(不會影響到發送簡訊)？" + vbCrLf + e.Exception.Message, MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                My.Settings.READPOINT_STARTED = False
                My.Settings.Save()
                MsgBox("設定成功", MsgBoxStyle.Exclamation)
            End If
            End
        End Sub

    End Class

End Namespace
