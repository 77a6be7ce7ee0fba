Imports Localization

Namespace SalesDashboard
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DashboardForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DashboardForm))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.BsStatisticalCard1 = New CyteRo.BSStatisticalCard()
        Me.BsStatisticalCard2 = New CyteRo.BSStatisticalCard()
        Me.BsStatisticalCard3 = New CyteRo.BSStatisticalCard()
        Me.BsStatisticalCard4 = New CyteRo.BSStatisticalCard()
        Me.BsRoundButton1 = New CyteRo.BSRoundButton(Me.components)
        Me.BsRoundButton2 = New CyteRo.BSRoundButton(Me.components)
        Me.BsRoundButton3 = New CyteRo.BSRoundButton(Me.components)
        Me.BsRoundButton4 = New CyteRo.BSRoundButton(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.刷新ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = ResourceStrings.qjg(2444)
        Me.Panel1.Size = New System.Drawing.Size(1142, 117)
        Me.Panel1.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label3.Location = New System.Drawing.Point(0, 116)
        Me.Label3.Name = ResourceStrings.qjg(1632)
        Me.Label3.Size = New System.Drawing.Size(1142, 1)
        Me.Label3.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label2.Location = New System.Drawing.Point(15, 69)
        Me.Label2.Name = ResourceStrings.qjg(2714)
        Me.Label2.Size = New System.Drawing.Size(245, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = ResourceStrings.qjg(37952)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font(ResourceStrings.qjg(920), 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 26)
        Me.Label1.Name = ResourceStrings.qjg(1084)
        Me.Label1.Size = New System.Drawing.Size(253, 29)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = ResourceStrings.qjg(37996)
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 117)
        Me.Panel2.Name = ResourceStrings.qjg(2360)
        Me.Panel2.Padding = New System.Windows.Forms.Padding(1)
        Me.Panel2.Size = New System.Drawing.Size(1142, 536)
        Me.Panel2.TabIndex = 4
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel4, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel5, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel6, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel7, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel8, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel9, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel10, 3, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(1, 1)
        Me.TableLayoutPanel1.Name = ResourceStrings.qjg(14974)
        Me.TableLayoutPanel1.Padding = New System.Windows.Forms.Padding(3)
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1140, 534)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.BsStatisticalCard1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(6, 6)
        Me.Panel3.Name = ResourceStrings.qjg(2520)
        Me.Panel3.Size = New System.Drawing.Size(277, 258)
        Me.Panel3.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.BsStatisticalCard2)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(289, 6)
        Me.Panel4.Name = ResourceStrings.qjg(2790)
        Me.Panel4.Size = New System.Drawing.Size(277, 258)
        Me.Panel4.TabIndex = 1
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.BsStatisticalCard3)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(572, 6)
        Me.Panel5.Name = ResourceStrings.qjg(2984)
        Me.Panel5.Size = New System.Drawing.Size(277, 258)
        Me.Panel5.TabIndex = 2
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.BsStatisticalCard4)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(855, 6)
        Me.Panel6.Name = ResourceStrings.qjg(2868)
        Me.Panel6.Size = New System.Drawing.Size(279, 258)
        Me.Panel6.TabIndex = 3
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.BsRoundButton1)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel7.Location = New System.Drawing.Point(6, 270)
        Me.Panel7.Name = ResourceStrings.qjg(2806)
        Me.Panel7.Size = New System.Drawing.Size(277, 258)
        Me.Panel7.TabIndex = 4
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.BsRoundButton2)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel8.Location = New System.Drawing.Point(289, 270)
        Me.Panel8.Name = ResourceStrings.qjg(38016)
        Me.Panel8.Size = New System.Drawing.Size(277, 258)
        Me.Panel8.TabIndex = 5
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.BsRoundButton3)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel9.Location = New System.Drawing.Point(572, 270)
        Me.Panel9.Name = ResourceStrings.qjg(38032)
        Me.Panel9.Size = New System.Drawing.Size(277, 258)
        Me.Panel9.TabIndex = 6
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.BsRoundButton4)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel10.Location = New System.Drawing.Point(855, 270)
        Me.Panel10.Name = ResourceStrings.qjg(38048)
        Me.Panel10.Size = New System.Drawing.Size(279, 258)
        Me.Panel10.TabIndex = 7
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'BsStatisticalCard1
        '
        Me.BsStatisticalCard1.BackColor = System.Drawing.Color.Transparent
        Me.BsStatisticalCard1.BSBackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.BsStatisticalCard1.BSHeightLightBolorColor = System.Drawing.Color.FromArgb(232, 232, 232)
        Me.BsStatisticalCard1.BSIcoImage = Nothing
        Me.BsStatisticalCard1.BSIcoSize = New System.Drawing.Size(16, 16)
        Me.BsStatisticalCard1.BSjiantoufanxiang = False
        Me.BsStatisticalCard1.BSjiantouonfoo = True
        Me.BsStatisticalCard1.BSLineHight = 50
        Me.BsStatisticalCard1.BSLinekColor = System.Drawing.Color.FromArgb(232, 232, 232)
        Me.BsStatisticalCard1.BSOffset = New System.Drawing.Size(20, 0)
        Me.BsStatisticalCard1.BSTextBottomStr = ResourceStrings.qjg(38066)
        Me.BsStatisticalCard1.BSTextBottomStrtop1 = ResourceStrings.qjg(38078)
        Me.BsStatisticalCard1.BSTextBottomStrtop2 = ResourceStrings.qjg(38090)
        Me.BsStatisticalCard1.BSTextBottomValue = ResourceStrings.qjg(38102)
        Me.BsStatisticalCard1.BSTextBottomValuetop1 = ResourceStrings.qjg(38102)
        Me.BsStatisticalCard1.BSTextBottomValuetop2 = ResourceStrings.qjg(38110)
        Me.BsStatisticalCard1.BSTextColorBottom = System.Drawing.Color.FromArgb(102, 102, 102)
        Me.BsStatisticalCard1.BSTextColorBottomtop1 = System.Drawing.Color.FromArgb(102, 102, 102)
        Me.BsStatisticalCard1.BSTextColorBottomtop2 = System.Drawing.Color.FromArgb(102, 102, 102)
        Me.BsStatisticalCard1.BSTextColorTop = System.Drawing.Color.FromArgb(102, 102, 102)
        Me.BsStatisticalCard1.BSTextColorTopNumber = System.Drawing.Color.FromArgb(40, 40, 40)
        Me.BsStatisticalCard1.BSTextFontBottom = New System.Drawing.Font(ResourceStrings.qjg(2822), 10.0!)
        Me.BsStatisticalCard1.BSTextFontTop = New System.Drawing.Font(ResourceStrings.qjg(2822), 10.0!)
        Me.BsStatisticalCard1.BSTextFontTopNumber = New System.Drawing.Font(ResourceStrings.qjg(2822), 18.0!)
        Me.BsStatisticalCard1.BSTextTopHight = 20
        Me.BsStatisticalCard1.BSTextTopStr = ResourceStrings.qjg(38118)
        Me.BsStatisticalCard1.BSTextTopStrNumber = ResourceStrings.qjg(38102)
        Me.BsStatisticalCard1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.BsStatisticalCard1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BsStatisticalCard1.Location = New System.Drawing.Point(0, 0)
        Me.BsStatisticalCard1.Name = ResourceStrings.qjg(38134)
        Me.BsStatisticalCard1.Size = New System.Drawing.Size(277, 258)
        Me.BsStatisticalCard1.TabIndex = 0
        '
        'BsStatisticalCard2
        '
        Me.BsStatisticalCard2.BackColor = System.Drawing.Color.Transparent
        Me.BsStatisticalCard2.BSBackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.BsStatisticalCard2.BSHeightLightBolorColor = System.Drawing.Color.FromArgb(232, 232, 232)
        Me.BsStatisticalCard2.BSIcoImage = Nothing
        Me.BsStatisticalCard2.BSIcoSize = New System.Drawing.Size(16, 16)
        Me.BsStatisticalCard2.BSjiantoufanxiang = False
        Me.BsStatisticalCard2.BSjiantouonfoo = True
        Me.BsStatisticalCard2.BSLineHight = 50
        Me.BsStatisticalCard2.BSLinekColor = System.Drawing.Color.FromArgb(232, 232, 232)
        Me.BsStatisticalCard2.BSOffset = New System.Drawing.Size(20, 0)
        Me.BsStatisticalCard2.BSTextBottomStr = ResourceStrings.qjg(38174)
        Me.BsStatisticalCard2.BSTextBottomStrtop1 = ResourceStrings.qjg(38186)
        Me.BsStatisticalCard2.BSTextBottomStrtop2 = ResourceStrings.qjg(38090)
        Me.BsStatisticalCard2.BSTextBottomValue = ResourceStrings.qjg(38102)
        Me.BsStatisticalCard2.BSTextBottomValuetop1 = ResourceStrings.qjg(38102)
        Me.BsStatisticalCard2.BSTextBottomValuetop2 = ResourceStrings.qjg(38110)
        Me.BsStatisticalCard2.BSTextColorBottom = System.Drawing.Color.FromArgb(102, 102, 102)
        Me.BsStatisticalCard2.BSTextColorBottomtop1 = System.Drawing.Color.FromArgb(102, 102, 102)
        Me.BsStatisticalCard2.BSTextColorBottomtop2 = System.Drawing.Color.FromArgb(102, 102, 102)
        Me.BsStatisticalCard2.BSTextColorTop = System.Drawing.Color.FromArgb(102, 102, 102)
        Me.BsStatisticalCard2.BSTextColorTopNumber = System.Drawing.Color.FromArgb(40, 40, 40)
        Me.BsStatisticalCard2.BSTextFontBottom = New System.Drawing.Font(ResourceStrings.qjg(2822), 10.0!)
        Me.BsStatisticalCard2.BSTextFontTop = New System.Drawing.Font(ResourceStrings.qjg(2822), 10.0!)
        Me.BsStatisticalCard2.BSTextFontTopNumber = New System.Drawing.Font(ResourceStrings.qjg(2822), 18.0!)
        Me.BsStatisticalCard2.BSTextTopHight = 20
        Me.BsStatisticalCard2.BSTextTopStr = ResourceStrings.qjg(38198)
        Me.BsStatisticalCard2.BSTextTopStrNumber = ResourceStrings.qjg(38102)
        Me.BsStatisticalCard2.ContextMenuStrip = Me.ContextMenuStrip1
        Me.BsStatisticalCard2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BsStatisticalCard2.Location = New System.Drawing.Point(0, 0)
        Me.BsStatisticalCard2.Name = ResourceStrings.qjg(38214)
        Me.BsStatisticalCard2.Size = New System.Drawing.Size(277, 258)
        Me.BsStatisticalCard2.TabIndex = 1
        '
        'BsStatisticalCard3
        '
        Me.BsStatisticalCard3.BackColor = System.Drawing.Color.Transparent
        Me.BsStatisticalCard3.BSBackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.BsStatisticalCard3.BSHeightLightBolorColor = System.Drawing.Color.FromArgb(232, 232, 232)
        Me.BsStatisticalCard3.BSIcoImage = Nothing
        Me.BsStatisticalCard3.BSIcoSize = New System.Drawing.Size(16, 16)
        Me.BsStatisticalCard3.BSjiantoufanxiang = False
        Me.BsStatisticalCard3.BSjiantouonfoo = True
        Me.BsStatisticalCard3.BSLineHight = 50
        Me.BsStatisticalCard3.BSLinekColor = System.Drawing.Color.FromArgb(232, 232, 232)
        Me.BsStatisticalCard3.BSOffset = New System.Drawing.Size(20, 0)
        Me.BsStatisticalCard3.BSTextBottomStr = ResourceStrings.qjg(38254)
        Me.BsStatisticalCard3.BSTextBottomStrtop1 = ResourceStrings.qjg(38266)
        Me.BsStatisticalCard3.BSTextBottomStrtop2 = ResourceStrings.qjg(38090)
        Me.BsStatisticalCard3.BSTextBottomValue = ResourceStrings.qjg(38102)
        Me.BsStatisticalCard3.BSTextBottomValuetop1 = ResourceStrings.qjg(38102)
        Me.BsStatisticalCard3.BSTextBottomValuetop2 = ResourceStrings.qjg(38110)
        Me.BsStatisticalCard3.BSTextColorBottom = System.Drawing.Color.FromArgb(102, 102, 102)
        Me.BsStatisticalCard3.BSTextColorBottomtop1 = System.Drawing.Color.FromArgb(102, 102, 102)
        Me.BsStatisticalCard3.BSTextColorBottomtop2 = System.Drawing.Color.FromArgb(102, 102, 102)
        Me.BsStatisticalCard3.BSTextColorTop = System.Drawing.Color.FromArgb(102, 102, 102)
        Me.BsStatisticalCard3.BSTextColorTopNumber = System.Drawing.Color.FromArgb(40, 40, 40)
        Me.BsStatisticalCard3.BSTextFontBottom = New System.Drawing.Font(ResourceStrings.qjg(2822), 10.0!)
        Me.BsStatisticalCard3.BSTextFontTop = New System.Drawing.Font(ResourceStrings.qjg(2822), 10.0!)
        Me.BsStatisticalCard3.BSTextFontTopNumber = New System.Drawing.Font(ResourceStrings.qjg(2822), 18.0!)
        Me.BsStatisticalCard3.BSTextTopHight = 20
        Me.BsStatisticalCard3.BSTextTopStr = ResourceStrings.qjg(38278)
        Me.BsStatisticalCard3.BSTextTopStrNumber = ResourceStrings.qjg(38102)
        Me.BsStatisticalCard3.ContextMenuStrip = Me.ContextMenuStrip1
        Me.BsStatisticalCard3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BsStatisticalCard3.Location = New System.Drawing.Point(0, 0)
        Me.BsStatisticalCard3.Name = ResourceStrings.qjg(38294)
        Me.BsStatisticalCard3.Size = New System.Drawing.Size(277, 258)
        Me.BsStatisticalCard3.TabIndex = 1
        '
        'BsStatisticalCard4
        '
        Me.BsStatisticalCard4.BackColor = System.Drawing.Color.Transparent
        Me.BsStatisticalCard4.BSBackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.BsStatisticalCard4.BSHeightLightBolorColor = System.Drawing.Color.FromArgb(232, 232, 232)
        Me.BsStatisticalCard4.BSIcoImage = Nothing
        Me.BsStatisticalCard4.BSIcoSize = New System.Drawing.Size(16, 16)
        Me.BsStatisticalCard4.BSjiantoufanxiang = False
        Me.BsStatisticalCard4.BSjiantouonfoo = True
        Me.BsStatisticalCard4.BSLineHight = 50
        Me.BsStatisticalCard4.BSLinekColor = System.Drawing.Color.FromArgb(232, 232, 232)
        Me.BsStatisticalCard4.BSOffset = New System.Drawing.Size(20, 0)
        Me.BsStatisticalCard4.BSTextBottomStr = ResourceStrings.qjg(38334)
        Me.BsStatisticalCard4.BSTextBottomStrtop1 = ResourceStrings.qjg(38346)
        Me.BsStatisticalCard4.BSTextBottomStrtop2 = ResourceStrings.qjg(38090)
        Me.BsStatisticalCard4.BSTextBottomValue = ResourceStrings.qjg(38102)
        Me.BsStatisticalCard4.BSTextBottomValuetop1 = ResourceStrings.qjg(38102)
        Me.BsStatisticalCard4.BSTextBottomValuetop2 = ResourceStrings.qjg(38110)
        Me.BsStatisticalCard4.BSTextColorBottom = System.Drawing.Color.FromArgb(102, 102, 102)
        Me.BsStatisticalCard4.BSTextColorBottomtop1 = System.Drawing.Color.FromArgb(102, 102, 102)
        Me.BsStatisticalCard4.BSTextColorBottomtop2 = System.Drawing.Color.FromArgb(102, 102, 102)
        Me.BsStatisticalCard4.BSTextColorTop = System.Drawing.Color.FromArgb(102, 102, 102)
        Me.BsStatisticalCard4.BSTextColorTopNumber = System.Drawing.Color.FromArgb(40, 40, 40)
        Me.BsStatisticalCard4.BSTextFontBottom = New System.Drawing.Font(ResourceStrings.qjg(2822), 10.0!)
        Me.BsStatisticalCard4.BSTextFontTop = New System.Drawing.Font(ResourceStrings.qjg(2822), 10.0!)
        Me.BsStatisticalCard4.BSTextFontTopNumber = New System.Drawing.Font(ResourceStrings.qjg(2822), 18.0!)
        Me.BsStatisticalCard4.BSTextTopHight = 20
        Me.BsStatisticalCard4.BSTextTopStr = ResourceStrings.qjg(38358)
        Me.BsStatisticalCard4.BSTextTopStrNumber = ResourceStrings.qjg(38102)
        Me.BsStatisticalCard4.ContextMenuStrip = Me.ContextMenuStrip1
        Me.BsStatisticalCard4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BsStatisticalCard4.Location = New System.Drawing.Point(0, 0)
        Me.BsStatisticalCard4.Name = ResourceStrings.qjg(38374)
        Me.BsStatisticalCard4.Size = New System.Drawing.Size(279, 258)
        Me.BsStatisticalCard4.TabIndex = 1
        '
        'BsRoundButton1
        '
        Me.BsRoundButton1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BsRoundButton1.BSBackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.BsRoundButton1.BSBackSmoothColor = System.Drawing.Color.FromArgb(0, 169, 157)
        Me.BsRoundButton1.BSFont = New System.Drawing.Font(ResourceStrings.qjg(920), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.BsRoundButton1.BSFontColor = System.Drawing.Color.FromArgb(0, 0, 0)
        Me.BsRoundButton1.BSImage = Nothing
        Me.BsRoundButton1.BSPosition = CType(resources.GetObject(ResourceStrings.qjg(38414)), System.Drawing.PointF)
        Me.BsRoundButton1.BSSize = New System.Drawing.Size(0, 0)
        Me.BsRoundButton1.BSSpeed = 8.0!
        Me.BsRoundButton1.BSTxt = ResourceStrings.qjg(38468)
        Me.BsRoundButton1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BsRoundButton1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BsRoundButton1.Location = New System.Drawing.Point(0, 0)
        Me.BsRoundButton1.Name = ResourceStrings.qjg(38480)
        Me.BsRoundButton1.Size = New System.Drawing.Size(277, 258)
        Me.BsRoundButton1.TabIndex = 0
        '
        'BsRoundButton2
        '
        Me.BsRoundButton2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BsRoundButton2.BSBackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.BsRoundButton2.BSBackSmoothColor = System.Drawing.Color.Red
        Me.BsRoundButton2.BSFont = New System.Drawing.Font(ResourceStrings.qjg(920), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.BsRoundButton2.BSFontColor = System.Drawing.Color.FromArgb(0, 0, 0)
        Me.BsRoundButton2.BSImage = Nothing
        Me.BsRoundButton2.BSPosition = CType(resources.GetObject(ResourceStrings.qjg(38512)), System.Drawing.PointF)
        Me.BsRoundButton2.BSSize = New System.Drawing.Size(0, 0)
        Me.BsRoundButton2.BSSpeed = 8.0!
        Me.BsRoundButton2.BSTxt = ResourceStrings.qjg(38566)
        Me.BsRoundButton2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BsRoundButton2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BsRoundButton2.Location = New System.Drawing.Point(0, 0)
        Me.BsRoundButton2.Name = ResourceStrings.qjg(38578)
        Me.BsRoundButton2.Size = New System.Drawing.Size(277, 258)
        Me.BsRoundButton2.TabIndex = 1
        '
        'BsRoundButton3
        '
        Me.BsRoundButton3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BsRoundButton3.BSBackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.BsRoundButton3.BSBackSmoothColor = System.Drawing.Color.FromArgb(0, 192, 192)
        Me.BsRoundButton3.BSFont = New System.Drawing.Font(ResourceStrings.qjg(920), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.BsRoundButton3.BSFontColor = System.Drawing.Color.FromArgb(0, 0, 0)
        Me.BsRoundButton3.BSImage = Nothing
        Me.BsRoundButton3.BSPosition = CType(resources.GetObject(ResourceStrings.qjg(38610)), System.Drawing.PointF)
        Me.BsRoundButton3.BSSize = New System.Drawing.Size(0, 0)
        Me.BsRoundButton3.BSSpeed = 8.0!
        Me.BsRoundButton3.BSTxt = ResourceStrings.qjg(38664)
        Me.BsRoundButton3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BsRoundButton3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BsRoundButton3.Location = New System.Drawing.Point(0, 0)
        Me.BsRoundButton3.Name = ResourceStrings.qjg(38676)
        Me.BsRoundButton3.Size = New System.Drawing.Size(277, 258)
        Me.BsRoundButton3.TabIndex = 1
        '
        'BsRoundButton4
        '
        Me.BsRoundButton4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BsRoundButton4.BSBackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.BsRoundButton4.BSBackSmoothColor = System.Drawing.Color.FromArgb(192, 0, 192)
        Me.BsRoundButton4.BSFont = New System.Drawing.Font(ResourceStrings.qjg(920), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.BsRoundButton4.BSFontColor = System.Drawing.Color.FromArgb(0, 0, 0)
        Me.BsRoundButton4.BSImage = Nothing
        Me.BsRoundButton4.BSPosition = CType(resources.GetObject(ResourceStrings.qjg(38708)), System.Drawing.PointF)
        Me.BsRoundButton4.BSSize = New System.Drawing.Size(0, 0)
        Me.BsRoundButton4.BSSpeed = 8.0!
        Me.BsRoundButton4.BSTxt = ResourceStrings.qjg(38762)
        Me.BsRoundButton4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BsRoundButton4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BsRoundButton4.Location = New System.Drawing.Point(0, 0)
        Me.BsRoundButton4.Name = ResourceStrings.qjg(38774)
        Me.BsRoundButton4.Size = New System.Drawing.Size(279, 258)
        Me.BsRoundButton4.TabIndex = 1
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.刷新ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = ResourceStrings.qjg(1950)
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(181, 48)
        '
        '刷新ToolStripMenuItem
        '
        Me.刷新ToolStripMenuItem.Name = ResourceStrings.qjg(38806)
        Me.刷新ToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.刷新ToolStripMenuItem.Text = ResourceStrings.qjg(28442)
        '
        'DashboardForm
        '
        Me.AllowDrop = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1142, 653)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.KeyPreview = True
        Me.Name = ResourceStrings.qjg(38848)
        Me.Text = ResourceStrings.qjg(38860)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents BsRoundButton1 As CyteRo.BSRoundButton
    Friend WithEvents BsRoundButton2 As CyteRo.BSRoundButton
    Friend WithEvents BsRoundButton3 As CyteRo.BSRoundButton
    Friend WithEvents BsRoundButton4 As CyteRo.BSRoundButton
    Friend WithEvents BsStatisticalCard1 As CyteRo.BSStatisticalCard
    Friend WithEvents BsStatisticalCard2 As CyteRo.BSStatisticalCard
    Friend WithEvents BsStatisticalCard3 As CyteRo.BSStatisticalCard
    Friend WithEvents BsStatisticalCard4 As CyteRo.BSStatisticalCard
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 刷新ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
