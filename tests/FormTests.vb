<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class FormTests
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
End Class
