''' <summary>
''' Shows, installs and removes one license ID, stored as a string value under a LocalMachine
''' registry subkey. The text box is filled on load, and each button reports success only when its
''' helper returns True.
''' </summary>
Public Class frmMain

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The empty default leaves the box blank when no ID is installed.
        txtLicenseID.Text = Registry.GetValue(fullKeySet, sKeyValName1, "")
    End Sub

    Private Sub btnInstall_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnInstall.Click
        If WriteSubKeyValue(Registry.LocalMachine, subReg1, sKeyValName1, txtLicenseID.Text, RegistryValueKind.String) Then
            MessageBox.Show("The License ID is installed.", Text)
        End If
    End Sub

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemove.Click
        If DeleteSubKeyValue(Registry.LocalMachine, subReg1, sKeyValName1) Then
            txtLicenseID.Clear()
            MessageBox.Show("The License ID is removed.", Text)
        End If
    End Sub

End Class
