<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class GlobalFunctionsTests
    <Fact>
    Public Sub LicenseTextFollowsLicenseType()
        ' With the default licence fields the text is the freeware notice, spelling included,
        ' appended after the given prefix.
        Assert.Equal("License:  - This freeware version is for privat use ONLY!", globalFunctions.fillFormHeaderWithLicenseInfo("License: "))
        ' The licence fields are shared state, so they are restored in Finally; test
        ' parallelization is disabled for the assembly so no other test sees the changed values.
        Dim savedType = globalFunctions.licenseType, savedOwner = globalFunctions.licenseowner
        Try
            globalFunctions.licenseowner = "Owner Ltd"
            globalFunctions.licenseType = "Commercial single"
            ' The prefix is followed directly by " - ", with no space added after "H".
            Assert.Equal("H - This Commercial (single) version is licensed for a single PC for Owner Ltd.", globalFunctions.fillFormHeaderWithLicenseInfo("H"))
            globalFunctions.licenseType = "Commercial full"
            Assert.Equal("H - This Commercial (full) version is licensed unlimited for Owner Ltd.", globalFunctions.fillFormHeaderWithLicenseInfo("H"))
        Finally
            globalFunctions.licenseType = savedType
            globalFunctions.licenseowner = savedOwner
        End Try
    End Sub

    <Fact>
    Public Sub GenDataFileOverwritesWithTwelveEntriesPerKbPlusOne()
        Dim path = IO.Path.GetTempFileName()
        Try
            ' The file is prefilled with 100000 bytes so the test can show genDataFile replaces
            ' old content instead of leaving it behind.
            File.WriteAllText(path, New String("x"c, 100000))
            Assert.True(globalFunctions.genDataFile(10, path))
            Using stream = File.OpenRead(path)
                Dim table = CType(New BinaryFormatter().Deserialize(stream), Hashtable)
                ' For 10 KB the expected count is 12 × 10 + 1 = 121 entries.
                Assert.Equal(121, table.Count)
                Assert.Equal("0abcdefghijklmnopqrstuvwxyz1234567890", table("0abcdefghijklmnopqrstuvwxyz1234567890"))
                ' Reading ends exactly at the end of the file, so no bytes from the prefill remain
                ' after the table.
                Assert.Equal(stream.Length, stream.Position)
            End Using
        Finally
            File.Delete(path)
        End Try
    End Sub

    <Fact>
    Public Sub GenDataFileThrowsWhenThePathCannotBeOpened()
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString(), "data.bin")
        ' The missing parent directory is not created, and the exception propagates instead of the
        ' call returning False.
        Assert.Throws(Of DirectoryNotFoundException)(Function() globalFunctions.genDataFile(1, path))
    End Sub
End Class
