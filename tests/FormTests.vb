<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class FormTests
    Private Shared ReadOnly DataDir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName

    Shared Sub New()
        Dim server As New Threading.Thread(Sub() SqlServer.SqlServer.Main({DataDir, "sa", "secret"})) With {.IsBackground = True}
        server.Start()
        Threading.Thread.Sleep(1000)
    End Sub

    Private Shared Function MakeDatabase(ByVal name As String) As String()
        Dim files = {Path.Combine(DataDir, name & ".mdf"), Path.Combine(DataDir, name & "_log.ldf")}
        File.WriteAllBytes(files(0), {1, 2, 3, 0, 0, 0})
        File.WriteAllBytes(files(1), {9, 9, 9, 9})
        Return files
    End Function

    ' The log is empty and the data file has lost its zero tail.
    Private Shared Sub AssertCleaned(ByVal files As String())
        Assert.Equal({CByte(1), CByte(2), CByte(3)}, File.ReadAllBytes(files(0)))
        Assert.Empty(File.ReadAllBytes(files(1)))
    End Sub

    ' Clicks 清理日志 and returns the text of the message box it shows.
    Private Shared Function CleanLog(ByVal frm As RenmeTia.Form1, ByVal database As String) As String
        Dim text As String = Nothing
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each box As Form In Application.OpenForms
                                       Dim field = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                       If field IsNot Nothing Then
                                           text = field.GetValue(box)
                                           timer.Stop()
                                           box.Close()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        frm.sqldata.Text = database
        frm.Button1.PerformClick()
        frm.Dispose()
        Return text
    End Function

    Private Shared Function ShownForm() As RenmeTia.Form1
        Dim frm As New RenmeTia.Form1()
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    <Fact> Public Sub SignInChoiceTogglesUserAndPassword()
        Dim frm = ShownForm()
        frm.sqlyw.PerformClick()
        Assert.False(frm.sqluser.Enabled Or frm.sqlpass.Enabled)
        frm.sqlys.PerformClick()
        Assert.True(frm.sqluser.Enabled And frm.sqlpass.Enabled)
        frm.Dispose()
    End Sub

    <Fact> Public Sub ExitClosesWindow()
        Dim frm = ShownForm()
        frm.Button2.PerformClick()
        Assert.True(frm.IsDisposed)
    End Sub

    <Fact> Public Sub AboutShowsVersionAndOkCloses()
        Dim frm = ShownForm()
        frm.Button3.PerformClick()
        Application.DoEvents()
        Dim about = Application.OpenForms.OfType(Of RenmeTia.AboutForm)().Single()
        Dim version = GetType(RenmeTia.Form1).Assembly.GetName().Version.ToString()
        Assert.Contains(version, about.Label2.Text)
        about.Button1.PerformClick()
        Assert.True(about.IsDisposed)
        frm.Dispose()
    End Sub

    <Fact> Public Sub CleanLogWithSqlSignIn()
        Dim files = MakeDatabase("shop]1")
        Dim frm = ShownForm()
        frm.sqlpass.Text = "secret"
        Assert.Equal("成功!日志清除完毕!", CleanLog(frm, "shop]1"))
        AssertCleaned(files)
    End Sub

    <Fact> Public Sub CleanLogWithWindowsSignIn()
        Dim files = MakeDatabase("win")
        Dim frm = ShownForm()
        frm.sqlyw.PerformClick()
        Assert.Equal("成功!日志清除完毕!", CleanLog(frm, "win"))
        AssertCleaned(files)
    End Sub

    <Fact> Public Sub CleanLogFailuresLeaveFilesAsTheyWere()
        Dim files = MakeDatabase("kept")
        Dim frm = ShownForm()
        frm.sqlpass.Text = "wrong"
        Assert.StartsWith("数据库清理日志失败", CleanLog(frm, "kept"))
        frm = ShownForm()
        frm.sqlpass.Text = "secret"
        Assert.StartsWith("数据库清理日志失败", CleanLog(frm, "missing"))
        Assert.Equal(6, File.ReadAllBytes(files(0)).Length)
        Assert.Equal(4, File.ReadAllBytes(files(1)).Length)
    End Sub
End Class
