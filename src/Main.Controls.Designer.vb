Partial Class Main
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents TVLog As System.Windows.Forms.TreeView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FBDlog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents txtStats As System.Windows.Forms.RichTextBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbOpenGridView As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbOpenGraphView As System.Windows.Forms.ToolStripButton
    Friend WithEvents ViewsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowGridViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenNewGraphViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemGW1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemGW2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemGW3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemGW4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemGW5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemGW6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemGW7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemGW8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemGW9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemGW10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GraphViewsMst As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbOSD As System.Windows.Forms.ToolStripButton
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenOSDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblLogsStat As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tsPb As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsddbUnits As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents RAWToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
