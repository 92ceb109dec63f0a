Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' テスト用の外字状態 (HOME・TMPDIR・MONO_REGISTRY_PATH はテストコマンドで一時フォルダを指す)
''' </summary>
Friend Module Gaiji

    ''' <summary>
    ''' The fonts folder under HOME where eudc files are placed and checked; Prepare recreates it
    ''' empty, so each test starts with only the files it names.
    ''' </summary>
    Friend ReadOnly FontDir As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), ".fonts")
    Friend ReadOnly AppDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Jalnorex")
    Private Const RegKeyPath As String = "SOFTWARE\Jalnorex\GaijiInstaller"

    ''' <summary>
    ''' 外字なし・登録なしの状態に戻し、指定のeudcファイルと登録値を置く
    ''' </summary>
    Friend Sub Prepare(eudcFiles As String(), mark As String)
        If Directory.Exists(FontDir) Then Directory.Delete(FontDir, True)
        Directory.CreateDirectory(FontDir)
        If Directory.Exists(AppDir) Then Directory.Delete(AppDir, True)
        ' With False, a missing key raises no error, so a fresh registry works too.
        Registry.LocalMachine.DeleteSubKeyTree(RegKeyPath, False)
        For Each name In eudcFiles
            File.WriteAllText(Path.Combine(FontDir, name), "old " & name)
        Next
        If mark IsNot Nothing Then Registry.LocalMachine.CreateSubKey(RegKeyPath).SetValue("Install", mark)
    End Sub

    ''' <summary>
    ''' Gives Nothing when the key is absent, as after Prepare with a null mark.
    ''' </summary>
    Friend Function Mark() As Object
        Return Registry.LocalMachine.OpenSubKey(RegKeyPath)?.GetValue("Install")
    End Function

    ''' <summary>
    ''' actionの間に開いたモーダル画面にresultで答え、確認画面はその型名を、メッセージはその見出しを返す
    ''' </summary>
    Friend Function Answer(result As DialogResult, action As Action) As List(Of String)
        Dim seen As New List(Of String)
        ' A Windows Forms timer ticks on the UI thread, so its Tick still runs in the message loop
        ' of any modal ShowDialog that action is blocked in; each open modal form is answered
        ' within about 200 ms.
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   ' ToList copies first, because setting DialogResult closes the
                                   ' form and so changes OpenForms during the loop.
                                   For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList
                                       seen.Add(If(TypeOf f Is frmConfirm OrElse TypeOf f Is frmConfirm2, f.GetType.Name, f.Text))
                                       f.DialogResult = result
                                   Next
                               End Sub
            t.Start()
            action()
        End Using
        ' Names come in the order the dialogs opened, e.g. a confirmation then a message; the list
        ' is empty if none opened.
        Return seen
    End Function

End Module
