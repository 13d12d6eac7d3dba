' Type.GetTypeFromProgID の代わり。Mono では GetTypeFromProgID が常に例外を投げるため、
' frmMain の呼び出しはそのままでこのクラスに届く。Visual Basic の CreateObject と同じく、
' プログラム(とその横の .dll/.exe)のクラスから ProgId 属性の合うものを探す。
Public Class Type
    ''' <summary>
    ''' ProgId の合うクラスを返す。ないとき(そのプログラムがインストールされていない)は Nothing。
    ''' </summary>
    Public Shared Function GetTypeFromProgID(ByVal ProgID As String) As System.Type
        Dim l_asm As System.Reflection.Assembly
        Dim l_type As System.Type
        Dim l_attr As System.Runtime.InteropServices.ProgIdAttribute
        ' This stub searches the loaded assemblies for a ProgId attribute; the real method looks
        ' the ProgID up in the registry.
        For Each l_asm In AppDomain.CurrentDomain.GetAssemblies()
            If l_asm.IsDynamic Then Continue For
            Try
                For Each l_type In l_asm.GetExportedTypes()
                    l_attr = Attribute.GetCustomAttribute(l_type, GetType(System.Runtime.InteropServices.ProgIdAttribute))
                    If l_attr IsNot Nothing AndAlso String.Compare(l_attr.Value, ProgID, True) = 0 Then
                        Return l_type
                    End If
                Next
            Catch ex As Exception
                ' 読めないアセンブリは飛ばす
            End Try
        Next
        Return Nothing
    End Function
End Class
