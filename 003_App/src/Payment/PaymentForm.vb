' Runs the purchase and activation flow for this machine. On load it shows the first non-empty
' registry name, and Timer1 then loads a localized page into WebBrowser1 and puts the value from
' the license service into Label1. BsButton1 records an order through Function1, fills the page
' and submits its form on BackgroundWorker2; when the worker finishes, Timer2 polls the page for a
' QR value and opens the QR dialog. BsButton2 looks up an activation code for each hardware entry
' and BsButton3 accepts one typed by the user; both store it in the INI file and the registry and
' then check it with VerifyStoredKey.
Imports CyteRo
Imports Localization
Imports System.Threading

Namespace Payment
Partial Class PaymentForm
    ''' <summary>
    ''' Holds the result of oxj, which is also shown in Label1; BsButton1 later parses that label
    ''' text as the payment amount.
    ''' </summary>
    Dim thiscookie As String = ""
    ''' <summary>
    ''' Set on the UI thread before BackgroundWorker2 starts, because the DoWork handler acts on
    ''' this element.
    ''' </summary>
    Dim html As HtmlElement
    ''' <summary>
    ''' Counts Timer2 ticks since the submission finished; DownloadSHWO resets it and 200 ends the
    ''' polling.
    ''' </summary>
    Dim errorcount As Long = 0
    ''' <summary>
    ''' The order number from Function1; it is written into the page and passed to the QR dialog.
    ''' </summary>
    Dim Dingdanhao As String = ""

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Fills TextBox1 using the same first-non-empty scan as GetHardwareCode; Timer1 starts first,
    ''' so the page still loads when Names has no usable entry.
    ''' </summary>
    Private Sub PaymentForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim i As Integer
        Timer1.Start()
        For i = 0 To Configuration.RegistryConfig.Names.Count - 1
            If Configuration.RegistryConfig.Names(i) <> "" Then
                TextBox1.Text = Configuration.RegistryConfig.Names(i)
                Exit Sub
            End If
        Next i
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Stopping at once makes this setup run a single time.
        Timer1.Stop()
        WebBrowser1.Document.Write(Resources.LocalizedResources.GetString204())
        thiscookie = bv.LicenseService.oxj(New Orders.OrderRecord(), New Orders.OrderRecord())
        ' Only a non-empty result enables BsButton1 here; on an empty result Label1 keeps its
        ' text.
        If thiscookie = "" Then
            Dim errBox As New MsgBoxErr(ResourceStrings.qjg(1880), ResourceStrings.qjg(44370))
            errBox.ShowDialog()
            Exit Sub
        End If
        BsButton1.Enabled = True
        Label1.Text = thiscookie
    End Sub

    ''' <summary>
    ''' Returns the new order number only if oxi reports success, otherwise an empty string, which
    ''' the caller treats as failure.
    ''' </summary>
    Private Function Function1(p1 As Decimal) As String
        Dim a As String
        Dim rnd As New Random()
        Dim bh As String
        Dim dd As Orders.OrderRecord
        Dim ok As Boolean

        ' The number is the current time in a resource pattern plus Random.Next(1000, 9999), whose
        ' upper bound is excluded, so the suffix runs from 1000 to 9998.
        bh = Format(Now, ResourceStrings.qjg(44392)) & rnd.Next(1000, 9999).ToString()
        dd = New Orders.OrderRecord()
        ' Format followed by CDate keeps only what the resource pattern writes out.
        dd.ChuangJianRiQi = CDate(Format(Now, ResourceStrings.qjg(1838)))
        dd.DingDanHao = bh
        dd.YingJianMa = GetHardwareCode()
        dd.ActivationCode = ""
        dd.ZhiFuXiangMu = ResourceStrings.qjg(44424)
        dd.PaymentAmount = p1.ToString()
        dd.ActualAmount = ""
        dd.ZhiFuZhuangTai = ResourceStrings.qjg(44436)
        dd.PaymentDate = CDate(Format(Now, ResourceStrings.qjg(1838)))
        dd.Remark = ""
        ok = bv.LicenseService.oxi(dd, dd)
        If ok Then
            a = bh
        Else
            a = ""
        End If
        Return a
    End Function

    ''' <summary>
    ''' Returns Nothing when Names is empty or every entry is empty.
    ''' </summary>
    Private Function GetHardwareCode() As String
        Dim code As String = Nothing
        Dim i As Integer
        For i = 0 To Configuration.RegistryConfig.Names.Count - 1
            If Configuration.RegistryConfig.Names(i) <> "" Then
                code = Configuration.RegistryConfig.Names(i)
                Exit For
            End If
        Next i
        Return code
    End Function

    Private Sub BsButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BsButton1.Click
        Dim je As Decimal
        If Configuration.RegistryConfig.VerifyStoredKey() Then
            Dim msg As New MsgBoxTS(ResourceStrings.qjg(3358), ResourceStrings.qjg(44446))
            msg.ShowDialog()
            Exit Sub
        End If

        ' The page is rewritten before the element lookups below so they find fresh elements.
        WebBrowser1.Document.Write(Resources.LocalizedResources.GetString204())
        ' Val reads the leading number of the label, for example "12.5" gives 12.5 and non-numeric
        ' text gives 0.
        je = CType(Val(Label1.Text), Decimal)
        Dingdanhao = Function1(je)
        If Dingdanhao.Trim() = "" Then
            Dim msg1 As New MsgBoxTS(ResourceStrings.qjg(3358), ResourceStrings.qjg(44462))
            msg1.ShowDialog()
            Exit Sub
        End If
        If je <= 0 Then
            Dim msg2 As New MsgBoxTS(ResourceStrings.qjg(3358), ResourceStrings.qjg(44462))
            msg2.ShowDialog()
            Exit Sub
        End If

        WebBrowser1.Document.GetElementById(ResourceStrings.qjg(44488)).InnerText = Dingdanhao.Trim()
        WebBrowser1.Document.GetElementById(ResourceStrings.qjg(44522)).InnerText = ResourceStrings.qjg(44546)
        WebBrowser1.Document.GetElementById(ResourceStrings.qjg(44566)).InnerText = je.ToString()
        WebBrowser1.Document.GetElementById(ResourceStrings.qjg(44594)).InnerText = ResourceStrings.qjg(44612)
        html = WebBrowser1.Document.Forms(ResourceStrings.qjg(44640))
        ' The IsBusy check stops a second submission while one is running; the button stays
        ' disabled until Timer2 or a message path enables it again.
        If Not BackgroundWorker2.IsBusy Then
            BsButton1.Enabled = False
            BackgroundWorker2.RunWorkerAsync()
        End If
    End Sub

    Private Sub DownloadFinishedHandler(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        ' Invokes the resource-named member on the captured form; on return, RunWorkerCompleted
        ' starts polling.
        html.InvokeMember(ResourceStrings.qjg(44664))
    End Sub

    Private Sub DownloadSHWO(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        Timer2.Start()
        errorcount = 0
    End Sub

    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        ' The count rises before the Try, so ticks that throw, for example while the element is
        ' not yet present, still count toward the limit.
        errorcount += 1
        Try
            Dim qrText As String = ""
            qrText = WebBrowser1.Document.GetElementById(ResourceStrings.qjg(44680)).GetAttribute(ResourceStrings.qjg(44700))
            If qrText IsNot Nothing Then
                If qrText <> "" Then
                    ' Disabling the timer first keeps further ticks from opening more dialogs
                    ' while the modal one is open.
                    Timer2.Enabled = False
                    Me.Focus()
                    Dim ff As New QrCodeGenerator.QrCodeForm(qrText, Dingdanhao)
                    ff.ShowDialog()
                    If Configuration.RegistryConfig.VerifyStoredKey() Then
                        Dim okBox As New MsgBoxOK(ResourceStrings.qjg(3462), ResourceStrings.qjg(44714))
                        okBox.ShowDialog()
                    End If
                    BsButton1.Enabled = True
                End If
            End If
        Catch ex As Exception
        End Try

        ' Polling gives up after 200 ticks, so the waiting time is 200 times Timer2's interval.
        If errorcount >= 200 Then
            Timer2.Stop()
            Dim msg As New MsgBoxTS(ResourceStrings.qjg(3358), ResourceStrings.qjg(44728))
            msg.ShowDialog()
            BsButton1.Enabled = True
        End If
    End Sub

    Private Sub PaymentForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stopping Timer2 keeps a pending tick from opening dialogs after the form closes.
        BackgroundWorker2.CancelAsync()
        Timer2.Stop()
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start(ResourceStrings.qjg(44750))
    End Sub

    ''' <summary>
    ''' Tries each non-empty hardware entry in turn and stops at the first activation code that
    ''' verifies; if none verifies, the error box below is shown.
    ''' </summary>
    Private Sub BsButton2_Click(sender As Object, e As EventArgs) Handles BsButton2.Click
        Dim ii As Integer
        If Configuration.RegistryConfig.VerifyStoredKey() Then
            Dim msg As New MsgBoxTS(ResourceStrings.qjg(3358), ResourceStrings.qjg(44446))
            msg.ShowDialog()
            Exit Sub
        End If

        Dim dd As New Orders.OrderRecord()
        For ii = 0 To Configuration.RegistryConfig.Names.Count - 1
            ' The sleep runs for every entry, empty ones included, so three entries pause the UI
            ' thread for 900 ms.
            Thread.Sleep(300)
            If Configuration.RegistryConfig.Names(ii) <> "" Then
                dd.YingJianMa = Configuration.RegistryConfig.Names(ii)
                ' The returned record replaces dd, so the next entry's hardware code is set on
                ' that object.
                dd = bv.LicenseService.oxl(dd, dd)
                If dd.ZhiFuZhuangTai = ResourceStrings.qjg(44062) And dd.ActivationCode <> "" Then
                    ' The code is written to the INI file and the registry before verification, so
                    ' a code that fails still stays stored and the loop moves on.
                    BSini.WriteINI(ResourceStrings.qjg(3222), ResourceStrings.qjg(41338), dd.ActivationCode)
                    Configuration.RegistryConfig.SaveValue(dd.ActivationCode)
                    If Configuration.RegistryConfig.VerifyStoredKey() Then
                        Dim okBox As New MsgBoxOK(ResourceStrings.qjg(3462), ResourceStrings.qjg(44870))
                        okBox.ShowDialog()
                        Exit Sub
                    End If
                End If
            End If
        Next ii

        Dim errBox As New MsgBoxErr(ResourceStrings.qjg(1880), ResourceStrings.qjg(44890))
        errBox.ShowDialog()
    End Sub

    Private Sub BsButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BsButton3.Click
        If Configuration.RegistryConfig.VerifyStoredKey() Then
            Dim msg As New MsgBoxTS(ResourceStrings.qjg(3358), ResourceStrings.qjg(44446))
            msg.ShowDialog()
            Exit Sub
        End If

        Dim spec As New Dialogs.DialogSpec()
        spec.DuiHuaKuangMingCheng = ResourceStrings.qjg(44910)
        Dim ff As New InputDialogs.InputDialog(spec)
        ' A cancelled dialog stores nothing; on OK the trimmed text is saved in both places and
        ' then verified.
        If ff.ShowDialog() = DialogResult.OK Then
            BSini.WriteINI(ResourceStrings.qjg(3222), ResourceStrings.qjg(41338), spec.FanHuiCanShu1.Trim())
            Configuration.RegistryConfig.SaveValue(spec.FanHuiCanShu1.Trim())
            If Configuration.RegistryConfig.VerifyStoredKey() Then
                Dim okBox As New MsgBoxOK(ResourceStrings.qjg(3462), ResourceStrings.qjg(44922))
                okBox.ShowDialog()
            Else
                Dim errBox As New MsgBoxErr(ResourceStrings.qjg(1880), ResourceStrings.qjg(44936))
                errBox.ShowDialog()
            End If
        End If
    End Sub

End Class
End Namespace
