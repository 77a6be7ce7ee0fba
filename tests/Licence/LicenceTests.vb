Imports Org.BouncyCastle.Crypto.Encodings
Imports Org.BouncyCastle.Crypto.Engines
Imports Org.BouncyCastle.Crypto.Generators
Imports Org.BouncyCastle.Crypto.Parameters
Imports Org.BouncyCastle.Security
Imports Org.BouncyCastle.X509
Imports ZXing

Public Class LicenceTests
    <Fact>
    Public Sub QrCodeForm_DrawsACodeThatDecodesToItsText()
        ' The first argument is the text that gets encoded, which is checked at the end; the
        ' second is the order number.
        Using form As New QrCodeGenerator.QrCodeForm("order 20261215-1234 price 0.01", "20261215-1234")
            form.Show()
            ' The bitmap is taken while the form is shown, because the code has been drawn into
            ' txtImg by then.
            Dim drawn As Bitmap = CType(form.txtImg.Image, Bitmap)
            form.Close()
            ' The two colours come from the string table; whatever they are, the dark one marks the modules.
            Dim dark As Color = ColorTranslator.FromHtml(Localization.ResourceStrings.qjg(44038))
            ' The decoder is given a black-on-white copy: every pixel equal to the dark colour
            ' becomes black and all others white, so the light colour never matters.
            Dim plain As New Bitmap(drawn.Width, drawn.Height)
            For x As Integer = 0 To drawn.Width - 1
                For y As Integer = 0 To drawn.Height - 1
                    plain.SetPixel(x, y, If(drawn.GetPixel(x, y).ToArgb() = dark.ToArgb(), Color.Black, Color.White))
                Next
            Next
            ' Decode returns Nothing when no code is found, and reading Text would then fail the
            ' test.
            Dim result As Result = New BarcodeReader().Decode(plain)
            Assert.Equal("order 20261215-1234 price 0.01", result.Text)
        End Using
    End Sub

    <Fact>
    Public Sub InputDialog_RefusesEmptyInputAndHandsBackATrimmedOne()
        ' DialogSpec's constructor parses dates with a hidden format (string 1838) that the placeholder
        ' table lacks, so the test takes an instance without running it.
        Dim spec = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(Dialogs.DialogSpec)), Dialogs.DialogSpec)
        spec.DuiHuaKuangMingCheng = "title"
        spec.ShuRuCanShu1 = ""
        Using dialog As New InputDialogs.InputDialog(spec)
            dialog.Show()
            ' The caption comes from the spec's DuiHuaKuangMingCheng.
            Assert.Equal("title", dialog.Text)
            Dim shown As String = Nothing
            ' The timer ticks on the UI thread every 50 ms; it records the message box's Label2
            ' text and closes the box, so that PerformClick can return.
            Using closer As New Timer() With {.Interval = 50}
                AddHandler closer.Tick, Sub()
                                            For Each f As Form In Application.OpenForms
                                                If TypeOf f Is CyteRo.MsgBoxTS Then
                                                    shown = f.Controls.Find("Label2", True)(0).Text
                                                    f.Close()
                                                    Exit For
                                                End If
                                            Next
                                        End Sub
                closer.Start()
                ' Whitespace alone counts as empty, because the input is trimmed before it is
                ' checked.
                dialog.BsTextBox1.Text = "   "
                dialog.BsButton1.PerformClick()
            End Using
            Assert.Equal(Localization.ResourceStrings.qjg(44984), shown)
            ' A refused input leaves DialogResult at None, so the dialog stays open, and
            ' FanHuiCanShu1 is left unset.
            Assert.Equal(DialogResult.None, dialog.DialogResult)
            Assert.Null(spec.FanHuiCanShu1)

            ' Leading and trailing spaces are stripped: "  CODE-123 " becomes "CODE-123".
            dialog.BsTextBox1.Text = "  CODE-123 "
            dialog.BsButton1.PerformClick()
            Assert.Equal("CODE-123", spec.FanHuiCanShu1)
            Assert.Equal(DialogResult.OK, dialog.DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub RSAForJava_DecryptByPublicKeyRecoversWhatThePrivateKeyEncrypted()
        Dim generator As New RsaKeyPairGenerator()
        ' With a 1024-bit key, PKCS#1 encryption takes at most 127 - 10 = 117 input bytes per
        ' block and gives 128 bytes out.
        generator.Init(New Org.BouncyCastle.Crypto.KeyGenerationParameters(New SecureRandom(), 1024))
        Dim pair = generator.GenerateKeyPair()
        ' The public key is handed over as Base64 of its DER SubjectPublicKeyInfo encoding.
        Dim publicKey As String = Convert.ToBase64String(SubjectPublicKeyInfoFactory.CreateSubjectPublicKeyInfo(pair.Public).GetEncoded())
        ' Longer than one block, encrypted block by block with the private key, as the vendor's side does.
        Dim plain As String = New String("a"c, 100) & "0123456789abcdef0123456789abcdef"
        Dim cipher As New Pkcs1Encoding(New RsaEngine())
        cipher.Init(True, pair.Private)
        Dim input As Byte() = Text.Encoding.UTF8.GetBytes(plain)
        Dim output As New IO.MemoryStream()
        ' The 132-byte text splits into blocks of 117 and 15 bytes, and Math.Min trims the last
        ' one; the ciphertext is 2 × 128 = 256 bytes.
        For offset As Integer = 0 To input.Length - 1 Step cipher.GetInputBlockSize()
            Dim block As Byte() = cipher.ProcessBlock(input, offset, Math.Min(cipher.GetInputBlockSize(), input.Length - offset))
            output.Write(block, 0, block.Length)
        Next

        ' The whole text must come back, so DecryptByPublicKey has to handle a ciphertext longer
        ' than one 128-byte block.
        Assert.Equal(plain, New CryptionUtils.RSAForJava().DecryptByPublicKey(Convert.ToBase64String(output.ToArray()), publicKey))
    End Sub
End Class
