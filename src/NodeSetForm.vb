''' <summary>
''' Node management screen. It lists the nodes of a NodeMap, one row each, and writes edits into
''' the nodes through their own properties.
''' </summary>
Public Class NodeSetForm
    Dim Nmap As NodeMap

    Public Sub Setting(ByVal Map As NodeMap)
        Try
            Nmap = Map
            lblFile.Text = Nmap.Filename
            ' Bound afresh, because CreateNodes refills the same list.
            DataGridView1.DataSource = Nothing
            DataGridView1.DataSource = Nmap.NodeBox
        Catch ex As Exception
            Dim thisMethod As System.Reflection.MethodBase
            thisMethod = System.Reflection.MethodBase.GetCurrentMethod()
            LogKit.Write(thisMethod, ex.Message)
        End Try
    End Sub

    Private Sub NodeSetForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' The caught node, if any, is the current row.
            If Nmap.CatchNode >= 0 AndAlso Nmap.CatchNode < DataGridView1.Rows.Count Then
                DataGridView1.CurrentCell = DataGridView1.Rows(Nmap.CatchNode).Cells(0)
            End If
        Catch ex As Exception
            Dim thisMethod As System.Reflection.MethodBase
            thisMethod = System.Reflection.MethodBase.GetCurrentMethod()
            LogKit.Write(thisMethod, ex.Message)
        End Try
    End Sub

    Private Sub NodeSetForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' The nodes are drawn again as they now are.
            Nmap.Clear()
            Nmap.Change()
            MainForm.Change()
        Catch ex As Exception
            Dim thisMethod As System.Reflection.MethodBase
            thisMethod = System.Reflection.MethodBase.GetCurrentMethod()
            LogKit.Write(thisMethod, ex.Message)
        End Try
    End Sub

End Class
