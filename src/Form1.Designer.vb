Imports Microsoft.WindowsCE.Forms

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.cmbCustomerInfo = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.lstItemsDesc = New System.Windows.Forms.ListBox()
        Me.cmbItemsDesc = New System.Windows.Forms.ComboBox()
        Me.txtRetail = New System.Windows.Forms.TextBox()
        Me.btnFind = New System.Windows.Forms.Button()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.txtSaved = New System.Windows.Forms.TextBox()
        Me.txtInvoice = New System.Windows.Forms.TextBox()
        Me.btnScan = New System.Windows.Forms.Button()
        Me.txtScan = New System.Windows.Forms.TextBox()
        Me.cmbPayment = New System.Windows.Forms.ComboBox()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbRetail = New System.Windows.Forms.ComboBox()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.cmbItems = New System.Windows.Forms.ComboBox()
        Me.txtQTY = New System.Windows.Forms.TextBox()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtTaxed = New System.Windows.Forms.TextBox()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.cmbCustomer = New System.Windows.Forms.ComboBox()
        Me.lstItems = New System.Windows.Forms.ListBox()
        Me.lblInvoice = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.lblHistory = New System.Windows.Forms.Label()
        Me.progBar1 = New System.Windows.Forms.ProgressBar()
        Me.btnHistoryRetail = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnSaveMenu = New System.Windows.Forms.Button()
        Me.btnHistoryUp = New System.Windows.Forms.Button()
        Me.btnHistoryDown = New System.Windows.Forms.Button()
        Me.btnOldHistory = New System.Windows.Forms.Button()
        Me.btnHistoryDelete = New System.Windows.Forms.Button()
        Me.lstUpdateMenu = New System.Windows.Forms.ListBox()
        Me.txtRetail2 = New System.Windows.Forms.TextBox()
        Me.cmbRetail2 = New System.Windows.Forms.ComboBox()
        Me.cmbType = New System.Windows.Forms.ComboBox()
        Me.btnAll = New System.Windows.Forms.Button()
        Me.lstHistoryItems = New System.Windows.Forms.ListBox()
        Me.btnHistoryOK = New System.Windows.Forms.Button()
        Me.txtHistory = New System.Windows.Forms.TextBox()
        Me.lstHistoryDesc = New System.Windows.Forms.ListBox()
        Me.lstHistory = New System.Windows.Forms.ListBox()
        Me.btnHistory = New System.Windows.Forms.Button()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.btnRunning = New System.Windows.Forms.Button()
        Me.cmbInvoices = New System.Windows.Forms.ComboBox()
        Me.btnRePrint = New System.Windows.Forms.Button()
        Me.btnTrim = New System.Windows.Forms.Button()
        Me.btnRecap = New System.Windows.Forms.Button()
        Me.lblSend = New System.Windows.Forms.Label()
        Me.btnNewFile = New System.Windows.Forms.Button()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.btnPrinterTest = New System.Windows.Forms.Button()
        Me.cmbConnection = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtPort = New System.Windows.Forms.TextBox()
        Me.btnPrinterSave = New System.Windows.Forms.Button()
        Me.cmbModel = New System.Windows.Forms.ComboBox()
        Me.cmbSize = New System.Windows.Forms.ComboBox()
        Me.txtPrinter = New System.Windows.Forms.TextBox()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer()
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(240, 268)
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.cmbCustomerInfo)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.btnUp)
        Me.TabPage2.Controls.Add(Me.btnDown)
        Me.TabPage2.Controls.Add(Me.lstItemsDesc)
        Me.TabPage2.Controls.Add(Me.cmbItemsDesc)
        Me.TabPage2.Controls.Add(Me.txtRetail)
        Me.TabPage2.Controls.Add(Me.btnFind)
        Me.TabPage2.Controls.Add(Me.lblDescription)
        Me.TabPage2.Controls.Add(Me.txtSaved)
        Me.TabPage2.Controls.Add(Me.txtInvoice)
        Me.TabPage2.Controls.Add(Me.btnScan)
        Me.TabPage2.Controls.Add(Me.txtScan)
        Me.TabPage2.Controls.Add(Me.cmbPayment)
        Me.TabPage2.Controls.Add(Me.btnNew)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.cmbRetail)
        Me.TabPage2.Controls.Add(Me.btnRemove)
        Me.TabPage2.Controls.Add(Me.btnPrint)
        Me.TabPage2.Controls.Add(Me.btnSave)
        Me.TabPage2.Controls.Add(Me.cmbItems)
        Me.TabPage2.Controls.Add(Me.txtQTY)
        Me.TabPage2.Controls.Add(Me.btnAdd)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.txtTaxed)
        Me.TabPage2.Controls.Add(Me.txtTotal)
        Me.TabPage2.Controls.Add(Me.cmbCustomer)
        Me.TabPage2.Controls.Add(Me.lstItems)
        Me.TabPage2.Controls.Add(Me.lblInvoice)
        Me.TabPage2.Location = New System.Drawing.Point(4, 4)
        Me.TabPage2.Size = New System.Drawing.Size(232, 242)
        Me.TabPage2.Text = "Receipt"
        '
        'cmbCustomerInfo
        '
        Me.cmbCustomerInfo.Location = New System.Drawing.Point(72, 0)
        Me.cmbCustomerInfo.Size = New System.Drawing.Size(128, 22)
        Me.cmbCustomerInfo.Visible = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(88, 216)
        Me.Label2.Size = New System.Drawing.Size(32, 16)
        Me.Label2.Text = "+tax"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnUp
        '
        Me.btnUp.Location = New System.Drawing.Point(112, 80)
        Me.btnUp.Size = New System.Drawing.Size(24, 22)
        Me.btnUp.Text = "U"
        '
        'btnDown
        '
        Me.btnDown.Location = New System.Drawing.Point(136, 80)
        Me.btnDown.Size = New System.Drawing.Size(24, 22)
        Me.btnDown.Text = "D"
        '
        'lstItemsDesc
        '
        Me.lstItemsDesc.Location = New System.Drawing.Point(8, 104)
        Me.lstItemsDesc.Size = New System.Drawing.Size(216, 86)
        '
        'cmbItemsDesc
        '
        Me.cmbItemsDesc.Location = New System.Drawing.Point(8, 57)
        Me.cmbItemsDesc.Size = New System.Drawing.Size(216, 22)
        '
        'txtRetail
        '
        Me.txtRetail.Location = New System.Drawing.Point(80, 136)
        Me.txtRetail.Size = New System.Drawing.Size(48, 22)
        Me.txtRetail.Text = "txtRetail"
        Me.txtRetail.Visible = False
        '
        'btnFind
        '
        Me.btnFind.Location = New System.Drawing.Point(128, 136)
        Me.btnFind.Size = New System.Drawing.Size(24, 24)
        Me.btnFind.Text = "?"
        Me.btnFind.Visible = False
        '
        'lblDescription
        '
        Me.lblDescription.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblDescription.Location = New System.Drawing.Point(8, 24)
        Me.lblDescription.Size = New System.Drawing.Size(216, 32)
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtSaved
        '
        Me.txtSaved.Enabled = False
        Me.txtSaved.Location = New System.Drawing.Point(168, 160)
        Me.txtSaved.Size = New System.Drawing.Size(64, 22)
        Me.txtSaved.Text = "start"
        Me.txtSaved.Visible = False
        '
        'txtInvoice
        '
        Me.txtInvoice.Enabled = False
        Me.txtInvoice.Location = New System.Drawing.Point(168, 136)
        Me.txtInvoice.Size = New System.Drawing.Size(64, 22)
        Me.txtInvoice.Text = ""
        Me.txtInvoice.Visible = False
        '
        'btnScan
        '
        Me.btnScan.Location = New System.Drawing.Point(184, 80)
        Me.btnScan.Size = New System.Drawing.Size(40, 22)
        Me.btnScan.Text = "Scan"
        '
        'txtScan
        '
        Me.txtScan.Location = New System.Drawing.Point(160, 80)
        Me.txtScan.Size = New System.Drawing.Size(24, 22)
        Me.txtScan.Text = ""
        '
        'cmbPayment
        '
        Me.cmbPayment.Location = New System.Drawing.Point(8, 192)
        Me.cmbPayment.Size = New System.Drawing.Size(80, 22)
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(184, 216)
        Me.btnNew.Size = New System.Drawing.Size(40, 22)
        Me.btnNew.Text = "New"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(80, 152)
        Me.Label4.Size = New System.Drawing.Size(24, 16)
        Me.Label4.Text = "%"
        '
        'cmbRetail
        '
        Me.cmbRetail.DisplayMember = "25,26,27,28,29,30,31,32"
        Me.cmbRetail.Items.Add("no print")
        Me.cmbRetail.Items.Add("20")
        Me.cmbRetail.Items.Add("21")
        Me.cmbRetail.Items.Add("22")
        Me.cmbRetail.Items.Add("23")
        Me.cmbRetail.Items.Add("24")
        Me.cmbRetail.Items.Add("25")
        Me.cmbRetail.Items.Add("26")
        Me.cmbRetail.Items.Add("27")
        Me.cmbRetail.Items.Add("28")
        Me.cmbRetail.Items.Add("29")
        Me.cmbRetail.Items.Add("30")
        Me.cmbRetail.Items.Add("31")
        Me.cmbRetail.Items.Add("32")
        Me.cmbRetail.Items.Add("33")
        Me.cmbRetail.Items.Add("34")
        Me.cmbRetail.Items.Add("35")
        Me.cmbRetail.Items.Add("36")
        Me.cmbRetail.Items.Add("37")
        Me.cmbRetail.Items.Add("38")
        Me.cmbRetail.Items.Add("39")
        Me.cmbRetail.Items.Add("40")
        Me.cmbRetail.Items.Add("41")
        Me.cmbRetail.Items.Add("42")
        Me.cmbRetail.Items.Add("43")
        Me.cmbRetail.Items.Add("44")
        Me.cmbRetail.Items.Add("45")
        Me.cmbRetail.Items.Add("46")
        Me.cmbRetail.Items.Add("47")
        Me.cmbRetail.Items.Add("48")
        Me.cmbRetail.Items.Add("49")
        Me.cmbRetail.Items.Add("50")
        Me.cmbRetail.Location = New System.Drawing.Point(8, 144)
        Me.cmbRetail.Size = New System.Drawing.Size(64, 22)
        Me.cmbRetail.ValueMember = "25,26,27,28,29,30,31,32"
        '
        'btnRemove
        '
        Me.btnRemove.Location = New System.Drawing.Point(88, 80)
        Me.btnRemove.Size = New System.Drawing.Size(24, 22)
        Me.btnRemove.Text = "-"
        '
        'btnPrint
        '
        Me.btnPrint.Enabled = False
        Me.btnPrint.Location = New System.Drawing.Point(48, 216)
        Me.btnPrint.Size = New System.Drawing.Size(40, 22)
        Me.btnPrint.Text = "Print"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(8, 216)
        Me.btnSave.Size = New System.Drawing.Size(40, 22)
        Me.btnSave.Text = "Save"
        '
        'cmbItems
        '
        Me.cmbItems.Location = New System.Drawing.Point(8, 56)
        Me.cmbItems.Size = New System.Drawing.Size(216, 22)
        '
        'txtQTY
        '
        Me.txtQTY.Location = New System.Drawing.Point(32, 80)
        Me.txtQTY.Size = New System.Drawing.Size(56, 22)
        Me.txtQTY.Text = "txtQTY"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(8, 80)
        Me.btnAdd.Size = New System.Drawing.Size(24, 22)
        Me.btnAdd.Text = "+"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(104, 192)
        Me.Label1.Size = New System.Drawing.Size(16, 16)
        Me.Label1.Text = "$"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtTaxed
        '
        Me.txtTaxed.BackColor = System.Drawing.Color.White
        Me.txtTaxed.Location = New System.Drawing.Point(120, 216)
        Me.txtTaxed.ReadOnly = True
        Me.txtTaxed.Size = New System.Drawing.Size(56, 22)
        Me.txtTaxed.Text = "txtTaxed"
        '
        'txtTotal
        '
        Me.txtTotal.BackColor = System.Drawing.Color.White
        Me.txtTotal.Location = New System.Drawing.Point(120, 192)
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(56, 22)
        Me.txtTotal.Text = "txtTotal"
        '
        'cmbCustomer
        '
        Me.cmbCustomer.Location = New System.Drawing.Point(8, 0)
        Me.cmbCustomer.Size = New System.Drawing.Size(216, 22)
        '
        'lstItems
        '
        Me.lstItems.Location = New System.Drawing.Point(112, 104)
        Me.lstItems.Size = New System.Drawing.Size(112, 72)
        '
        'lblInvoice
        '
        Me.lblInvoice.Location = New System.Drawing.Point(168, 192)
        Me.lblInvoice.Size = New System.Drawing.Size(56, 16)
        Me.lblInvoice.Text = "lblInvoice"
        Me.lblInvoice.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.lblHistory)
        Me.TabPage3.Controls.Add(Me.progBar1)
        Me.TabPage3.Controls.Add(Me.btnHistoryRetail)
        Me.TabPage3.Controls.Add(Me.btnEdit)
        Me.TabPage3.Controls.Add(Me.btnSaveMenu)
        Me.TabPage3.Controls.Add(Me.btnHistoryUp)
        Me.TabPage3.Controls.Add(Me.btnHistoryDown)
        Me.TabPage3.Controls.Add(Me.btnOldHistory)
        Me.TabPage3.Controls.Add(Me.btnHistoryDelete)
        Me.TabPage3.Controls.Add(Me.lstUpdateMenu)
        Me.TabPage3.Controls.Add(Me.txtRetail2)
        Me.TabPage3.Controls.Add(Me.cmbRetail2)
        Me.TabPage3.Controls.Add(Me.cmbType)
        Me.TabPage3.Controls.Add(Me.btnAll)
        Me.TabPage3.Controls.Add(Me.lstHistoryItems)
        Me.TabPage3.Controls.Add(Me.btnHistoryOK)
        Me.TabPage3.Controls.Add(Me.txtHistory)
        Me.TabPage3.Controls.Add(Me.lstHistoryDesc)
        Me.TabPage3.Controls.Add(Me.lstHistory)
        Me.TabPage3.Controls.Add(Me.btnHistory)
        Me.TabPage3.Location = New System.Drawing.Point(4, 4)
        Me.TabPage3.Size = New System.Drawing.Size(232, 242)
        Me.TabPage3.Text = "Items"
        '
        'lblHistory
        '
        Me.lblHistory.Location = New System.Drawing.Point(8, 0)
        Me.lblHistory.Size = New System.Drawing.Size(160, 32)
        Me.lblHistory.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'progBar1
        '
        Me.progBar1.Location = New System.Drawing.Point(8, 80)
        Me.progBar1.Size = New System.Drawing.Size(216, 16)
        Me.progBar1.Visible = False
        '
        'btnHistoryRetail
        '
        Me.btnHistoryRetail.Location = New System.Drawing.Point(112, 208)
        Me.btnHistoryRetail.Size = New System.Drawing.Size(24, 24)
        Me.btnHistoryRetail.Text = "%"
        Me.btnHistoryRetail.Visible = False
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(16, 144)
        Me.btnEdit.Size = New System.Drawing.Size(48, 24)
        Me.btnEdit.Text = "Edit"
        Me.btnEdit.Visible = False
        '
        'btnSaveMenu
        '
        Me.btnSaveMenu.Location = New System.Drawing.Point(160, 176)
        Me.btnSaveMenu.Size = New System.Drawing.Size(48, 24)
        Me.btnSaveMenu.Text = "Save"
        Me.btnSaveMenu.Visible = False
        '
        'btnHistoryUp
        '
        Me.btnHistoryUp.Location = New System.Drawing.Point(160, 208)
        Me.btnHistoryUp.Size = New System.Drawing.Size(24, 24)
        Me.btnHistoryUp.Text = ChrW(&HAD)
        Me.btnHistoryUp.Visible = False
        '
        'btnHistoryDown
        '
        Me.btnHistoryDown.Location = New System.Drawing.Point(184, 208)
        Me.btnHistoryDown.Size = New System.Drawing.Size(24, 24)
        Me.btnHistoryDown.Text = "¯"
        Me.btnHistoryDown.Visible = False
        '
        'btnOldHistory
        '
        Me.btnOldHistory.Location = New System.Drawing.Point(128, 160)
        Me.btnOldHistory.Size = New System.Drawing.Size(16, 24)
        Me.btnOldHistory.Text = "H"
        Me.btnOldHistory.Visible = False
        '
        'btnHistoryDelete
        '
        Me.btnHistoryDelete.Location = New System.Drawing.Point(136, 208)
        Me.btnHistoryDelete.Size = New System.Drawing.Size(24, 24)
        Me.btnHistoryDelete.Text = "-"
        Me.btnHistoryDelete.Visible = False
        '
        'lstUpdateMenu
        '
        Me.lstUpdateMenu.Location = New System.Drawing.Point(152, 112)
        Me.lstUpdateMenu.Size = New System.Drawing.Size(56, 86)
        Me.lstUpdateMenu.Visible = False
        '
        'txtRetail2
        '
        Me.txtRetail2.Location = New System.Drawing.Point(128, 0)
        Me.txtRetail2.Size = New System.Drawing.Size(40, 22)
        Me.txtRetail2.Text = ""
        Me.txtRetail2.Visible = False
        '
        'cmbRetail2
        '
        Me.cmbRetail2.DisplayMember = "25,26,27,28,29,30,31,32"
        Me.cmbRetail2.Items.Add("no print")
        Me.cmbRetail2.Items.Add("20")
        Me.cmbRetail2.Items.Add("21")
        Me.cmbRetail2.Items.Add("22")
        Me.cmbRetail2.Items.Add("23")
        Me.cmbRetail2.Items.Add("24")
        Me.cmbRetail2.Items.Add("25")
        Me.cmbRetail2.Items.Add("26")
        Me.cmbRetail2.Items.Add("27")
        Me.cmbRetail2.Items.Add("28")
        Me.cmbRetail2.Items.Add("29")
        Me.cmbRetail2.Items.Add("30")
        Me.cmbRetail2.Items.Add("31")
        Me.cmbRetail2.Items.Add("32")
        Me.cmbRetail2.Items.Add("33")
        Me.cmbRetail2.Items.Add("34")
        Me.cmbRetail2.Items.Add("35")
        Me.cmbRetail2.Items.Add("36")
        Me.cmbRetail2.Items.Add("37")
        Me.cmbRetail2.Items.Add("38")
        Me.cmbRetail2.Items.Add("39")
        Me.cmbRetail2.Items.Add("40")
        Me.cmbRetail2.Items.Add("41")
        Me.cmbRetail2.Items.Add("42")
        Me.cmbRetail2.Items.Add("43")
        Me.cmbRetail2.Items.Add("44")
        Me.cmbRetail2.Items.Add("45")
        Me.cmbRetail2.Items.Add("46")
        Me.cmbRetail2.Items.Add("47")
        Me.cmbRetail2.Items.Add("48")
        Me.cmbRetail2.Items.Add("49")
        Me.cmbRetail2.Items.Add("50")
        Me.cmbRetail2.Location = New System.Drawing.Point(64, 120)
        Me.cmbRetail2.Size = New System.Drawing.Size(56, 22)
        Me.cmbRetail2.ValueMember = "25,26,27,28,29,30,31,32"
        Me.cmbRetail2.Visible = False
        '
        'cmbType
        '
        Me.cmbType.Location = New System.Drawing.Point(8, 0)
        Me.cmbType.Size = New System.Drawing.Size(120, 22)
        '
        'btnAll
        '
        Me.btnAll.Location = New System.Drawing.Point(32, 104)
        Me.btnAll.Size = New System.Drawing.Size(32, 24)
        Me.btnAll.Text = "All"
        Me.btnAll.Visible = False
        '
        'lstHistoryItems
        '
        Me.lstHistoryItems.Location = New System.Drawing.Point(8, 32)
        Me.lstHistoryItems.Size = New System.Drawing.Size(216, 198)
        Me.lstHistoryItems.Visible = False
        '
        'btnHistoryOK
        '
        Me.btnHistoryOK.Location = New System.Drawing.Point(200, 4)
        Me.btnHistoryOK.Size = New System.Drawing.Size(24, 22)
        Me.btnHistoryOK.Text = "+"
        '
        'txtHistory
        '
        Me.txtHistory.Location = New System.Drawing.Point(168, 4)
        Me.txtHistory.Size = New System.Drawing.Size(32, 22)
        Me.txtHistory.Text = ""
        '
        'lstHistoryDesc
        '
        Me.lstHistoryDesc.Location = New System.Drawing.Point(8, 48)
        Me.lstHistoryDesc.Size = New System.Drawing.Size(216, 184)
        '
        'lstHistory
        '
        Me.lstHistory.Location = New System.Drawing.Point(8, 80)
        Me.lstHistory.Size = New System.Drawing.Size(216, 156)
        Me.lstHistory.Visible = False
        '
        'btnHistory
        '
        Me.btnHistory.Location = New System.Drawing.Point(56, 184)
        Me.btnHistory.Size = New System.Drawing.Size(48, 24)
        Me.btnHistory.Text = "Menu"
        Me.btnHistory.Visible = False
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.btnRunning)
        Me.TabPage4.Controls.Add(Me.cmbInvoices)
        Me.TabPage4.Controls.Add(Me.btnRePrint)
        Me.TabPage4.Controls.Add(Me.btnTrim)
        Me.TabPage4.Controls.Add(Me.btnRecap)
        Me.TabPage4.Controls.Add(Me.lblSend)
        Me.TabPage4.Controls.Add(Me.btnNewFile)
        Me.TabPage4.Location = New System.Drawing.Point(4, 4)
        Me.TabPage4.Size = New System.Drawing.Size(232, 242)
        Me.TabPage4.Text = "Files and Stats"
        '
        'btnRunning
        '
        Me.btnRunning.Location = New System.Drawing.Point(120, 56)
        Me.btnRunning.Size = New System.Drawing.Size(104, 24)
        Me.btnRunning.Text = "Current Sales"
        Me.btnRunning.Visible = False
        '
        'cmbInvoices
        '
        Me.cmbInvoices.Location = New System.Drawing.Point(120, 112)
        Me.cmbInvoices.Size = New System.Drawing.Size(104, 22)
        '
        'btnRePrint
        '
        Me.btnRePrint.Location = New System.Drawing.Point(8, 112)
        Me.btnRePrint.Size = New System.Drawing.Size(104, 22)
        Me.btnRePrint.Text = "Reprint Receipt"
        '
        'btnTrim
        '
        Me.btnTrim.Location = New System.Drawing.Point(64, 208)
        Me.btnTrim.Size = New System.Drawing.Size(96, 24)
        Me.btnTrim.Text = "Clear Backups"
        Me.btnTrim.Visible = False
        '
        'btnRecap
        '
        Me.btnRecap.Location = New System.Drawing.Point(8, 160)
        Me.btnRecap.Size = New System.Drawing.Size(216, 22)
        Me.btnRecap.Text = "Reprint Last Sales Recap"
        '
        'lblSend
        '
        Me.lblSend.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular)
        Me.lblSend.Location = New System.Drawing.Point(40, 8)
        Me.lblSend.Size = New System.Drawing.Size(168, 96)
        Me.lblSend.Text = "POS Everywhere XTM (eXtreme Milevik Mobile)"
        '
        'btnNewFile
        '
        Me.btnNewFile.Location = New System.Drawing.Point(8, 208)
        Me.btnNewFile.Size = New System.Drawing.Size(216, 22)
        Me.btnNewFile.Text = "Close Current Sales for Transfer"
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.btnPrinterTest)
        Me.TabPage1.Controls.Add(Me.cmbConnection)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.txtPort)
        Me.TabPage1.Controls.Add(Me.btnPrinterSave)
        Me.TabPage1.Controls.Add(Me.cmbModel)
        Me.TabPage1.Controls.Add(Me.cmbSize)
        Me.TabPage1.Controls.Add(Me.txtPrinter)
        Me.TabPage1.Controls.Add(Me.btnExit)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Location = New System.Drawing.Point(4, 4)
        Me.TabPage1.Size = New System.Drawing.Size(232, 242)
        Me.TabPage1.Text = "Setup"
        '
        'btnPrinterTest
        '
        Me.btnPrinterTest.Location = New System.Drawing.Point(96, 216)
        Me.btnPrinterTest.Size = New System.Drawing.Size(40, 22)
        Me.btnPrinterTest.Text = "Test"
        '
        'cmbConnection
        '
        Me.cmbConnection.Items.Add("Network / TCP-IP")
        Me.cmbConnection.Items.Add("BlueTooth")
        Me.cmbConnection.Items.Add("Serial 9600, N, 1, NONE")
        Me.cmbConnection.Items.Add("Serial 19.2k, N, 1, NONE")
        Me.cmbConnection.Items.Add("Serial 56k, N, 1, NONE")
        Me.cmbConnection.Items.Add("Serial 115k, N, 1, NONE")
        Me.cmbConnection.Location = New System.Drawing.Point(8, 120)
        Me.cmbConnection.Size = New System.Drawing.Size(216, 22)
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 104)
        Me.Label8.Size = New System.Drawing.Size(80, 24)
        Me.Label8.Text = "Connection"
        '
        'txtPort
        '
        Me.txtPort.Location = New System.Drawing.Point(144, 168)
        Me.txtPort.Size = New System.Drawing.Size(80, 22)
        Me.txtPort.Text = "515"
        '
        'btnPrinterSave
        '
        Me.btnPrinterSave.Location = New System.Drawing.Point(8, 216)
        Me.btnPrinterSave.Size = New System.Drawing.Size(40, 22)
        Me.btnPrinterSave.Text = "Save"
        '
        'cmbModel
        '
        Me.cmbModel.Items.Add("Zebra Mobile Printer")
        Me.cmbModel.Items.Add("Generic Text")
        Me.cmbModel.Location = New System.Drawing.Point(8, 72)
        Me.cmbModel.Size = New System.Drawing.Size(216, 22)
        '
        'cmbSize
        '
        Me.cmbSize.Items.Add("4""")
        Me.cmbSize.Items.Add("3""")
        Me.cmbSize.Items.Add("2""")
        Me.cmbSize.Location = New System.Drawing.Point(8, 24)
        Me.cmbSize.Size = New System.Drawing.Size(216, 22)
        '
        'txtPrinter
        '
        Me.txtPrinter.BackColor = System.Drawing.Color.White
        Me.txtPrinter.Location = New System.Drawing.Point(8, 168)
        Me.txtPrinter.Size = New System.Drawing.Size(129, 22)
        Me.txtPrinter.Text = ""
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(184, 216)
        Me.btnExit.Size = New System.Drawing.Size(40, 22)
        Me.btnExit.Text = "Exit"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 152)
        Me.Label3.Size = New System.Drawing.Size(56, 24)
        Me.Label3.Text = "Printer IP"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 56)
        Me.Label6.Size = New System.Drawing.Size(80, 24)
        Me.Label6.Text = "Printer Model"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 8)
        Me.Label5.Size = New System.Drawing.Size(88, 24)
        Me.Label5.Text = "Receipt Witdh"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(144, 152)
        Me.Label7.Size = New System.Drawing.Size(32, 24)
        Me.Label7.Text = "Port"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 2770
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(136, 224)
        Me.Label9.Size = New System.Drawing.Size(40, 16)
        Me.Label9.Text = "v1.1c"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Form1
        '
        Me.ClientSize = New System.Drawing.Size(240, 271)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Text = " POS Everywhere XTM"

    End Sub

#End Region

End Class
