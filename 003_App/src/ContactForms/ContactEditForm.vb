' Lets the user view one contact's fields in a dialog and save them. The constructor keeps the
' given contact and a delay flag. On load, the fields are filled straight from that contact, or,
' when delayed, after a background worker reloads it by ID from the data layer. Saving copies the
' text boxes back into the contact, checks that its ID exists, updates the record and closes with
' OK. Cancelling closes with No.
Imports Localization
Imports AddressBook
Imports DataAccess3
Imports CyteRo

Namespace ContactForms
Partial Class ContactEditForm
    Private currentContact As Contact = New Contact
    ''' <summary>
    ''' When True, the contact passed in is used only for its ID, and its full data is fetched off
    ''' the UI thread.
    ''' </summary>
    Private isDelayLoad As Boolean

    Public Sub New(ByRef source As Contact, Optional ByVal delayLoad As Boolean = False)
        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.currentContact = source
        Me.isDelayLoad = delayLoad
    End Sub

    Private Sub ContactEditForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim delayed = isDelayLoad
        If (Not delayed) Then
            Me.FillTextBoxes(Me.currentContact)
        Else
            ' The text boxes stay unfilled until RunWorkerCompleted runs.
            Me.BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    Private Sub BsButton1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BsButton1.Click
        ' Setting DialogResult closes a form that was shown modally.
        Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Runs on a worker thread, so it touches no controls; an ID that CInt cannot convert
        ' throws here and arrives as e.Error.
        Me.currentContact = PersonDataAccess.LoadPersonById(CInt(Me.currentContact.ID))
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        If (e.Error IsNot Nothing) Then
            Dim loadFailedMsg As New MsgBoxErr(ResourceStrings.qjg(1880), e.Error.Message)
            loadFailedMsg.ShowDialog()
            ' On failure the boxes are not filled, and currentContact keeps the contact passed in.
            Return
        End If
        Me.FillTextBoxes(Me.currentContact)
    End Sub

#Region "赋值"
    Private Sub FillTextBoxes(ByVal _new As Contact)
        Me.BsTextBox1.Text = _new.ID
        Me.BsTextBox2.Text = _new.XingMing
        Me.BsTextBox3.Text = _new.DiZhi
        Me.BsTextBox4.Text = _new.DianHua
        Me.BsTextBox5.Text = _new.NianLing
        Me.BsTextBox6.Text = _new.TianJiaRiQi
        Me.BsTextBox7.Text = _new.BeiZhu
    End Sub
    Private Sub ReadTextBoxes()
        currentContact.ID = Me.BsTextBox1.Text
        currentContact.XingMing = Me.BsTextBox2.Text
        currentContact.DiZhi = Me.BsTextBox3.Text
        currentContact.DianHua = Me.BsTextBox4.Text
        currentContact.NianLing = Me.BsTextBox5.Text
        currentContact.TianJiaRiQi = Me.BsTextBox6.Text
        currentContact.BeiZhu = Me.BsTextBox7.Text
    End Sub
#End Region

#Region "点击事件"
    Private Sub BsButton5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BsButton5.Click
        If (Me.BsTextBox1.Text.Trim() <> "") Then
            ' The contact is overwritten from the boxes before the existence check, so it holds
            ' the edited text even when the save is rejected.
            ReadTextBoxes()
            If (Not PersonDataAccess.PersonExists(currentContact.ID)) Then
                Dim notFoundMsg As New MsgBoxErr(ResourceStrings.qjg(1880), ResourceStrings.qjg(1888))
                notFoundMsg.ShowDialog()
                Return
            End If
            ' The ID text is converted with CInt to select the row; a False result keeps the
            ' dialog open.
            If (PersonDataAccess.UpdatePersonRecord(currentContact, CInt(currentContact.ID))) Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                Dim updateFailedMsg As New MsgBoxErr(ResourceStrings.qjg(1880), ResourceStrings.qjg(1914))
                updateFailedMsg.ShowDialog()
            End If
        Else
            Dim emptyIdMsg As New MsgBoxErr(ResourceStrings.qjg(1880), ResourceStrings.qjg(8150))
            emptyIdMsg.ShowDialog()
        End If
    End Sub
#End Region
End Class
End Namespace
