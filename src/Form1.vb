' Connects to a SQL Server instance and clears one database's transaction log by running BACKUP
' LOG WITH NO_LOG, then DBCC SHRINKDATABASE. The two radio buttons choose SQL login or Windows
' integrated authentication. The run button builds the connection string from the host box and
' shows the outcome in a message box. Other buttons close the form or open the about window.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    <STAThread()> Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New Form1)
    End Sub

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' Integrated authentication needs no user name or password, so their boxes are disabled.
    ''' </summary>
    Private Sub sqlyw_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sqlyw.CheckedChanged
        Me.sqluser.Enabled = False
        Me.sqlpass.Enabled = False
    End Sub

    Private Sub sqlys_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sqlys.CheckedChanged
        Me.sqluser.Enabled = True
        Me.sqlpass.Enabled = True
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dispose()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim aboutfrm As New RenmeTia.AboutForm()
        aboutfrm.Show()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim connectstring As String = String.Empty
        ' With sqlys checked the connection uses a SQL login; otherwise it uses SSPI with the
        ' current Windows account.
        If sqlys.Checked = True Then
            connectstring = String.Format("Server={0};User id={1};Pwd={2};", sqlhost.Text, sqluser.Text, sqlpass.Text)
        Else
            connectstring = String.Format("Persist Security Info=False;Integrated Security=SSPI;server={0}", sqlhost.Text)
        End If
        Dim myconn As New System.Data.SqlClient.SqlConnection(connectstring)
        Dim mycomm As New System.Data.SqlClient.SqlCommand()
        mycomm.Connection = myconn
        mycomm.CommandType = CommandType.Text
        ' CommandTimeout counts seconds, so 90000 allows a shrink to run for about 25 hours.
        mycomm.CommandTimeout = 90000
        ' Doubling ] keeps the name inside its brackets: a]b becomes [a]]b].
        Dim dbname As String = sqldata.Text.Replace("]", "]]")
        mycomm.CommandText = "BACKUP LOG [" & dbname & "] WITH NO_LOG;DBCC SHRINKDATABASE ([" & dbname & "],0);"
        Try
            mycomm.Connection.Open()
            mycomm.ExecuteNonQuery()
            mycomm.Connection.Close()
            MessageBox.Show("成功!日志清除完毕!")
        Catch e1 As Exception
            MessageBox.Show("数据库清理日志失败,错误信息:" & e1.Message)
        End Try
        myconn.Dispose()
        mycomm.Dispose()
    End Sub
End Class
