' ライセンスキーの確認(TestLK)の代わり。
' 本来の確認方法は作者のもので、ここにはない。この代わりはどのキーも受け付けない。
Module License
    ''' <summary>
    ''' ライセンスキーが正しいかを返す。ここではどのキーも正しくない。
    ''' </summary>
    Public Function TestLK(ByVal LicenseKey As String) As Boolean
        Return False
    End Function
End Module
