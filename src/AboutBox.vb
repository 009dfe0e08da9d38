''' <summary>
''' Version dialog. It shows the program's title and version as the assembly states them.
''' </summary>
Public Class AboutBox

    Private Sub AboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.Text = My.Application.Info.Title & " のバージョン情報"
            lblTitle.Text = My.Application.Info.Title
            lblVersion.Text = "バージョン " & My.Application.Info.Version.ToString
        Catch ex As Exception
            Dim thisMethod As System.Reflection.MethodBase
            thisMethod = System.Reflection.MethodBase.GetCurrentMethod()
            LogKit.Write(thisMethod, ex.Message)
        End Try
    End Sub

End Class
