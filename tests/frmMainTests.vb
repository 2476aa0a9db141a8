''' <summary>
''' Drives frmMain through its load, install and remove paths, and checks both the dialogs shown and
''' the registry contents afterwards.
''' </summary>
Public Class frmMainTests
    Public Sub New()
        ' Each test starts with the license subkey gone; passing False keeps an already missing
        ' key from throwing.
        Registry.LocalMachine.DeleteSubKeyTree(subReg1, False)
    End Sub

    <Fact>
    Public Sub InstallWritesTheTypedID()
        Using f As New frmMain
            f.Show()
            f.txtLicenseID.Text = "ID-1"
            ' The dialog caption is the form's Text, so the expected string starts with the form
            ' title.
            Assert.Equal({"License Installer: The License ID is installed."}, Shown(AddressOf f.btnInstall.PerformClick))
        End Using
        Assert.Equal("ID-1", ReadRegistryValue(Registry.LocalMachine, subReg1, sKeyValName1))
    End Sub

    <Fact>
    Public Sub ShowsTheInstalledIDAndRemovesIt()
        Registry.SetValue(fullKeySet, sKeyValName1, "ID-2")
        Using f As New frmMain
            f.Show()
            Assert.Equal("ID-2", f.txtLicenseID.Text)
            Assert.Equal({"License Installer: The License ID is removed."}, Shown(AddressOf f.btnRemove.PerformClick))
            Assert.Equal("", f.txtLicenseID.Text)
        End Using
        Assert.Null(Registry.GetValue(fullKeySet, sKeyValName1, Nothing))
        Using f As New frmMain
            ' After removal, a fresh form must load without any dialog and leave the box empty.
            Assert.Empty(Shown(AddressOf f.Show))
            Assert.Equal("", f.txtLicenseID.Text)
        End Using
    End Sub

    <Fact>
    Public Sub RemoveWithNothingInstalledShowsTheError()
        Using f As New frmMain
            f.Show()
            f.txtLicenseID.Text = "typed"
            ' With no value installed the delete fails, so the box keeps the text the user typed.
            Assert.StartsWith("Error: Deleting SubKey Value: ", Assert.Single(Shown(AddressOf f.btnRemove.PerformClick)))
            Assert.Equal("typed", f.txtLicenseID.Text)
        End Using
    End Sub
End Class
