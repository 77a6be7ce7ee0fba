' Shows a contact's seven fields in text boxes and saves the entered values as a new person
' record. The constructor keeps the passed Contact in GV and the mode in AddMod. On load, add mode
' reloads the contact by its ID on a background worker before filling the boxes, while the other
' mode fills them straight from GV. The save button copies the boxes back into GV, refuses an
' empty or existing ID, then saves and closes with OK.
Imports CyteRo
Imports System.ComponentModel
Imports AddressBook
Imports DataAccess3
Namespace Registration
Friend Class RegistrationForm
    Dim GV As New Contact
    ''' <summary>
    ''' Chosen at load time: True reloads the contact from storage by ID, False shows the passed
    ''' object as it is.
    ''' </summary>
    Dim AddMod As Boolean
    ''' <summary>
    ''' 通讯录
    ''' </summary>
    Public Sub New(ByRef Tongxl As Contact, Optional ByVal AddMode As Boolean = False)
        InitializeComponent()
        GV = Tongxl
        AddMod = AddMode
    End Sub

    Private Sub RunLoad(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If AddMod Then
            ' The boxes are filled only in RunWorkerCompleted, after the lookup finishes off the
            ' UI thread.
            BackgroundWorker1.RunWorkerAsync()
        Else
            RetrunValue(GV)
        End If
    End Sub

    Private Sub RetrunValue(ByVal V As Contact)
        BsTextBox1.Text = V.ID
        BsTextBox2.Text = V.XingMing
        BsTextBox3.Text = V.DiZhi
        BsTextBox4.Text = V.DianHua
        BsTextBox5.Text = V.NianLing
        BsTextBox6.Text = V.TianJiaRiQi
        BsTextBox7.Text = V.BeiZhu
    End Sub

    Private Sub GetobjectValue()
        GV.ID = BsTextBox1.Text
        GV.XingMing = BsTextBox2.Text
        GV.DiZhi = BsTextBox3.Text
        GV.DianHua = BsTextBox4.Text
        GV.NianLing = BsTextBox5.Text
        GV.TianJiaRiQi = BsTextBox6.Text
        GV.BeiZhu = BsTextBox7.Text
    End Sub
    Private Sub RunClick(ByVal sender As Object, ByVal e As EventArgs) Handles BsButton1.Click
        ' Closing with No lets the caller tell this button apart from a successful save, which
        ' returns OK.
        DialogResult = Windows.Forms.DialogResult.No

    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' CInt throws on a non-numeric ID, and that error reaches e.Error in the completed
        ' handler.
        GV = PersonDataAccess.LoadPersonById(CInt(GV.ID))
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            Dim mb As New MsgBoxErr("系统提示", e.Error.Message)
            mb.ShowDialog()
        End If
        ' Runs even after an error, so the boxes then show whatever GV still holds.
        RetrunValue(GV)
    End Sub
    Private Sub RunButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles BsButton5.Click
        ' A whitespace-only ID counts as empty and leads to the message in the Else branch.
        Dim HasID As Boolean = BsTextBox1.Text.Trim <> ""
        If HasID Then
            GetobjectValue()
            Dim B As Boolean = PersonDataAccess.PersonExists(GV.ID)
            If B Then
                Dim mb As New MsgBoxErr("系统提示", Localization.ResourceStrings.qjg(32726))
                mb.ShowDialog()
                Exit Sub
            End If

            Dim R As Integer = CInt(PersonDataAccess.SavePersonRecordGetId(GV))
            ' Only a positive returned ID counts as success, and a zero or negative result keeps
            ' the dialog open with a message.
            Dim BOk As Boolean = R > 0
            If BOk Then
                GV.ID = R
                DialogResult = Windows.Forms.DialogResult.OK
            Else
                Dim tx As New MsgBoxErr("系统提示", Localization.ResourceStrings.qjg(28858))
                tx.ShowDialog()
            End If
        Else
            Dim tx As New MsgBoxErr("系统提示", Localization.ResourceStrings.qjg(8150))
            tx.ShowDialog()
        End If
    End Sub
End Class
End Namespace
