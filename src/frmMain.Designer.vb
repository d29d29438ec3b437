<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MainMenu = New System.Windows.Forms.MenuStrip
        Me.tsmProgram = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmNewTab = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmUpdate = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmEnd = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmUndo = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.SupportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmInfo = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmMail = New System.Windows.Forms.ToolStripMenuItem
        Me.TabFrame = New System.Windows.Forms.TabControl
        Me.cmsPanel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmClear = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmClose = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmPageSetup = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmPrintPreview = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmSave = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmProperties = New System.Windows.Forms.ToolStripMenuItem
        Me.tsFunction = New System.Windows.Forms.ToolStrip
        Me.tsbPrevTerm = New System.Windows.Forms.ToolStripButton
        Me.tslFunction = New System.Windows.Forms.ToolStripLabel
        Me.txtFunction = New System.Windows.Forms.ToolStripTextBox
        Me.tsbNextTerm = New System.Windows.Forms.ToolStripButton
        Me.tsbDraw = New System.Windows.Forms.ToolStripButton
        Me.StatusStrip = New System.Windows.Forms.StatusStrip
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.tslQuickInfo = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblTerm = New System.Windows.Forms.ToolStripStatusLabel
        Me.HSB = New System.Windows.Forms.HScrollBar
        Me.VSB = New System.Windows.Forms.VScrollBar
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tslTools = New System.Windows.Forms.ToolStripLabel
        Me.tsbColour = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tslDomain = New System.Windows.Forms.ToolStripLabel
        Me.tscDomain = New System.Windows.Forms.ToolStripComboBox
        Me.tsbEditDomains = New System.Windows.Forms.ToolStripButton
        Me.txtVRes = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.txtHRes = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel
        Me.tsbGrid = New System.Windows.Forms.ToolStripButton
        Me.MainMenu.SuspendLayout()
        Me.cmsPanel.SuspendLayout()
        Me.tsFunction.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu
        '
        Me.MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmProgram, Me.EditToolStripMenuItem, Me.SupportToolStripMenuItem})
        resources.ApplyResources(Me.MainMenu, "MainMenu")
        Me.MainMenu.Name = "MainMenu"
        Me.MainMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'tsmProgram
        '
        Me.tsmProgram.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmNewTab, Me.ToolStripSeparator1, Me.tsmUpdate, Me.ToolStripSeparator6, Me.tsmEnd})
        Me.tsmProgram.Name = "tsmProgram"
        resources.ApplyResources(Me.tsmProgram, "tsmProgram")
        '
        'tsmNewTab
        '
        Me.tsmNewTab.Name = "tsmNewTab"
        resources.ApplyResources(Me.tsmNewTab, "tsmNewTab")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'tsmUpdate
        '
        Me.tsmUpdate.Name = "tsmUpdate"
        resources.ApplyResources(Me.tsmUpdate, "tsmUpdate")
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'tsmEnd
        '
        Me.tsmEnd.Name = "tsmEnd"
        resources.ApplyResources(Me.tsmEnd, "tsmEnd")
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmUndo, Me.ToolStripSeparator9, Me.tsmSettings})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        resources.ApplyResources(Me.EditToolStripMenuItem, "EditToolStripMenuItem")
        '
        'tsmUndo
        '
        resources.ApplyResources(Me.tsmUndo, "tsmUndo")
        Me.tsmUndo.Name = "tsmUndo"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        resources.ApplyResources(Me.ToolStripSeparator9, "ToolStripSeparator9")
        '
        'tsmSettings
        '
        resources.ApplyResources(Me.tsmSettings, "tsmSettings")
        Me.tsmSettings.Name = "tsmSettings"
        '
        'SupportToolStripMenuItem
        '
        Me.SupportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmInfo, Me.tsmMail})
        Me.SupportToolStripMenuItem.Name = "SupportToolStripMenuItem"
        resources.ApplyResources(Me.SupportToolStripMenuItem, "SupportToolStripMenuItem")
        '
        'tsmInfo
        '
        resources.ApplyResources(Me.tsmInfo, "tsmInfo")
        Me.tsmInfo.Name = "tsmInfo"
        '
        'tsmMail
        '
        resources.ApplyResources(Me.tsmMail, "tsmMail")
        Me.tsmMail.Name = "tsmMail"
        '
        'TabFrame
        '
        Me.TabFrame.ContextMenuStrip = Me.cmsPanel
        resources.ApplyResources(Me.TabFrame, "TabFrame")
        Me.TabFrame.Name = "TabFrame"
        Me.TabFrame.SelectedIndex = 0
        '
        'cmsPanel
        '
        Me.cmsPanel.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmClear, Me.tsmClose, Me.ToolStripSeparator4, Me.tsmPageSetup, Me.tsmPrintPreview, Me.tsmPrint, Me.ToolStripSeparator2, Me.tsmSave, Me.ToolStripSeparator5, Me.tsmProperties})
        Me.cmsPanel.Name = "cmsPanel"
        resources.ApplyResources(Me.cmsPanel, "cmsPanel")
        '
        'tsmClear
        '
        Me.tsmClear.Name = "tsmClear"
        resources.ApplyResources(Me.tsmClear, "tsmClear")
        '
        'tsmClose
        '
        resources.ApplyResources(Me.tsmClose, "tsmClose")
        Me.tsmClose.Name = "tsmClose"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'tsmPageSetup
        '
        resources.ApplyResources(Me.tsmPageSetup, "tsmPageSetup")
        Me.tsmPageSetup.Name = "tsmPageSetup"
        '
        'tsmPrintPreview
        '
        resources.ApplyResources(Me.tsmPrintPreview, "tsmPrintPreview")
        Me.tsmPrintPreview.Name = "tsmPrintPreview"
        '
        'tsmPrint
        '
        resources.ApplyResources(Me.tsmPrint, "tsmPrint")
        Me.tsmPrint.Name = "tsmPrint"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'tsmSave
        '
        Me.tsmSave.Name = "tsmSave"
        resources.ApplyResources(Me.tsmSave, "tsmSave")
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'tsmProperties
        '
        resources.ApplyResources(Me.tsmProperties, "tsmProperties")
        Me.tsmProperties.Name = "tsmProperties"
        '
        'tsFunction
        '
        Me.tsFunction.AllowDrop = True
        Me.tsFunction.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsFunction.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbPrevTerm, Me.tslFunction, Me.txtFunction, Me.tsbNextTerm, Me.tsbDraw})
        resources.ApplyResources(Me.tsFunction, "tsFunction")
        Me.tsFunction.Name = "tsFunction"
        Me.tsFunction.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'tsbPrevTerm
        '
        Me.tsbPrevTerm.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbPrevTerm, "tsbPrevTerm")
        Me.tsbPrevTerm.Name = "tsbPrevTerm"
        '
        'tslFunction
        '
        resources.ApplyResources(Me.tslFunction, "tslFunction")
        Me.tslFunction.Name = "tslFunction"
        '
        'txtFunction
        '
        resources.ApplyResources(Me.txtFunction, "txtFunction")
        Me.txtFunction.Name = "txtFunction"
        '
        'tsbNextTerm
        '
        Me.tsbNextTerm.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbNextTerm, "tsbNextTerm")
        Me.tsbNextTerm.Name = "tsbNextTerm"
        '
        'tsbDraw
        '
        Me.tsbDraw.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsbDraw, "tsbDraw")
        Me.tsbDraw.Name = "tsbDraw"
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel, Me.tslQuickInfo, Me.lblTerm})
        resources.ApplyResources(Me.StatusStrip, "StatusStrip")
        Me.StatusStrip.Name = "StatusStrip"
        '
        'StatusLabel
        '
        Me.StatusLabel.Name = "StatusLabel"
        resources.ApplyResources(Me.StatusLabel, "StatusLabel")
        Me.StatusLabel.Spring = True
        '
        'tslQuickInfo
        '
        Me.tslQuickInfo.Name = "tslQuickInfo"
        resources.ApplyResources(Me.tslQuickInfo, "tslQuickInfo")
        '
        'lblTerm
        '
        Me.lblTerm.Name = "lblTerm"
        resources.ApplyResources(Me.lblTerm, "lblTerm")
        '
        'HSB
        '
        resources.ApplyResources(Me.HSB, "HSB")
        Me.HSB.Name = "HSB"
        '
        'VSB
        '
        resources.ApplyResources(Me.VSB, "VSB")
        Me.VSB.Name = "VSB"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslTools, Me.tsbColour, Me.ToolStripSeparator3, Me.tslDomain, Me.tscDomain, Me.tsbEditDomains, Me.txtVRes, Me.ToolStripLabel1, Me.txtHRes, Me.ToolStripLabel2, Me.tsbGrid})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'tslTools
        '
        Me.tslTools.Name = "tslTools"
        resources.ApplyResources(Me.tslTools, "tslTools")
        '
        'tsbColour
        '
        Me.tsbColour.BackColor = System.Drawing.Color.Red
        Me.tsbColour.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.None
        resources.ApplyResources(Me.tsbColour, "tsbColour")
        Me.tsbColour.Name = "tsbColour"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'tslDomain
        '
        Me.tslDomain.Name = "tslDomain"
        resources.ApplyResources(Me.tslDomain, "tslDomain")
        '
        'tscDomain
        '
        Me.tscDomain.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.tscDomain, "tscDomain")
        Me.tscDomain.Name = "tscDomain"
        '
        'tsbEditDomains
        '
        Me.tsbEditDomains.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbEditDomains, "tsbEditDomains")
        Me.tsbEditDomains.Name = "tsbEditDomains"
        '
        'txtVRes
        '
        Me.txtVRes.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.txtVRes.Name = "txtVRes"
        resources.ApplyResources(Me.txtVRes, "txtVRes")
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        resources.ApplyResources(Me.ToolStripLabel1, "ToolStripLabel1")
        '
        'txtHRes
        '
        Me.txtHRes.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.txtHRes.Name = "txtHRes"
        resources.ApplyResources(Me.txtHRes, "txtHRes")
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        resources.ApplyResources(Me.ToolStripLabel2, "ToolStripLabel2")
        '
        'tsbGrid
        '
        Me.tsbGrid.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbGrid.Checked = True
        Me.tsbGrid.CheckOnClick = True
        Me.tsbGrid.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsbGrid.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbGrid, "tsbGrid")
        Me.tsbGrid.Name = "tsbGrid"
        '
        'frmMain
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.TabFrame)
        Me.Controls.Add(Me.tsFunction)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.HSB)
        Me.Controls.Add(Me.VSB)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.MainMenu)
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.MainMenuStrip = Me.MainMenu
        Me.Name = "frmMain"
        Me.MainMenu.ResumeLayout(False)
        Me.MainMenu.PerformLayout()
        Me.cmsPanel.ResumeLayout(False)
        Me.tsFunction.ResumeLayout(False)
        Me.tsFunction.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents TabFrame As System.Windows.Forms.TabControl
    Friend WithEvents tsmProgram As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmNewTab As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsFunction As System.Windows.Forms.ToolStrip
    Friend WithEvents cmsPanel As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslFunction As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsmEnd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmPageSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmPrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SupportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmMail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HSB As System.Windows.Forms.HScrollBar
    Friend WithEvents VSB As System.Windows.Forms.VScrollBar
    Friend WithEvents tsmUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblTerm As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tslTools As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsbColour As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tslDomain As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tscDomain As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tsbEditDomains As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtFunction As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsbDraw As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPrevTerm As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbNextTerm As System.Windows.Forms.ToolStripButton
    Friend WithEvents tslQuickInfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txtHRes As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtVRes As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsbGrid As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmSettings As System.Windows.Forms.ToolStripMenuItem
End Class
