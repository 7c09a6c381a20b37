Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents sqlhost As System.Windows.Forms.TextBox
    Friend WithEvents sqluser As System.Windows.Forms.TextBox
    Friend WithEvents sqlpass As System.Windows.Forms.TextBox
    Friend WithEvents sqldata As System.Windows.Forms.TextBox
    Friend WithEvents sqlys As System.Windows.Forms.RadioButton
    Friend WithEvents sqlyw As System.Windows.Forms.RadioButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.sqldata = New System.Windows.Forms.TextBox
        Me.sqlpass = New System.Windows.Forms.TextBox
        Me.sqluser = New System.Windows.Forms.TextBox
        Me.sqlhost = New System.Windows.Forms.TextBox
        Me.sqlyw = New System.Windows.Forms.RadioButton
        Me.sqlys = New System.Windows.Forms.RadioButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.sqldata)
        Me.GroupBox1.Controls.Add(Me.sqlpass)
        Me.GroupBox1.Controls.Add(Me.sqluser)
        Me.GroupBox1.Controls.Add(Me.sqlhost)
        Me.GroupBox1.Controls.Add(Me.sqlyw)
        Me.GroupBox1.Controls.Add(Me.sqlys)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(344, 240)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "参数设置"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(232, 200)
        Me.Button3.Name = "Button3"
        Me.Button3.TabIndex = 13
        Me.Button3.Text = "关  于"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(136, 200)
        Me.Button2.Name = "Button2"
        Me.Button2.TabIndex = 12
        Me.Button2.Text = "退  出"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(40, 200)
        Me.Button1.Name = "Button1"
        Me.Button1.TabIndex = 11
        Me.Button1.Text = "清理日志"
        '
        'sqldata
        '
        Me.sqldata.Location = New System.Drawing.Point(104, 152)
        Me.sqldata.Name = "sqldata"
        Me.sqldata.Size = New System.Drawing.Size(208, 21)
        Me.sqldata.TabIndex = 10
        Me.sqldata.Text = ""
        '
        'sqlpass
        '
        Me.sqlpass.Location = New System.Drawing.Point(104, 120)
        Me.sqlpass.Name = "sqlpass"
        Me.sqlpass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.sqlpass.Size = New System.Drawing.Size(208, 21)
        Me.sqlpass.TabIndex = 9
        Me.sqlpass.Text = ""
        '
        'sqluser
        '
        Me.sqluser.Location = New System.Drawing.Point(104, 88)
        Me.sqluser.Name = "sqluser"
        Me.sqluser.Size = New System.Drawing.Size(208, 21)
        Me.sqluser.TabIndex = 8
        Me.sqluser.Text = "sa"
        '
        'sqlhost
        '
        Me.sqlhost.Location = New System.Drawing.Point(104, 56)
        Me.sqlhost.Name = "sqlhost"
        Me.sqlhost.Size = New System.Drawing.Size(208, 21)
        Me.sqlhost.TabIndex = 7
        Me.sqlhost.Text = "(local)"
        '
        'sqlyw
        '
        Me.sqlyw.Location = New System.Drawing.Point(192, 24)
        Me.sqlyw.Name = "sqlyw"
        Me.sqlyw.TabIndex = 6
        Me.sqlyw.Text = "Window 验证"
        '
        'sqlys
        '
        Me.sqlys.Checked = True
        Me.sqlys.Location = New System.Drawing.Point(104, 24)
        Me.sqlys.Name = "sqlys"
        Me.sqlys.Size = New System.Drawing.Size(80, 24)
        Me.sqlys.TabIndex = 5
        Me.sqlys.TabStop = True
        Me.sqlys.Text = "Sql 验证"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(16, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 23)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "验证方式"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(16, 120)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 23)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "密码"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 152)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 23)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "数据库名称"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 23)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "用户名"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "服务器地址"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(360, 254)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SQL2000日志清理工具 By ValtaLor.Com"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
