Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' 起動時に前回までに退避したファイルを削除する
        ''' </summary>
        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            ' Runs on every startup, so backups left under the temp folder by earlier runs are
            ' removed before any form opens.
            Dim [lib] As New Library
            [lib].ClearTemp()
        End Sub

    End Class
End Namespace
