Imports System.IO

Public Class DatabaseSettingsTests
    <Fact>
    Public Sub TestButton_CreatesTheDatabaseFile()
        ' A GUID in the name means no file exists beforehand, so any file found afterwards was
        ' made by the test button.
        Dim file = Path.Combine(Path.GetTempPath(), "dbsettings-" & Guid.NewGuid().ToString("N") & ".db")
        Using f As New DatabaseConfig.DatabaseSettingsForm()
            f.Show()
            f.txtServer.Text = file
            f.BsCheckBox1.Checked = False
            ' The test button ends in a modal box; Answer closes it and reports its type, which
            ' must be the OK box.
            Assert.Equal(GetType(CyteRo.MsgBoxOK), ModalDialogs.Answer(Sub() f.btnTest.PerformClick()))
        End Using
        Assert.True(IO.File.Exists(file))
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub StandaloneMode_KeepsAnAbsolutePathAsChosen()
        Dim file = Path.Combine(Path.GetTempPath(), "chosen.db")
        Using f As New DatabaseConfig.DatabaseSettingsForm()
            f.txtServer.Text = file
            f.BsCheckBox1.Checked = True
            ' With the checkbox ticked, an absolute path goes into the connection string
            ' unchanged, followed by a semicolon.
            Assert.Equal("Data Source=" & file & ";", f.BuildConnectionString())
        End Using
    End Sub
End Class
