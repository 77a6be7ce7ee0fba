Public Class MessageBoxTests
    <Fact>
    Public Sub BSMD5_HashesAString()
        Assert.Equal("900150983cd24fb0d6963f7d28e17f72", CyteRo.BSMD5.Getstrmd5("abc"))
    End Sub
End Class
