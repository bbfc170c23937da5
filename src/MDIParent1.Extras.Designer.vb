Partial Class MDIParent1
    Inherits System.Windows.Forms.Form

    Friend WithEvents DynaSimToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DatenblattToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DatenverlaufToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CrossCorrelationsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptimaleEingaengeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrognoseValidationsetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DatenfilesVerkettenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MultiNetzAnwendungenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NeueMultinetzanwendungToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MultinetzanwendungÖffnenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OnlineAnwendungÖffnenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NeuesUsermoduleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UsermoduleÖffnenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BatchdateiErzeugenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DatenUnterbrechungenMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ParameterGlaettenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DatenfileReduzierenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LF1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LF2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LF3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LF4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LF5ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents InputOptimierungslaufToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ClosedLoopSimuMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HandbuchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ManualToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HandbuchToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ManualToolStripButton As ToolStripButton
    Friend WithEvents LF6ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LF7ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LF8ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LF9ToolStripMenuItem As ToolStripMenuItem
End Class
