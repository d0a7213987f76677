Imports System.Linq
Imports System.Reflection
Imports System.Windows.Forms
Imports CommonClass

''' <summary>
''' Helpers shared by AdminTests, BaseDataTests and SettingsTests: a scratch data set and
''' driving a form's own handlers.
''' </summary>
Friend Module AdminKit
    ''' <summary>
    ''' A copy of the blank data set (ini/tempdb.db of the install) as &lt;tmp&gt;/ini/DATA.db,
    ''' opened as the program's DATA connection, with an empty ini.Config; MainPath is &lt;tmp&gt;\.
    ''' </summary>
    Function NewDataSet() As String
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(dir, "ini", "tempdb.db"))
            dir = Path.GetDirectoryName(dir.TrimEnd("/"c, "\"c))
        Loop
        Dim root As String = Path.Combine(Path.GetTempPath(), "evnovan_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(root, "ini"))
        File.Copy(Path.Combine(dir, "ini", "tempdb.db"), Path.Combine(root, "ini", "DATA.db"))
        ModCommon.MainPath = root & "\"
        ModCommon.iniFile = Path.Combine(root, "ini", "ini.Config")
        Dim ini As New DataSet
        For Each s As String In {"ini", "FuntionType"}
            Dim t As DataTable = ini.Tables.Add(s)
            t.Columns.Add("FKeyName") : t.Columns.Add("FKeyValue")
        Next
        ini.WriteXml(ModCommon.iniFile, XmlWriteMode.WriteSchema)
        Assert.True(ModCommon.OpenConnections(Path.Combine(root, "ini", "DATA.db")))
        Return root
    End Function

    Function Scalar(ByVal sql As String) As Object
        Return ModCommon.SelectRecord(sql).Tables(0).Rows(0)(0)
    End Function

    Function Ctl(Of T As Control)(ByVal f As Control, ByVal name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' Runs a form's own handler as its button would, pressing the first button (OK / Yes) of every
    ''' message box (or program error box, frmMsg) it shows.
    ''' </summary>
    Sub Click(ByVal f As Object, ByVal handler As String, ByVal ParamArray args() As Object)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each b As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
                                   If b.GetType().Name = "MessageBoxForm" Or b.GetType().Name = "frmMsg" Then
                                       For Each c As Control In b.Controls
                                           If TypeOf c Is Button Then CType(c, Button).PerformClick() : Exit For
                                       Next
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            Dim m As MethodInfo = f.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance)
            If args.Length = 0 And m.GetParameters().Length = 2 Then args = New Object() {f, EventArgs.Empty}
            m.Invoke(f, args)
        Finally
            t.Stop()
        End Try
    End Sub
End Module

<Collection("DataSet")>
Public Class AdminTests

    ' A user saved with only the print and fill-in rights gets exactly those from Fun's checks
    ' once his stored flags are loaded as the login does.
    <Fact>
    Public Sub NewUserRightsComeFromStoredFlags()
        NewDataSet()
        Using f As New EvnoVan.FrmNewUser(Nothing)
            f.CreateControl()
            Ctl(Of TextBox)(f, "txtUserName").Text = "clerk"
            Ctl(Of TextBox)(f, "txtUserPwd").Text = "pw"
            Ctl(Of TextBox)(f, "txtSencondPwd").Text = "pw"
            Ctl(Of CheckBox)(f, "cbPrint").Checked = True
            Ctl(Of CheckBox)(f, "cbBillNew").Checked = True
            Click(f, "btnOK_Click")
        End Using
        Dim r As DataRow = ModCommon.SelectRecord("select * from S_Users where UserName='clerk'").Tables(0).Rows(0)
        EvnoVan.Fun.mIsManager = EvnoVan.Fun.vNes(r("IsManager"))
        EvnoVan.Fun.mCanPrint = EvnoVan.Fun.vNes(r("CanPrint"))
        EvnoVan.Fun.mNewBill = EvnoVan.Fun.vNes(r("NewBill"))
        EvnoVan.Fun.mNewBillData = EvnoVan.Fun.vNes(r("AddBill"))
        Assert.False(EvnoVan.Fun.Managers())
        Assert.True(EvnoVan.Fun.cCanPrint())
        Assert.True(EvnoVan.Fun.cNewBillData())
        Assert.False(EvnoVan.Fun.cNewBill())
    End Sub

    ' The super administrator's row (Admin, IsManager -1) opened from the user manager and saved
    ' with OK stays a super administrator (-1), not an ordinary administrator (1).
    <Fact>
    Public Sub SavingTheSuperAdministratorKeepsIsManagerMinusOne()
        NewDataSet()
        EvnoVan.Fun.mIsManager = -1
        EvnoVan.Fun.mUserID = 0
        Using m As New EvnoVan.FrmUserManager, f As New EvnoVan.FrmNewUser(m, "update")
            m.Show()
            m.loadInfo(0)
            f.Show()
            Assert.Equal("Admin", Ctl(Of TextBox)(f, "txtUserName").Text)
            Ctl(Of TextBox)(f, "txtUserPwd").Text = "pw"
            Ctl(Of TextBox)(f, "txtSencondPwd").Text = "pw"
            Click(f, "btnOK_Click")
        End Using
        Assert.Equal(-1, CInt(Scalar("select IsManager from S_Users where UserName='Admin'")))
    End Sub

    ' "Before this year": the clean-up first backs the data up, then removes last year's bill
    ' (from S_BillManager, S_Info and S_Data) and keeps this year's ones, also a bill of another
    ' template whose InfoID is the removed one's. The backup still holds the removed bill.
    <Fact>
    Public Sub CleanUpBeforeThisYearKeepsThisYearsBills()
        Dim root As String = NewDataSet()
        Dim last As String = Now.AddYears(-1).ToString("yyyy-MM-dd")
        Dim this As String = Now.ToString("yyyy-MM-dd")
        For Each b In {New Object() {"A", 1, last}, New Object() {"A", 2, this}, New Object() {"B", 1, this}}
            ModCommon.ExecuteQuerys("insert into S_BillManager(FNoteID,InfoID,FDate) values ('" & b(0) & "'," & b(1) & ",#" & b(2) & "#)")
            ModCommon.ExecuteQuerys("insert into S_Data(FNoteID,InfoID,FContext) values ('" & b(0) & "'," & b(1) & ",'x')")
            If b(0) = "A" Then ModCommon.ExecuteQuerys("insert into S_Info(FNoteID,InfoID) values ('A'," & b(1) & ")")
        Next
        Dim bak As String = Path.Combine(root, "bak")
        Directory.CreateDirectory(bak)
        Using f As New EvnoVan.FrmDBDel
            f.CreateControl()
            Ctl(Of TextBox)(f, "txtPath").Text = bak
            Ctl(Of RadioButton)(f, "rbndbDel12").Checked = True
            Click(f, "cmbDel_Click")
        End Using
        For Each t As String In {"S_BillManager", "S_Info", "S_Data"}
            Assert.Equal(0, CInt(Scalar("select count(*) from " & t & " where FNoteID='A' and InfoID=1")))
            Assert.Equal(1, CInt(Scalar("select count(*) from " & t & " where FNoteID='A' and InfoID=2")))
        Next
        Assert.Equal(1, CInt(Scalar("select count(*) from S_Data where FNoteID='B' and InfoID=1")))
        ' Restoring the backup brings the bill back.
        ModCommon.OpenConnections(Path.Combine(bak, "DATA" & this & ".DB"))
        Assert.Equal(1, CInt(Scalar("select count(*) from S_Info where FNoteID='A' and InfoID=1")))
    End Sub

    ' The template backup copies the whole folder tree, also when started from the backup screen
    ' ("all templates": MainPath\files into the chosen folder); a data backup into the data's own
    ' folder keeps the data.
    <Fact>
    Public Sub CopyClassCopiesFolderTree()
        Dim src As String = Path.Combine(Path.GetTempPath(), "evnovan_" & Guid.NewGuid().ToString("N"))
        Dim dest As String = src & "_bak"
        Directory.CreateDirectory(Path.Combine(src, "常用票据"))
        File.WriteAllText(Path.Combine(src, "a.EvnoVan"), "a")
        File.WriteAllText(Path.Combine(src, "常用票据", "b.EvnoVan"), "b")
        Dim c As New EvnoVan.CopyClass(Nothing)
        c.FromPath = src
        c.ToPath = dest
        c.CopyFiles()
        Assert.Equal("a", File.ReadAllText(Path.Combine(dest, "a.EvnoVan")))
        Assert.Equal("b", File.ReadAllText(Path.Combine(dest, "常用票据", "b.EvnoVan")))
        Dim root As String = NewDataSet()
        Directory.CreateDirectory(Path.Combine(root, "files"))
        File.WriteAllText(Path.Combine(root, "files", "c.EvnoVan"), "c")
        Directory.CreateDirectory(Path.Combine(root, "bak"))
        Using f As New EvnoVan.frmBackup With {.mType = EvnoVan.CopyClass.eType.eBackUp}
            f.Show()
            Ctl(Of RadioButton)(f, "rbnNote").Checked = True
            Ctl(Of TextBox)(f, "txtPath").Text = Path.Combine(root, "bak")
            Click(f, "StartCopy_Click")
            Dim until As Date = Now.AddSeconds(10)
            Do Until File.Exists(Path.Combine(root, "bak", "c.EvnoVan")) Or Now > until
                Application.DoEvents()
            Loop
        End Using
        Assert.True(File.Exists(Path.Combine(root, "bak", "c.EvnoVan")), "the backup screen copied no template")
        ' A data backup into the data's own folder leaves the data file where it is.
        Using f As New EvnoVan.frmBackup With {.mType = EvnoVan.CopyClass.eType.eBackUp}
            f.Show()
            Ctl(Of RadioButton)(f, "rbnData").Checked = True
            Ctl(Of TextBox)(f, "txtPath").Text = root & "\ini"
            Click(f, "StartCopy_Click")
        End Using
        Assert.True(File.Exists(Path.Combine(root, "ini", "DATA.db")), "the backup deleted the data file")
    End Sub

End Class
