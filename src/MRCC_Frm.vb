''' <summary>
''' The activation dialog. An empty or wrong code is refused and the dialog stays open; the right
''' code is kept in the trial file, where CheckSize finds it, and the dialog closes.
''' </summary>
Public Class MRCC_Frm

    Private Sub b_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_OK.Click
        If T_Code.Text = "" Then MsgBox("Insert the activation code!!!", MsgBoxStyle.Critical) : Exit Sub
        If T_Code.Text <> Xax() Then MsgBox("Wrong activation code!!!", MsgBoxStyle.Critical) : Exit Sub

        System.IO.File.WriteAllLines(Trial_File, New String() {System.IO.File.ReadAllLines(Trial_File)(0), T_Code.Text})
        Me.Close()
    End Sub
End Class
