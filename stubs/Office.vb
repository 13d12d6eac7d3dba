' Office (Excel、Word、PowerPoint) の代わり。Office はここにないため、CheckItems が呼ぶものだけを持つ。
' 代わりのプログラムは、プログラムの横に ProgId の名前のテキストファイル (Excel.Application.txt など)
' があるあいだ動いていることになり、そのファイルの各行がそのプログラムで開いている文書のフルパスになる。
' GetObject(, ProgId) も、Mono の Visual Basic ではパスがないと常にエラー 429 になるため、ここで代わる。
Module Office
    ''' <summary>
    ''' 動いている代わりのプログラムを返す。動いていなければエラー 429 にする。パスがあれば本来の GetObject。
    ''' </summary>
    Public Function GetObject(Optional ByVal PathName As String = Nothing, Optional ByVal [Class] As String = Nothing) As Object
        If PathName IsNot Nothing Then Return Interaction.GetObject(PathName, [Class])
        Dim l_type As System.Type = Type.GetTypeFromProgID([Class])
        If l_type Is Nothing OrElse Not IO.File.Exists(ListPath([Class])) Then
            Err.Raise(429)
        End If
        ' With an empty path, the real GetObject returns the already running instance; this stub
        ' creates a new instance on every call instead.
        Return Activator.CreateInstance(l_type)
    End Function

    Private Function ListPath(ByVal ProgID As String) As String
        Return IO.Path.Combine(IO.Path.GetDirectoryName(GetType(Office).Assembly.Location), ProgID + ".txt")
    End Function

    ''' <summary>
    ''' そのプログラムで開いている文書
    ''' </summary>
    Public Function OpenDocuments(ByVal ProgID As String) As OfficeDocument()
        If Not IO.File.Exists(ListPath(ProgID)) Then Return {}
        Return (From l_sLine In IO.File.ReadAllLines(ListPath(ProgID)) Where l_sLine.Trim <> ""
                Select New OfficeDocument With {.FullName = l_sLine.Trim}).ToArray
    End Function
End Module

''' <summary>
''' 開いている文書 (Workbook、Document、Presentation)
''' </summary>
Public Class OfficeDocument
    Public Property FullName As String
End Class

Namespace Excel
    <ProgId("Excel.Application")>
    Public Class Application
        Public ReadOnly Property Workbooks As OfficeDocument()
            Get
                Return OpenDocuments("Excel.Application")
            End Get
        End Property
    End Class
End Namespace

Namespace Word
    <ProgId("Word.Application")>
    Public Class Application
        Public ReadOnly Property Documents As OfficeDocument()
            Get
                Return OpenDocuments("Word.Application")
            End Get
        End Property
    End Class
End Namespace

Namespace PowerPoint
    <ProgId("PowerPoint.Application")>
    Public Class Application
        Public ReadOnly Property Presentations As OfficeDocument()
            Get
                Return OpenDocuments("PowerPoint.Application")
            End Get
        End Property
    End Class
End Namespace
