Imports System.IO

Public Class frmMain

    ''' <summary>
    ''' ローディング時に外字状態を表示する
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The label shows the state found at load only. It is not updated after an install.
        Dim [lib] As New Library

        '外字状態を確認
        Select Case [lib].CheckGaiji
            Case Library.GaijiEnum.JalnorexGaiji
                lblGaijiStatus.Text = "synorelの外字を利用しています。"
                lblGaijiStatus.ForeColor = Color.Blue

            Case Library.GaijiEnum.Etc
                lblGaijiStatus.Text = "synorel以外の外字を利用しています。"
                lblGaijiStatus.ForeColor = Color.Red

            Case Library.GaijiEnum.None
                lblGaijiStatus.Text = "外字を利用していません。"
                lblGaijiStatus.ForeColor = Color.Blue

        End Select

    End Sub

    ''' <summary>
    ''' 開始ボタンクリック時の処理
    ''' </summary>
    Private Sub btnInstall_Click(sender As Object, e As EventArgs) Handles btnInstall.Click
        Dim [lib] As New Library
        Dim files As List(Of FileInfo)

        '間違って実行してしまわないように確認
        If [lib].CheckGaiji = Library.GaijiEnum.Etc Then
            '外字を使用していた場合
            Using frm As New frmConfirm2
                ' This branch runs when EUDC files are present but the registry flag is not "1",
                ' meaning the install will move existing files aside. Any dialog result other than
                ' OK cancels before anything is downloaded.
                If frm.ShowDialog <> System.Windows.Forms.DialogResult.OK Then
                    Return
                End If
            End Using
        Else
            '通常
            Using frm As New frmConfirm
                If frm.ShowDialog <> System.Windows.Forms.DialogResult.OK Then
                    Return
                End If
            End Using
        End If

        '外字のダウンロード
        Logger.LogWrite("外字のインストールを開始しました。")

        ' The steps run in order: download, extract, copy fonts, register dictionary. Each failure
        ' logs the error, shows a message and returns, and the effects of earlier steps stay in
        ' place.
        Dim saveFile As String
        Try
            saveFile = [lib].DownloadFile(My.Settings.Url)
            Logger.LogWrite("ダウンロードが完了しました。")
        Catch ex As Exception
            Logger.LogWrite(ex.ToString)
            MessageBox.Show("ダウンロードに失敗しました。" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try

        Try
            files = [lib].ZipDecompression(saveFile)
            Logger.LogWrite("ダウンロードファイルの解凍が完了しました。")

            ' The counter only numbers the log lines, starting at 1.
            Dim index As Integer = 0
            For Each f As FileInfo In files
                index += 1
                Logger.LogWrite($"解凍ファイル{ index } : { f.FullName }")
                Console.WriteLine(f.FullName)
            Next

        Catch ex As Exception
            Logger.LogWrite(ex.ToString)
            MessageBox.Show("ファイルの解凍に失敗しました。" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try

        '外字の登録
        Try
            ' Names are matched case-insensitively with the same eudc. prefix that CheckGaiji
            ' searches for. An empty list copies nothing but still sets the registry flag.
            Dim gaijiFiles As List(Of FileInfo) = (From f As FileInfo In files
                                                   Where f.Name.ToLower.StartsWith("eudc.")).ToList
            [lib].CopyGaijiFiles(gaijiFiles)
            Logger.LogWrite("外字の登録が完了しました。")

        Catch ex As Exception
            Logger.LogWrite(ex.ToString)
            MessageBox.Show("エッサム外字のインストールに失敗しました。" & vbCrLf & "ＰＣを再起動した後にもう一度実行してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try

        Try
            '辞書の登録
            Dim dicFile As FileInfo = (From f As FileInfo In files
                                       Where f.Name.ToLower = "jalnorexsystem.dic").FirstOrDefault
            ' The dictionary is matched by exact name, ignoring case, and the first match wins if
            ' several subfolders hold one. A missing file is thrown as an exception so it goes
            ' through the same log-and-message handling.
            If dicFile Is Nothing Then
                Throw New Exception("JalnorexSystem.Dicファイルがありません。")
            End If

            [lib].AddSystemDictionary(dicFile)
            Logger.LogWrite("辞書の登録が完了しました。")

        Catch ex As Exception
            Logger.LogWrite(ex.ToString)
            MessageBox.Show("エッサム外字用辞書のインストールに失敗しました。" & vbCrLf & "ＰＣを再起動した後にもう一度実行してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try

        '終了
        MessageBox.Show("エッサム外字のインストールが完了しました。" & vbCrLf & "反映するために、PCを再起動してください。", "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' The form closes only after every step has succeeded. Restarting the PC is left to the
        ' user.
        Me.Close()
    End Sub

    ''' <summary>
    ''' 閉じるクリック時の処理
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub


End Class
