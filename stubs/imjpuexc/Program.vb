''' <summary>
''' IMEのシステム辞書ツール(imjpuexc.exe)の代わり (スタブ): Monoには無いため、
''' 登録されたシステム辞書の一覧を自分と同じフォルダの sysdict.txt に持つ。
''' addsysdict "辞書" 1 : 一覧に一度だけ追加 / removesysdict "辞書" : 一覧から削除
''' </summary>
Module Program

    Function Main(args As String()) As Integer
        Dim listFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sysdict.txt")
        Dim dics = If(File.Exists(listFile), File.ReadAllLines(listFile).ToList, New List(Of String))

        Select Case If(args.Length >= 2, args(0), "")
            Case "addsysdict"
                If Not dics.Contains(args(1)) Then dics.Add(args(1))
            Case "removesysdict"
                dics.Remove(args(1))
            Case Else
                Console.Error.WriteLine("usage: imjpuexc addsysdict ""dic"" 1 | removesysdict ""dic""")
                Return 1
        End Select

        File.WriteAllLines(listFile, dics)
        Console.WriteLine($"{args(0)}: {args(1)}")
        Return 0
    End Function

End Module
