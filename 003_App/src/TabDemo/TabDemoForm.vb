' Hosts child forms as tab pages, opening a progress page when the form loads and a bookkeeping
' page whenever AddSettingsPage is called. Each page type keeps its form, its tab and an added
' flag, so repeated calls reuse the same tab and never stack duplicates.
Namespace TabDemo
    Friend Class TabDemoForm

        ''' <summary>
        ''' Typed as Object, so calls such as IsDisposed are resolved late, at run time.
        ''' </summary>
        Public DocumentPage As Object
        Public DocumentTab As Object
        Public FirstPageAdded As Boolean
        Public SettingsPage As Object
        Public SettingsTab As Object
        Public SettingsPageAdded As Boolean

        Public Sub New()
            InitializeComponent()
        End Sub

        ''' <summary>
        ''' 打开一个新的子窗体。
        ''' </summary>
        Public Sub AddDocumentPage()
            If Not FirstPageAdded Then
                DocumentPage = New BackgroundWorkDemo.ProgressForm
                DocumentTab = Me.TabControl1.TabPages.Add(DocumentPage)
                FirstPageAdded = True
            Else
                ' A tab the user has closed and disposed gets a fresh form; a live tab is kept.
                If DocumentTab.IsDisposed Then
                    DocumentPage = New BackgroundWorkDemo.ProgressForm
                    DocumentTab = Me.TabControl1.TabPages.Add(DocumentPage)
                End If
                ' Only later calls reach SetToTabPackShow; the very first add skips it.
                Me.TabControl1.TabPages.SetToTabPackShow(DocumentTab)
            End If
        End Sub

        Private Sub TabDemoForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            AddDocumentPage()
        End Sub

        Public Sub AddSettingsPage()
            If Not SettingsPageAdded Then
                SettingsPage = New Bookkeeping.MainForm
                SettingsTab = Me.TabControl1.TabPages.Add(SettingsPage)
                SettingsPageAdded = True
            Else
                ' Same rebuild rule as the document tab.
                If SettingsTab.IsDisposed Then
                    SettingsPage = New Bookkeeping.MainForm
                    SettingsTab = Me.TabControl1.TabPages.Add(SettingsPage)
                End If
                Me.TabControl1.TabPages.SetToTabPackShow(SettingsTab)
            End If
        End Sub
    End Class
End Namespace
