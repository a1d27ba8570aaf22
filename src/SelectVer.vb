''' <summary>
''' Dialog that closes on any of its three buttons and reports the choice through DialogResult: Yes
''' for BtnSelect5, No for BtnSelect6 and Cancel for BtnSelectCansel.
''' </summary>
Public Class SelectVer
    Private Sub BtnSelect5_Click(sender As Object, e As EventArgs) Handles BtnSelect5.Click
        DialogResult = DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub BtnSelect6_Click(sender As Object, e As EventArgs) Handles BtnSelect6.Click
        DialogResult = DialogResult.No
        Me.Close()
    End Sub

    Private Sub BtnSelectCansel_Click(sender As Object, e As EventArgs) Handles BtnSelectCansel.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
