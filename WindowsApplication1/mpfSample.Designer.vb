<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mpfSample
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mpfSample))
        Me.mnuSampleMDIForm = New System.Windows.Forms.MenuStrip()
        Me.mnuCommandList1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCommand1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCommand2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCommand3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCommandList2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCommand4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCommand5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCommand6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSubcommand1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSubsubcommand1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSubsubcommand2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSubcommand2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCommand7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSubcommand3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSubcommand4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsSampleMDIForm = New System.Windows.Forms.ToolStrip()
        Me.tsbCommand1 = New System.Windows.Forms.ToolStripButton()
        Me.tsbCommand2 = New System.Windows.Forms.ToolStripButton()
        Me.tsbCommand3 = New System.Windows.Forms.ToolStripButton()
        Me.tsbCommand4 = New System.Windows.Forms.ToolStripButton()
        Me.tsbCommand5 = New System.Windows.Forms.ToolStripButton()
        Me.tsddbEnableOrDisableCommand1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuEnableCommand = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDisableCommand = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblSample = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ssSample = New System.Windows.Forms.StatusStrip()
        Me.ctmSampleMDIForm = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctmCommand1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctmCommand2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSampleMDIForm.SuspendLayout()
        Me.tsSampleMDIForm.SuspendLayout()
        Me.ssSample.SuspendLayout()
        Me.ctmSampleMDIForm.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuSampleMDIForm
        '
        Me.mnuSampleMDIForm.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCommandList1, Me.mnuCommandList2})
        resources.ApplyResources(Me.mnuSampleMDIForm, "mnuSampleMDIForm")
        Me.mnuSampleMDIForm.Name = "mnuSampleMDIForm"
        '
        'mnuCommandList1
        '
        Me.mnuCommandList1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCommand1, Me.mnuCommand2, Me.mnuCommand3})
        Me.mnuCommandList1.Name = "mnuCommandList1"
        resources.ApplyResources(Me.mnuCommandList1, "mnuCommandList1")
        Me.mnuCommandList1.Tag = "First Command List"
        '
        'mnuCommand1
        '
        Me.mnuCommand1.Name = "mnuCommand1"
        resources.ApplyResources(Me.mnuCommand1, "mnuCommand1")
        Me.mnuCommand1.Tag = "First Command"
        '
        'mnuCommand2
        '
        Me.mnuCommand2.Name = "mnuCommand2"
        resources.ApplyResources(Me.mnuCommand2, "mnuCommand2")
        Me.mnuCommand2.Tag = "Second Command"
        '
        'mnuCommand3
        '
        Me.mnuCommand3.Name = "mnuCommand3"
        resources.ApplyResources(Me.mnuCommand3, "mnuCommand3")
        Me.mnuCommand3.Tag = "Third Command"
        '
        'mnuCommandList2
        '
        Me.mnuCommandList2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCommand4, Me.mnuCommand5, Me.mnuCommand6, Me.mnuCommand7})
        Me.mnuCommandList2.Name = "mnuCommandList2"
        resources.ApplyResources(Me.mnuCommandList2, "mnuCommandList2")
        Me.mnuCommandList2.Tag = "Second Command List"
        '
        'mnuCommand4
        '
        Me.mnuCommand4.Name = "mnuCommand4"
        resources.ApplyResources(Me.mnuCommand4, "mnuCommand4")
        Me.mnuCommand4.Tag = "Fourth Command"
        '
        'mnuCommand5
        '
        Me.mnuCommand5.Name = "mnuCommand5"
        resources.ApplyResources(Me.mnuCommand5, "mnuCommand5")
        Me.mnuCommand5.Tag = "Fifth Command"
        '
        'mnuCommand6
        '
        Me.mnuCommand6.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSubcommand1, Me.mnuSubcommand2})
        Me.mnuCommand6.Name = "mnuCommand6"
        resources.ApplyResources(Me.mnuCommand6, "mnuCommand6")
        Me.mnuCommand6.Tag = "Sixth Command"
        '
        'mnuSubcommand1
        '
        Me.mnuSubcommand1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSubsubcommand1, Me.mnuSubsubcommand2})
        Me.mnuSubcommand1.Name = "mnuSubcommand1"
        resources.ApplyResources(Me.mnuSubcommand1, "mnuSubcommand1")
        Me.mnuSubcommand1.Tag = "First Subcommand"
        '
        'mnuSubsubcommand1
        '
        Me.mnuSubsubcommand1.Name = "mnuSubsubcommand1"
        resources.ApplyResources(Me.mnuSubsubcommand1, "mnuSubsubcommand1")
        Me.mnuSubsubcommand1.Tag = "First Subsubcommand"
        '
        'mnuSubsubcommand2
        '
        Me.mnuSubsubcommand2.Name = "mnuSubsubcommand2"
        resources.ApplyResources(Me.mnuSubsubcommand2, "mnuSubsubcommand2")
        Me.mnuSubsubcommand2.Tag = "Second Subsubcommand"
        '
        'mnuSubcommand2
        '
        Me.mnuSubcommand2.Name = "mnuSubcommand2"
        resources.ApplyResources(Me.mnuSubcommand2, "mnuSubcommand2")
        Me.mnuSubcommand2.Tag = "Second Subcommand"
        '
        'mnuCommand7
        '
        Me.mnuCommand7.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSubcommand3, Me.mnuSubcommand4})
        Me.mnuCommand7.Name = "mnuCommand7"
        resources.ApplyResources(Me.mnuCommand7, "mnuCommand7")
        Me.mnuCommand7.Tag = "Seventh Command"
        '
        'mnuSubcommand3
        '
        Me.mnuSubcommand3.Name = "mnuSubcommand3"
        resources.ApplyResources(Me.mnuSubcommand3, "mnuSubcommand3")
        Me.mnuSubcommand3.Tag = "Third Subcommand"
        '
        'mnuSubcommand4
        '
        Me.mnuSubcommand4.Name = "mnuSubcommand4"
        resources.ApplyResources(Me.mnuSubcommand4, "mnuSubcommand4")
        Me.mnuSubcommand4.Tag = "Fourth Subcommand"
        '
        'tsSampleMDIForm
        '
        Me.tsSampleMDIForm.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbCommand1, Me.tsbCommand2, Me.tsbCommand3, Me.tsbCommand4, Me.tsbCommand5, Me.tsddbEnableOrDisableCommand1})
        resources.ApplyResources(Me.tsSampleMDIForm, "tsSampleMDIForm")
        Me.tsSampleMDIForm.Name = "tsSampleMDIForm"
        '
        'tsbCommand1
        '
        Me.tsbCommand1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbCommand1, "tsbCommand1")
        Me.tsbCommand1.Name = "tsbCommand1"
        Me.tsbCommand1.Tag = "First Command"
        '
        'tsbCommand2
        '
        Me.tsbCommand2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbCommand2, "tsbCommand2")
        Me.tsbCommand2.Name = "tsbCommand2"
        Me.tsbCommand2.Tag = "Second Command"
        '
        'tsbCommand3
        '
        Me.tsbCommand3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbCommand3, "tsbCommand3")
        Me.tsbCommand3.Name = "tsbCommand3"
        Me.tsbCommand3.Tag = "Third Command"
        '
        'tsbCommand4
        '
        Me.tsbCommand4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbCommand4, "tsbCommand4")
        Me.tsbCommand4.Name = "tsbCommand4"
        Me.tsbCommand4.Tag = "Fourth Command"
        '
        'tsbCommand5
        '
        Me.tsbCommand5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbCommand5, "tsbCommand5")
        Me.tsbCommand5.Name = "tsbCommand5"
        Me.tsbCommand5.Tag = "Fifth Command"
        '
        'tsddbEnableOrDisableCommand1
        '
        Me.tsddbEnableOrDisableCommand1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsddbEnableOrDisableCommand1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEnableCommand, Me.mnuDisableCommand})
        resources.ApplyResources(Me.tsddbEnableOrDisableCommand1, "tsddbEnableOrDisableCommand1")
        Me.tsddbEnableOrDisableCommand1.Name = "tsddbEnableOrDisableCommand1"
        Me.tsddbEnableOrDisableCommand1.Tag = "Enable or disable command 1"
        '
        'mnuEnableCommand
        '
        Me.mnuEnableCommand.Name = "mnuEnableCommand"
        resources.ApplyResources(Me.mnuEnableCommand, "mnuEnableCommand")
        Me.mnuEnableCommand.Tag = "Third Subcommand"
        '
        'mnuDisableCommand
        '
        Me.mnuDisableCommand.Name = "mnuDisableCommand"
        resources.ApplyResources(Me.mnuDisableCommand, "mnuDisableCommand")
        Me.mnuDisableCommand.Tag = "First Subsubcommand"
        '
        'lblSample
        '
        Me.lblSample.Name = "lblSample"
        resources.ApplyResources(Me.lblSample, "lblSample")
        '
        'ssSample
        '
        Me.ssSample.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblSample})
        resources.ApplyResources(Me.ssSample, "ssSample")
        Me.ssSample.Name = "ssSample"
        '
        'ctmSampleMDIForm
        '
        Me.ctmSampleMDIForm.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctmCommand1, Me.ctmCommand2})
        Me.ctmSampleMDIForm.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ctmSampleMDIForm, "ctmSampleMDIForm")
        '
        'ctmCommand1
        '
        Me.ctmCommand1.Name = "ctmCommand1"
        resources.ApplyResources(Me.ctmCommand1, "ctmCommand1")
        Me.ctmCommand1.Tag = "Context command 1"
        '
        'ctmCommand2
        '
        Me.ctmCommand2.Name = "ctmCommand2"
        resources.ApplyResources(Me.ctmCommand2, "ctmCommand2")
        Me.ctmCommand2.Tag = "Context command 2"
        '
        'mpfSample
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ContextMenuStrip = Me.ctmSampleMDIForm
        Me.Controls.Add(Me.ssSample)
        Me.Controls.Add(Me.tsSampleMDIForm)
        Me.Controls.Add(Me.mnuSampleMDIForm)
        Me.HelpButton = True
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.mnuSampleMDIForm
        Me.Name = "mpfSample"
        Me.mnuSampleMDIForm.ResumeLayout(False)
        Me.mnuSampleMDIForm.PerformLayout()
        Me.tsSampleMDIForm.ResumeLayout(False)
        Me.tsSampleMDIForm.PerformLayout()
        Me.ssSample.ResumeLayout(False)
        Me.ssSample.PerformLayout()
        Me.ctmSampleMDIForm.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuSampleMDIForm As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuCommandList1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCommand1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCommand2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCommand3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCommandList2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCommand4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCommand5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsSampleMDIForm As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbCommand1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCommand2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCommand3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCommand4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCommand5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblSample As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ssSample As System.Windows.Forms.StatusStrip
    Friend WithEvents mnuCommand6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSubcommand1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSubsubcommand1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSubsubcommand2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSubcommand2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCommand7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctmSampleMDIForm As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ctmCommand1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctmCommand2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSubcommand3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSubcommand4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsddbEnableOrDisableCommand1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuEnableCommand As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisableCommand As System.Windows.Forms.ToolStripMenuItem

End Class
