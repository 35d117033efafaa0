<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintDialogueRadForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrintDialogueRadForm))
        Me.RadButtonPrint = New System.Windows.Forms.Button()
        Me.RadButtonCancel = New System.Windows.Forms.Button()
        Me.grpCurrentMessage = New System.Windows.Forms.GroupBox()
        Me.panSubject = New System.Windows.Forms.Panel()
        Me.lblSubject = New System.Windows.Forms.Label()
        Me.RadLabelMessageSubject = New System.Windows.Forms.Label()
        Me.panSender = New System.Windows.Forms.Panel()
        Me.lblSender = New System.Windows.Forms.Label()
        Me.RadLabelMessageFrom = New System.Windows.Forms.Label()
        Me.lblMinPagesLabel = New System.Windows.Forms.Label()
        Me.lblText = New System.Windows.Forms.Label()
        Me.lblMaxPages = New System.Windows.Forms.Label()
        Me.RadLabel9 = New System.Windows.Forms.Label()
        Me.lblMinPages = New System.Windows.Forms.Label()
        Me.RadLabel8 = New System.Windows.Forms.Label()
        Me.lblMaxPagesLabel = New System.Windows.Forms.Label()
        Me.lblSavings = New System.Windows.Forms.Label()
        Me.cboPrinters = New System.Windows.Forms.ComboBox()
        Me.grpPrinter = New System.Windows.Forms.GroupBox()
        Me.grpCopies = New System.Windows.Forms.GroupBox()
        Me.NumberOfCopiesUpDown = New System.Windows.Forms.NumericUpDown()
        Me.RadLabel1 = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.grpOptions = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.optFullText = New System.Windows.Forms.RadioButton()
        Me.PrintPagesFlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.optPrintPages = New System.Windows.Forms.RadioButton()
        Me.NumberOfPagesToPrintUpDown = New System.Windows.Forms.NumericUpDown()
        Me.lblPage = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.optJustCurrentMessage = New System.Windows.Forms.RadioButton()
        Me.grpStatisitics = New System.Windows.Forms.GroupBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.lblCharsInEmail = New System.Windows.Forms.Label()
        Me.lblCharsAfterTrimming = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DoubleSidedSheetsPanel = New System.Windows.Forms.Panel()
        Me.lblSheetsInEmail = New System.Windows.Forms.Label()
        Me.lblSheetsAfterTrimming = New System.Windows.Forms.Label()
        Me.lblSheets = New System.Windows.Forms.Label()
        Me.panStatsPages = New System.Windows.Forms.Panel()
        Me.lblPagesInEmail = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblPagesAfterTrimming = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblColumn2 = New System.Windows.Forms.Label()
        Me.lblInkSaving = New System.Windows.Forms.Label()
        Me.lblPaperSaved = New System.Windows.Forms.Label()
        Me.lblPaperSavingLabel = New System.Windows.Forms.Label()
        Me.grpSavingsGreen = New System.Windows.Forms.GroupBox()
        Me.lblInkSavingLabel = New System.Windows.Forms.Label()
        Me.grpMessage = New System.Windows.Forms.GroupBox()
        Me.lblMiscText = New System.Windows.Forms.Label()
        Me.lblNoPreview = New System.Windows.Forms.Label()
        Me.grpNoPreviewWarning = New System.Windows.Forms.GroupBox()
        Me.ButtonsPanel = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.grpAttachments = New System.Windows.Forms.GroupBox()
        Me.chkPrintAttachments = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnPrinterProperties = New System.Windows.Forms.Button()
        Me.grpCurrentMessage.SuspendLayout()
        Me.panSubject.SuspendLayout()
        Me.panSender.SuspendLayout()
        Me.grpPrinter.SuspendLayout()
        Me.grpCopies.SuspendLayout()
        CType(Me.NumberOfCopiesUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOptions.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.PrintPagesFlowLayoutPanel.SuspendLayout()
        CType(Me.NumberOfPagesToPrintUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.grpStatisitics.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.DoubleSidedSheetsPanel.SuspendLayout()
        Me.panStatsPages.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.grpMessage.SuspendLayout()
        Me.grpNoPreviewWarning.SuspendLayout()
        Me.ButtonsPanel.SuspendLayout()
        Me.grpAttachments.SuspendLayout()
        Me.SuspendLayout()
        '
        'RadButtonPrint
        '
        Me.RadButtonPrint.Dock = System.Windows.Forms.DockStyle.Left
        Me.RadButtonPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadButtonPrint.ForeColor = System.Drawing.Color.White
        Me.RadButtonPrint.Location = New System.Drawing.Point(10, 10)
        Me.RadButtonPrint.Margin = New System.Windows.Forms.Padding(0)
        Me.RadButtonPrint.Name = "RadButtonPrint"
        Me.RadButtonPrint.Size = New System.Drawing.Size(217, 56)
        Me.RadButtonPrint.TabIndex = 0
        Me.RadButtonPrint.Text = "Print"
        '
        'RadButtonCancel
        '
        Me.RadButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.RadButtonCancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadButtonCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadButtonCancel.Location = New System.Drawing.Point(247, 10)
        Me.RadButtonCancel.Margin = New System.Windows.Forms.Padding(10)
        Me.RadButtonCancel.Name = "RadButtonCancel"
        Me.RadButtonCancel.Size = New System.Drawing.Size(147, 56)
        Me.RadButtonCancel.TabIndex = 1
        Me.RadButtonCancel.Text = "Cancel"
        '
        'grpCurrentMessage
        '
        Me.grpCurrentMessage.Controls.Add(Me.panSubject)
        Me.grpCurrentMessage.Controls.Add(Me.panSender)
        Me.grpCurrentMessage.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpCurrentMessage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.grpCurrentMessage.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCurrentMessage.Location = New System.Drawing.Point(12, 43)
        Me.grpCurrentMessage.Name = "grpCurrentMessage"
        Me.grpCurrentMessage.Size = New System.Drawing.Size(404, 64)
        Me.grpCurrentMessage.TabIndex = 2
        Me.grpCurrentMessage.TabStop = False
        Me.grpCurrentMessage.Text = "Current message"
        '
        'panSubject
        '
        Me.panSubject.Controls.Add(Me.lblSubject)
        Me.panSubject.Controls.Add(Me.RadLabelMessageSubject)
        Me.panSubject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panSubject.Location = New System.Drawing.Point(3, 35)
        Me.panSubject.Name = "panSubject"
        Me.panSubject.Size = New System.Drawing.Size(398, 26)
        Me.panSubject.TabIndex = 0
        '
        'lblSubject
        '
        Me.lblSubject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSubject.Location = New System.Drawing.Point(58, 0)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(340, 26)
        Me.lblSubject.TabIndex = 12
        Me.lblSubject.Text = "Subject"
        '
        'RadLabelMessageSubject
        '
        Me.RadLabelMessageSubject.BackColor = System.Drawing.Color.Transparent
        Me.RadLabelMessageSubject.Dock = System.Windows.Forms.DockStyle.Left
        Me.RadLabelMessageSubject.Location = New System.Drawing.Point(0, 0)
        Me.RadLabelMessageSubject.Name = "RadLabelMessageSubject"
        Me.RadLabelMessageSubject.Size = New System.Drawing.Size(58, 26)
        Me.RadLabelMessageSubject.TabIndex = 3
        Me.RadLabelMessageSubject.Text = "Subject:"
        '
        'panSender
        '
        Me.panSender.Controls.Add(Me.lblSender)
        Me.panSender.Controls.Add(Me.RadLabelMessageFrom)
        Me.panSender.Dock = System.Windows.Forms.DockStyle.Top
        Me.panSender.Location = New System.Drawing.Point(3, 18)
        Me.panSender.Name = "panSender"
        Me.panSender.Size = New System.Drawing.Size(398, 17)
        Me.panSender.TabIndex = 12
        '
        'lblSender
        '
        Me.lblSender.BackColor = System.Drawing.Color.Transparent
        Me.lblSender.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSender.Location = New System.Drawing.Point(58, 0)
        Me.lblSender.Name = "lblSender"
        Me.lblSender.Size = New System.Drawing.Size(340, 17)
        Me.lblSender.TabIndex = 10
        Me.lblSender.Text = "Sender"
        '
        'RadLabelMessageFrom
        '
        Me.RadLabelMessageFrom.BackColor = System.Drawing.Color.Transparent
        Me.RadLabelMessageFrom.Dock = System.Windows.Forms.DockStyle.Left
        Me.RadLabelMessageFrom.Location = New System.Drawing.Point(0, 0)
        Me.RadLabelMessageFrom.Name = "RadLabelMessageFrom"
        Me.RadLabelMessageFrom.Size = New System.Drawing.Size(58, 17)
        Me.RadLabelMessageFrom.TabIndex = 2
        Me.RadLabelMessageFrom.Text = "From:"
        '
        'lblMinPagesLabel
        '
        Me.lblMinPagesLabel.Location = New System.Drawing.Point(0, 0)
        Me.lblMinPagesLabel.Name = "lblMinPagesLabel"
        Me.lblMinPagesLabel.Size = New System.Drawing.Size(2, 2)
        Me.lblMinPagesLabel.TabIndex = 0
        '
        'lblText
        '
        Me.lblText.Location = New System.Drawing.Point(0, 0)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(100, 23)
        Me.lblText.TabIndex = 0
        '
        'lblMaxPages
        '
        Me.lblMaxPages.Location = New System.Drawing.Point(0, 0)
        Me.lblMaxPages.Name = "lblMaxPages"
        Me.lblMaxPages.Size = New System.Drawing.Size(2, 2)
        Me.lblMaxPages.TabIndex = 0
        '
        'RadLabel9
        '
        Me.RadLabel9.Location = New System.Drawing.Point(0, 0)
        Me.RadLabel9.Name = "RadLabel9"
        Me.RadLabel9.Size = New System.Drawing.Size(2, 2)
        Me.RadLabel9.TabIndex = 0
        '
        'lblMinPages
        '
        Me.lblMinPages.Location = New System.Drawing.Point(0, 0)
        Me.lblMinPages.Name = "lblMinPages"
        Me.lblMinPages.Size = New System.Drawing.Size(2, 2)
        Me.lblMinPages.TabIndex = 0
        '
        'RadLabel8
        '
        Me.RadLabel8.Location = New System.Drawing.Point(0, 0)
        Me.RadLabel8.Name = "RadLabel8"
        Me.RadLabel8.Size = New System.Drawing.Size(2, 2)
        Me.RadLabel8.TabIndex = 0
        '
        'lblMaxPagesLabel
        '
        Me.lblMaxPagesLabel.Location = New System.Drawing.Point(0, 0)
        Me.lblMaxPagesLabel.Name = "lblMaxPagesLabel"
        Me.lblMaxPagesLabel.Size = New System.Drawing.Size(2, 2)
        Me.lblMaxPagesLabel.TabIndex = 0
        '
        'lblSavings
        '
        Me.lblSavings.Location = New System.Drawing.Point(0, 0)
        Me.lblSavings.Name = "lblSavings"
        Me.lblSavings.Size = New System.Drawing.Size(2, 2)
        Me.lblSavings.TabIndex = 0
        '
        'cboPrinters
        '
        Me.cboPrinters.FormattingEnabled = True
        Me.cboPrinters.Location = New System.Drawing.Point(57, 22)
        Me.cboPrinters.Name = "cboPrinters"
        Me.cboPrinters.Size = New System.Drawing.Size(259, 21)
        Me.cboPrinters.TabIndex = 0
        '
        'grpPrinter
        '
        Me.grpPrinter.Controls.Add(Me.btnPrinterProperties)
        Me.grpPrinter.Controls.Add(Me.cboPrinters)
        Me.grpPrinter.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpPrinter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.grpPrinter.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPrinter.Location = New System.Drawing.Point(12, 513)
        Me.grpPrinter.Name = "grpPrinter"
        Me.grpPrinter.Size = New System.Drawing.Size(404, 56)
        Me.grpPrinter.TabIndex = 3
        Me.grpPrinter.TabStop = False
        Me.grpPrinter.Text = "Printer"
        '
        'grpCopies
        '
        Me.grpCopies.Controls.Add(Me.NumberOfCopiesUpDown)
        Me.grpCopies.Controls.Add(Me.RadLabel1)
        Me.grpCopies.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpCopies.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.grpCopies.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCopies.Location = New System.Drawing.Point(12, 569)
        Me.grpCopies.Name = "grpCopies"
        Me.grpCopies.Size = New System.Drawing.Size(404, 42)
        Me.grpCopies.TabIndex = 4
        Me.grpCopies.TabStop = False
        Me.grpCopies.Text = "Copies"
        '
        'NumberOfCopiesUpDown
        '
        Me.NumberOfCopiesUpDown.Location = New System.Drawing.Point(180, 15)
        Me.NumberOfCopiesUpDown.Name = "NumberOfCopiesUpDown"
        Me.NumberOfCopiesUpDown.Size = New System.Drawing.Size(120, 22)
        Me.NumberOfCopiesUpDown.TabIndex = 1
        Me.NumberOfCopiesUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumberOfCopiesUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'RadLabel1
        '
        Me.RadLabel1.BackColor = System.Drawing.Color.Transparent
        Me.RadLabel1.Location = New System.Drawing.Point(16, 17)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(96, 18)
        Me.RadLabel1.TabIndex = 0
        Me.RadLabel1.Text = "Number of copies"
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTitle.Font = New System.Drawing.Font("Segoe UI", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.ForestGreen
        Me.lblTitle.Location = New System.Drawing.Point(12, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(404, 43)
        Me.lblTitle.TabIndex = 5
        Me.lblTitle.Text = "Print Just 1"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpOptions
        '
        Me.grpOptions.Controls.Add(Me.FlowLayoutPanel3)
        Me.grpOptions.Controls.Add(Me.PrintPagesFlowLayoutPanel)
        Me.grpOptions.Controls.Add(Me.FlowLayoutPanel1)
        Me.grpOptions.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpOptions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.grpOptions.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpOptions.Location = New System.Drawing.Point(12, 358)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.Size = New System.Drawing.Size(404, 106)
        Me.grpOptions.TabIndex = 6
        Me.grpOptions.TabStop = False
        Me.grpOptions.Text = "Options"
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.Controls.Add(Me.optFullText)
        Me.FlowLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(3, 72)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(398, 27)
        Me.FlowLayoutPanel3.TabIndex = 6
        '
        'optFullText
        '
        Me.optFullText.AutoSize = True
        Me.optFullText.Location = New System.Drawing.Point(3, 3)
        Me.optFullText.Name = "optFullText"
        Me.optFullText.Size = New System.Drawing.Size(134, 17)
        Me.optFullText.TabIndex = 1
        Me.optFullText.TabStop = True
        Me.optFullText.Text = "Print the whole email"
        Me.optFullText.UseVisualStyleBackColor = True
        '
        'PrintPagesFlowLayoutPanel
        '
        Me.PrintPagesFlowLayoutPanel.Controls.Add(Me.optPrintPages)
        Me.PrintPagesFlowLayoutPanel.Controls.Add(Me.NumberOfPagesToPrintUpDown)
        Me.PrintPagesFlowLayoutPanel.Controls.Add(Me.lblPage)
        Me.PrintPagesFlowLayoutPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.PrintPagesFlowLayoutPanel.Location = New System.Drawing.Point(3, 45)
        Me.PrintPagesFlowLayoutPanel.Name = "PrintPagesFlowLayoutPanel"
        Me.PrintPagesFlowLayoutPanel.Size = New System.Drawing.Size(398, 27)
        Me.PrintPagesFlowLayoutPanel.TabIndex = 5
        '
        'optPrintPages
        '
        Me.optPrintPages.AutoSize = True
        Me.optPrintPages.Location = New System.Drawing.Point(3, 3)
        Me.optPrintPages.Name = "optPrintPages"
        Me.optPrintPages.Size = New System.Drawing.Size(74, 17)
        Me.optPrintPages.TabIndex = 3
        Me.optPrintPages.TabStop = True
        Me.optPrintPages.Text = "Print just "
        Me.optPrintPages.UseVisualStyleBackColor = True
        '
        'NumberOfPagesToPrintUpDown
        '
        Me.NumberOfPagesToPrintUpDown.Enabled = False
        Me.NumberOfPagesToPrintUpDown.Location = New System.Drawing.Point(83, 3)
        Me.NumberOfPagesToPrintUpDown.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NumberOfPagesToPrintUpDown.Name = "NumberOfPagesToPrintUpDown"
        Me.NumberOfPagesToPrintUpDown.Size = New System.Drawing.Size(32, 22)
        Me.NumberOfPagesToPrintUpDown.TabIndex = 3
        '
        'lblPage
        '
        Me.lblPage.AutoSize = True
        Me.lblPage.Location = New System.Drawing.Point(121, 0)
        Me.lblPage.Name = "lblPage"
        Me.lblPage.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.lblPage.Size = New System.Drawing.Size(33, 16)
        Me.lblPage.TabIndex = 4
        Me.lblPage.Text = "page"
        Me.lblPage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.optJustCurrentMessage)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 18)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(398, 27)
        Me.FlowLayoutPanel1.TabIndex = 4
        '
        'optJustCurrentMessage
        '
        Me.optJustCurrentMessage.AutoSize = True
        Me.optJustCurrentMessage.BackColor = System.Drawing.Color.Transparent
        Me.optJustCurrentMessage.Location = New System.Drawing.Point(3, 3)
        Me.optJustCurrentMessage.Name = "optJustCurrentMessage"
        Me.optJustCurrentMessage.Size = New System.Drawing.Size(178, 17)
        Me.optJustCurrentMessage.TabIndex = 2
        Me.optJustCurrentMessage.Text = "Print just message 1 (trimmed)"
        Me.optJustCurrentMessage.UseVisualStyleBackColor = False
        '
        'grpStatisitics
        '
        Me.grpStatisitics.BackColor = System.Drawing.Color.Transparent
        Me.grpStatisitics.Controls.Add(Me.Panel5)
        Me.grpStatisitics.Controls.Add(Me.DoubleSidedSheetsPanel)
        Me.grpStatisitics.Controls.Add(Me.panStatsPages)
        Me.grpStatisitics.Controls.Add(Me.Panel2)
        Me.grpStatisitics.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpStatisitics.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.grpStatisitics.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpStatisitics.Location = New System.Drawing.Point(12, 185)
        Me.grpStatisitics.Name = "grpStatisitics"
        Me.grpStatisitics.Size = New System.Drawing.Size(404, 118)
        Me.grpStatisitics.TabIndex = 7
        Me.grpStatisitics.TabStop = False
        Me.grpStatisitics.Text = "Statistics"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.lblCharsInEmail)
        Me.Panel5.Controls.Add(Me.lblCharsAfterTrimming)
        Me.Panel5.Controls.Add(Me.Label5)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(3, 87)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Panel5.Size = New System.Drawing.Size(398, 23)
        Me.Panel5.TabIndex = 16
        '
        'lblCharsInEmail
        '
        Me.lblCharsInEmail.BackColor = System.Drawing.Color.Transparent
        Me.lblCharsInEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCharsInEmail.Location = New System.Drawing.Point(137, 0)
        Me.lblCharsInEmail.Name = "lblCharsInEmail"
        Me.lblCharsInEmail.Size = New System.Drawing.Size(148, 23)
        Me.lblCharsInEmail.TabIndex = 11
        Me.lblCharsInEmail.Text = "NA"
        Me.lblCharsInEmail.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCharsAfterTrimming
        '
        Me.lblCharsAfterTrimming.BackColor = System.Drawing.Color.Transparent
        Me.lblCharsAfterTrimming.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblCharsAfterTrimming.Location = New System.Drawing.Point(285, 0)
        Me.lblCharsAfterTrimming.Name = "lblCharsAfterTrimming"
        Me.lblCharsAfterTrimming.Size = New System.Drawing.Size(113, 23)
        Me.lblCharsAfterTrimming.TabIndex = 12
        Me.lblCharsAfterTrimming.Text = "NA"
        Me.lblCharsAfterTrimming.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label5.Location = New System.Drawing.Point(10, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(127, 23)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Characters"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DoubleSidedSheetsPanel
        '
        Me.DoubleSidedSheetsPanel.Controls.Add(Me.lblSheetsInEmail)
        Me.DoubleSidedSheetsPanel.Controls.Add(Me.lblSheetsAfterTrimming)
        Me.DoubleSidedSheetsPanel.Controls.Add(Me.lblSheets)
        Me.DoubleSidedSheetsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DoubleSidedSheetsPanel.Location = New System.Drawing.Point(3, 64)
        Me.DoubleSidedSheetsPanel.Name = "DoubleSidedSheetsPanel"
        Me.DoubleSidedSheetsPanel.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.DoubleSidedSheetsPanel.Size = New System.Drawing.Size(398, 23)
        Me.DoubleSidedSheetsPanel.TabIndex = 15
        '
        'lblSheetsInEmail
        '
        Me.lblSheetsInEmail.BackColor = System.Drawing.Color.Transparent
        Me.lblSheetsInEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSheetsInEmail.Location = New System.Drawing.Point(137, 0)
        Me.lblSheetsInEmail.Name = "lblSheetsInEmail"
        Me.lblSheetsInEmail.Size = New System.Drawing.Size(148, 23)
        Me.lblSheetsInEmail.TabIndex = 7
        Me.lblSheetsInEmail.Text = "NA"
        Me.lblSheetsInEmail.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSheetsAfterTrimming
        '
        Me.lblSheetsAfterTrimming.BackColor = System.Drawing.Color.Transparent
        Me.lblSheetsAfterTrimming.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblSheetsAfterTrimming.Location = New System.Drawing.Point(285, 0)
        Me.lblSheetsAfterTrimming.Name = "lblSheetsAfterTrimming"
        Me.lblSheetsAfterTrimming.Size = New System.Drawing.Size(113, 23)
        Me.lblSheetsAfterTrimming.TabIndex = 5
        Me.lblSheetsAfterTrimming.Text = "NA"
        Me.lblSheetsAfterTrimming.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSheets
        '
        Me.lblSheets.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblSheets.Location = New System.Drawing.Point(10, 0)
        Me.lblSheets.Name = "lblSheets"
        Me.lblSheets.Size = New System.Drawing.Size(127, 23)
        Me.lblSheets.TabIndex = 9
        Me.lblSheets.Text = "Double-sided sheets"
        Me.lblSheets.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'panStatsPages
        '
        Me.panStatsPages.Controls.Add(Me.lblPagesInEmail)
        Me.panStatsPages.Controls.Add(Me.Label1)
        Me.panStatsPages.Controls.Add(Me.lblPagesAfterTrimming)
        Me.panStatsPages.Dock = System.Windows.Forms.DockStyle.Top
        Me.panStatsPages.Location = New System.Drawing.Point(3, 41)
        Me.panStatsPages.Name = "panStatsPages"
        Me.panStatsPages.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.panStatsPages.Size = New System.Drawing.Size(398, 23)
        Me.panStatsPages.TabIndex = 14
        '
        'lblPagesInEmail
        '
        Me.lblPagesInEmail.BackColor = System.Drawing.Color.Transparent
        Me.lblPagesInEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPagesInEmail.Location = New System.Drawing.Point(137, 0)
        Me.lblPagesInEmail.Name = "lblPagesInEmail"
        Me.lblPagesInEmail.Size = New System.Drawing.Size(148, 23)
        Me.lblPagesInEmail.TabIndex = 1
        Me.lblPagesInEmail.Text = "NA"
        Me.lblPagesInEmail.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Location = New System.Drawing.Point(10, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(127, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Pages"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPagesAfterTrimming
        '
        Me.lblPagesAfterTrimming.BackColor = System.Drawing.Color.Transparent
        Me.lblPagesAfterTrimming.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblPagesAfterTrimming.Location = New System.Drawing.Point(285, 0)
        Me.lblPagesAfterTrimming.Name = "lblPagesAfterTrimming"
        Me.lblPagesAfterTrimming.Size = New System.Drawing.Size(113, 23)
        Me.lblPagesAfterTrimming.TabIndex = 3
        Me.lblPagesAfterTrimming.Text = "NA"
        Me.lblPagesAfterTrimming.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.lblColumn2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(3, 18)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(398, 23)
        Me.Panel2.TabIndex = 13
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(121, 4)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(89, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Before trimming"
        '
        'lblColumn2
        '
        Me.lblColumn2.AutoSize = True
        Me.lblColumn2.BackColor = System.Drawing.Color.Transparent
        Me.lblColumn2.Location = New System.Drawing.Point(252, 4)
        Me.lblColumn2.Name = "lblColumn2"
        Me.lblColumn2.Size = New System.Drawing.Size(81, 13)
        Me.lblColumn2.TabIndex = 2
        Me.lblColumn2.Text = "After trimming"
        '
        'lblInkSaving
        '
        Me.lblInkSaving.AutoSize = True
        Me.lblInkSaving.BackColor = System.Drawing.Color.Transparent
        Me.lblInkSaving.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInkSaving.Location = New System.Drawing.Point(281, 3)
        Me.lblInkSaving.Name = "lblInkSaving"
        Me.lblInkSaving.Size = New System.Drawing.Size(34, 21)
        Me.lblInkSaving.TabIndex = 16
        Me.lblInkSaving.Text = "NA"
        '
        'lblPaperSaved
        '
        Me.lblPaperSaved.AutoSize = True
        Me.lblPaperSaved.BackColor = System.Drawing.Color.Transparent
        Me.lblPaperSaved.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPaperSaved.Location = New System.Drawing.Point(143, 3)
        Me.lblPaperSaved.Name = "lblPaperSaved"
        Me.lblPaperSaved.Size = New System.Drawing.Size(34, 21)
        Me.lblPaperSaved.TabIndex = 13
        Me.lblPaperSaved.Text = "NA"
        '
        'lblPaperSavingLabel
        '
        Me.lblPaperSavingLabel.AutoSize = True
        Me.lblPaperSavingLabel.BackColor = System.Drawing.Color.Transparent
        Me.lblPaperSavingLabel.Location = New System.Drawing.Point(37, 8)
        Me.lblPaperSavingLabel.Name = "lblPaperSavingLabel"
        Me.lblPaperSavingLabel.Size = New System.Drawing.Size(73, 13)
        Me.lblPaperSavingLabel.TabIndex = 10
        Me.lblPaperSavingLabel.Text = "Paper Saving"
        '
        'grpSavingsGreen
        '
        Me.grpSavingsGreen.BackColor = System.Drawing.Color.Transparent
        Me.grpSavingsGreen.Controls.Add(Me.lblPaperSavingLabel)
        Me.grpSavingsGreen.Controls.Add(Me.lblPaperSaved)
        Me.grpSavingsGreen.Controls.Add(Me.lblInkSavingLabel)
        Me.grpSavingsGreen.Controls.Add(Me.lblInkSaving)
        Me.grpSavingsGreen.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpSavingsGreen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.grpSavingsGreen.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpSavingsGreen.Location = New System.Drawing.Point(12, 303)
        Me.grpSavingsGreen.Name = "grpSavingsGreen"
        Me.grpSavingsGreen.Size = New System.Drawing.Size(404, 55)
        Me.grpSavingsGreen.TabIndex = 8
        Me.grpSavingsGreen.TabStop = False
        Me.grpSavingsGreen.Text = "Savings"
        '
        'lblInkSavingLabel
        '
        Me.lblInkSavingLabel.AutoSize = True
        Me.lblInkSavingLabel.BackColor = System.Drawing.Color.Transparent
        Me.lblInkSavingLabel.Location = New System.Drawing.Point(207, 8)
        Me.lblInkSavingLabel.Name = "lblInkSavingLabel"
        Me.lblInkSavingLabel.Size = New System.Drawing.Size(59, 13)
        Me.lblInkSavingLabel.TabIndex = 14
        Me.lblInkSavingLabel.Text = "Ink saving"
        '
        'grpMessage
        '
        Me.grpMessage.Controls.Add(Me.lblMiscText)
        Me.grpMessage.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpMessage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.grpMessage.Location = New System.Drawing.Point(12, 107)
        Me.grpMessage.Name = "grpMessage"
        Me.grpMessage.Size = New System.Drawing.Size(404, 78)
        Me.grpMessage.TabIndex = 9
        Me.grpMessage.TabStop = False
        Me.grpMessage.Text = "Savings"
        '
        'lblMiscText
        '
        Me.lblMiscText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMiscText.Location = New System.Drawing.Point(3, 18)
        Me.lblMiscText.Name = "lblMiscText"
        Me.lblMiscText.Size = New System.Drawing.Size(398, 57)
        Me.lblMiscText.TabIndex = 0
        Me.lblMiscText.Text = "No text was found to discard.  No savings can be made."
        Me.lblMiscText.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNoPreview
        '
        Me.lblNoPreview.BackColor = System.Drawing.Color.DarkGray
        Me.lblNoPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNoPreview.Location = New System.Drawing.Point(3, 18)
        Me.lblNoPreview.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNoPreview.Name = "lblNoPreview"
        Me.lblNoPreview.Size = New System.Drawing.Size(398, 60)
        Me.lblNoPreview.TabIndex = 0
        Me.lblNoPreview.Text = "The trimming of text is only previewed when you are working in the Inbox folder. " & _
            " It will be trimmed when printed."
        Me.lblNoPreview.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpNoPreviewWarning
        '
        Me.grpNoPreviewWarning.Controls.Add(Me.lblNoPreview)
        Me.grpNoPreviewWarning.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpNoPreviewWarning.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.grpNoPreviewWarning.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpNoPreviewWarning.Location = New System.Drawing.Point(12, 611)
        Me.grpNoPreviewWarning.Name = "grpNoPreviewWarning"
        Me.grpNoPreviewWarning.Size = New System.Drawing.Size(404, 81)
        Me.grpNoPreviewWarning.TabIndex = 10
        Me.grpNoPreviewWarning.TabStop = False
        '
        'ButtonsPanel
        '
        Me.ButtonsPanel.Controls.Add(Me.RadButtonCancel)
        Me.ButtonsPanel.Controls.Add(Me.Panel4)
        Me.ButtonsPanel.Controls.Add(Me.RadButtonPrint)
        Me.ButtonsPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ButtonsPanel.Location = New System.Drawing.Point(12, 684)
        Me.ButtonsPanel.Name = "ButtonsPanel"
        Me.ButtonsPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.ButtonsPanel.Size = New System.Drawing.Size(404, 76)
        Me.ButtonsPanel.TabIndex = 13
        '
        'Panel4
        '
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel4.Location = New System.Drawing.Point(227, 10)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(20, 56)
        Me.Panel4.TabIndex = 2
        '
        'grpAttachments
        '
        Me.grpAttachments.Controls.Add(Me.chkPrintAttachments)
        Me.grpAttachments.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpAttachments.Location = New System.Drawing.Point(12, 464)
        Me.grpAttachments.Name = "grpAttachments"
        Me.grpAttachments.Size = New System.Drawing.Size(404, 49)
        Me.grpAttachments.TabIndex = 1
        Me.grpAttachments.TabStop = False
        Me.grpAttachments.Text = "Attachments"
        '
        'chkPrintAttachments
        '
        Me.chkPrintAttachments.AutoSize = True
        Me.chkPrintAttachments.Location = New System.Drawing.Point(16, 21)
        Me.chkPrintAttachments.Name = "chkPrintAttachments"
        Me.chkPrintAttachments.Size = New System.Drawing.Size(248, 17)
        Me.chkPrintAttachments.TabIndex = 8
        Me.chkPrintAttachments.Text = "Print Word, Excel and and PDF attachments"
        Me.chkPrintAttachments.UseVisualStyleBackColor = True
        '
        'btnPrinterProperties
        '
        Me.btnPrinterProperties.Location = New System.Drawing.Point(322, 17)
        Me.btnPrinterProperties.Name = "btnPrinterProperties"
        Me.btnPrinterProperties.Size = New System.Drawing.Size(72, 29)
        Me.btnPrinterProperties.TabIndex = 1
        Me.btnPrinterProperties.Text = "Properties"
        Me.btnPrinterProperties.UseVisualStyleBackColor = True
        '
        'PrintDialogueRadForm
        '
        Me.AcceptButton = Me.RadButtonPrint
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.CancelButton = Me.RadButtonCancel
        Me.ClientSize = New System.Drawing.Size(428, 760)
        Me.Controls.Add(Me.grpNoPreviewWarning)
        Me.Controls.Add(Me.grpCopies)
        Me.Controls.Add(Me.ButtonsPanel)
        Me.Controls.Add(Me.grpPrinter)
        Me.Controls.Add(Me.grpAttachments)
        Me.Controls.Add(Me.grpOptions)
        Me.Controls.Add(Me.grpSavingsGreen)
        Me.Controls.Add(Me.grpStatisitics)
        Me.Controls.Add(Me.grpMessage)
        Me.Controls.Add(Me.grpCurrentMessage)
        Me.Controls.Add(Me.lblTitle)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "PrintDialogueRadForm"
        Me.Padding = New System.Windows.Forms.Padding(12, 0, 12, 0)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Print Page 1"
        Me.grpCurrentMessage.ResumeLayout(False)
        Me.panSubject.ResumeLayout(False)
        Me.panSender.ResumeLayout(False)
        Me.grpPrinter.ResumeLayout(False)
        Me.grpCopies.ResumeLayout(False)
        CType(Me.NumberOfCopiesUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOptions.ResumeLayout(False)
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.PrintPagesFlowLayoutPanel.ResumeLayout(False)
        Me.PrintPagesFlowLayoutPanel.PerformLayout()
        CType(Me.NumberOfPagesToPrintUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.grpStatisitics.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.DoubleSidedSheetsPanel.ResumeLayout(False)
        Me.panStatsPages.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.grpMessage.ResumeLayout(False)
        Me.grpNoPreviewWarning.ResumeLayout(False)
        Me.ButtonsPanel.ResumeLayout(False)
        Me.grpAttachments.ResumeLayout(False)
        Me.grpAttachments.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblColumn2 As System.Windows.Forms.Label
    Friend WithEvents lblPaperSavingLabel As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblInkSavingLabel As System.Windows.Forms.Label
    Friend WithEvents RadButtonCancel As System.Windows.Forms.Button
    Friend WithEvents RadButtonPrint As System.Windows.Forms.Button
    Friend WithEvents RadLabel8 As System.Windows.Forms.Label
    Friend WithEvents RadLabel9 As System.Windows.Forms.Label
    Friend WithEvents RadLabelMessageFrom As System.Windows.Forms.Label
    Friend WithEvents RadLabelMessageSubject As System.Windows.Forms.Label
    Friend WithEvents cboPrinters As System.Windows.Forms.ComboBox
    Friend WithEvents grpCurrentMessage As System.Windows.Forms.GroupBox
    Friend WithEvents grpMessage As System.Windows.Forms.GroupBox
    Friend WithEvents grpOptions As System.Windows.Forms.GroupBox
    Friend WithEvents grpPrinter As System.Windows.Forms.GroupBox
    Friend WithEvents grpSavingsGreen As System.Windows.Forms.GroupBox
    Friend WithEvents grpStatisitics As System.Windows.Forms.GroupBox
    Friend WithEvents lblCharsAfterTrimming As System.Windows.Forms.Label
    Friend WithEvents lblCharsInEmail As System.Windows.Forms.Label
    Friend WithEvents lblInkSaving As System.Windows.Forms.Label
    Friend WithEvents lblMaxPages As System.Windows.Forms.Label
    Friend WithEvents lblMaxPagesLabel As System.Windows.Forms.Label
    Friend WithEvents lblMinPages As System.Windows.Forms.Label
    Friend WithEvents lblMinPagesLabel As System.Windows.Forms.Label
    Friend WithEvents lblMiscText As System.Windows.Forms.Label
    Friend WithEvents lblPagesAfterTrimming As System.Windows.Forms.Label
    Friend WithEvents lblPagesInEmail As System.Windows.Forms.Label
    Friend WithEvents lblPaperSaved As System.Windows.Forms.Label
    Friend WithEvents lblSavings As System.Windows.Forms.Label
    Friend WithEvents lblSender As System.Windows.Forms.Label
    Friend WithEvents lblSheets As System.Windows.Forms.Label
    Friend WithEvents lblSheetsAfterTrimming As System.Windows.Forms.Label
    Friend WithEvents lblSheetsInEmail As System.Windows.Forms.Label
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents RadLabel1 As System.Windows.Forms.Label
    Friend WithEvents NumberOfCopiesUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpCopies As System.Windows.Forms.GroupBox
    Friend WithEvents NumberOfPagesToPrintUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents optFullText As System.Windows.Forms.RadioButton
    Friend WithEvents PrintPagesFlowLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents optPrintPages As System.Windows.Forms.RadioButton
    Friend WithEvents lblPage As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents optJustCurrentMessage As System.Windows.Forms.RadioButton
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents DoubleSidedSheetsPanel As System.Windows.Forms.Panel
    Friend WithEvents panStatsPages As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblNoPreview As System.Windows.Forms.Label
    Friend WithEvents grpNoPreviewWarning As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonsPanel As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents grpAttachments As System.Windows.Forms.GroupBox
    Friend WithEvents chkPrintAttachments As System.Windows.Forms.CheckBox
    Friend WithEvents panSubject As System.Windows.Forms.Panel
    Friend WithEvents lblSubject As System.Windows.Forms.Label
    Friend WithEvents panSender As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnPrinterProperties As System.Windows.Forms.Button
End Class
