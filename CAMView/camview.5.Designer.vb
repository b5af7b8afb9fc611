Partial Class CAMView
    Inherits System.Windows.Forms.Form


    Friend WithEvents MachConfig5ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig6ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig7ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig8ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig9ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig10ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig11ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig12ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig13ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig14ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig15ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig16ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig17ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig18ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig19ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig20ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig21ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig22ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig23ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig24ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig25ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig26ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig27ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig28ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig29ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig30ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TürkToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SCMTriaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EstimationToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ShapesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig5ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig6ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig7ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig8ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig9ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig10ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig11ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig12ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig13ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig14ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
