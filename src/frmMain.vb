Public Class frmMain

    Private Sub cmdOption_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                Handles cmdOption.Click

        Using frm As New frmOption
            frm.ShowDialog(Me)
        End Using

    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) _
                             Handles MyBase.Load

        Dim intResult As Integer = 0

        intResult = Get_Sys()

    End Sub

End Class
