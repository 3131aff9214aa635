Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents ProgressBar2 As ProgressBar
    Friend WithEvents Button24 As Button
    Friend WithEvents Button13 As Button
    Friend WithEvents Button16 As Button
    Friend WithEvents Button17 As Button
    Friend WithEvents ContextMenuStrip2 As ContextMenuStrip
    Friend WithEvents ToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As ToolStripMenuItem
    Friend WithEvents AddToWhitelistToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents AddToWhitelistToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As ToolStripMenuItem
    Friend WithEvents CopyClipToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label11 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents toolboxtab As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Label22 As Label
    Friend WithEvents PictureBox8 As PictureBox
    Friend WithEvents Panel23 As Panel
    Friend WithEvents Label23 As Label
    Friend WithEvents PictureBox10 As PictureBox
    Friend WithEvents Panel24 As Panel
    Friend WithEvents Label24 As Label
    Friend WithEvents PictureBox11 As PictureBox
    Friend WithEvents Panel25 As Panel
    Friend WithEvents Label25 As Label
    Friend WithEvents PictureBox12 As PictureBox
    Friend WithEvents Panel26 As Panel
    Friend WithEvents Label26 As Label
    Friend WithEvents PictureBox13 As PictureBox
    Friend WithEvents Panel27 As Panel
    Friend WithEvents Label27 As Label
    Friend WithEvents PictureBox14 As PictureBox
End Class
