Imports CommonClass
Imports EvnoVan

<Collection("DataSet")>
Public Class StartTests

    Private Shared Function SeededDataCopy() As String
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until d Is Nothing OrElse File.Exists(Path.Combine(d.FullName, "ini", "DATA.db"))
            d = d.Parent
        Loop
        Dim copy As String = Path.Combine(Path.GetTempPath(), "evnovan_" & Guid.NewGuid().ToString("N") & ".db")
        File.Copy(Path.Combine(d.FullName, "ini", "DATA.db"), copy)
        Return copy
    End Function

    ' The login looks the user up by name and encoded password: the seeded manager (empty
    ' password) gets in, a wrong password finds no user.
    <Fact>
    Public Sub SeededManagerLogsInAndAWrongPasswordIsRefused()
        Assert.True(ModCommon.OpenConnections(SeededDataCopy(), ModCommon.ConnType.DATA))
        Dim key As String = mdlBase64.SelectEncryptKey(Fun.PwdStr)
        Dim name As String = Fun.Nes(ModCommon.SelectRecord("select UserName from S_Users where IsManager<>0").Tables(0).Rows(0)(0))
        Dim login = Function(pwd As String) ModCommon.SelectRecord("select * from S_Users u left join S_CNCashierManager c on u.ID=c.FAcctID where UserName='" & ModCommon.CheckSQL(name) & "' and  iif(isnull(UserPwd),'',UserPwd)='" & mdlBase64.Encode(pwd, key) & "'").Tables(0).Rows.Count
        Assert.Equal(1, login(""))
        Assert.Equal(0, login("wrong"))
        Assert.Equal("新密码", mdlBase64.Decode(mdlBase64.Encode("新密码", key), key))
    End Sub

    ' A right is held when its stored flag is set (Jet True is -1); an unset or NULL flag denies it.
    <Fact>
    Public Sub RightsFollowTheUsersFlags()
        Fun.mIsManager = CInt(Fun.vNes(0)) : Fun.mNewNote = CInt(Fun.vNes(-1)) : Fun.mCanPrint = CInt(Fun.vNes(DBNull.Value))
        Assert.False(Fun.Managers())
        Assert.True(Fun.cNewNote())
        Assert.False(Fun.cCanPrint())
        Fun.mIsManager = -1
        Assert.True(Fun.Managers())
    End Sub

    <Fact>
    Public Sub NullSafeConversionsOfDBNull()
        Assert.Equal("", Fun.Nes(DBNull.Value))
        Assert.Equal(0.0, Fun.vNes(DBNull.Value))
        Assert.True(Fun.bNes(DBNull.Value))
        Assert.False(Fun.bNes(1))
        Assert.Equal(0, Fun.iNes(True))
        Assert.Equal(1, Fun.sNes(True))
    End Sub

    ' The main window's menu commands go by the clicked item's Name. A maximized home screen
    ' shows a menu merged from clones of the items: a clone's click must still carry the Name.
    <Fact>
    Public Sub MergedMenuItemCarriesItsCommandName()
        Dim items As New MenuItemArray
        Dim clicked As Object = Nothing
        AddHandler items.Click, Sub(s, e) clicked = s
        items.Add("Logs", "上机日志(&L)")
        items("Logs").CloneMenu().PerformClick()
        Assert.Equal("Logs", CType(clicked, RichMenuItem).Name)
    End Sub

    ' The bill-printing screen lists the enabled templates (a new link is enabled, the
    ' enable-templates dialog stores "0" to disable); a user given his own templates
    ' (S_UserNote) sees only those.
    <Fact>
    Public Sub TemplateListHoldsEnabledAndAssignedTemplates()
        Assert.True(ModCommon.OpenConnections(SeededDataCopy(), ModCommon.ConnType.DATA))
        ModCommon.ExecuteQuerys("insert into S_NoteLink(FGuid,FCaption,FType,FOrderID,FImage) values ('a','A',-1,0,1),('b','B',-1,1,1),('c','C',-1,2,1)")
        ModCommon.ExecuteQuerys("update S_NoteLink set FState='0' where FGuid='b'")
        Fun.mUserID = 7
        Dim guids = Function()
                        Dim l As New List(Of String)
                        For Each r As DataRow In Fun.dsLinkIni().Tables(0).Rows
                            l.Add(Fun.Nes(r("FGuid")))
                        Next
                        Return String.Join(",", l)
                    End Function
        Assert.Equal("a,c", guids())
        ModCommon.ExecuteQuerys("insert into S_UserNote(UserID,NoteID) values (7,'c')")
        Assert.Equal("c", guids())
    End Sub

    <Fact>
    Public Sub CentimetresAndPixelsAt96Dpi()
        Assert.Equal(96.0, Fun.CM_Pixel(2.54, 96), 6)
        Assert.Equal(2.54, Fun.Pixel_CM(96, 96))
        Assert.Equal(21.0, Fun.Pixel_CM(Fun.CM_Pixel(21.0, 96), 96))
    End Sub

End Class
