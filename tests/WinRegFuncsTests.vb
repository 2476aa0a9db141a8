''' <summary>
''' Exercises the registry helpers on LocalMachine: creating, finding and deleting subkeys, and the
''' failure paths where a helper shows one error dialog and returns a fallback value instead of
''' throwing.
''' </summary>
Public Class WinRegFuncsTests
    Private ReadOnly lm As RegistryKey = Registry.LocalMachine

    <Fact>
    Public Sub CreatesASubKeyThatIsSubKeyFinds()
        Assert.True(CreateRegistrySubKey(lm, "Software\Tests\Created", RegistryKeyPermissionCheck.Default))
        Assert.True(isSubKey(lm, "Software\Tests\Created"))
        Assert.False(isSubKey(lm, "Software\Tests\Absent"))
    End Sub

    <Fact>
    Public Sub DeletesASubKey()
        lm.CreateSubKey("Software\Tests\Doomed")
        Assert.True(DeleteRegistrySubKey(lm, "Software\Tests\Doomed"))
        Assert.Null(lm.OpenSubKey("Software\Tests\Doomed"))
    End Sub

    <Fact>
    Public Sub ErrorPathsShowTheirDialogAndReturnTheFallback()
        lm.CreateSubKey("Software\Tests\Parent\Child")
        ' ReadRegistryValue falls back to an empty string both when the subkey is missing and when
        ' it exists but lacks the value.
        AssertError("Error: Reading Registry Value: ", "", Function() ReadRegistryValue(lm, "Software\Tests\Missing", "v"))
        AssertError("Error: Reading Registry Value: ", "", Function() ReadRegistryValue(lm, "Software\Tests\Parent", "v"))
        AssertError("Error: Deleting SubKey Value: ", False, Function() DeleteSubKeyValue(lm, "Software\Tests\Parent", "v"))
        ' Parent still holds Child, so deleting it fails rather than removing the tree.
        AssertError("Error: Deleting SubKey: ", False, Function() DeleteRegistrySubKey(lm, "Software\Tests\Parent"))
        AssertError("Error: Deleting SubKey: The SubKey provided doesn't exist.", False, Function() DeleteRegistrySubKey(lm, "Software\Tests\Missing"))
    End Sub

    Private Sub AssertError(ByVal expected As String, ByVal fallback As Object, ByVal callHelper As Func(Of Object))
        Dim result As Object = Nothing
        ' Exactly one dialog must appear, and its "caption: message" text must start with
        ' expected; result is set inside the action because the timer closes the dialog while the
        ' call is still running.
        Assert.StartsWith(expected, Assert.Single(Shown(Sub() result = callHelper())))
        Assert.Equal(fallback, result)
    End Sub
End Class
