Namespace My
    ' MyApplication のイベント
    ' Startup: アプリケーションの開始時、スタートアップ フォームが作成される前に発生します。
    Partial Friend Class MyApplication

        ' コマンドラインの最初の引数のデータファイルを開く
        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            ' Only the first command-line argument is opened and any further ones are ignored;
            ' with none, the window starts with no data loaded.
            If e.CommandLine.Count > 0 Then frmMain.OpenFile(e.CommandLine(0))
        End Sub

    End Class
End Namespace
