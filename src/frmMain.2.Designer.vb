Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuDownload As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSettings As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPasteFromClipboard As System.Windows.Forms.MenuItem
    Friend WithEvents lblDay As System.Windows.Forms.Label
    Friend WithEvents lblMonth As System.Windows.Forms.Label
    Friend WithEvents imlToolbar As System.Windows.Forms.ImageList
    Friend WithEvents tlbSeparator1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tlbSeparator2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpHelp As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents imlButtons As System.Windows.Forms.ImageList
    Friend WithEvents imlTreeView As System.Windows.Forms.ImageList
    Friend WithEvents tlbHelp As System.Windows.Forms.ToolBarButton
    Friend WithEvents tlbAbout As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuRegister As System.Windows.Forms.MenuItem
    Friend WithEvents mnuZoom As System.Windows.Forms.MenuItem
    Friend WithEvents ctmZoom As System.Windows.Forms.MenuItem
    Friend WithEvents ctmCustom As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCustom As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBackColor As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents ctmBackColor As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents ctmResetBackColor As System.Windows.Forms.MenuItem
    Friend WithEvents mnuResetBackColor As System.Windows.Forms.MenuItem
    Friend WithEvents tmrRefreshPreview As System.Windows.Forms.Timer
    Friend WithEvents mnuCheckForNewVersion As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents tmrNewVersion As System.Windows.Forms.Timer
    Friend WithEvents mnuTips As MenuItem
    Friend WithEvents tsLastWallpaper As ToolStripMenuItem

End Class
