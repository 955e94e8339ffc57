''' <summary>
''' Checks that Reg keeps options: a saved value reads back, a missing one gives the default, and a
''' key folder exists after a save and not after its removal.
''' </summary>
Public Class RegTests

    <Fact>
    Public Sub OptionsSavedInTheRegistryReadBack()
        ' Kept so the setting can be put back as found.
        Dim before As String = Reg.GetKey("", "AutoStartUp", "N")
        Try
            Reg.SaveKey("", "AutoStartUp", "Y")
            Assert.Equal("Y", Reg.GetKey("", "AutoStartUp", "N"))
        Finally
            Reg.SaveKey("", "AutoStartUp", before)
        End Try
        Assert.Equal("N", Reg.GetKey("", "NoSuchOption" & Guid.NewGuid().ToString("N"), "N"))

        Dim folder As String = "TEST" & Guid.NewGuid().ToString("N")
        Reg.SaveKey(folder, "DisplayEnaTask", "Y")
        Assert.True(Reg.ExistKeyFolder(folder))
        Reg.RemoveKeyFolder(folder)
        Assert.False(Reg.ExistKeyFolder(folder))
    End Sub

End Class
