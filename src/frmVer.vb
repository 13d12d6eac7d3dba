''' <summary>
''' Shows the application's assembly version in a label when the form loads, and closes the form
''' when OK is clicked.
''' </summary>
Public Class frmVer

    Private Sub frmVer_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' アセンブリのバージョンを表示
        lblVersion.Text = "バージョン " + My.Application.Info.Version.ToString
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class
