Namespace Bookkeeping
Partial Class MainForm
	Inherits System.Windows.Forms.Form

	'注意: 以下过程是 Windows 窗体设计器所必需的
	'可以使用 Windows 窗体设计器修改它。
	'不要使用代码编辑器修改它。
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me._cachedState = New System.ComponentModel.Container()
		Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
		Me.SettingsMenu = New System.Windows.Forms.ToolStripMenuItem()
		Me.IncomeItemMenu = New System.Windows.Forms.ToolStripMenuItem()
		Me.ExpenseItemMenu = New System.Windows.Forms.ToolStripMenuItem()
		Me.Separator3 = New System.Windows.Forms.ToolStripSeparator()
		Me.ReceivableItemMenu = New System.Windows.Forms.ToolStripMenuItem()
		Me.PayableItemMenu = New System.Windows.Forms.ToolStripMenuItem()
		Me.IncomeExpenseMenu = New System.Windows.Forms.ToolStripMenuItem()
		Me.CashIncomeEntryMenu = New System.Windows.Forms.ToolStripMenuItem()
		Me.CashExpenseEntryMenu = New System.Windows.Forms.ToolStripMenuItem()
		Me.CashIncomeExpenseRecordMenu = New System.Windows.Forms.ToolStripMenuItem()
		Me.ProjectIncomeExpenseStatsMenu = New System.Windows.Forms.ToolStripMenuItem()
		Me.ReceivablePayableEntryMenu = New System.Windows.Forms.ToolStripMenuItem()
		Me.ReceivableEntryMenu = New System.Windows.Forms.ToolStripMenuItem()
		Me.PayableEntryMenu = New System.Windows.Forms.ToolStripMenuItem()
		Me.ReceivablePayableRecordMenu = New System.Windows.Forms.ToolStripMenuItem()
		Me.ProjectReceiptPaymentStatsMenu = New System.Windows.Forms.ToolStripMenuItem()
		Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem()
		Me.AboutMenu = New System.Windows.Forms.ToolStripMenuItem()
		Me.UnlockMenu = New System.Windows.Forms.ToolStripMenuItem()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
		Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
		Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
		Me.Separator1 = New System.Windows.Forms.ToolStripSeparator()
		Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
		Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
		Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
		Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
		Me.StatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.StatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.StatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.StatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.StatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.StatusLabel6 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.StatusLabel7 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.StatusLabel8 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.StatusLabel9 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.StatusLabel10 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.Timer1 = New System.Windows.Forms.Timer(Me._cachedState)
		Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
		Me.TabControl1 = New CyteRo.BSTabPage.TabControl()
		Me.MenuStrip1.SuspendLayout()
		Me.ToolStrip1.SuspendLayout()
		Me.StatusStrip1.SuspendLayout()
		Me.SuspendLayout()
		'
		'MenuStrip1
		'
		Me.MenuStrip1.AutoSize = False
		Me.MenuStrip1.BackColor = System.Drawing.Color.White
		Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SettingsMenu, Me.IncomeExpenseMenu, Me.ReceivablePayableEntryMenu, Me.HelpMenu})
		Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
		Me.MenuStrip1.Name = Localization.ResourceStrings.GetString(36320)
		Me.MenuStrip1.Size = New System.Drawing.Size(1184, 28)
		Me.MenuStrip1.TabIndex = 0
		Me.MenuStrip1.Text = Localization.ResourceStrings.GetString(36320)
		'
		'SettingsMenu
		'
		Me.SettingsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IncomeItemMenu, Me.ExpenseItemMenu, Me.Separator3, Me.ReceivableItemMenu, Me.PayableItemMenu})
		Me.SettingsMenu.Name = Localization.ResourceStrings.GetString(36344)
		Me.SettingsMenu.Size = New System.Drawing.Size(59, 24)
		Me.SettingsMenu.Text = Localization.ResourceStrings.GetString(36388)
		'
		'IncomeItemMenu
		'
		Me.IncomeItemMenu.Name = Localization.ResourceStrings.GetString(36404)
		Me.IncomeItemMenu.Size = New System.Drawing.Size(180, 22)
		Me.IncomeItemMenu.Text = Localization.ResourceStrings.GetString(27898)
		'
		'ExpenseItemMenu
		'
		Me.ExpenseItemMenu.Name = Localization.ResourceStrings.GetString(36450)
		Me.ExpenseItemMenu.Size = New System.Drawing.Size(180, 22)
		Me.ExpenseItemMenu.Text = Localization.ResourceStrings.GetString(27886)
		'
		'Separator3
		'
		Me.Separator3.Name = Localization.ResourceStrings.GetString(28364)
		Me.Separator3.Size = New System.Drawing.Size(177, 6)
		'
		'ReceivableItemMenu
		'
		Me.ReceivableItemMenu.Name = Localization.ResourceStrings.GetString(36496)
		Me.ReceivableItemMenu.Size = New System.Drawing.Size(180, 22)
		Me.ReceivableItemMenu.Text = Localization.ResourceStrings.GetString(14946)
		'
		'PayableItemMenu
		'
		Me.PayableItemMenu.Name = Localization.ResourceStrings.GetString(36542)
		Me.PayableItemMenu.Size = New System.Drawing.Size(180, 22)
		Me.PayableItemMenu.Text = Localization.ResourceStrings.GetString(14898)
		'
		'IncomeExpenseMenu
		'
		Me.IncomeExpenseMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CashIncomeEntryMenu, Me.CashExpenseEntryMenu, Me.CashIncomeExpenseRecordMenu, Me.ProjectIncomeExpenseStatsMenu})
		Me.IncomeExpenseMenu.Name = Localization.ResourceStrings.GetString(36588)
		Me.IncomeExpenseMenu.Size = New System.Drawing.Size(84, 24)
		Me.IncomeExpenseMenu.Text = Localization.ResourceStrings.GetString(36634)
		'
		'CashIncomeEntryMenu
		'
		Me.CashIncomeEntryMenu.Name = Localization.ResourceStrings.GetString(36654)
		Me.CashIncomeEntryMenu.Size = New System.Drawing.Size(148, 22)
		Me.CashIncomeEntryMenu.Text = Localization.ResourceStrings.GetString(27804)
		'
		'CashExpenseEntryMenu
		'
		Me.CashExpenseEntryMenu.Name = Localization.ResourceStrings.GetString(36704)
		Me.CashExpenseEntryMenu.Size = New System.Drawing.Size(148, 22)
		Me.CashExpenseEntryMenu.Text = Localization.ResourceStrings.GetString(27620)
		'
		'CashIncomeExpenseRecordMenu
		'
		Me.CashIncomeExpenseRecordMenu.Name = Localization.ResourceStrings.GetString(36754)
		Me.CashIncomeExpenseRecordMenu.Size = New System.Drawing.Size(148, 22)
		Me.CashIncomeExpenseRecordMenu.Text = Localization.ResourceStrings.GetString(22268)
		'
		'ProjectIncomeExpenseStatsMenu
		'
		Me.ProjectIncomeExpenseStatsMenu.Name = Localization.ResourceStrings.GetString(36804)
		Me.ProjectIncomeExpenseStatsMenu.Size = New System.Drawing.Size(148, 22)
		Me.ProjectIncomeExpenseStatsMenu.Text = Localization.ResourceStrings.GetString(27910)
		'
		'ReceivablePayableEntryMenu
		'
		Me.ReceivablePayableEntryMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReceivableEntryMenu, Me.PayableEntryMenu, Me.ReceivablePayableRecordMenu, Me.ProjectReceiptPaymentStatsMenu})
		Me.ReceivablePayableEntryMenu.Name = Localization.ResourceStrings.GetString(36854)
		Me.ReceivablePayableEntryMenu.Size = New System.Drawing.Size(107, 24)
		Me.ReceivablePayableEntryMenu.Text = Localization.ResourceStrings.GetString(36904)
		'
		'ReceivableEntryMenu
		'
		Me.ReceivableEntryMenu.Name = Localization.ResourceStrings.GetString(36928)
		Me.ReceivableEntryMenu.Size = New System.Drawing.Size(148, 22)
		Me.ReceivableEntryMenu.Text = Localization.ResourceStrings.GetString(14740)
		'
		'PayableEntryMenu
		'
		Me.PayableEntryMenu.Name = Localization.ResourceStrings.GetString(36976)
		Me.PayableEntryMenu.Size = New System.Drawing.Size(148, 22)
		Me.PayableEntryMenu.Text = Localization.ResourceStrings.GetString(3208)
		'
		'ReceivablePayableRecordMenu
		'
		Me.ReceivablePayableRecordMenu.Name = Localization.ResourceStrings.GetString(37024)
		Me.ReceivablePayableRecordMenu.Size = New System.Drawing.Size(148, 22)
		Me.ReceivablePayableRecordMenu.Text = Localization.ResourceStrings.GetString(37072)
		'
		'ProjectReceiptPaymentStatsMenu
		'
		Me.ProjectReceiptPaymentStatsMenu.Name = Localization.ResourceStrings.GetString(37086)
		Me.ProjectReceiptPaymentStatsMenu.Size = New System.Drawing.Size(148, 22)
		Me.ProjectReceiptPaymentStatsMenu.Text = Localization.ResourceStrings.GetString(37136)
		'
		'HelpMenu
		'
		Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutMenu, Me.UnlockMenu})
		Me.HelpMenu.Name = Localization.ResourceStrings.GetString(37152)
		Me.HelpMenu.Size = New System.Drawing.Size(61, 24)
		Me.HelpMenu.Text = Localization.ResourceStrings.GetString(37196)
		'
		'AboutMenu
		'
		Me.AboutMenu.Name = Localization.ResourceStrings.GetString(37212)
		Me.AboutMenu.Size = New System.Drawing.Size(124, 22)
		Me.AboutMenu.Text = Localization.ResourceStrings.GetString(37256)
		'
		'UnlockMenu
		'
		Me.UnlockMenu.Name = Localization.ResourceStrings.GetString(37272)
		Me.UnlockMenu.Size = New System.Drawing.Size(124, 22)
		Me.UnlockMenu.Text = Localization.ResourceStrings.GetString(37318)
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
		Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
		Me.Label1.Location = New System.Drawing.Point(0, 28)
		Me.Label1.Name = Localization.ResourceStrings.GetString(1084)
		Me.Label1.Size = New System.Drawing.Size(1184, 1)
		Me.Label1.TabIndex = 1
		'
		'ToolStrip1
		'
		Me.ToolStrip1.AutoSize = False
		Me.ToolStrip1.BackColor = System.Drawing.Color.White
		Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
		Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.Separator1, Me.ToolStripButton4, Me.ToolStripButton5, Me.ToolStripButton6, Me.ToolStripButton3})
		Me.ToolStrip1.Location = New System.Drawing.Point(0, 29)
		Me.ToolStrip1.Name = Localization.ResourceStrings.GetString(27998)
		Me.ToolStrip1.Size = New System.Drawing.Size(1184, 35)
		Me.ToolStrip1.TabIndex = 2
		Me.ToolStrip1.Text = Localization.ResourceStrings.GetString(27998)
		'
		'ToolStripButton1
		'
		Me.ToolStripButton1.AutoSize = False
		Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.ToolStripButton1.Image = GetCoreItemH()
		Me.ToolStripButton1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.ToolStripButton1.Margin = New System.Windows.Forms.Padding(3, 1, 1, 1)
		Me.ToolStripButton1.Name = Localization.ResourceStrings.GetString(28022)
		Me.ToolStripButton1.Size = New System.Drawing.Size(30, 33)
		Me.ToolStripButton1.Text = Localization.ResourceStrings.GetString(28022)
		Me.ToolStripButton1.ToolTipText = Localization.ResourceStrings.GetString(37330)
		'
		'ToolStripButton2
		'
		Me.ToolStripButton2.AutoSize = False
		Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.ToolStripButton2.Image = GetCoreItemC()
		Me.ToolStripButton2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.ToolStripButton2.Margin = New System.Windows.Forms.Padding(1, 1, 3, 1)
		Me.ToolStripButton2.Name = Localization.ResourceStrings.GetString(28066)
		Me.ToolStripButton2.Size = New System.Drawing.Size(30, 33)
		Me.ToolStripButton2.Text = Localization.ResourceStrings.GetString(28022)
		Me.ToolStripButton2.ToolTipText = Localization.ResourceStrings.GetString(37338)
		'
		'Separator1
		'
		Me.Separator1.Name = Localization.ResourceStrings.GetString(2096)
		Me.Separator1.Size = New System.Drawing.Size(6, 35)
		'
		'ToolStripButton4
		'
		Me.ToolStripButton4.AutoSize = False
		Me.ToolStripButton4.Image = GetCoreItemR()
		Me.ToolStripButton4.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.ToolStripButton4.Margin = New System.Windows.Forms.Padding(1, 1, 3, 1)
		Me.ToolStripButton4.Name = Localization.ResourceStrings.GetString(28146)
		Me.ToolStripButton4.Size = New System.Drawing.Size(60, 33)
		Me.ToolStripButton4.Text = Localization.ResourceStrings.GetString(22156)
		Me.ToolStripButton4.ToolTipText = Localization.ResourceStrings.GetString(37346)
		'
		'ToolStripButton5
		'
		Me.ToolStripButton5.AutoSize = False
		Me.ToolStripButton5.Image = GetCoreItemQ()
		Me.ToolStripButton5.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.ToolStripButton5.Margin = New System.Windows.Forms.Padding(1, 1, 3, 1)
		Me.ToolStripButton5.Name = Localization.ResourceStrings.GetString(28190)
		Me.ToolStripButton5.Size = New System.Drawing.Size(60, 33)
		Me.ToolStripButton5.Text = Localization.ResourceStrings.GetString(22164)
		Me.ToolStripButton5.ToolTipText = Localization.ResourceStrings.GetString(37358)
		'
		'ToolStripButton6
		'
		Me.ToolStripButton6.AutoSize = False
		Me.ToolStripButton6.Image = GetCoreItemJ()
		Me.ToolStripButton6.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.ToolStripButton6.Margin = New System.Windows.Forms.Padding(1, 1, 3, 1)
		Me.ToolStripButton6.Name = Localization.ResourceStrings.GetString(28276)
		Me.ToolStripButton6.Size = New System.Drawing.Size(60, 33)
		Me.ToolStripButton6.Text = Localization.ResourceStrings.GetString(4286)
		Me.ToolStripButton6.ToolTipText = Localization.ResourceStrings.GetString(4286)
		'
		'ToolStripButton3
		'
		Me.ToolStripButton3.AutoSize = False
		Me.ToolStripButton3.Image = GetCoreItemI()
		Me.ToolStripButton3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.ToolStripButton3.Margin = New System.Windows.Forms.Padding(1, 1, 3, 1)
		Me.ToolStripButton3.Name = Localization.ResourceStrings.GetString(28110)
		Me.ToolStripButton3.Size = New System.Drawing.Size(60, 33)
		Me.ToolStripButton3.Text = Localization.ResourceStrings.GetString(2650)
		Me.ToolStripButton3.ToolTipText = Localization.ResourceStrings.GetString(2650)
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
		Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
		Me.Label2.Location = New System.Drawing.Point(0, 64)
		Me.Label2.Name = Localization.ResourceStrings.GetString(2714)
		Me.Label2.Size = New System.Drawing.Size(1184, 5)
		Me.Label2.TabIndex = 4
		'
		'StatusStrip1
		'
		Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel5, Me.StatusLabel1, Me.StatusLabel2, Me.StatusLabel3, Me.StatusLabel4, Me.StatusLabel6, Me.StatusLabel7, Me.StatusLabel8, Me.StatusLabel9, Me.StatusLabel10})
		Me.StatusStrip1.Location = New System.Drawing.Point(0, 685)
		Me.StatusStrip1.Name = Localization.ResourceStrings.GetString(37370)
		Me.StatusStrip1.Size = New System.Drawing.Size(1184, 26)
		Me.StatusStrip1.TabIndex = 6
		Me.StatusStrip1.Text = Localization.ResourceStrings.GetString(37370)
		'
		'StatusLabel5
		'
		Me.StatusLabel5.AutoToolTip = True
		Me.StatusLabel5.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
		Me.StatusLabel5.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
		Me.StatusLabel5.LinkColor = System.Drawing.Color.Crimson
		Me.StatusLabel5.Name = Localization.ResourceStrings.GetString(37398)
		Me.StatusLabel5.Size = New System.Drawing.Size(68, 21)
		Me.StatusLabel5.Text = Localization.ResourceStrings.GetString(37444)
		'
		'StatusLabel1
		'
		Me.StatusLabel1.AutoToolTip = True
		Me.StatusLabel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
		Me.StatusLabel1.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
		Me.StatusLabel1.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
		Me.StatusLabel1.LinkColor = System.Drawing.Color.Crimson
		Me.StatusLabel1.Name = Localization.ResourceStrings.GetString(37458)
		Me.StatusLabel1.Size = New System.Drawing.Size(19, 21)
		Me.StatusLabel1.Text = Localization.ResourceStrings.GetString(3546)
		'
		'StatusLabel2
		'
		Me.StatusLabel2.AutoToolTip = True
		Me.StatusLabel2.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
		Me.StatusLabel2.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
		Me.StatusLabel2.LinkColor = System.Drawing.Color.Crimson
		Me.StatusLabel2.Margin = New System.Windows.Forms.Padding(3, 3, 0, 2)
		Me.StatusLabel2.Name = Localization.ResourceStrings.GetString(37504)
		Me.StatusLabel2.Size = New System.Drawing.Size(80, 21)
		Me.StatusLabel2.Text = Localization.ResourceStrings.GetString(37550)
		'
		'StatusLabel3
		'
		Me.StatusLabel3.AutoToolTip = True
		Me.StatusLabel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
		Me.StatusLabel3.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
		Me.StatusLabel3.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
		Me.StatusLabel3.LinkColor = System.Drawing.Color.Crimson
		Me.StatusLabel3.Name = Localization.ResourceStrings.GetString(37566)
		Me.StatusLabel3.Size = New System.Drawing.Size(19, 21)
		Me.StatusLabel3.Text = Localization.ResourceStrings.GetString(3546)
		'
		'StatusLabel4
		'
		Me.StatusLabel4.AutoToolTip = True
		Me.StatusLabel4.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
		Me.StatusLabel4.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
		Me.StatusLabel4.LinkColor = System.Drawing.Color.Crimson
		Me.StatusLabel4.Margin = New System.Windows.Forms.Padding(3, 3, 0, 2)
		Me.StatusLabel4.Name = Localization.ResourceStrings.GetString(37612)
		Me.StatusLabel4.Size = New System.Drawing.Size(80, 21)
		Me.StatusLabel4.Text = Localization.ResourceStrings.GetString(37658)
		'
		'StatusLabel6
		'
		Me.StatusLabel6.AutoToolTip = True
		Me.StatusLabel6.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
		Me.StatusLabel6.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
		Me.StatusLabel6.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
		Me.StatusLabel6.LinkColor = System.Drawing.Color.Crimson
		Me.StatusLabel6.Name = Localization.ResourceStrings.GetString(37674)
		Me.StatusLabel6.Size = New System.Drawing.Size(19, 21)
		Me.StatusLabel6.Text = Localization.ResourceStrings.GetString(3546)
		'
		'StatusLabel7
		'
		Me.StatusLabel7.AutoToolTip = True
		Me.StatusLabel7.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
		Me.StatusLabel7.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
		Me.StatusLabel7.LinkColor = System.Drawing.Color.Crimson
		Me.StatusLabel7.Margin = New System.Windows.Forms.Padding(3, 3, 0, 2)
		Me.StatusLabel7.Name = Localization.ResourceStrings.GetString(37720)
		Me.StatusLabel7.Size = New System.Drawing.Size(80, 21)
		Me.StatusLabel7.Text = Localization.ResourceStrings.GetString(37766)
		'
		'StatusLabel8
		'
		Me.StatusLabel8.AutoToolTip = True
		Me.StatusLabel8.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
		Me.StatusLabel8.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
		Me.StatusLabel8.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
		Me.StatusLabel8.LinkColor = System.Drawing.Color.Crimson
		Me.StatusLabel8.Name = Localization.ResourceStrings.GetString(37782)
		Me.StatusLabel8.Size = New System.Drawing.Size(19, 21)
		Me.StatusLabel8.Text = Localization.ResourceStrings.GetString(3546)
		'
		'StatusLabel9
		'
		Me.StatusLabel9.AutoToolTip = True
		Me.StatusLabel9.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
		Me.StatusLabel9.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
		Me.StatusLabel9.LinkColor = System.Drawing.Color.Crimson
		Me.StatusLabel9.Margin = New System.Windows.Forms.Padding(3, 3, 0, 2)
		Me.StatusLabel9.Name = Localization.ResourceStrings.GetString(37828)
		Me.StatusLabel9.Size = New System.Drawing.Size(80, 21)
		Me.StatusLabel9.Text = Localization.ResourceStrings.GetString(37874)
		'
		'StatusLabel10
		'
		Me.StatusLabel10.AutoToolTip = True
		Me.StatusLabel10.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
		Me.StatusLabel10.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
		Me.StatusLabel10.LinkColor = System.Drawing.Color.Crimson
		Me.StatusLabel10.Name = Localization.ResourceStrings.GetString(37890)
		Me.StatusLabel10.Size = New System.Drawing.Size(15, 21)
		Me.StatusLabel10.Text = Localization.ResourceStrings.GetString(3546)
		'
		'Timer1
		'
		Me.Timer1.Interval = 150
		'
		'TabControl1
		'
		Me.TabControl1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
		Me.TabControl1.BackHighColor = System.Drawing.Color.Transparent
		Me.TabControl1.BackLowColor = System.Drawing.Color.White
		Me.TabControl1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(227, Byte), Integer))
		Me.TabControl1.BorderColorDisabled = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(227, Byte), Integer))
		Me.TabControl1.CloseButtonVisible = True
		Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TabControl1.KeyCloseEnabled = False
		Me.TabControl1.KeyTabEnabled = False
		Me.TabControl1.Location = New System.Drawing.Point(0, 69)
		Me.TabControl1.MenuRenderer = Nothing
		Me.TabControl1.Name = Localization.ResourceStrings.GetString(2460)
		Me.TabControl1.Size = New System.Drawing.Size(1184, 616)
		Me.TabControl1.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
		Me.TabControl1.TabBackHighColor = System.Drawing.Color.White
		Me.TabControl1.TabBackHighColorDisabled = System.Drawing.Color.White
		Me.TabControl1.TabBackLowColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
		Me.TabControl1.TabBackLowColorDisabled = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(254, Byte), Integer))
		Me.TabControl1.TabBorderEnhanced = True
		Me.TabControl1.TabCloseButtonImage = Nothing
		Me.TabControl1.TabCloseButtonImageDisabled = Nothing
		Me.TabControl1.TabCloseButtonImageHot = Nothing
		Me.TabControl1.TabCloseButtonSize = New System.Drawing.Size(14, 14)
		Me.TabControl1.TabCloseButtonVisible = False
		Me.TabControl1.TabGlassGradient = True
		Me.TabControl1.TabHeight = 25
		Me.TabControl1.TabIconSize = New System.Drawing.Size(0, 0)
		Me.TabControl1.TabIndex = 7
		Me.TabControl1.TabLeftOffset = 1
		Me.TabControl1.TabMinimumWidth = 80
		Me.TabControl1.TabOffset = -8
		Me.TabControl1.TabPadLeft = 20
		Me.TabControl1.TabTop = 1
		Me.TabControl1.TopSeparator = False
		'
		'MainForm
		'
		Me.AllowDrop = True
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.ClientSize = New System.Drawing.Size(1184, 711)
		Me.Controls.Add(Me.TabControl1)
		Me.Controls.Add(Me.StatusStrip1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.ToolStrip1)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.MenuStrip1)
		Me.DoubleBuffered = True
		Me.KeyPreview = True
		Me.MainMenuStrip = Me.MenuStrip1
		Me.Name = Localization.ResourceStrings.GetString(37938)
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = Localization.ResourceStrings.GetString(32580)
		Me.MenuStrip1.ResumeLayout(False)
		Me.MenuStrip1.PerformLayout()
		Me.ToolStrip1.ResumeLayout(False)
		Me.ToolStrip1.PerformLayout()
		Me.StatusStrip1.ResumeLayout(False)
		Me.StatusStrip1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

End Class
End Namespace
