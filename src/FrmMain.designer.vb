Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents trvWallpaper As System.Windows.Forms.TreeView
    Friend WithEvents toolTip As System.Windows.Forms.ToolTip
    Friend WithEvents grpFileInfo As System.Windows.Forms.GroupBox
    Friend WithEvents lblFileInfo As System.Windows.Forms.Label
    Friend WithEvents lblInfoPadLeft As System.Windows.Forms.Label
    Friend WithEvents lblInfoPadTop As System.Windows.Forms.Label
    Friend WithEvents dlgOpenFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents dlgOpenImage As EternalDynamic.OpenImageDialog
    Friend WithEvents mnuPreview As System.Windows.Forms.ContextMenu
    Friend WithEvents dlgSaveFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnAddCategory As System.Windows.Forms.Button
    Friend WithEvents btnRenameItem As System.Windows.Forms.Button
    Friend WithEvents ctmWallpaper As System.Windows.Forms.ContextMenu
    Friend WithEvents ctmCenter As System.Windows.Forms.MenuItem
    Friend WithEvents ctmTile As System.Windows.Forms.MenuItem
    Friend WithEvents ctmStretch As System.Windows.Forms.MenuItem
    Friend WithEvents ctmSep As System.Windows.Forms.MenuItem
    Friend WithEvents ctmSetAsBackground As System.Windows.Forms.MenuItem
    Friend WithEvents lblFileInfoRight As System.Windows.Forms.Label
    Friend WithEvents mnuToClipboard As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOpenFolder As System.Windows.Forms.MenuItem
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents objInet As AxInetCtlsObjects.AxInet
    Friend WithEvents ntfRandomizer As System.Windows.Forms.NotifyIcon
    Friend WithEvents ctmStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsRandomize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsPause As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuList As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddWallpaper As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddCategory As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRenameItem As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRemoveItem As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWallpaper As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCenter As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStretch As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSetAsBackground As System.Windows.Forms.MenuItem
    Friend WithEvents tmrRandomize As System.Windows.Forms.Timer
    Friend WithEvents pnlPreview As System.Windows.Forms.Panel
    Friend WithEvents tmrSaveList As System.Windows.Forms.Timer
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMyLists As System.Windows.Forms.MenuItem

End Class
