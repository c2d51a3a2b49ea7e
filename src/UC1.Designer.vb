<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC1
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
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
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.lblNumberOfContactsupdated = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.lblProgress2B = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.lblNumberOfContacts = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.lblProgress1B = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.lblProgress2A = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.lblProgress1A = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.cmdImportNow = New C1.Win.C1Input.C1Button()
        Me.chkOverwritesWantedImport = New System.Windows.Forms.CheckBox()
        Me.cmdOutlookImportFolder = New C1.Win.C1Input.C1Button()
        Me.txtOutlookImportFolder = New C1.Win.C1Input.C1TextBox()
        Me.label3 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.frmFolderToExport = New System.Windows.Forms.GroupBox()
        Me.cmdExport = New C1.Win.C1Input.C1Button()
        Me.cmdSaveFolder = New C1.Win.C1Input.C1Button()
        Me.chkOverwritesWanted = New System.Windows.Forms.CheckBox()
        Me.txtSaveFolder = New C1.Win.C1Input.C1TextBox()
        Me.label1 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.cmdOutlookFolder = New C1.Win.C1Input.C1Button()
        Me.txtOutlookFolder = New C1.Win.C1Input.C1TextBox()
        Me.label2 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.vsIndexTab1 = New C1.Win.C1Command.C1DockingTab()
        Me.C1DockingTabPage1 = New C1.Win.C1Command.C1DockingTabPage()
        Me.frmPerformAnExport = New System.Windows.Forms.GroupBox()
        Me.lblEncoding = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.cboEncoding = New System.Windows.Forms.ComboBox()
        Me.chkOlderVersionWanted = New System.Windows.Forms.CheckBox()
        Me.chkEnableExplorerButton = New System.Windows.Forms.CheckBox()
        Me.C1DockingTabPage2 = New C1.Win.C1Command.C1DockingTabPage()
        Me.frmImportCSVFile = New System.Windows.Forms.GroupBox()
        Me.lblCSVNumberOfContactsupdated = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.lblCSVProgress2B = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.lblCSVNumberOfContacts = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.lblCSVProgress1B = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.lblCSVProgress2A = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.lblCSVProgress1A = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.cmdCSVImportNow = New C1.Win.C1Input.C1Button()
        Me.chkCSVOverwritesWantedImport = New System.Windows.Forms.CheckBox()
        Me.cmdCSVOutlookImportFolder = New C1.Win.C1Input.C1Button()
        Me.txtCSVOutlookImportFolder = New C1.Win.C1Input.C1TextBox()
        Me.C1SuperLabel7 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.frmExportCSVFile = New System.Windows.Forms.GroupBox()
        Me.cmdCSVExportNow = New C1.Win.C1Input.C1Button()
        Me.cmdExportSaveFolder = New C1.Win.C1Input.C1Button()
        Me.chkExportOverwritesWanted = New System.Windows.Forms.CheckBox()
        Me.txtExportSaveFolder = New C1.Win.C1Input.C1TextBox()
        Me.C1SuperLabel8 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.cmdExportOutlookFolder = New C1.Win.C1Input.C1Button()
        Me.txtExportOutlookFolder = New C1.Win.C1Input.C1TextBox()
        Me.C1SuperLabel9 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.Frame1.SuspendLayout()
        CType(Me.cmdImportNow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdOutlookImportFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOutlookImportFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmFolderToExport.SuspendLayout()
        CType(Me.cmdExport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdSaveFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSaveFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdOutlookFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOutlookFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.vsIndexTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.vsIndexTab1.SuspendLayout()
        Me.C1DockingTabPage1.SuspendLayout()
        Me.frmPerformAnExport.SuspendLayout()
        Me.C1DockingTabPage2.SuspendLayout()
        Me.frmImportCSVFile.SuspendLayout()
        CType(Me.cmdCSVImportNow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdCSVOutlookImportFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCSVOutlookImportFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmExportCSVFile.SuspendLayout()
        CType(Me.cmdCSVExportNow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdExportSaveFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtExportSaveFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdExportOutlookFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtExportOutlookFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.lblNumberOfContactsupdated)
        Me.Frame1.Controls.Add(Me.lblProgress2B)
        Me.Frame1.Controls.Add(Me.lblNumberOfContacts)
        Me.Frame1.Controls.Add(Me.lblProgress1B)
        Me.Frame1.Controls.Add(Me.lblProgress2A)
        Me.Frame1.Controls.Add(Me.lblProgress1A)
        Me.Frame1.Controls.Add(Me.cmdImportNow)
        Me.Frame1.Controls.Add(Me.chkOverwritesWantedImport)
        Me.Frame1.Controls.Add(Me.cmdOutlookImportFolder)
        Me.Frame1.Controls.Add(Me.txtOutlookImportFolder)
        Me.Frame1.Controls.Add(Me.label3)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Frame1.Location = New System.Drawing.Point(11, 62)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(444, 111)
        Me.Frame1.TabIndex = 1
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Import"
        '
        'lblNumberOfContactsupdated
        '
        Me.lblNumberOfContactsupdated.ForeColor = System.Drawing.Color.Black
        Me.lblNumberOfContactsupdated.Location = New System.Drawing.Point(306, 87)
        Me.lblNumberOfContactsupdated.Name = "lblNumberOfContactsupdated"
        Me.lblNumberOfContactsupdated.Size = New System.Drawing.Size(35, 19)
        Me.lblNumberOfContactsupdated.TabIndex = 10
        Me.lblNumberOfContactsupdated.Text = "5000"
        Me.lblNumberOfContactsupdated.UseMnemonic = True
        '
        'lblProgress2B
        '
        Me.lblProgress2B.ForeColor = System.Drawing.Color.Black
        Me.lblProgress2B.Location = New System.Drawing.Point(339, 86)
        Me.lblProgress2B.Name = "lblProgress2B"
        Me.lblProgress2B.Size = New System.Drawing.Size(95, 19)
        Me.lblProgress2B.TabIndex = 9
        Me.lblProgress2B.Text = "existing contacts"
        Me.lblProgress2B.UseMnemonic = True
        '
        'lblNumberOfContacts
        '
        Me.lblNumberOfContacts.ForeColor = System.Drawing.Color.Black
        Me.lblNumberOfContacts.Location = New System.Drawing.Point(306, 69)
        Me.lblNumberOfContacts.Name = "lblNumberOfContacts"
        Me.lblNumberOfContacts.Size = New System.Drawing.Size(35, 19)
        Me.lblNumberOfContacts.TabIndex = 8
        Me.lblNumberOfContacts.Text = "5000"
        Me.lblNumberOfContacts.UseMnemonic = True
        '
        'lblProgress1B
        '
        Me.lblProgress1B.ForeColor = System.Drawing.Color.Black
        Me.lblProgress1B.Location = New System.Drawing.Point(339, 70)
        Me.lblProgress1B.Name = "lblProgress1B"
        Me.lblProgress1B.Size = New System.Drawing.Size(61, 19)
        Me.lblProgress1B.TabIndex = 7
        Me.lblProgress1B.Text = "contacts"
        Me.lblProgress1B.UseMnemonic = True
        '
        'lblProgress2A
        '
        Me.lblProgress2A.ForeColor = System.Drawing.Color.Black
        Me.lblProgress2A.Location = New System.Drawing.Point(254, 87)
        Me.lblProgress2A.Name = "lblProgress2A"
        Me.lblProgress2A.Size = New System.Drawing.Size(50, 19)
        Me.lblProgress2A.TabIndex = 6
        Me.lblProgress2A.Text = "Updated"
        Me.lblProgress2A.UseMnemonic = True
        '
        'lblProgress1A
        '
        Me.lblProgress1A.ForeColor = System.Drawing.Color.Black
        Me.lblProgress1A.Location = New System.Drawing.Point(254, 70)
        Me.lblProgress1A.Name = "lblProgress1A"
        Me.lblProgress1A.Size = New System.Drawing.Size(55, 19)
        Me.lblProgress1A.TabIndex = 5
        Me.lblProgress1A.Text = "Imported"
        Me.lblProgress1A.UseMnemonic = True
        '
        'cmdImportNow
        '
        Me.cmdImportNow.Image = My.Resources.Resources.VCardConverter1
        Me.cmdImportNow.Location = New System.Drawing.Point(83, 78)
        Me.cmdImportNow.Name = "cmdImportNow"
        Me.cmdImportNow.Size = New System.Drawing.Size(140, 26)
        Me.cmdImportNow.TabIndex = 4
        Me.cmdImportNow.Text = "&Import Now..."
        Me.cmdImportNow.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdImportNow.UseVisualStyleBackColor = True
        Me.cmdImportNow.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'chkOverwritesWantedImport
        '
        Me.chkOverwritesWantedImport.AutoSize = True
        Me.chkOverwritesWantedImport.ForeColor = System.Drawing.Color.Black
        Me.chkOverwritesWantedImport.Location = New System.Drawing.Point(16, 58)
        Me.chkOverwritesWantedImport.Name = "chkOverwritesWantedImport"
        Me.chkOverwritesWantedImport.Size = New System.Drawing.Size(226, 17)
        Me.chkOverwritesWantedImport.TabIndex = 3
        Me.chkOverwritesWantedImport.Text = "Allow merge on identically named contacts"
        Me.chkOverwritesWantedImport.UseVisualStyleBackColor = True
        '
        'cmdOutlookImportFolder
        '
        Me.cmdOutlookImportFolder.Location = New System.Drawing.Point(290, 33)
        Me.cmdOutlookImportFolder.Name = "cmdOutlookImportFolder"
        Me.cmdOutlookImportFolder.Size = New System.Drawing.Size(142, 26)
        Me.cmdOutlookImportFolder.TabIndex = 2
        Me.cmdOutlookImportFolder.Text = "Choose Outlook Folder..."
        Me.cmdOutlookImportFolder.UseVisualStyleBackColor = True
        Me.cmdOutlookImportFolder.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'txtOutlookImportFolder
        '
        Me.txtOutlookImportFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOutlookImportFolder.Location = New System.Drawing.Point(17, 36)
        Me.txtOutlookImportFolder.Name = "txtOutlookImportFolder"
        Me.txtOutlookImportFolder.Size = New System.Drawing.Size(262, 18)
        Me.txtOutlookImportFolder.TabIndex = 1
        Me.txtOutlookImportFolder.Tag = Nothing
        Me.txtOutlookImportFolder.TextDetached = True
        Me.txtOutlookImportFolder.VisualStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        Me.txtOutlookImportFolder.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'label3
        '
        Me.label3.ForeColor = System.Drawing.Color.Black
        Me.label3.Location = New System.Drawing.Point(15, 14)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(252, 19)
        Me.label3.TabIndex = 0
        Me.label3.Text = "Import to Outlook folder:"
        Me.label3.UseMnemonic = True
        '
        'frmFolderToExport
        '
        Me.frmFolderToExport.Controls.Add(Me.cmdExport)
        Me.frmFolderToExport.Controls.Add(Me.cmdSaveFolder)
        Me.frmFolderToExport.Controls.Add(Me.chkOverwritesWanted)
        Me.frmFolderToExport.Controls.Add(Me.txtSaveFolder)
        Me.frmFolderToExport.Controls.Add(Me.label1)
        Me.frmFolderToExport.Controls.Add(Me.cmdOutlookFolder)
        Me.frmFolderToExport.Controls.Add(Me.txtOutlookFolder)
        Me.frmFolderToExport.Controls.Add(Me.label2)
        Me.frmFolderToExport.ForeColor = System.Drawing.SystemColors.Highlight
        Me.frmFolderToExport.Location = New System.Drawing.Point(11, 172)
        Me.frmFolderToExport.Name = "frmFolderToExport"
        Me.frmFolderToExport.Size = New System.Drawing.Size(444, 159)
        Me.frmFolderToExport.TabIndex = 2
        Me.frmFolderToExport.TabStop = False
        Me.frmFolderToExport.Text = "Export"
        '
        'cmdExport
        '
        Me.cmdExport.Image = My.Resources.Resources.VCardConverter1
        Me.cmdExport.Location = New System.Drawing.Point(83, 128)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(140, 26)
        Me.cmdExport.TabIndex = 6
        Me.cmdExport.Text = "&Export Now..."
        Me.cmdExport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdExport.UseVisualStyleBackColor = True
        Me.cmdExport.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'cmdSaveFolder
        '
        Me.cmdSaveFolder.Location = New System.Drawing.Point(290, 103)
        Me.cmdSaveFolder.Name = "cmdSaveFolder"
        Me.cmdSaveFolder.Size = New System.Drawing.Size(142, 26)
        Me.cmdSaveFolder.TabIndex = 4
        Me.cmdSaveFolder.Text = "Choose Folder..."
        Me.cmdSaveFolder.UseVisualStyleBackColor = True
        Me.cmdSaveFolder.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'chkOverwritesWanted
        '
        Me.chkOverwritesWanted.ForeColor = System.Drawing.Color.Black
        Me.chkOverwritesWanted.Location = New System.Drawing.Point(16, 98)
        Me.chkOverwritesWanted.Name = "chkOverwritesWanted"
        Me.chkOverwritesWanted.Size = New System.Drawing.Size(261, 31)
        Me.chkOverwritesWanted.TabIndex = 5
        Me.chkOverwritesWanted.Text = "Allow overwrites on identically named files when exporting"
        Me.chkOverwritesWanted.UseVisualStyleBackColor = True
        '
        'txtSaveFolder
        '
        Me.txtSaveFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSaveFolder.Location = New System.Drawing.Point(17, 80)
        Me.txtSaveFolder.Name = "txtSaveFolder"
        Me.txtSaveFolder.Size = New System.Drawing.Size(411, 18)
        Me.txtSaveFolder.TabIndex = 3
        Me.txtSaveFolder.Tag = Nothing
        Me.txtSaveFolder.TextDetached = True
        Me.txtSaveFolder.VisualStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        Me.txtSaveFolder.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'label1
        '
        Me.label1.ForeColor = System.Drawing.Color.Black
        Me.label1.Location = New System.Drawing.Point(15, 59)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(252, 19)
        Me.label1.TabIndex = 6
        Me.label1.Text = "Windows folder where VCards will be saved:"
        Me.label1.UseMnemonic = True
        '
        'cmdOutlookFolder
        '
        Me.cmdOutlookFolder.Location = New System.Drawing.Point(290, 34)
        Me.cmdOutlookFolder.Name = "cmdOutlookFolder"
        Me.cmdOutlookFolder.Size = New System.Drawing.Size(142, 26)
        Me.cmdOutlookFolder.TabIndex = 2
        Me.cmdOutlookFolder.Text = "Choose Outlook Folder..."
        Me.cmdOutlookFolder.UseVisualStyleBackColor = True
        Me.cmdOutlookFolder.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'txtOutlookFolder
        '
        Me.txtOutlookFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOutlookFolder.Location = New System.Drawing.Point(17, 37)
        Me.txtOutlookFolder.Name = "txtOutlookFolder"
        Me.txtOutlookFolder.Size = New System.Drawing.Size(262, 18)
        Me.txtOutlookFolder.TabIndex = 1
        Me.txtOutlookFolder.Tag = Nothing
        Me.txtOutlookFolder.TextDetached = True
        Me.txtOutlookFolder.VisualStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        Me.txtOutlookFolder.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'label2
        '
        Me.label2.ForeColor = System.Drawing.Color.Black
        Me.label2.Location = New System.Drawing.Point(15, 15)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(252, 19)
        Me.label2.TabIndex = 0
        Me.label2.Text = "Outlook Folder containing contacts to export:"
        Me.label2.UseMnemonic = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'vsIndexTab1
        '
        Me.vsIndexTab1.Controls.Add(Me.C1DockingTabPage1)
        Me.vsIndexTab1.Controls.Add(Me.C1DockingTabPage2)
        Me.vsIndexTab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.vsIndexTab1.Location = New System.Drawing.Point(0, 0)
        Me.vsIndexTab1.Name = "vsIndexTab1"
        Me.vsIndexTab1.SelectedIndex = 1
        Me.vsIndexTab1.Size = New System.Drawing.Size(480, 400)
        Me.vsIndexTab1.TabIndex = 3
        Me.vsIndexTab1.TabsSpacing = 5
        Me.vsIndexTab1.TabStyle = C1.Win.C1Command.TabStyleEnum.Office2007
        Me.vsIndexTab1.VisualStyle = C1.Win.C1Command.VisualStyle.Office2010Blue
        Me.vsIndexTab1.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2010Blue
        '
        'C1DockingTabPage1
        '
        Me.C1DockingTabPage1.CaptionText = "&VCard Conversion"
        Me.C1DockingTabPage1.Controls.Add(Me.frmPerformAnExport)
        Me.C1DockingTabPage1.Controls.Add(Me.Frame1)
        Me.C1DockingTabPage1.Controls.Add(Me.frmFolderToExport)
        Me.C1DockingTabPage1.Location = New System.Drawing.Point(1, 24)
        Me.C1DockingTabPage1.Name = "C1DockingTabPage1"
        Me.C1DockingTabPage1.Size = New System.Drawing.Size(478, 375)
        Me.C1DockingTabPage1.TabIndex = 0
        Me.C1DockingTabPage1.Text = "&VCard Conversion"
        '
        'frmPerformAnExport
        '
        Me.frmPerformAnExport.Controls.Add(Me.lblEncoding)
        Me.frmPerformAnExport.Controls.Add(Me.cboEncoding)
        Me.frmPerformAnExport.Controls.Add(Me.chkOlderVersionWanted)
        Me.frmPerformAnExport.Controls.Add(Me.chkEnableExplorerButton)
        Me.frmPerformAnExport.ForeColor = System.Drawing.SystemColors.Highlight
        Me.frmPerformAnExport.Location = New System.Drawing.Point(11, 1)
        Me.frmPerformAnExport.Name = "frmPerformAnExport"
        Me.frmPerformAnExport.Size = New System.Drawing.Size(444, 63)
        Me.frmPerformAnExport.TabIndex = 0
        Me.frmPerformAnExport.TabStop = False
        Me.frmPerformAnExport.Text = "General Options"
        '
        'lblEncoding
        '
        Me.lblEncoding.ForeColor = System.Drawing.Color.Black
        Me.lblEncoding.Location = New System.Drawing.Point(269, 16)
        Me.lblEncoding.Name = "lblEncoding"
        Me.lblEncoding.Size = New System.Drawing.Size(146, 19)
        Me.lblEncoding.TabIndex = 3
        Me.lblEncoding.Text = "Encoding:"
        Me.lblEncoding.UseMnemonic = True
        '
        'cboEncoding
        '
        Me.cboEncoding.FormattingEnabled = True
        Me.cboEncoding.Location = New System.Drawing.Point(271, 37)
        Me.cboEncoding.Name = "cboEncoding"
        Me.cboEncoding.Size = New System.Drawing.Size(147, 21)
        Me.cboEncoding.TabIndex = 2
        Me.cboEncoding.Text = "UTF-8"
        '
        'chkOlderVersionWanted
        '
        Me.chkOlderVersionWanted.AutoSize = True
        Me.chkOlderVersionWanted.ForeColor = System.Drawing.Color.Black
        Me.chkOlderVersionWanted.Location = New System.Drawing.Point(16, 38)
        Me.chkOlderVersionWanted.Name = "chkOlderVersionWanted"
        Me.chkOlderVersionWanted.Size = New System.Drawing.Size(187, 17)
        Me.chkOlderVersionWanted.TabIndex = 1
        Me.chkOlderVersionWanted.Text = "Export as VCard 2.1 instead of 3.0"
        Me.chkOlderVersionWanted.UseVisualStyleBackColor = True
        '
        'chkEnableExplorerButton
        '
        Me.chkEnableExplorerButton.AutoSize = True
        Me.chkEnableExplorerButton.ForeColor = System.Drawing.Color.Black
        Me.chkEnableExplorerButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnableExplorerButton.Location = New System.Drawing.Point(16, 17)
        Me.chkEnableExplorerButton.Name = "chkEnableExplorerButton"
        Me.chkEnableExplorerButton.Size = New System.Drawing.Size(205, 17)
        Me.chkEnableExplorerButton.TabIndex = 0
        Me.chkEnableExplorerButton.Text = "Show Export button in Outlook toolbar"
        Me.chkEnableExplorerButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkEnableExplorerButton.UseVisualStyleBackColor = True
        '
        'C1DockingTabPage2
        '
        Me.C1DockingTabPage2.Controls.Add(Me.frmImportCSVFile)
        Me.C1DockingTabPage2.Controls.Add(Me.frmExportCSVFile)
        Me.C1DockingTabPage2.Location = New System.Drawing.Point(1, 24)
        Me.C1DockingTabPage2.Name = "C1DockingTabPage2"
        Me.C1DockingTabPage2.Size = New System.Drawing.Size(478, 375)
        Me.C1DockingTabPage2.TabIndex = 1
        Me.C1DockingTabPage2.Text = "&CSV Conversion"
        '
        'frmImportCSVFile
        '
        Me.frmImportCSVFile.Controls.Add(Me.lblCSVNumberOfContactsupdated)
        Me.frmImportCSVFile.Controls.Add(Me.lblCSVProgress2B)
        Me.frmImportCSVFile.Controls.Add(Me.lblCSVNumberOfContacts)
        Me.frmImportCSVFile.Controls.Add(Me.lblCSVProgress1B)
        Me.frmImportCSVFile.Controls.Add(Me.lblCSVProgress2A)
        Me.frmImportCSVFile.Controls.Add(Me.lblCSVProgress1A)
        Me.frmImportCSVFile.Controls.Add(Me.cmdCSVImportNow)
        Me.frmImportCSVFile.Controls.Add(Me.chkCSVOverwritesWantedImport)
        Me.frmImportCSVFile.Controls.Add(Me.cmdCSVOutlookImportFolder)
        Me.frmImportCSVFile.Controls.Add(Me.txtCSVOutlookImportFolder)
        Me.frmImportCSVFile.Controls.Add(Me.C1SuperLabel7)
        Me.frmImportCSVFile.ForeColor = System.Drawing.SystemColors.Highlight
        Me.frmImportCSVFile.Location = New System.Drawing.Point(11, 3)
        Me.frmImportCSVFile.Name = "frmImportCSVFile"
        Me.frmImportCSVFile.Size = New System.Drawing.Size(444, 161)
        Me.frmImportCSVFile.TabIndex = 4
        Me.frmImportCSVFile.TabStop = False
        Me.frmImportCSVFile.Text = "Import"
        '
        'lblCSVNumberOfContactsupdated
        '
        Me.lblCSVNumberOfContactsupdated.ForeColor = System.Drawing.Color.Black
        Me.lblCSVNumberOfContactsupdated.Location = New System.Drawing.Point(288, 130)
        Me.lblCSVNumberOfContactsupdated.Name = "lblCSVNumberOfContactsupdated"
        Me.lblCSVNumberOfContactsupdated.Size = New System.Drawing.Size(35, 19)
        Me.lblCSVNumberOfContactsupdated.TabIndex = 10
        Me.lblCSVNumberOfContactsupdated.Text = "5000"
        Me.lblCSVNumberOfContactsupdated.UseMnemonic = True
        '
        'lblCSVProgress2B
        '
        Me.lblCSVProgress2B.ForeColor = System.Drawing.Color.Black
        Me.lblCSVProgress2B.Location = New System.Drawing.Point(321, 129)
        Me.lblCSVProgress2B.Name = "lblCSVProgress2B"
        Me.lblCSVProgress2B.Size = New System.Drawing.Size(106, 19)
        Me.lblCSVProgress2B.TabIndex = 9
        Me.lblCSVProgress2B.Text = "existing contacts"
        Me.lblCSVProgress2B.UseMnemonic = True
        '
        'lblCSVNumberOfContacts
        '
        Me.lblCSVNumberOfContacts.ForeColor = System.Drawing.Color.Black
        Me.lblCSVNumberOfContacts.Location = New System.Drawing.Point(288, 112)
        Me.lblCSVNumberOfContacts.Name = "lblCSVNumberOfContacts"
        Me.lblCSVNumberOfContacts.Size = New System.Drawing.Size(35, 19)
        Me.lblCSVNumberOfContacts.TabIndex = 8
        Me.lblCSVNumberOfContacts.Text = "5000"
        Me.lblCSVNumberOfContacts.UseMnemonic = True
        '
        'lblCSVProgress1B
        '
        Me.lblCSVProgress1B.ForeColor = System.Drawing.Color.Black
        Me.lblCSVProgress1B.Location = New System.Drawing.Point(321, 113)
        Me.lblCSVProgress1B.Name = "lblCSVProgress1B"
        Me.lblCSVProgress1B.Size = New System.Drawing.Size(61, 19)
        Me.lblCSVProgress1B.TabIndex = 7
        Me.lblCSVProgress1B.Text = "contacts"
        Me.lblCSVProgress1B.UseMnemonic = True
        '
        'lblCSVProgress2A
        '
        Me.lblCSVProgress2A.ForeColor = System.Drawing.Color.Black
        Me.lblCSVProgress2A.Location = New System.Drawing.Point(236, 130)
        Me.lblCSVProgress2A.Name = "lblCSVProgress2A"
        Me.lblCSVProgress2A.Size = New System.Drawing.Size(50, 19)
        Me.lblCSVProgress2A.TabIndex = 6
        Me.lblCSVProgress2A.Text = "Updated"
        Me.lblCSVProgress2A.UseMnemonic = True
        '
        'lblCSVProgress1A
        '
        Me.lblCSVProgress1A.ForeColor = System.Drawing.Color.Black
        Me.lblCSVProgress1A.Location = New System.Drawing.Point(236, 113)
        Me.lblCSVProgress1A.Name = "lblCSVProgress1A"
        Me.lblCSVProgress1A.Size = New System.Drawing.Size(55, 19)
        Me.lblCSVProgress1A.TabIndex = 5
        Me.lblCSVProgress1A.Text = "Imported"
        Me.lblCSVProgress1A.UseMnemonic = True
        '
        'cmdCSVImportNow
        '
        Me.cmdCSVImportNow.Image = My.Resources.Resources.VCardConverter1
        Me.cmdCSVImportNow.Location = New System.Drawing.Point(83, 123)
        Me.cmdCSVImportNow.Name = "cmdCSVImportNow"
        Me.cmdCSVImportNow.Size = New System.Drawing.Size(140, 26)
        Me.cmdCSVImportNow.TabIndex = 4
        Me.cmdCSVImportNow.Text = "&Import Now..."
        Me.cmdCSVImportNow.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCSVImportNow.UseVisualStyleBackColor = True
        Me.cmdCSVImportNow.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'chkCSVOverwritesWantedImport
        '
        Me.chkCSVOverwritesWantedImport.AutoSize = True
        Me.chkCSVOverwritesWantedImport.ForeColor = System.Drawing.Color.Black
        Me.chkCSVOverwritesWantedImport.Location = New System.Drawing.Point(16, 89)
        Me.chkCSVOverwritesWantedImport.Name = "chkCSVOverwritesWantedImport"
        Me.chkCSVOverwritesWantedImport.Size = New System.Drawing.Size(226, 17)
        Me.chkCSVOverwritesWantedImport.TabIndex = 3
        Me.chkCSVOverwritesWantedImport.Text = "Allow merge on identically named contacts"
        Me.chkCSVOverwritesWantedImport.UseVisualStyleBackColor = True
        '
        'cmdCSVOutlookImportFolder
        '
        Me.cmdCSVOutlookImportFolder.Location = New System.Drawing.Point(287, 53)
        Me.cmdCSVOutlookImportFolder.Name = "cmdCSVOutlookImportFolder"
        Me.cmdCSVOutlookImportFolder.Size = New System.Drawing.Size(142, 26)
        Me.cmdCSVOutlookImportFolder.TabIndex = 2
        Me.cmdCSVOutlookImportFolder.Text = "Choose Outlook Folder..."
        Me.cmdCSVOutlookImportFolder.UseVisualStyleBackColor = True
        Me.cmdCSVOutlookImportFolder.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'txtCSVOutlookImportFolder
        '
        Me.txtCSVOutlookImportFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCSVOutlookImportFolder.Location = New System.Drawing.Point(16, 56)
        Me.txtCSVOutlookImportFolder.Name = "txtCSVOutlookImportFolder"
        Me.txtCSVOutlookImportFolder.Size = New System.Drawing.Size(262, 18)
        Me.txtCSVOutlookImportFolder.TabIndex = 1
        Me.txtCSVOutlookImportFolder.Tag = Nothing
        Me.txtCSVOutlookImportFolder.TextDetached = True
        Me.txtCSVOutlookImportFolder.VisualStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        Me.txtCSVOutlookImportFolder.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'C1SuperLabel7
        '
        Me.C1SuperLabel7.ForeColor = System.Drawing.Color.Black
        Me.C1SuperLabel7.Location = New System.Drawing.Point(16, 17)
        Me.C1SuperLabel7.Name = "C1SuperLabel7"
        Me.C1SuperLabel7.Size = New System.Drawing.Size(252, 19)
        Me.C1SuperLabel7.TabIndex = 0
        Me.C1SuperLabel7.Text = "Import to Outlook folder:"
        Me.C1SuperLabel7.UseMnemonic = True
        '
        'frmExportCSVFile
        '
        Me.frmExportCSVFile.Controls.Add(Me.cmdCSVExportNow)
        Me.frmExportCSVFile.Controls.Add(Me.cmdExportSaveFolder)
        Me.frmExportCSVFile.Controls.Add(Me.chkExportOverwritesWanted)
        Me.frmExportCSVFile.Controls.Add(Me.txtExportSaveFolder)
        Me.frmExportCSVFile.Controls.Add(Me.C1SuperLabel8)
        Me.frmExportCSVFile.Controls.Add(Me.cmdExportOutlookFolder)
        Me.frmExportCSVFile.Controls.Add(Me.txtExportOutlookFolder)
        Me.frmExportCSVFile.Controls.Add(Me.C1SuperLabel9)
        Me.frmExportCSVFile.ForeColor = System.Drawing.SystemColors.Highlight
        Me.frmExportCSVFile.Location = New System.Drawing.Point(11, 167)
        Me.frmExportCSVFile.Name = "frmExportCSVFile"
        Me.frmExportCSVFile.Size = New System.Drawing.Size(444, 164)
        Me.frmExportCSVFile.TabIndex = 4
        Me.frmExportCSVFile.TabStop = False
        Me.frmExportCSVFile.Text = "Export"
        '
        'cmdCSVExportNow
        '
        Me.cmdCSVExportNow.Image = My.Resources.Resources.VCardConverter1
        Me.cmdCSVExportNow.Location = New System.Drawing.Point(83, 129)
        Me.cmdCSVExportNow.Name = "cmdCSVExportNow"
        Me.cmdCSVExportNow.Size = New System.Drawing.Size(140, 26)
        Me.cmdCSVExportNow.TabIndex = 6
        Me.cmdCSVExportNow.Text = "&Export Now..."
        Me.cmdCSVExportNow.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCSVExportNow.UseVisualStyleBackColor = True
        Me.cmdCSVExportNow.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'cmdExportSaveFolder
        '
        Me.cmdExportSaveFolder.Location = New System.Drawing.Point(287, 99)
        Me.cmdExportSaveFolder.Name = "cmdExportSaveFolder"
        Me.cmdExportSaveFolder.Size = New System.Drawing.Size(142, 26)
        Me.cmdExportSaveFolder.TabIndex = 4
        Me.cmdExportSaveFolder.Text = "Choose Folder..."
        Me.cmdExportSaveFolder.UseVisualStyleBackColor = True
        Me.cmdExportSaveFolder.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'chkExportOverwritesWanted
        '
        Me.chkExportOverwritesWanted.ForeColor = System.Drawing.Color.Black
        Me.chkExportOverwritesWanted.Location = New System.Drawing.Point(16, 101)
        Me.chkExportOverwritesWanted.Name = "chkExportOverwritesWanted"
        Me.chkExportOverwritesWanted.Size = New System.Drawing.Size(259, 30)
        Me.chkExportOverwritesWanted.TabIndex = 5
        Me.chkExportOverwritesWanted.Text = "Allow overwrites on identically named files when exporting"
        Me.chkExportOverwritesWanted.UseVisualStyleBackColor = True
        '
        'txtExportSaveFolder
        '
        Me.txtExportSaveFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtExportSaveFolder.Location = New System.Drawing.Point(16, 77)
        Me.txtExportSaveFolder.Name = "txtExportSaveFolder"
        Me.txtExportSaveFolder.Size = New System.Drawing.Size(412, 18)
        Me.txtExportSaveFolder.TabIndex = 3
        Me.txtExportSaveFolder.Tag = Nothing
        Me.txtExportSaveFolder.TextDetached = True
        Me.txtExportSaveFolder.VisualStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        Me.txtExportSaveFolder.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'C1SuperLabel8
        '
        Me.C1SuperLabel8.ForeColor = System.Drawing.Color.Black
        Me.C1SuperLabel8.Location = New System.Drawing.Point(16, 58)
        Me.C1SuperLabel8.Name = "C1SuperLabel8"
        Me.C1SuperLabel8.Size = New System.Drawing.Size(252, 19)
        Me.C1SuperLabel8.TabIndex = 6
        Me.C1SuperLabel8.Text = "Windows folder where CSV will be saved:"
        Me.C1SuperLabel8.UseMnemonic = True
        '
        'cmdExportOutlookFolder
        '
        Me.cmdExportOutlookFolder.Location = New System.Drawing.Point(287, 33)
        Me.cmdExportOutlookFolder.Name = "cmdExportOutlookFolder"
        Me.cmdExportOutlookFolder.Size = New System.Drawing.Size(142, 26)
        Me.cmdExportOutlookFolder.TabIndex = 2
        Me.cmdExportOutlookFolder.Text = "Choose Outlook Folder..."
        Me.cmdExportOutlookFolder.UseVisualStyleBackColor = True
        Me.cmdExportOutlookFolder.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'txtExportOutlookFolder
        '
        Me.txtExportOutlookFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtExportOutlookFolder.Location = New System.Drawing.Point(16, 33)
        Me.txtExportOutlookFolder.Name = "txtExportOutlookFolder"
        Me.txtExportOutlookFolder.Size = New System.Drawing.Size(262, 18)
        Me.txtExportOutlookFolder.TabIndex = 1
        Me.txtExportOutlookFolder.Tag = Nothing
        Me.txtExportOutlookFolder.TextDetached = True
        Me.txtExportOutlookFolder.VisualStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        Me.txtExportOutlookFolder.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'C1SuperLabel9
        '
        Me.C1SuperLabel9.ForeColor = System.Drawing.Color.Black
        Me.C1SuperLabel9.Location = New System.Drawing.Point(16, 15)
        Me.C1SuperLabel9.Name = "C1SuperLabel9"
        Me.C1SuperLabel9.Size = New System.Drawing.Size(252, 19)
        Me.C1SuperLabel9.TabIndex = 0
        Me.C1SuperLabel9.Text = "Outlook Folder containing contacts to export:"
        Me.C1SuperLabel9.UseMnemonic = True
        '
        'UC1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.Controls.Add(Me.vsIndexTab1)
        Me.Name = "UC1"
        Me.Size = New System.Drawing.Size(480, 400)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        CType(Me.cmdImportNow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdOutlookImportFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOutlookImportFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmFolderToExport.ResumeLayout(False)
        CType(Me.cmdExport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdSaveFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSaveFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdOutlookFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOutlookFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.vsIndexTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.vsIndexTab1.ResumeLayout(False)
        Me.C1DockingTabPage1.ResumeLayout(False)
        Me.frmPerformAnExport.ResumeLayout(False)
        Me.frmPerformAnExport.PerformLayout()
        Me.C1DockingTabPage2.ResumeLayout(False)
        Me.frmImportCSVFile.ResumeLayout(False)
        Me.frmImportCSVFile.PerformLayout()
        CType(Me.cmdCSVImportNow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdCSVOutlookImportFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCSVOutlookImportFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmExportCSVFile.ResumeLayout(False)
        CType(Me.cmdCSVExportNow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdExportSaveFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtExportSaveFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdExportOutlookFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtExportOutlookFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents frmFolderToExport As System.Windows.Forms.GroupBox
    Friend WithEvents label3 As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents txtOutlookImportFolder As C1.Win.C1Input.C1TextBox
    Friend WithEvents chkOverwritesWantedImport As System.Windows.Forms.CheckBox
    Friend WithEvents cmdOutlookImportFolder As C1.Win.C1Input.C1Button
    Friend WithEvents lblProgress2A As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents lblProgress1A As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents chkOverwritesWanted As System.Windows.Forms.CheckBox
    Friend WithEvents txtSaveFolder As C1.Win.C1Input.C1TextBox
    Friend WithEvents label1 As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents cmdOutlookFolder As C1.Win.C1Input.C1Button
    Friend WithEvents txtOutlookFolder As C1.Win.C1Input.C1TextBox
    Friend WithEvents label2 As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdExport As C1.Win.C1Input.C1Button
    Friend WithEvents cmdSaveFolder As C1.Win.C1Input.C1Button
    Friend WithEvents lblNumberOfContacts As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents lblProgress1B As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents lblNumberOfContactsupdated As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents lblProgress2B As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents cmdImportNow As C1.Win.C1Input.C1Button
    Friend WithEvents vsIndexTab1 As C1.Win.C1Command.C1DockingTab
    Friend WithEvents C1DockingTabPage1 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents C1DockingTabPage2 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents chkEnableExplorerButton As System.Windows.Forms.CheckBox
    Friend WithEvents chkOlderVersionWanted As System.Windows.Forms.CheckBox
    Friend WithEvents cboEncoding As System.Windows.Forms.ComboBox
    Friend WithEvents lblEncoding As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents frmPerformAnExport As System.Windows.Forms.GroupBox
    Friend WithEvents frmImportCSVFile As System.Windows.Forms.GroupBox
    Friend WithEvents lblCSVNumberOfContactsupdated As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents lblCSVProgress2B As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents lblCSVNumberOfContacts As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents lblCSVProgress1B As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents lblCSVProgress2A As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents lblCSVProgress1A As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents cmdCSVImportNow As C1.Win.C1Input.C1Button
    Friend WithEvents chkCSVOverwritesWantedImport As System.Windows.Forms.CheckBox
    Friend WithEvents cmdCSVOutlookImportFolder As C1.Win.C1Input.C1Button
    Friend WithEvents txtCSVOutlookImportFolder As C1.Win.C1Input.C1TextBox
    Friend WithEvents C1SuperLabel7 As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents frmExportCSVFile As System.Windows.Forms.GroupBox
    Friend WithEvents cmdCSVExportNow As C1.Win.C1Input.C1Button
    Friend WithEvents cmdExportSaveFolder As C1.Win.C1Input.C1Button
    Friend WithEvents chkExportOverwritesWanted As System.Windows.Forms.CheckBox
    Friend WithEvents txtExportSaveFolder As C1.Win.C1Input.C1TextBox
    Friend WithEvents C1SuperLabel8 As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents cmdExportOutlookFolder As C1.Win.C1Input.C1Button
    Friend WithEvents txtExportOutlookFolder As C1.Win.C1Input.C1TextBox
    Friend WithEvents C1SuperLabel9 As C1.Win.C1SuperTooltip.C1SuperLabel
End Class
