Imports System.Reflection
Imports CommonClass

Public Class UpdateTests

    Private Shared Function CallPrivate(ByVal o As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return o.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(o, args)
    End Function

    Private Shared Function FieldOf(ByVal o As Object, ByVal name As String) As Object
        Return o.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(o)
    End Function

    Private Shared Function NewTempDir() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "evnovan_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ' The server's update.kw, DES-encrypted with the updater's key, gives the notes, the version,
    ' the package address, its MD5 and the SQL; afterwards the file is encrypted again.
    <Fact>
    Public Sub UpdaterReadsTheEncryptedUpdateFile()
        Dim kw As String = Path.Combine(NewTempDir(), "update.kw")
        Dim xml As String = "<AutoUpdater><UpdateTime>2026-12-01</UpdateTime><UpdateText>修正打印</UpdateText><Version>1.0.1</Version>" &
            "<DownLoadURl>http://127.0.0.1:8000/NoteManager/Download/p.rar</DownLoadURl><md5>ABC</md5><SQL>delete from S_Log</SQL></AutoUpdater>"
        File.WriteAllText(kw, xml)
        Assert.True(New Encrypto().EncryptFile("pteis100", kw))
        Using f As New AutoUpdate.AutoUpdate
            Assert.True(CallPrivate(f, "loadInfo", kw))
            Assert.Equal("1.0.1", FieldOf(f, "_Version"))
            Assert.Equal("修正打印", FieldOf(f, "_updateText"))
            Assert.Equal("http://127.0.0.1:8000/NoteManager/Download/p.rar", FieldOf(f, "_DownLoadURl"))
            Assert.Equal("ABC", FieldOf(f, "_md5"))
            Assert.Equal("delete from S_Log", FieldOf(f, "_sql"))
            Assert.NotEqual(xml, File.ReadAllText(kw))
            Assert.Equal("1.0.1", CallPrivate(f, "loadVersion", kw))
        End Using
    End Sub

    ' A file that is not encrypted with the key (a broken download) is refused, not read.
    <Fact>
    Public Sub UpdaterRefusesAPlainUpdateFile()
        Dim kw As String = Path.Combine(NewTempDir(), "update.kw")
        File.WriteAllText(kw, "<AutoUpdater><Version>9.9.9</Version></AutoUpdater>")
        Using f As New AutoUpdate.AutoUpdate
            Assert.False(CallPrivate(f, "loadInfo", kw))
        End Using
    End Sub

    ' The package's md5 in update.kw is compared with the upper-case hex digest of the download.
    <Fact>
    Public Sub PackageDigestIsUpperCaseHex()
        Dim p As String = Path.Combine(NewTempDir(), "DownTemp.rar")
        File.WriteAllText(p, "abc")
        Assert.Equal("900150983CD24FB0D6963F7D28E17F72", AutoUpdate.AutoUpdate.GetHashByFilePath(p))
        Assert.Equal("", AutoUpdate.AutoUpdate.GetHashByFilePath(p & ".missing"))
    End Sub

    ' The template download's search keeps the list's layout: the link columns stay hidden and
    ' the name column keeps its header.
    <Fact>
    Public Sub TemplateSearchKeepsTheListLayout()
        Using u As New EvnoVan.UpdateNewNote
            Dim t As New DataTable("T_NewBillLink")
            For Each c As String In {"FGuid", "FUrl", "FName"}
                t.Columns.Add(c)
            Next
            t.Rows.Add("a", "http://127.0.0.1/a.rar", "收款收据")
            t.Rows.Add("b", "http://127.0.0.1/b.rar", "送货单")
            CallPrivate(u, "loadInfo", t)
            u.GetType().GetField("dk", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(u, t)
            u.Controls.Find("txtName", True)(0).Text = "送货"
            CallPrivate(u, "btnSearch_Click", u, EventArgs.Empty)
            Dim g As System.Windows.Forms.DataGridView = u.Controls.Find("dgvInfo", True)(0)
            Assert.Equal(1, g.Rows.Count)
            Assert.Equal({False, False, "模板名称"}, {g.Columns(2).Visible, g.Columns(3).Visible, g.Columns(4).HeaderText})
        End Using
    End Sub

End Class
