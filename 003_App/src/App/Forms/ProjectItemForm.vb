' Shows a dialog for editing a project record's name and remark. When not in update mode, the
' passed record is displayed at once. In update mode, the inputs and the save button stay disabled
' while a background worker reloads the record by its id, and they are re-enabled afterwards.
' Saving copies the text boxes into the record and rejects a blank name, a missing id, or a
' changed name that is already taken. It then applies the record and closes with OK on success.
Namespace App.Forms
Partial Friend Class ProjectItemForm
    Dim m_Shebei As New App.Models.ProjectRecord
    Dim m_Update As Boolean
    Dim m_ShebeiQuanXian As String

    Sub New(ByRef p_Shebei As App.Models.ProjectRecord, Optional ByVal p_Update As Boolean = False)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        m_Shebei = p_Shebei
        m_Update = p_Update
        ' The original name is kept so that the duplicate-name check runs only when the user
        ' changes the name.
        m_ShebeiQuanXian = p_Shebei.XiangMuMingCheng

    End Sub


    Private Sub ProjectItemForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Not m_Update Then
            ShowItem(m_Shebei)
        Else
            ' These stay disabled until the load completes, so nothing can be edited or saved
            ' while the record is still loading.
            BsTextBox2.Enabled = False
            BsTextBox3.Enabled = False
            BsButton5.Enabled = False
            BackgroundWorker1.RunWorkerAsync(CInt(m_Shebei.ProjectId))
        End If

    End Sub

    Private Sub ShowItem(ByVal r As App.Models.ProjectRecord)
        BsTextBox2.Text = r.XiangMuMingCheng
        BsTextBox3.Text = r.Remark
    End Sub

    Private Sub ReadItem()
        m_Shebei.XiangMuMingCheng = BsTextBox2.Text
        m_Shebei.Remark = BsTextBox3.Text
    End Sub

    Private Sub BsButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BsButton1.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub


    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        '加载项目信息
        e.Result = App.Data.ProjectRepository.GetProjectById(CInt(e.Argument))

    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            Dim a As New CyteRo.MsgBoxErr("出错提示", e.Error.Message)
            a.ShowDialog()
            ' Setting DialogResult on a modal form closes it, so a failed load ends the dialog.
            Me.DialogResult = Windows.Forms.DialogResult.No
            Exit Sub
        End If
        ' From here on, the loaded object replaces the one passed to the constructor, so later
        ' edits are written to it.
        m_Shebei = CType(e.Result, App.Models.ProjectRecord)
        ShowItem(m_Shebei)
        BsTextBox2.Enabled = True
        BsTextBox3.Enabled = True
        BsButton5.Enabled = True
    End Sub

    Private Sub BsButton5_Click(sender As Object, e As EventArgs) Handles BsButton5.Click
        If BsTextBox2.Text.Trim() = "" Then
            Dim a As CyteRo.MsgBoxErr = New CyteRo.MsgBoxErr("出错提示", "收支类别名称不能为空。")
            a.ShowDialog()
            Exit Sub
        End If

        ReadItem()

        ' This runs after ReadItem, so the record already holds the typed values; only its id,
        ' which this form never edits, is checked.
        If Not App.Data.ProjectRepository.ProjectExists(m_Shebei.ProjectId) Then
            Dim a As New CyteRo.MsgBoxErr("出错提示", Localization.ResourceStrings.qjg(1888))
            a.ShowDialog()
            Exit Sub
        End If
        '修改的时候名字冲突
        If m_ShebeiQuanXian <> m_Shebei.XiangMuMingCheng Then
            If App.Data.ProjectRepository.ProjectNameExists(m_Shebei.XiangMuMingCheng) Then
                Dim a As New CyteRo.MsgBoxErr("出错提示", "该类别名称已经存在，不能重复。")
                a.ShowDialog()
                Exit Sub
            End If
        End If

        ' OK is returned only when ApplyProjectFilter reports success; otherwise the dialog stays
        ' open after the error message.
        If App.Data.ProjectRepository.ApplyProjectFilter(m_Shebei, CInt(m_Shebei.ProjectId)) Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Dim a As New CyteRo.MsgBoxErr("出错提示", Localization.ResourceStrings.qjg(1914))
            a.ShowDialog()
        End If

    End Sub
End Class
End Namespace
