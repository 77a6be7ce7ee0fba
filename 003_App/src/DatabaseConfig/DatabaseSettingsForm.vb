' Edits three settings kept in the executable's appSettings section: the database path, the run
' mode and the password. The form loads them on open and writes them back on the save button. The
' password is stored encrypted with BSEncrypt under a fixed key, and decrypted with that same key
' on load. The test button builds a SQLite connection from the current text boxes and opens it,
' then reports success or the exception message.
Imports CyteRo

Namespace DatabaseConfig
Partial Class DatabaseSettingsForm

    Public Sub New()
        ' 此调用是设计器所必需的。
        InitializeComponent()
    End Sub

    Private Sub DatabaseSettingsForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        txtServer.Text = ReadSetting("服务器")
        ' A missing run-mode key reads as an empty string, so the box is checked only when the
        ' stored value is exactly the standalone value.
        If ReadSetting("<RUN_MODE_KEY>") = "<STANDALONE_MODE>" Then
            BsCheckBox1.Checked = True
        Else
            BsCheckBox1.Checked = False
        End If
        txtPassword.Text = BSEncrypt.Decrypt(ReadSetting("密码"), "<ENCRYPTION_KEY>")
    End Sub


    ''' <summary>
    ''' 写入配置
    ''' </summary>
    ''' <param name="key">参数名称</param>
    ''' <param name="value">参数值</param>
    Shared Sub SaveSettings(key As Object, value As Object)
        '写入配置文件
        Dim xmlDoc = System.Configuration.ConfigurationManager.OpenExeConfiguration(System.Windows.Forms.Application.ExecutablePath)
        Dim exists As Boolean = False
        For Each k As String In xmlDoc.AppSettings.Settings.AllKeys
            If k = CStr(key) Then
                exists = True
            End If
        Next
        ' Removing the old entry first makes the new value replace the stored one rather than sit
        ' alongside it.
        If exists Then
            xmlDoc.AppSettings.Settings.Remove(key) '删除要改值得节点   
        End If
        xmlDoc.AppSettings.Settings.Add(key, value)
        xmlDoc.Save(System.Configuration.ConfigurationSaveMode.Modified) '保存修改的Config文件   

        ' ReadSetting reopens the file on every call, so this refresh matters only to code that
        ' reads ConfigurationManager.AppSettings directly.
        System.Configuration.ConfigurationManager.RefreshSection("appSettings")
    End Sub

    Shared Function ReadSetting(key As Object) As String
        Dim value As String
        '读取配置文件
        Dim xmlDoc = System.Configuration.ConfigurationManager.OpenExeConfiguration(System.Windows.Forms.Application.ExecutablePath)
        For Each k As String In xmlDoc.AppSettings.Settings.AllKeys
            If k = CStr(key) Then
                value = xmlDoc.AppSettings.Settings(key).Value.ToString
                Return value
            End If
        Next
        ' A key that is not found yields an empty string, never Nothing.
        value = ""
        Return value


    End Function

    Private Sub BsButton1_Click(sender As Object, e As EventArgs) Handles BsButton1.Click
        SaveSettings("服务器", txtServer.Text.Trim)

        If BsCheckBox1.Checked Then
            SaveSettings("<RUN_MODE_KEY>", "<STANDALONE_MODE>")
        Else
            SaveSettings("<RUN_MODE_KEY>", "<NETWORK_MODE>")
        End If

        ' Load decrypts with the same key, so the two key strings must stay identical.
        SaveSettings("密码", (BSEncrypt.Encrypt(txtPassword.Text.Trim, "<ENCRYPTION_KEY>")))

    End Sub

    Private Sub btnTest_Click(sender As Object, e As EventArgs) Handles btnTest.Click
        Try
            ' The Finally block re-enables the button after both the success and the failure
            ' message.
            Me.btnTest.Enabled = False
            进行建表()

            Dim dlg As New MsgBoxOK("创建成功，创建过程没有遇到任何错误！", "消息内容")

            dlg.ShowDialog()
        Catch ex As Exception

            MessageBox.Show(ex.Message, "创建失败：", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        Finally
            Me.btnTest.Enabled = True

        End Try


    End Sub

    Private Sub BsButton2_Click(sender As Object, e As EventArgs) Handles BsButton2.Click
        Dim openfile As New System.Windows.Forms.OpenFileDialog
        openfile.Filter = "数据库(*.db)|*.db"
        openfile.FilterIndex = 2
        openfile.RestoreDirectory = True
        If openfile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtServer.Text = openfile.FileName
        Else
            Exit Sub
        End If
    End Sub

    Public Function BuildConnectionString() As String
        Dim filePath As String = txtServer.Text.Trim
        ' For example, with the box checked and the text "data\a.db", the path becomes
        ' StartupPath\data\a.db. A rooted path is used unchanged.
        If BsCheckBox1.Checked AndAlso Not System.IO.Path.IsPathRooted(filePath) Then
            ' In standalone mode a relative stored path is treated as relative to the program folder.
            filePath = Application.StartupPath & IO.Path.DirectorySeparatorChar & filePath
        End If
        Dim result As String = "Data Source=" & filePath & ";"
        Return result
    End Function

    Private Sub 进行建表()

        Dim kt1 As New SQLite.SQLiteConnection(BuildConnectionString())

        ' The password is set before any Open, so every open in 进行建表 uses it.
        If txtPassword.Text.Trim <> "" Then
            kt1.SetPassword(txtPassword.Text.Trim) '进行数据库加密
        End If

        Try
            If kt1.State = ConnectionState.Open Then kt1.Close()

            Try
                ' A failure on this first open is replaced by a fixed message. btnTest_Click shows
                ' that message through the outer rethrow.
                kt1.Open()
            Catch ex As Exception
                Throw New Exception("无法创建用户数据表，不能正常使用记一笔")
            Finally
                kt1.Close()
            End Try

            kt1.Open()
        Catch ex As Exception
            Throw ex

        Finally
            kt1.Close()
        End Try

    End Sub
End Class
End Namespace
