Partial Class CAMView
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BildZerteilenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HilfeToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HilfeToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HilfeToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CutoutsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem19 As ToolStripButton
    Friend WithEvents ToolStripMenuItem21 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem54 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FertigungToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DxfExportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DinExportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MorbidelliToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HolzherHopsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HomagWoodWopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AxixToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HilfeToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FarbdefinitionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NCFRSEigenbauToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SequenzoptimierungToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReichenbacherToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpracheToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeutschToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnglishToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NederlandsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RANC3MToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TrumpfT3030ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EstimationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents EstimationToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DruckenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem55 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem56 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HintergrundZuschneidenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachineConfigurationsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig1ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig2ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig3ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig4ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
End Class
