<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class OptionsRadForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OptionsRadForm))
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBoxP = New System.Windows.Forms.ComboBox()
        Me.ComboBoxQ = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblKsDialogueBox = New System.Windows.Forms.Label()
        Me.lblKsQuickPrint = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnDeleteLicence = New System.Windows.Forms.Button()
        Me.btnSaveAndClose = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel6 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblKeyboardShortcutsCompany = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblCompanyInterceptOutlookPrintCommands = New System.Windows.Forms.Label()
        Me.chkInterceptOutlookPrintCommands = New System.Windows.Forms.CheckBox()
        Me.lblIntercept = New System.Windows.Forms.Label()
        Me.lblInterceptOutlookCompany = New System.Windows.Forms.Label()
        Me.lblCalculateSavings = New System.Windows.Forms.Label()
        Me.lblCompanyDoubleSidedPrinting = New System.Windows.Forms.Label()
        Me.lblCalculateSavingsTitle = New System.Windows.Forms.Label()
        Me.chkDoubleSidedPrinting = New System.Windows.Forms.CheckBox()
        Me.lblCompanyCountPages = New System.Windows.Forms.Label()
        Me.chkCalculateSavings = New System.Windows.Forms.CheckBox()
        Me.lblDiscardPts = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtCustomFooter = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblCompanyExplanationOnPrintout = New System.Windows.Forms.Label()
        Me.chkExplanationOnPrintout = New System.Windows.Forms.CheckBox()
        Me.lblPrintoutFooter = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chkPrintPagesIsDefault = New System.Windows.Forms.CheckBox()
        Me.chkAllowPrintPages = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.chkTreatAllEmailsAsReadOnly = New System.Windows.Forms.CheckBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblPrintOnA = New System.Windows.Forms.Label()
        Me.chkPrintOnArrival = New System.Windows.Forms.CheckBox()
        Me.lblPrintOnArrivalCompany = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.chkPrintOnSend = New System.Windows.Forms.CheckBox()
        Me.chkPromptBeforePrintOnSend = New System.Windows.Forms.CheckBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.chkMultipleLocationsForData = New System.Windows.Forms.CheckBox()
        Me.grpLicence = New System.Windows.Forms.GroupBox()
        Me.lblLicence = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TabControlAdv1 = New Syncfusion.Windows.Forms.Tools.TabControlAdv()
        Me.tabKeyboardShortCuts = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.FlowLayoutPanel9 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel8 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel7 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblKS = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.tabOutlookCommands = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.tabCalculateSavings = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.tabDiscardPoints = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.DiscardPointsDataGridView = New System.Windows.Forms.DataGridView()
        Me.DataGridViewCheckBoxColumn2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TextTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn3 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DiscardPointsBindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.DiscardPoints1 = New PrintJust1.DiscardPoints()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.tabExplanationOnPrintout = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.tabPrintPages = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.tabTreatAllMailsAsReadOnly = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.tabReset = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.TabOtherOptions = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.chkKeepMailUnRead = New System.Windows.Forms.CheckBox()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.grpLicence.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.TabControlAdv1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControlAdv1.SuspendLayout()
        Me.tabKeyboardShortCuts.SuspendLayout()
        Me.FlowLayoutPanel9.SuspendLayout()
        Me.FlowLayoutPanel8.SuspendLayout()
        Me.FlowLayoutPanel7.SuspendLayout()
        Me.tabOutlookCommands.SuspendLayout()
        Me.tabCalculateSavings.SuspendLayout()
        Me.tabDiscardPoints.SuspendLayout()
        CType(Me.DiscardPointsDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DiscardPointsBindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DiscardPoints1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabExplanationOnPrintout.SuspendLayout()
        Me.tabPrintPages.SuspendLayout()
        Me.tabTreatAllMailsAsReadOnly.SuspendLayout()
        Me.tabReset.SuspendLayout()
        Me.TabOtherOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'ComboBox1
        '
        Me.ComboBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"1", "T", "(don't use)"})
        Me.ComboBox1.Location = New System.Drawing.Point(87, 3)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(77, 24)
        Me.ComboBox1.TabIndex = 3
        '
        'ComboBoxP
        '
        Me.ComboBoxP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBoxP.FormattingEnabled = True
        Me.ComboBoxP.Items.AddRange(New Object() {"Outlook's standard print method", "the PrintPage1 dialogue box", "PrintPage1's quick print method"})
        Me.ComboBoxP.Location = New System.Drawing.Point(254, 3)
        Me.ComboBoxP.Name = "ComboBoxP"
        Me.ComboBoxP.Size = New System.Drawing.Size(247, 24)
        Me.ComboBoxP.TabIndex = 1
        '
        'ComboBoxQ
        '
        Me.ComboBoxQ.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBoxQ.FormattingEnabled = True
        Me.ComboBoxQ.Items.AddRange(New Object() {"Q", "(don't use)"})
        Me.ComboBoxQ.Location = New System.Drawing.Point(87, 3)
        Me.ComboBoxQ.Name = "ComboBoxQ"
        Me.ComboBoxQ.Size = New System.Drawing.Size(77, 24)
        Me.ComboBoxQ.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Me.Label1.Size = New System.Drawing.Size(245, 20)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "CTRL+P will print the selected email with"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 4)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Me.Label2.Size = New System.Drawing.Size(78, 20)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Use CTRL+"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Padding = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Me.Label3.Size = New System.Drawing.Size(78, 20)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Use CTRL+"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKsDialogueBox
        '
        Me.lblKsDialogueBox.AutoSize = True
        Me.lblKsDialogueBox.BackColor = System.Drawing.Color.Transparent
        Me.lblKsDialogueBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKsDialogueBox.Location = New System.Drawing.Point(87, 0)
        Me.lblKsDialogueBox.Name = "lblKsDialogueBox"
        Me.lblKsDialogueBox.Padding = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Me.lblKsDialogueBox.Size = New System.Drawing.Size(301, 20)
        Me.lblKsDialogueBox.TabIndex = 7
        Me.lblKsDialogueBox.Text = "to print the selected email with PJ1's dialogue box"
        Me.lblKsDialogueBox.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKsQuickPrint
        '
        Me.lblKsQuickPrint.AutoSize = True
        Me.lblKsQuickPrint.BackColor = System.Drawing.Color.Transparent
        Me.lblKsQuickPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKsQuickPrint.Location = New System.Drawing.Point(3, 0)
        Me.lblKsQuickPrint.Name = "lblKsQuickPrint"
        Me.lblKsQuickPrint.Padding = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Me.lblKsQuickPrint.Size = New System.Drawing.Size(331, 20)
        Me.lblKsQuickPrint.TabIndex = 8
        Me.lblKsQuickPrint.Text = "to print the selected email with PJ1's quick print method"
        Me.lblKsQuickPrint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(10, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(636, 38)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Keyboard shortcuts"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(10, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(636, 38)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Intercept Outlook print commands"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnDeleteLicence
        '
        Me.btnDeleteLicence.BackColor = System.Drawing.Color.LightSalmon
        Me.btnDeleteLicence.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDeleteLicence.Location = New System.Drawing.Point(230, 100)
        Me.btnDeleteLicence.Name = "btnDeleteLicence"
        Me.btnDeleteLicence.Size = New System.Drawing.Size(130, 24)
        Me.btnDeleteLicence.TabIndex = 0
        Me.btnDeleteLicence.Text = "Delete licence"
        Me.btnDeleteLicence.UseVisualStyleBackColor = False
        '
        'btnSaveAndClose
        '
        Me.btnSaveAndClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAndClose.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveAndClose.Location = New System.Drawing.Point(699, 10)
        Me.btnSaveAndClose.Name = "btnSaveAndClose"
        Me.btnSaveAndClose.Size = New System.Drawing.Size(130, 38)
        Me.btnSaveAndClose.TabIndex = 1
        Me.btnSaveAndClose.Text = "Save and close"
        '
        'FlowLayoutPanel6
        '
        Me.FlowLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel6.Location = New System.Drawing.Point(10, 204)
        Me.FlowLayoutPanel6.Name = "FlowLayoutPanel6"
        Me.FlowLayoutPanel6.Size = New System.Drawing.Size(636, 100)
        Me.FlowLayoutPanel6.TabIndex = 15
        '
        'lblKeyboardShortcutsCompany
        '
        Me.lblKeyboardShortcutsCompany.BackColor = System.Drawing.Color.White
        Me.lblKeyboardShortcutsCompany.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblKeyboardShortcutsCompany.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKeyboardShortcutsCompany.Location = New System.Drawing.Point(10, 115)
        Me.lblKeyboardShortcutsCompany.Name = "lblKeyboardShortcutsCompany"
        Me.lblKeyboardShortcutsCompany.Size = New System.Drawing.Size(666, 23)
        Me.lblKeyboardShortcutsCompany.TabIndex = 10
        Me.lblKeyboardShortcutsCompany.Text = "Your company has locked the CTRL+P option."
        Me.lblKeyboardShortcutsCompany.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FlowLayoutPanel4
        '
        Me.FlowLayoutPanel4.AutoSize = True
        Me.FlowLayoutPanel4.Controls.Add(Me.lblKsQuickPrint)
        Me.FlowLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel4.Location = New System.Drawing.Point(10, 174)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        Me.FlowLayoutPanel4.Size = New System.Drawing.Size(636, 30)
        Me.FlowLayoutPanel4.TabIndex = 13
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.Controls.Add(Me.Label3)
        Me.FlowLayoutPanel3.Controls.Add(Me.lblKsDialogueBox)
        Me.FlowLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(10, 141)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(636, 33)
        Me.FlowLayoutPanel3.TabIndex = 12
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(10, 91)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Padding = New System.Windows.Forms.Padding(0, 20, 0, 0)
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(636, 50)
        Me.FlowLayoutPanel2.TabIndex = 11
        '
        'FlowLayoutPanel5
        '
        Me.FlowLayoutPanel5.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        Me.FlowLayoutPanel5.Size = New System.Drawing.Size(200, 100)
        Me.FlowLayoutPanel5.TabIndex = 0
        '
        'lblCompanyInterceptOutlookPrintCommands
        '
        Me.lblCompanyInterceptOutlookPrintCommands.AutoSize = True
        Me.lblCompanyInterceptOutlookPrintCommands.BackColor = System.Drawing.Color.White
        Me.lblCompanyInterceptOutlookPrintCommands.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanyInterceptOutlookPrintCommands.Location = New System.Drawing.Point(10, 232)
        Me.lblCompanyInterceptOutlookPrintCommands.Name = "lblCompanyInterceptOutlookPrintCommands"
        Me.lblCompanyInterceptOutlookPrintCommands.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.lblCompanyInterceptOutlookPrintCommands.Size = New System.Drawing.Size(272, 26)
        Me.lblCompanyInterceptOutlookPrintCommands.TabIndex = 15
        Me.lblCompanyInterceptOutlookPrintCommands.Text = "lblCompanyInterceptOutlookPrintCommands"
        '
        'chkInterceptOutlookPrintCommands
        '
        Me.chkInterceptOutlookPrintCommands.AutoSize = True
        Me.chkInterceptOutlookPrintCommands.BackColor = System.Drawing.Color.White
        Me.chkInterceptOutlookPrintCommands.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInterceptOutlookPrintCommands.Location = New System.Drawing.Point(10, 211)
        Me.chkInterceptOutlookPrintCommands.Name = "chkInterceptOutlookPrintCommands"
        Me.chkInterceptOutlookPrintCommands.Size = New System.Drawing.Size(354, 20)
        Me.chkInterceptOutlookPrintCommands.TabIndex = 13
        Me.chkInterceptOutlookPrintCommands.Text = "Use PP1 instead of Outlook's standard print commands"
        Me.chkInterceptOutlookPrintCommands.UseVisualStyleBackColor = False
        '
        'lblIntercept
        '
        Me.lblIntercept.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblIntercept.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIntercept.Location = New System.Drawing.Point(10, 38)
        Me.lblIntercept.Name = "lblIntercept"
        Me.lblIntercept.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.lblIntercept.Size = New System.Drawing.Size(636, 173)
        Me.lblIntercept.TabIndex = 14
        Me.lblIntercept.Text = resources.GetString("lblIntercept.Text")
        '
        'lblInterceptOutlookCompany
        '
        Me.lblInterceptOutlookCompany.Location = New System.Drawing.Point(12, 195)
        Me.lblInterceptOutlookCompany.Name = "lblInterceptOutlookCompany"
        Me.lblInterceptOutlookCompany.Size = New System.Drawing.Size(100, 23)
        Me.lblInterceptOutlookCompany.TabIndex = 0
        '
        'lblCalculateSavings
        '
        Me.lblCalculateSavings.BackColor = System.Drawing.Color.White
        Me.lblCalculateSavings.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblCalculateSavings.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCalculateSavings.Location = New System.Drawing.Point(0, 38)
        Me.lblCalculateSavings.Name = "lblCalculateSavings"
        Me.lblCalculateSavings.Size = New System.Drawing.Size(686, 117)
        Me.lblCalculateSavings.TabIndex = 1
        Me.lblCalculateSavings.Text = "Turning this off may speed up printing" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "4" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "5" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "6" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "7"
        '
        'lblCompanyDoubleSidedPrinting
        '
        Me.lblCompanyDoubleSidedPrinting.AutoSize = True
        Me.lblCompanyDoubleSidedPrinting.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanyDoubleSidedPrinting.Location = New System.Drawing.Point(10, 252)
        Me.lblCompanyDoubleSidedPrinting.Name = "lblCompanyDoubleSidedPrinting"
        Me.lblCompanyDoubleSidedPrinting.Size = New System.Drawing.Size(318, 17)
        Me.lblCompanyDoubleSidedPrinting.TabIndex = 11
        Me.lblCompanyDoubleSidedPrinting.Text = "The company has turned this option on for everyone."
        Me.lblCompanyDoubleSidedPrinting.Visible = False
        '
        'lblCalculateSavingsTitle
        '
        Me.lblCalculateSavingsTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblCalculateSavingsTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblCalculateSavingsTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCalculateSavingsTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblCalculateSavingsTitle.Name = "lblCalculateSavingsTitle"
        Me.lblCalculateSavingsTitle.Size = New System.Drawing.Size(686, 38)
        Me.lblCalculateSavingsTitle.TabIndex = 10
        Me.lblCalculateSavingsTitle.Text = "Calulating savings"
        Me.lblCalculateSavingsTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkDoubleSidedPrinting
        '
        Me.chkDoubleSidedPrinting.AutoSize = True
        Me.chkDoubleSidedPrinting.BackColor = System.Drawing.Color.White
        Me.chkDoubleSidedPrinting.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoubleSidedPrinting.Location = New System.Drawing.Point(10, 228)
        Me.chkDoubleSidedPrinting.Name = "chkDoubleSidedPrinting"
        Me.chkDoubleSidedPrinting.Size = New System.Drawing.Size(465, 21)
        Me.chkDoubleSidedPrinting.TabIndex = 4
        Me.chkDoubleSidedPrinting.Text = "Tick this box if the printer you usually use prints on both sides of the paper"
        Me.chkDoubleSidedPrinting.UseVisualStyleBackColor = False
        '
        'lblCompanyCountPages
        '
        Me.lblCompanyCountPages.AutoSize = True
        Me.lblCompanyCountPages.BackColor = System.Drawing.Color.White
        Me.lblCompanyCountPages.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanyCountPages.Location = New System.Drawing.Point(13, 180)
        Me.lblCompanyCountPages.Name = "lblCompanyCountPages"
        Me.lblCompanyCountPages.Size = New System.Drawing.Size(318, 17)
        Me.lblCompanyCountPages.TabIndex = 3
        Me.lblCompanyCountPages.Text = "The company has turned this option on for everyone."
        '
        'chkCalculateSavings
        '
        Me.chkCalculateSavings.AutoSize = True
        Me.chkCalculateSavings.BackColor = System.Drawing.Color.White
        Me.chkCalculateSavings.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCalculateSavings.Location = New System.Drawing.Point(10, 156)
        Me.chkCalculateSavings.Name = "chkCalculateSavings"
        Me.chkCalculateSavings.Size = New System.Drawing.Size(126, 21)
        Me.chkCalculateSavings.TabIndex = 0
        Me.chkCalculateSavings.Text = "Calculate savings"
        Me.chkCalculateSavings.UseVisualStyleBackColor = False
        '
        'lblDiscardPts
        '
        Me.lblDiscardPts.BackColor = System.Drawing.Color.White
        Me.lblDiscardPts.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiscardPts.Location = New System.Drawing.Point(10, 38)
        Me.lblDiscardPts.Name = "lblDiscardPts"
        Me.lblDiscardPts.Size = New System.Drawing.Size(615, 140)
        Me.lblDiscardPts.TabIndex = 14
        Me.lblDiscardPts.Text = "1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "4" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "5" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "6" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "7"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(10, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(636, 38)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Discard Points"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCustomFooter
        '
        Me.txtCustomFooter.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.txtCustomFooter.Location = New System.Drawing.Point(22, 256)
        Me.txtCustomFooter.Multiline = True
        Me.txtCustomFooter.Name = "txtCustomFooter"
        Me.txtCustomFooter.Size = New System.Drawing.Size(617, 52)
        Me.txtCustomFooter.TabIndex = 14
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(10, 145)
        Me.Label11.Name = "Label11"
        Me.Label11.Padding = New System.Windows.Forms.Padding(0, 40, 0, 0)
        Me.Label11.Size = New System.Drawing.Size(554, 56)
        Me.Label11.TabIndex = 15
        Me.Label11.Text = "If you want your own text to appear in the footer instead of the standard stateme" &
    "nt enter it here."
        '
        'lblCompanyExplanationOnPrintout
        '
        Me.lblCompanyExplanationOnPrintout.AutoSize = True
        Me.lblCompanyExplanationOnPrintout.BackColor = System.Drawing.Color.White
        Me.lblCompanyExplanationOnPrintout.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanyExplanationOnPrintout.Location = New System.Drawing.Point(22, 166)
        Me.lblCompanyExplanationOnPrintout.Name = "lblCompanyExplanationOnPrintout"
        Me.lblCompanyExplanationOnPrintout.Size = New System.Drawing.Size(318, 16)
        Me.lblCompanyExplanationOnPrintout.TabIndex = 13
        Me.lblCompanyExplanationOnPrintout.Text = "Your company has turned this feature off for all users." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'chkExplanationOnPrintout
        '
        Me.chkExplanationOnPrintout.AutoSize = True
        Me.chkExplanationOnPrintout.BackColor = System.Drawing.Color.White
        Me.chkExplanationOnPrintout.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkExplanationOnPrintout.Location = New System.Drawing.Point(25, 147)
        Me.chkExplanationOnPrintout.Name = "chkExplanationOnPrintout"
        Me.chkExplanationOnPrintout.Size = New System.Drawing.Size(459, 20)
        Me.chkExplanationOnPrintout.TabIndex = 12
        Me.chkExplanationOnPrintout.Text = "Add an explanation of what has happened when text has been discarded."
        Me.chkExplanationOnPrintout.UseVisualStyleBackColor = False
        '
        'lblPrintoutFooter
        '
        Me.lblPrintoutFooter.BackColor = System.Drawing.Color.White
        Me.lblPrintoutFooter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrintoutFooter.Location = New System.Drawing.Point(22, 38)
        Me.lblPrintoutFooter.Name = "lblPrintoutFooter"
        Me.lblPrintoutFooter.Size = New System.Drawing.Size(617, 90)
        Me.lblPrintoutFooter.TabIndex = 11
        Me.lblPrintoutFooter.Text = "1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "4"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(10, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(636, 38)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "Printing an explanation"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label15.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(0, 38)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(656, 357)
        Me.Label15.TabIndex = 15
        Me.Label15.Text = resources.GetString("Label15.Text")
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 395)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(656, 29)
        Me.Panel2.TabIndex = 18
        '
        'chkPrintPagesIsDefault
        '
        Me.chkPrintPagesIsDefault.AutoSize = True
        Me.chkPrintPagesIsDefault.BackColor = System.Drawing.Color.White
        Me.chkPrintPagesIsDefault.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold)
        Me.chkPrintPagesIsDefault.Location = New System.Drawing.Point(324, 308)
        Me.chkPrintPagesIsDefault.Name = "chkPrintPagesIsDefault"
        Me.chkPrintPagesIsDefault.Size = New System.Drawing.Size(205, 21)
        Me.chkPrintPagesIsDefault.TabIndex = 17
        Me.chkPrintPagesIsDefault.Text = "Set this option on by default"
        Me.chkPrintPagesIsDefault.UseVisualStyleBackColor = False
        '
        'chkAllowPrintPages
        '
        Me.chkAllowPrintPages.AutoSize = True
        Me.chkAllowPrintPages.BackColor = System.Drawing.Color.White
        Me.chkAllowPrintPages.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAllowPrintPages.Location = New System.Drawing.Point(0, 308)
        Me.chkAllowPrintPages.Name = "chkAllowPrintPages"
        Me.chkAllowPrintPages.Size = New System.Drawing.Size(318, 21)
        Me.chkAllowPrintPages.TabIndex = 16
        Me.chkAllowPrintPages.Text = "Show the Print Pages option when relevant.     " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.chkAllowPrintPages.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(0, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(686, 38)
        Me.Label14.TabIndex = 14
        Me.Label14.Text = "Add Print pages option to print dialgue box"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label21.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.Label21.Location = New System.Drawing.Point(10, 85)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(636, 329)
        Me.Label21.TabIndex = 14
        Me.Label21.Text = resources.GetString("Label21.Text")
        '
        'chkTreatAllEmailsAsReadOnly
        '
        Me.chkTreatAllEmailsAsReadOnly.AutoSize = True
        Me.chkTreatAllEmailsAsReadOnly.BackColor = System.Drawing.Color.White
        Me.chkTreatAllEmailsAsReadOnly.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkTreatAllEmailsAsReadOnly.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTreatAllEmailsAsReadOnly.Location = New System.Drawing.Point(0, 38)
        Me.chkTreatAllEmailsAsReadOnly.Name = "chkTreatAllEmailsAsReadOnly"
        Me.chkTreatAllEmailsAsReadOnly.Padding = New System.Windows.Forms.Padding(10)
        Me.chkTreatAllEmailsAsReadOnly.Size = New System.Drawing.Size(686, 40)
        Me.chkTreatAllEmailsAsReadOnly.TabIndex = 13
        Me.chkTreatAllEmailsAsReadOnly.Text = "Treat all emails as read-only "
        Me.chkTreatAllEmailsAsReadOnly.UseVisualStyleBackColor = False
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(0, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(686, 38)
        Me.Label20.TabIndex = 12
        Me.Label20.Text = "Treat all emails as read-only (including the Inbox)"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(10, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(646, 424)
        Me.FlowLayoutPanel1.TabIndex = 19
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(50, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(636, 34)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Print on arrival"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPrintOnA
        '
        Me.lblPrintOnA.BackColor = System.Drawing.Color.White
        Me.lblPrintOnA.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblPrintOnA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrintOnA.Location = New System.Drawing.Point(50, 34)
        Me.lblPrintOnA.Name = "lblPrintOnA"
        Me.lblPrintOnA.Size = New System.Drawing.Size(636, 36)
        Me.lblPrintOnA.TabIndex = 12
        Me.lblPrintOnA.Text = "If you turn this feature on PrintJust1 will print each email as it arrives, sendin" &
    "g one copy to the default printer after trimming off all discardable text."
        '
        'chkPrintOnArrival
        '
        Me.chkPrintOnArrival.AutoSize = True
        Me.chkPrintOnArrival.BackColor = System.Drawing.Color.White
        Me.chkPrintOnArrival.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkPrintOnArrival.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPrintOnArrival.Location = New System.Drawing.Point(50, 70)
        Me.chkPrintOnArrival.Name = "chkPrintOnArrival"
        Me.chkPrintOnArrival.Size = New System.Drawing.Size(636, 20)
        Me.chkPrintOnArrival.TabIndex = 0
        Me.chkPrintOnArrival.Text = "Print on arrival"
        Me.chkPrintOnArrival.UseVisualStyleBackColor = False
        '
        'lblPrintOnArrivalCompany
        '
        Me.lblPrintOnArrivalCompany.BackColor = System.Drawing.Color.White
        Me.lblPrintOnArrivalCompany.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrintOnArrivalCompany.Location = New System.Drawing.Point(53, 93)
        Me.lblPrintOnArrivalCompany.Name = "lblPrintOnArrivalCompany"
        Me.lblPrintOnArrivalCompany.Size = New System.Drawing.Size(595, 31)
        Me.lblPrintOnArrivalCompany.TabIndex = 1
        Me.lblPrintOnArrivalCompany.Text = "lblPrintOnArrivalCompany"
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(50, 139)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(645, 23)
        Me.Label18.TabIndex = 17
        Me.Label18.Text = "Print on send"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'chkPrintOnSend
        '
        Me.chkPrintOnSend.AutoSize = True
        Me.chkPrintOnSend.BackColor = System.Drawing.Color.White
        Me.chkPrintOnSend.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPrintOnSend.Location = New System.Drawing.Point(50, 165)
        Me.chkPrintOnSend.Name = "chkPrintOnSend"
        Me.chkPrintOnSend.Size = New System.Drawing.Size(104, 20)
        Me.chkPrintOnSend.TabIndex = 16
        Me.chkPrintOnSend.Text = "Print on send"
        Me.chkPrintOnSend.UseVisualStyleBackColor = False
        '
        'chkPromptBeforePrintOnSend
        '
        Me.chkPromptBeforePrintOnSend.AutoSize = True
        Me.chkPromptBeforePrintOnSend.BackColor = System.Drawing.Color.White
        Me.chkPromptBeforePrintOnSend.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPromptBeforePrintOnSend.Location = New System.Drawing.Point(181, 165)
        Me.chkPromptBeforePrintOnSend.Name = "chkPromptBeforePrintOnSend"
        Me.chkPromptBeforePrintOnSend.Size = New System.Drawing.Size(369, 20)
        Me.chkPromptBeforePrintOnSend.TabIndex = 20
        Me.chkPromptBeforePrintOnSend.Text = "Prompt before print on send and specify number of copies" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.chkPromptBeforePrintOnSend.UseVisualStyleBackColor = False
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.White
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(50, 188)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(545, 60)
        Me.Label19.TabIndex = 18
        Me.Label19.Text = "When this option is selected any email sent will be trimmed and printed  before se" &
    "nding. (The whole untrimmed email will be sent.)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(50, 264)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(645, 29)
        Me.Label16.TabIndex = 13
        Me.Label16.Text = "Check multiple locations for data"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.White
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(53, 304)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(572, 36)
        Me.Label17.TabIndex = 14
        Me.Label17.Text = "The My Documents folder is used as the location for the various files that PJ1 kee" &
    "ps but in some rare circumstances this is not availble so the user's App Data fo" &
    "lder is used instead."
        '
        'chkMultipleLocationsForData
        '
        Me.chkMultipleLocationsForData.AutoSize = True
        Me.chkMultipleLocationsForData.BackColor = System.Drawing.Color.White
        Me.chkMultipleLocationsForData.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMultipleLocationsForData.Location = New System.Drawing.Point(50, 343)
        Me.chkMultipleLocationsForData.Name = "chkMultipleLocationsForData"
        Me.chkMultipleLocationsForData.Size = New System.Drawing.Size(219, 20)
        Me.chkMultipleLocationsForData.TabIndex = 15
        Me.chkMultipleLocationsForData.Text = "Check multiple locations for data"
        Me.chkMultipleLocationsForData.UseVisualStyleBackColor = False
        '
        'grpLicence
        '
        Me.grpLicence.BackColor = System.Drawing.Color.White
        Me.grpLicence.Controls.Add(Me.btnDeleteLicence)
        Me.grpLicence.Controls.Add(Me.lblLicence)
        Me.grpLicence.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpLicence.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.grpLicence.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLicence.Location = New System.Drawing.Point(0, 0)
        Me.grpLicence.Name = "grpLicence"
        Me.grpLicence.Size = New System.Drawing.Size(686, 141)
        Me.grpLicence.TabIndex = 7
        Me.grpLicence.TabStop = False
        Me.grpLicence.Text = "Licence"
        '
        'lblLicence
        '
        Me.lblLicence.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblLicence.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLicence.Location = New System.Drawing.Point(3, 16)
        Me.lblLicence.Name = "lblLicence"
        Me.lblLicence.Size = New System.Drawing.Size(680, 62)
        Me.lblLicence.TabIndex = 0
        Me.lblLicence.Text = resources.GetString("lblLicence.Text")
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(10, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(636, 38)
        Me.Label13.TabIndex = 11
        Me.Label13.Text = "Resetting licence and other settings"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnSaveAndClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 384)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(844, 60)
        Me.Panel1.TabIndex = 2
        '
        'TabControlAdv1
        '
        Me.TabControlAdv1.ActiveTabForeColor = System.Drawing.Color.Empty
        Me.TabControlAdv1.Alignment = System.Windows.Forms.TabAlignment.Left
        Me.TabControlAdv1.BeforeTouchSize = New System.Drawing.Size(844, 384)
        Me.TabControlAdv1.CloseButtonForeColor = System.Drawing.Color.Empty
        Me.TabControlAdv1.CloseButtonHoverForeColor = System.Drawing.Color.Empty
        Me.TabControlAdv1.CloseButtonPressedForeColor = System.Drawing.Color.Empty
        Me.TabControlAdv1.Controls.Add(Me.tabKeyboardShortCuts)
        Me.TabControlAdv1.Controls.Add(Me.tabOutlookCommands)
        Me.TabControlAdv1.Controls.Add(Me.tabCalculateSavings)
        Me.TabControlAdv1.Controls.Add(Me.tabDiscardPoints)
        Me.TabControlAdv1.Controls.Add(Me.tabExplanationOnPrintout)
        Me.TabControlAdv1.Controls.Add(Me.tabPrintPages)
        Me.TabControlAdv1.Controls.Add(Me.tabTreatAllMailsAsReadOnly)
        Me.TabControlAdv1.Controls.Add(Me.tabReset)
        Me.TabControlAdv1.Controls.Add(Me.TabOtherOptions)
        Me.TabControlAdv1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlAdv1.InActiveTabForeColor = System.Drawing.Color.Empty
        Me.TabControlAdv1.Location = New System.Drawing.Point(0, 0)
        Me.TabControlAdv1.Name = "TabControlAdv1"
        Me.TabControlAdv1.RotateTextWhenVertical = True
        Me.TabControlAdv1.SeparatorColor = System.Drawing.SystemColors.ControlDark
        Me.TabControlAdv1.ShowSeparator = False
        Me.TabControlAdv1.Size = New System.Drawing.Size(844, 384)
        Me.TabControlAdv1.TabIndex = 4
        Me.TabControlAdv1.ThemesEnabled = True
        '
        'tabKeyboardShortCuts
        '
        Me.tabKeyboardShortCuts.Controls.Add(Me.FlowLayoutPanel9)
        Me.tabKeyboardShortCuts.Controls.Add(Me.FlowLayoutPanel8)
        Me.tabKeyboardShortCuts.Controls.Add(Me.lblKeyboardShortcutsCompany)
        Me.tabKeyboardShortCuts.Controls.Add(Me.FlowLayoutPanel7)
        Me.tabKeyboardShortCuts.Controls.Add(Me.lblKS)
        Me.tabKeyboardShortCuts.Controls.Add(Me.Label22)
        Me.tabKeyboardShortCuts.Image = Nothing
        Me.tabKeyboardShortCuts.ImageSize = New System.Drawing.Size(16, 16)
        Me.tabKeyboardShortCuts.Location = New System.Drawing.Point(154, 3)
        Me.tabKeyboardShortCuts.Name = "tabKeyboardShortCuts"
        Me.tabKeyboardShortCuts.Padding = New System.Windows.Forms.Padding(10)
        Me.tabKeyboardShortCuts.ShowCloseButton = True
        Me.tabKeyboardShortCuts.Size = New System.Drawing.Size(686, 377)
        Me.tabKeyboardShortCuts.TabIndex = 1
        Me.tabKeyboardShortCuts.Text = "Keyboad shortcuts"
        Me.tabKeyboardShortCuts.ThemesEnabled = True
        '
        'FlowLayoutPanel9
        '
        Me.FlowLayoutPanel9.BackColor = System.Drawing.Color.White
        Me.FlowLayoutPanel9.Controls.Add(Me.Label23)
        Me.FlowLayoutPanel9.Controls.Add(Me.ComboBoxQ)
        Me.FlowLayoutPanel9.Controls.Add(Me.Label25)
        Me.FlowLayoutPanel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel9.Location = New System.Drawing.Point(10, 175)
        Me.FlowLayoutPanel9.Name = "FlowLayoutPanel9"
        Me.FlowLayoutPanel9.Size = New System.Drawing.Size(666, 59)
        Me.FlowLayoutPanel9.TabIndex = 13
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(3, 4)
        Me.Label23.Margin = New System.Windows.Forms.Padding(3, 4, 3, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Padding = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Me.Label23.Size = New System.Drawing.Size(78, 20)
        Me.Label23.TabIndex = 6
        Me.Label23.Text = "Use CTRL+"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.White
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(170, 8)
        Me.Label25.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(365, 16)
        Me.Label25.TabIndex = 8
        Me.Label25.Text = "to print the selected email with PrintJust1's quick print method"
        '
        'FlowLayoutPanel8
        '
        Me.FlowLayoutPanel8.BackColor = System.Drawing.Color.White
        Me.FlowLayoutPanel8.Controls.Add(Me.Label2)
        Me.FlowLayoutPanel8.Controls.Add(Me.ComboBox1)
        Me.FlowLayoutPanel8.Controls.Add(Me.Label24)
        Me.FlowLayoutPanel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel8.Location = New System.Drawing.Point(10, 138)
        Me.FlowLayoutPanel8.Name = "FlowLayoutPanel8"
        Me.FlowLayoutPanel8.Size = New System.Drawing.Size(666, 37)
        Me.FlowLayoutPanel8.TabIndex = 12
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.White
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(170, 8)
        Me.Label24.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(323, 16)
        Me.Label24.TabIndex = 7
        Me.Label24.Text = "to print the selected email with PrintJust1's dialog box."
        '
        'FlowLayoutPanel7
        '
        Me.FlowLayoutPanel7.BackColor = System.Drawing.Color.White
        Me.FlowLayoutPanel7.Controls.Add(Me.Label1)
        Me.FlowLayoutPanel7.Controls.Add(Me.ComboBoxP)
        Me.FlowLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel7.Location = New System.Drawing.Point(10, 80)
        Me.FlowLayoutPanel7.Name = "FlowLayoutPanel7"
        Me.FlowLayoutPanel7.Size = New System.Drawing.Size(666, 35)
        Me.FlowLayoutPanel7.TabIndex = 11
        '
        'lblKS
        '
        Me.lblKS.BackColor = System.Drawing.Color.White
        Me.lblKS.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblKS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKS.Location = New System.Drawing.Point(10, 26)
        Me.lblKS.Name = "lblKS"
        Me.lblKS.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.lblKS.Size = New System.Drawing.Size(666, 54)
        Me.lblKS.TabIndex = 1
        Me.lblKS.Text = "lblKS"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.White
        Me.Label22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(10, 10)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(143, 16)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Keyboard Shortcuts"
        '
        'tabOutlookCommands
        '
        Me.tabOutlookCommands.Controls.Add(Me.Label27)
        Me.tabOutlookCommands.Controls.Add(Me.Label26)
        Me.tabOutlookCommands.Controls.Add(Me.chkInterceptOutlookPrintCommands)
        Me.tabOutlookCommands.Controls.Add(Me.lblCompanyInterceptOutlookPrintCommands)
        Me.tabOutlookCommands.Image = Nothing
        Me.tabOutlookCommands.ImageSize = New System.Drawing.Size(16, 16)
        Me.tabOutlookCommands.Location = New System.Drawing.Point(154, 3)
        Me.tabOutlookCommands.Name = "tabOutlookCommands"
        Me.tabOutlookCommands.ShowCloseButton = True
        Me.tabOutlookCommands.Size = New System.Drawing.Size(686, 377)
        Me.tabOutlookCommands.TabIndex = 2
        Me.tabOutlookCommands.Text = "Outlook Commands"
        Me.tabOutlookCommands.ThemesEnabled = True
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.White
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(13, 38)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(611, 157)
        Me.Label27.TabIndex = 17
        Me.Label27.Text = resources.GetString("Label27.Text")
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.White
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(10, 13)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(238, 16)
        Me.Label26.TabIndex = 16
        Me.Label26.Text = "Intercept Outlook print commands"
        '
        'tabCalculateSavings
        '
        Me.tabCalculateSavings.Controls.Add(Me.lblCalculateSavings)
        Me.tabCalculateSavings.Controls.Add(Me.lblCalculateSavingsTitle)
        Me.tabCalculateSavings.Controls.Add(Me.lblCompanyCountPages)
        Me.tabCalculateSavings.Controls.Add(Me.chkCalculateSavings)
        Me.tabCalculateSavings.Controls.Add(Me.chkDoubleSidedPrinting)
        Me.tabCalculateSavings.Image = Nothing
        Me.tabCalculateSavings.ImageSize = New System.Drawing.Size(16, 16)
        Me.tabCalculateSavings.Location = New System.Drawing.Point(154, 3)
        Me.tabCalculateSavings.Name = "tabCalculateSavings"
        Me.tabCalculateSavings.ShowCloseButton = True
        Me.tabCalculateSavings.Size = New System.Drawing.Size(686, 377)
        Me.tabCalculateSavings.TabIndex = 3
        Me.tabCalculateSavings.Text = "Calculate savings"
        Me.tabCalculateSavings.ThemesEnabled = True
        '
        'tabDiscardPoints
        '
        Me.tabDiscardPoints.AutoScroll = True
        Me.tabDiscardPoints.Controls.Add(Me.DiscardPointsDataGridView)
        Me.tabDiscardPoints.Controls.Add(Me.Label28)
        Me.tabDiscardPoints.Controls.Add(Me.lblDiscardPts)
        Me.tabDiscardPoints.Image = Nothing
        Me.tabDiscardPoints.ImageSize = New System.Drawing.Size(16, 16)
        Me.tabDiscardPoints.Location = New System.Drawing.Point(154, 3)
        Me.tabDiscardPoints.Name = "tabDiscardPoints"
        Me.tabDiscardPoints.ShowCloseButton = True
        Me.tabDiscardPoints.Size = New System.Drawing.Size(686, 377)
        Me.tabDiscardPoints.TabIndex = 4
        Me.tabDiscardPoints.Text = "Discard points"
        Me.tabDiscardPoints.ThemesEnabled = True
        '
        'DiscardPointsDataGridView
        '
        Me.DiscardPointsDataGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DiscardPointsDataGridView.AutoGenerateColumns = False
        Me.DiscardPointsDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DiscardPointsDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn2, Me.TextTextBoxColumn, Me.DataGridViewTextBoxColumn4, Me.DataGridViewCheckBoxColumn3})
        Me.DiscardPointsDataGridView.DataSource = Me.DiscardPointsBindingSource1
        Me.DiscardPointsDataGridView.Location = New System.Drawing.Point(0, 181)
        Me.DiscardPointsDataGridView.Name = "DiscardPointsDataGridView"
        Me.DiscardPointsDataGridView.Size = New System.Drawing.Size(686, 173)
        Me.DiscardPointsDataGridView.TabIndex = 0
        '
        'DataGridViewCheckBoxColumn2
        '
        Me.DataGridViewCheckBoxColumn2.DataPropertyName = "Active"
        Me.DataGridViewCheckBoxColumn2.HeaderText = "Active"
        Me.DataGridViewCheckBoxColumn2.Name = "DataGridViewCheckBoxColumn2"
        '
        'TextTextBoxColumn
        '
        Me.TextTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.TextTextBoxColumn.DataPropertyName = "Text"
        Me.TextTextBoxColumn.HeaderText = "Text"
        Me.TextTextBoxColumn.Name = "TextTextBoxColumn"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "Notes"
        Me.DataGridViewTextBoxColumn4.HeaderText = "Notes"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'DataGridViewCheckBoxColumn3
        '
        Me.DataGridViewCheckBoxColumn3.DataPropertyName = "MarksSeparateMessage"
        Me.DataGridViewCheckBoxColumn3.HeaderText = "MarksSeparateMessage"
        Me.DataGridViewCheckBoxColumn3.Name = "DataGridViewCheckBoxColumn3"
        '
        'DiscardPointsBindingSource1
        '
        Me.DiscardPointsBindingSource1.DataMember = "DiscardPoints"
        Me.DiscardPointsBindingSource1.DataSource = Me.DiscardPoints1
        '
        'DiscardPoints1
        '
        Me.DiscardPoints1.DataSetName = "DiscardPoints"
        Me.DiscardPoints1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.White
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(13, 4)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(158, 22)
        Me.Label28.TabIndex = 15
        Me.Label28.Text = "Discard Points"
        '
        'tabExplanationOnPrintout
        '
        Me.tabExplanationOnPrintout.Controls.Add(Me.Label32)
        Me.tabExplanationOnPrintout.Controls.Add(Me.chkExplanationOnPrintout)
        Me.tabExplanationOnPrintout.Controls.Add(Me.lblPrintoutFooter)
        Me.tabExplanationOnPrintout.Controls.Add(Me.Label31)
        Me.tabExplanationOnPrintout.Controls.Add(Me.lblCompanyExplanationOnPrintout)
        Me.tabExplanationOnPrintout.Controls.Add(Me.txtCustomFooter)
        Me.tabExplanationOnPrintout.Image = Nothing
        Me.tabExplanationOnPrintout.ImageSize = New System.Drawing.Size(16, 16)
        Me.tabExplanationOnPrintout.Location = New System.Drawing.Point(154, 3)
        Me.tabExplanationOnPrintout.Name = "tabExplanationOnPrintout"
        Me.tabExplanationOnPrintout.ShowCloseButton = True
        Me.tabExplanationOnPrintout.Size = New System.Drawing.Size(686, 377)
        Me.tabExplanationOnPrintout.TabIndex = 5
        Me.tabExplanationOnPrintout.Text = "Explanation on printout"
        Me.tabExplanationOnPrintout.ThemesEnabled = True
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.White
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(22, 230)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(596, 23)
        Me.Label32.TabIndex = 15
        Me.Label32.Text = "If you want your own text to appear in the footer instead of the standard stateme" &
    "nt then enter it here."
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.White
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(19, 10)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(165, 16)
        Me.Label31.TabIndex = 1
        Me.Label31.Text = "Printing an explanation"
        '
        'tabPrintPages
        '
        Me.tabPrintPages.Controls.Add(Me.Label29)
        Me.tabPrintPages.Controls.Add(Me.chkPrintPagesIsDefault)
        Me.tabPrintPages.Controls.Add(Me.chkAllowPrintPages)
        Me.tabPrintPages.Controls.Add(Me.Label14)
        Me.tabPrintPages.Image = Nothing
        Me.tabPrintPages.ImageSize = New System.Drawing.Size(16, 16)
        Me.tabPrintPages.Location = New System.Drawing.Point(154, 3)
        Me.tabPrintPages.Name = "tabPrintPages"
        Me.tabPrintPages.ShowCloseButton = True
        Me.tabPrintPages.Size = New System.Drawing.Size(686, 377)
        Me.tabPrintPages.TabIndex = 6
        Me.tabPrintPages.Text = "Print pages"
        Me.tabPrintPages.ThemesEnabled = True
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.White
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(18, 38)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(604, 267)
        Me.Label29.TabIndex = 18
        Me.Label29.Text = resources.GetString("Label29.Text")
        '
        'tabTreatAllMailsAsReadOnly
        '
        Me.tabTreatAllMailsAsReadOnly.Controls.Add(Me.Label30)
        Me.tabTreatAllMailsAsReadOnly.Controls.Add(Me.chkTreatAllEmailsAsReadOnly)
        Me.tabTreatAllMailsAsReadOnly.Controls.Add(Me.Label20)
        Me.tabTreatAllMailsAsReadOnly.Image = Nothing
        Me.tabTreatAllMailsAsReadOnly.ImageSize = New System.Drawing.Size(16, 16)
        Me.tabTreatAllMailsAsReadOnly.Location = New System.Drawing.Point(154, 3)
        Me.tabTreatAllMailsAsReadOnly.Name = "tabTreatAllMailsAsReadOnly"
        Me.tabTreatAllMailsAsReadOnly.ShowCloseButton = True
        Me.tabTreatAllMailsAsReadOnly.Size = New System.Drawing.Size(686, 377)
        Me.tabTreatAllMailsAsReadOnly.TabIndex = 7
        Me.tabTreatAllMailsAsReadOnly.Text = "Treat all mails as read-only"
        Me.tabTreatAllMailsAsReadOnly.ThemesEnabled = True
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.White
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(15, 81)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(627, 289)
        Me.Label30.TabIndex = 14
        Me.Label30.Text = resources.GetString("Label30.Text")
        '
        'tabReset
        '
        Me.tabReset.Controls.Add(Me.grpLicence)
        Me.tabReset.Image = Nothing
        Me.tabReset.ImageSize = New System.Drawing.Size(16, 16)
        Me.tabReset.Location = New System.Drawing.Point(154, 3)
        Me.tabReset.Name = "tabReset"
        Me.tabReset.ShowCloseButton = True
        Me.tabReset.Size = New System.Drawing.Size(686, 377)
        Me.tabReset.TabIndex = 9
        Me.tabReset.Text = "Reset"
        Me.tabReset.ThemesEnabled = True
        '
        'TabOtherOptions
        '
        Me.TabOtherOptions.Controls.Add(Me.chkKeepMailUnRead)
        Me.TabOtherOptions.Controls.Add(Me.chkPrintOnArrival)
        Me.TabOtherOptions.Controls.Add(Me.lblPrintOnA)
        Me.TabOtherOptions.Controls.Add(Me.Label4)
        Me.TabOtherOptions.Controls.Add(Me.lblPrintOnArrivalCompany)
        Me.TabOtherOptions.Controls.Add(Me.Label18)
        Me.TabOtherOptions.Controls.Add(Me.chkPrintOnSend)
        Me.TabOtherOptions.Controls.Add(Me.chkPromptBeforePrintOnSend)
        Me.TabOtherOptions.Controls.Add(Me.Label19)
        Me.TabOtherOptions.Controls.Add(Me.Label16)
        Me.TabOtherOptions.Controls.Add(Me.Label17)
        Me.TabOtherOptions.Controls.Add(Me.chkMultipleLocationsForData)
        Me.TabOtherOptions.Image = Nothing
        Me.TabOtherOptions.ImageSize = New System.Drawing.Size(16, 16)
        Me.TabOtherOptions.Location = New System.Drawing.Point(154, 3)
        Me.TabOtherOptions.Name = "TabOtherOptions"
        Me.TabOtherOptions.Padding = New System.Windows.Forms.Padding(50, 0, 0, 0)
        Me.TabOtherOptions.ShowCloseButton = True
        Me.TabOtherOptions.Size = New System.Drawing.Size(686, 377)
        Me.TabOtherOptions.TabIndex = 8
        Me.TabOtherOptions.Text = " Other options"
        Me.TabOtherOptions.ThemesEnabled = True
        '
        'chkKeepMailUnRead
        '
        Me.chkKeepMailUnRead.AutoSize = True
        Me.chkKeepMailUnRead.BackColor = System.Drawing.Color.White
        Me.chkKeepMailUnRead.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkKeepMailUnRead.Location = New System.Drawing.Point(197, 70)
        Me.chkKeepMailUnRead.Name = "chkKeepMailUnRead"
        Me.chkKeepMailUnRead.Size = New System.Drawing.Size(273, 20)
        Me.chkKeepMailUnRead.TabIndex = 21
        Me.chkKeepMailUnRead.Tag = ""
        Me.chkKeepMailUnRead.Text = "Keep mail as Unread after Print on Arrival "
        Me.chkKeepMailUnRead.UseVisualStyleBackColor = False
        '
        'OptionsRadForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(844, 444)
        Me.Controls.Add(Me.TabControlAdv1)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(860, 460)
        Me.Name = "OptionsRadForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "OptionsRadForm"
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.grpLicence.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.TabControlAdv1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControlAdv1.ResumeLayout(False)
        Me.tabKeyboardShortCuts.ResumeLayout(False)
        Me.tabKeyboardShortCuts.PerformLayout()
        Me.FlowLayoutPanel9.ResumeLayout(False)
        Me.FlowLayoutPanel9.PerformLayout()
        Me.FlowLayoutPanel8.ResumeLayout(False)
        Me.FlowLayoutPanel8.PerformLayout()
        Me.FlowLayoutPanel7.ResumeLayout(False)
        Me.FlowLayoutPanel7.PerformLayout()
        Me.tabOutlookCommands.ResumeLayout(False)
        Me.tabOutlookCommands.PerformLayout()
        Me.tabCalculateSavings.ResumeLayout(False)
        Me.tabCalculateSavings.PerformLayout()
        Me.tabDiscardPoints.ResumeLayout(False)
        CType(Me.DiscardPointsDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DiscardPointsBindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DiscardPoints1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabExplanationOnPrintout.ResumeLayout(False)
        Me.tabExplanationOnPrintout.PerformLayout()
        Me.tabPrintPages.ResumeLayout(False)
        Me.tabPrintPages.PerformLayout()
        Me.tabTreatAllMailsAsReadOnly.ResumeLayout(False)
        Me.tabTreatAllMailsAsReadOnly.PerformLayout()
        Me.tabReset.ResumeLayout(False)
        Me.TabOtherOptions.ResumeLayout(False)
        Me.TabOtherOptions.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxP As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxQ As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridViewCheckBoxColumn1 As Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DiscardPoints As PrintJust1.DiscardPoints
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblKsDialogueBox As System.Windows.Forms.Label
    Friend WithEvents lblKsQuickPrint As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnDeleteLicence As System.Windows.Forms.Button
    Friend WithEvents btnSaveAndClose As System.Windows.Forms.Button
    Friend WithEvents chkCalculateSavings As System.Windows.Forms.CheckBox
    Friend WithEvents chkDoubleSidedPrinting As System.Windows.Forms.CheckBox
    Friend WithEvents chkInterceptOutlookPrintCommands As System.Windows.Forms.CheckBox
    Friend WithEvents grpLicence As System.Windows.Forms.GroupBox
    Friend WithEvents lblCalculateSavings As System.Windows.Forms.Label
    Friend WithEvents lblCompanyCountPages As System.Windows.Forms.Label
    Friend WithEvents lblDiscardPoints As System.Windows.Forms.Label
    Friend WithEvents lblIntercept As System.Windows.Forms.Label
    Friend WithEvents lblInterceptOutlookCompany As System.Windows.Forms.Label
    Friend WithEvents lblLicence As System.Windows.Forms.Label
    Friend WithEvents lblPrintOnArrival As System.Windows.Forms.Label
    Friend WithEvents chkPrintOnArrival As System.Windows.Forms.CheckBox
    Friend WithEvents lblPrintOnArrivalCompany As System.Windows.Forms.Label
    Friend WithEvents lblKeyboardShortcutsCompany As System.Windows.Forms.Label
    Friend WithEvents lblCalculateSavingsTitle As System.Windows.Forms.Label
    Friend WithEvents lblPrintOnA As Windows.Forms.Label
    Friend WithEvents Label4 As Windows.Forms.Label
    Friend WithEvents lblDiscardPts As Windows.Forms.Label
    Friend WithEvents Label5 As Windows.Forms.Label
    Friend WithEvents lblCompanyInterceptOutlookPrintCommands As Windows.Forms.Label
    Friend WithEvents lblCompanyDoubleSidedPrinting As Windows.Forms.Label
    Friend WithEvents lblPrintoutFooter As Windows.Forms.Label
    Friend WithEvents Label12 As Windows.Forms.Label
    Friend WithEvents chkExplanationOnPrintout As Windows.Forms.CheckBox
    Friend WithEvents lblCompanyExplanationOnPrintout As Windows.Forms.Label
    Friend WithEvents Label13 As Windows.Forms.Label
    Friend WithEvents chkAllowPrintPages As Windows.Forms.CheckBox
    Friend WithEvents Label15 As Windows.Forms.Label
    Friend WithEvents Label14 As Windows.Forms.Label
    Friend WithEvents chkMultipleLocationsForData As Windows.Forms.CheckBox
    Friend WithEvents Label17 As Windows.Forms.Label
    Friend WithEvents Label16 As Windows.Forms.Label
    Friend WithEvents chkPrintOnSend As Windows.Forms.CheckBox
    Friend WithEvents Label18 As Windows.Forms.Label
    Friend WithEvents Label19 As Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel1 As Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel4 As Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel3 As Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel2 As Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel6 As Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel5 As Windows.Forms.FlowLayoutPanel
    Friend WithEvents Panel1 As Windows.Forms.Panel
    Friend WithEvents chkPrintPagesIsDefault As Windows.Forms.CheckBox
    Friend WithEvents Panel2 As Windows.Forms.Panel
    Friend WithEvents Label11 As Windows.Forms.Label
    Friend WithEvents txtCustomFooter As Windows.Forms.TextBox
    Friend WithEvents chkPromptBeforePrintOnSend As Windows.Forms.CheckBox
    Friend WithEvents Label21 As Windows.Forms.Label
    Friend WithEvents chkTreatAllEmailsAsReadOnly As Windows.Forms.CheckBox
    Friend WithEvents Label20 As Windows.Forms.Label
    Friend WithEvents TabControlAdv1 As Syncfusion.Windows.Forms.Tools.TabControlAdv
    Friend WithEvents tabKeyboardShortCuts As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents tabOutlookCommands As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents tabCalculateSavings As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents tabDiscardPoints As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents tabExplanationOnPrintout As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents tabPrintPages As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents tabTreatAllMailsAsReadOnly As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents TabOtherOptions As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents Label22 As Windows.Forms.Label
    Friend WithEvents lblKS As Windows.Forms.Label
    Friend WithEvents DiscardPointsDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents DiscardPointsBindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents DiscardPoints1 As PrintJust1.DiscardPoints
    Friend WithEvents DataGridViewCheckBoxColumn2 As Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents TextTextBoxColumn As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn3 As Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Label25 As Windows.Forms.Label
    Friend WithEvents Label24 As Windows.Forms.Label
    Friend WithEvents Label23 As Windows.Forms.Label
    Friend WithEvents Label26 As Windows.Forms.Label
    Friend WithEvents Label27 As Windows.Forms.Label
    Friend WithEvents Label28 As Windows.Forms.Label
    Friend WithEvents Label29 As Windows.Forms.Label
    Friend WithEvents Label30 As Windows.Forms.Label
    Friend WithEvents Label31 As Windows.Forms.Label
    Friend WithEvents Label32 As Windows.Forms.Label
    Friend WithEvents tabReset As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents FlowLayoutPanel8 As Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel7 As Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel9 As Windows.Forms.FlowLayoutPanel
    Friend WithEvents chkKeepMailUnRead As Windows.Forms.CheckBox
End Class
