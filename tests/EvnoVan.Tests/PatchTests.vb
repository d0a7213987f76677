Imports System.Reflection

Public Class PatchTests

    ' The Update\bin folder of a patch is copied over the install's bin: files are replaced and
    ' new folders made, but a file named in ExceptFile.txt keeps the installed copy.
    <Fact>
    Public Sub PatchCopyKeepsExceptedFiles()
        Dim work As String = Path.Combine(Path.GetTempPath(), "evnovan_" & Guid.NewGuid().ToString("N"))
        Dim src As String = Path.Combine(work, "Update", "bin")
        Dim inst As String = Path.Combine(work, "inst")
        Directory.CreateDirectory(Path.Combine(src, "sub"))
        Directory.CreateDirectory(Path.Combine(inst, "bin"))
        File.WriteAllText(Path.Combine(src, "EvnoVan.exe"), "new")
        File.WriteAllText(Path.Combine(src, "keep.cfg"), "new")
        File.WriteAllText(Path.Combine(src, "sub", "x.txt"), "new")
        File.WriteAllText(Path.Combine(inst, "bin", "EvnoVan.exe"), "old")
        File.WriteAllText(Path.Combine(inst, "bin", "keep.cfg"), "old")
        Using f As New PatchInstall.FrmPatchMain
            f.GetType().GetMethod("CopyDirectory", BindingFlags.NonPublic Or BindingFlags.Instance).
                Invoke(f, New Object() {src, inst, "keep.cfg;nothere.txt".Split(";"c)})
        End Using
        Assert.Equal("new", File.ReadAllText(Path.Combine(inst, "bin", "EvnoVan.exe")))
        Assert.Equal("old", File.ReadAllText(Path.Combine(inst, "bin", "keep.cfg")))
        Assert.Equal("new", File.ReadAllText(Path.Combine(inst, "bin", "sub", "x.txt")))
    End Sub

End Class
