Namespace PaymentRecords
Partial Class BsSettingsForm
    Inherits System.Windows.Forms.Form

    Private WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
End Class
End Namespace
