<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmContent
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmContent))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ButtonDonate = New System.Windows.Forms.Button
        Me.ButtonClose = New System.Windows.Forms.Button
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
        Me.TabControlData1 = New System.Windows.Forms.TabControl
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButtonOpen = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonOpenMdb = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButtonSave = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButtonSaveas = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButtonReadCurrent = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButtonOpenDir = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButtonEdit = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButtonImport = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonIconScreen = New System.Windows.Forms.ToolStripButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSplitButtonExport = New System.Windows.Forms.ToolStripSplitButton
        Me.SaveSelectionAsCSVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveSelectedItemsAsXMLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Panel1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ButtonDonate)
        Me.Panel1.Controls.Add(Me.ButtonClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 327)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(708, 33)
        Me.Panel1.TabIndex = 0
        '
        'ButtonDonate
        '
        Me.ButtonDonate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonDonate.Location = New System.Drawing.Point(6, 6)
        Me.ButtonDonate.Name = "ButtonDonate"
        Me.ButtonDonate.Size = New System.Drawing.Size(75, 23)
        Me.ButtonDonate.TabIndex = 1
        Me.ButtonDonate.Text = "Donate"
        Me.ButtonDonate.UseVisualStyleBackColor = True
        '
        'ButtonClose
        '
        Me.ButtonClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonClose.Location = New System.Drawing.Point(630, 6)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(75, 23)
        Me.ButtonClose.TabIndex = 0
        Me.ButtonClose.Text = "Close"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.Top
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 0)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(708, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(13, 17)
        Me.ToolStripStatusLabel1.Text = ".."
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.TabControlData1)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(708, 280)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 22)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(708, 305)
        Me.ToolStripContainer1.TabIndex = 2
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.ToolStrip1)
        '
        'TabControlData1
        '
        Me.TabControlData1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlData1.Location = New System.Drawing.Point(0, 0)
        Me.TabControlData1.Name = "TabControlData1"
        Me.TabControlData1.SelectedIndex = 0
        Me.TabControlData1.Size = New System.Drawing.Size(708, 280)
        Me.TabControlData1.TabIndex = 0
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonOpen, Me.ToolStripButtonOpenMdb, Me.ToolStripSeparator1, Me.ToolStripButtonSave, Me.ToolStripSeparator2, Me.ToolStripButtonSaveas, Me.ToolStripSeparator3, Me.ToolStripButtonReadCurrent, Me.ToolStripSeparator4, Me.ToolStripButtonOpenDir, Me.ToolStripSeparator5, Me.ToolStripButtonEdit, Me.ToolStripSeparator6, Me.ToolStripButtonImport, Me.ToolStripButtonIconScreen, Me.ToolStripSeparator7, Me.ToolStripSplitButtonExport})
        Me.ToolStrip1.Location = New System.Drawing.Point(3, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(654, 25)
        Me.ToolStrip1.TabIndex = 0
        '
        'ToolStripButtonOpen
        '
        Me.ToolStripButtonOpen.Image = My.Resources.Resources.XPfolder_Open
        Me.ToolStripButtonOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonOpen.Name = "ToolStripButtonOpen"
        Me.ToolStripButtonOpen.Size = New System.Drawing.Size(78, 22)
        Me.ToolStripButtonOpen.Text = "Open xml"
        '
        'ToolStripButtonOpenMdb
        '
        Me.ToolStripButtonOpenMdb.Image = My.Resources.Resources.dbConfigMDB
        Me.ToolStripButtonOpenMdb.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonOpenMdb.Name = "ToolStripButtonOpenMdb"
        Me.ToolStripButtonOpenMdb.Size = New System.Drawing.Size(74, 22)
        Me.ToolStripButtonOpenMdb.Text = "Open Db"
        Me.ToolStripButtonOpenMdb.ToolTipText = "Open Database"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButtonSave
        '
        Me.ToolStripButtonSave.Image = My.Resources.Resources.Save
        Me.ToolStripButtonSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonSave.Name = "ToolStripButtonSave"
        Me.ToolStripButtonSave.Size = New System.Drawing.Size(51, 22)
        Me.ToolStripButtonSave.Text = "Save"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButtonSaveas
        '
        Me.ToolStripButtonSaveas.Image = My.Resources.Resources.Save
        Me.ToolStripButtonSaveas.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonSaveas.Name = "ToolStripButtonSaveas"
        Me.ToolStripButtonSaveas.Size = New System.Drawing.Size(62, 22)
        Me.ToolStripButtonSaveas.Text = "Saveas"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButtonReadCurrent
        '
        Me.ToolStripButtonReadCurrent.Image = My.Resources.Resources.XPfolder_closed
        Me.ToolStripButtonReadCurrent.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonReadCurrent.Name = "ToolStripButtonReadCurrent"
        Me.ToolStripButtonReadCurrent.Size = New System.Drawing.Size(114, 22)
        Me.ToolStripButtonReadCurrent.Text = "Read Current Dir"
        Me.ToolStripButtonReadCurrent.ToolTipText = "Read Current Dir and save to xml-File"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButtonOpenDir
        '
        Me.ToolStripButtonOpenDir.Image = My.Resources.Resources.XPfolder_Open
        Me.ToolStripButtonOpenDir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonOpenDir.Name = "ToolStripButtonOpenDir"
        Me.ToolStripButtonOpenDir.Size = New System.Drawing.Size(89, 22)
        Me.ToolStripButtonOpenDir.Text = "Read Folder"
        Me.ToolStripButtonOpenDir.ToolTipText = "Read content of selected Folder and save to xml-File"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButtonEdit
        '
        Me.ToolStripButtonEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonEdit.Image = My.Resources.Resources.EditTable
        Me.ToolStripButtonEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonEdit.Name = "ToolStripButtonEdit"
        Me.ToolStripButtonEdit.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonEdit.Text = "Edit selected Items"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButtonImport
        '
        Me.ToolStripButtonImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonImport.Image = My.Resources.Resources.Webcontrol_ImportCatalogPart
        Me.ToolStripButtonImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonImport.Name = "ToolStripButtonImport"
        Me.ToolStripButtonImport.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonImport.Text = "Import Imagefile"
        Me.ToolStripButtonImport.ToolTipText = "Import Image from File"
        '
        'ToolStripButtonIconScreen
        '
        Me.ToolStripButtonIconScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonIconScreen.Image = My.Resources.Resources.Monitor
        Me.ToolStripButtonIconScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonIconScreen.Name = "ToolStripButtonIconScreen"
        Me.ToolStripButtonIconScreen.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonIconScreen.Text = "Icon from Screen"
        Me.ToolStripButtonIconScreen.ToolTipText = "Take Icon 16x16 from Screen"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "XPfolder_Open.bmp")
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSplitButtonExport
        '
        Me.ToolStripSplitButtonExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripSplitButtonExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveSelectionAsCSVToolStripMenuItem, Me.SaveSelectedItemsAsXMLToolStripMenuItem})
        Me.ToolStripSplitButtonExport.Image = My.Resources.Resources.TurnAhead
        Me.ToolStripSplitButtonExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitButtonExport.Name = "ToolStripSplitButtonExport"
        Me.ToolStripSplitButtonExport.Size = New System.Drawing.Size(32, 22)
        Me.ToolStripSplitButtonExport.Text = "ToolStripSplitButton1"
        '
        'SaveSelectionAsCSVToolStripMenuItem
        '
        Me.SaveSelectionAsCSVToolStripMenuItem.Name = "SaveSelectionAsCSVToolStripMenuItem"
        Me.SaveSelectionAsCSVToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.SaveSelectionAsCSVToolStripMenuItem.Text = "Save selected items as CSV"
        '
        'SaveSelectedItemsAsXMLToolStripMenuItem
        '
        Me.SaveSelectedItemsAsXMLToolStripMenuItem.Name = "SaveSelectedItemsAsXMLToolStripMenuItem"
        Me.SaveSelectedItemsAsXMLToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.SaveSelectedItemsAsXMLToolStripMenuItem.Text = "Save selected items as XML"
        '
        'frmContent
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(708, 360)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmContent"
        Me.Text = "CALDATEC Table Editor"
        Me.Panel1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripButtonSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonSaveas As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonReadCurrent As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonOpenDir As System.Windows.Forms.ToolStripButton
    Friend WithEvents TabControlData1 As System.Windows.Forms.TabControl
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonImport As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonIconScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonOpenMdb As System.Windows.Forms.ToolStripButton
    Friend WithEvents ButtonDonate As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSplitButtonExport As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents SaveSelectionAsCSVToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveSelectedItemsAsXMLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
