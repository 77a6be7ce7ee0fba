' Shows a QR code built from the first constructor argument, then polls an order lookup keyed by
' the second argument on each timer tick. Polling continues until the returned record has a status
' matching a resource string and a non-empty activation code. That code is then written to an INI
' entry and passed to RegistryConfig, and the form closes. Load draws the image and starts the
' timer; closing stops it.
Imports ZXing
Imports System.Drawing.Imaging

Namespace QrCodeGenerator
Friend Class QrCodeForm

    Sub New(ByVal ShangPinMinCheng As String, ByVal JinE As String)
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        DaiFuFeiYongO = ShangPinMinCheng
        JinEO = JinE
    End Sub

    Dim DaiFuFeiYongO As String = ""
    Dim JinEO As String = ""
    ''' <summary>
    ''' Encodes ddy with ZXing at the requested pixel size, defaulting to 200 by 200, and hands the
    ''' resulting matrix to MatrixToBitmap.
    ''' </summary>
    Private Function CreateTwoDimensionBarcode(ByVal ddy As String, Optional ByVal ewidth As Integer = 200, Optional ByVal eheight As Integer = 200) As Bitmap
        Dim writer As New MultiFormatWriter()
        Dim matrix As Common.BitMatrix = writer.encode(ddy, BarcodeFormat.QR_CODE, ewidth, eheight)
        Dim bmap As Bitmap = MatrixToBitmap(matrix)
        Return bmap
    End Function
    ''' <summary>
    ''' Takes Object and casts it to BitMatrix on each access. Each set cell gets one resource color
    ''' and each clear cell the other.
    ''' </summary>
    Public Shared Function MatrixToBitmap(ByVal matrix As Object) As Bitmap
        Dim width As Integer = DirectCast(matrix, Common.BitMatrix).Width
        Dim height As Integer = DirectCast(matrix, Common.BitMatrix).Height
        Dim bmap As New Bitmap(width, height, PixelFormat.Format32bppArgb)
        For i As Integer = 0 To width - 1 Step 1
            For j As Integer = 0 To height - 1 Step 1
                If DirectCast(matrix, Common.BitMatrix)(i, j) Then
                    bmap.SetPixel(i, j, ColorTranslator.FromHtml(Localization.ResourceStrings.qjg(44038)))
                Else
                    bmap.SetPixel(i, j, ColorTranslator.FromHtml(Localization.ResourceStrings.qjg(44014)))
                End If
            Next
        Next
        Return bmap
    End Function

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim xud As Orders.OrderRecord
        xud = New Orders.OrderRecord

        xud.DingDanHao = JinEO
        ' The returned record replaces xud and is read by the checks below.
        xud = bv.LicenseService.oxk(xud, xud)
        If xud.ZhiFuZhuangTai = Localization.ResourceStrings.qjg(44062) And xud.ActivationCode <> "" Then
            ' Stopping first keeps later ticks from saving the code again.
            Timer1.Stop()
            CyteRo.BSini.WriteINI(Localization.ResourceStrings.qjg(3222), Localization.ResourceStrings.qjg(41338), xud.ActivationCode)
            Configuration.RegistryConfig.SaveValue(xud.ActivationCode)
            Me.Close()
        End If
    End Sub

    Private Sub FormLoadiot(sender As Object, e As EventArgs) Handles Me.Load
        txtImg.Image = CreateTwoDimensionBarcode(DaiFuFeiYongO, txtImg.Width, txtImg.Height)
        Timer1.Start()
    End Sub

    Private Sub QrCodeForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Ensures no tick fires after the form starts closing.
        Timer1.Stop()
    End Sub
End Class
End Namespace
