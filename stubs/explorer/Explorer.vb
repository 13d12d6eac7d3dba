' Windows エクスプローラー (explorer.exe) の代わり。エクスプローラーはここにないため、
' 開くように頼まれたフォルダ(/select,パス のときはその親と選ぶ項目)と、その中身を
' 標準出力に表示し、同じものを横の explorer.log に書き足す。
Module Explorer
    Sub Main(ByVal Args As String())
        Dim l_sArg As String = String.Join(" ", Args)
        Dim l_sFolder As String = l_sArg
        Dim l_sSelect As String = ""
        If l_sArg.StartsWith("/select,") Then
            l_sSelect = l_sArg.Substring(8)
            l_sFolder = Path.GetDirectoryName(l_sSelect)
        End If
        Dim l_sText As String = "explorer.exe " + l_sArg + vbLf + "フォルダ: " + l_sFolder + vbLf
        If l_sSelect <> "" Then l_sText += "選択: " + Path.GetFileName(l_sSelect) + vbLf
        If Directory.Exists(l_sFolder) Then
            For Each l_sItem In Directory.GetFileSystemEntries(l_sFolder)
                l_sText += "  " + Path.GetFileName(l_sItem) + vbLf
            Next
        Else
            l_sText += "  (フォルダが見つかりません)" + vbLf
        End If
        ' Real explorer.exe opens a window instead; this stub only prints and logs the listing.
        Console.Write(l_sText)
        File.AppendAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "explorer.log"), l_sText)
    End Sub
End Module
