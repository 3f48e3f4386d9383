Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents chkMenu As CheckBox
    Friend WithEvents MenuStrip As MenuStrip
    Friend WithEvents menuFile As ToolStripMenuItem
    Friend WithEvents menuNew As ToolStripMenuItem
    Friend WithEvents menuVideos As ToolStripMenuItem
    Friend WithEvents menuPlaylist As ToolStripMenuItem
    Friend WithEvents menuOpen As ToolStripMenuItem
    Friend WithEvents menuSave As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents menuExit As ToolStripMenuItem
    Friend WithEvents menuHelp As ToolStripMenuItem
    Friend WithEvents menuAbout As ToolStripMenuItem
    Friend WithEvents menuRecent As ToolStripMenuItem
    Friend WithEvents HelpProvider As HelpProvider
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolTip As ToolTip
    Friend WithEvents menuSaveAs As ToolStripMenuItem
End Class
