Imports System.IO
Imports System.Text

Public Class Logger

    ''' <summary>
    ''' ログファイル出力
    ''' </summary>
    Public Shared Sub LogWrite(ByVal mess As String)
        ' One file is written per day, named yyyy-MM-dd.log from the local date, so entries after
        ' midnight go into the next day's file.
        Dim logFilePath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), $"Jalnorex\GaijiInstaller\{Now.ToString("yyyy-MM-dd")}.log")

        Dim target = New FileInfo(logFilePath)
        If target.Directory.Exists = False Then
            target.Directory.Create()
        End If

        ' Every call reopens the file in append mode and closes it again, so each entry is on disk
        ' once LogWrite returns.
        Using sw As New StreamWriter(logFilePath, True, Encoding.UTF8)
            sw.WriteLine(Now.ToShortDateString & " " & Now.ToLongTimeString & "." & Now.Millisecond.ToString("000") & "：" & mess)
            sw.Close()
        End Using
    End Sub

End Class
