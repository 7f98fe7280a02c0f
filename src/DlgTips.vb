''' <summary>
''' Pages through a fixed list of startup tips and lets the user choose whether tips appear at
''' startup. Load copies the stored setting into the checkbox and shows the first tip. Prev and Next
''' move tipIndex and call gotoTip, which refreshes the text and the button states so the index
''' stays inside the array. The checkbox writes straight back to the shared Settings instance on
''' every user toggle, independent of how the dialog is closed.
''' </summary>
Public Class DlgTips
    ''' <summary>
    ''' Set while Load fills the checkbox, so that programmatic change is not saved back to Settings
    ''' as if the user clicked it.
    ''' </summary>
    Dim ignoreCheckedChanged As Boolean = False
    Dim tipIndex As Integer = 0
    ''' <summary>
    ''' Order matters only for paging; adding or removing entries needs no other change because the
    ''' bounds come from Length.
    ''' </summary>
    Dim strTips As String() = {"To start downloading wallpapers click File -> Download Wallpapers", _
                                  "You can change the wallpaper randomizer interval and more settings by clicking File -> Settings", _
                                  "You can drag and drop images from a webpage straight into BrireRix, just drag the image into a category in the list", _
                                  "You can move wallpapers and categories by dragging them to a new location. To drag a category to the top level, drop it in the small area above the list", _
                                  "You can directly import a screenshot by taking your screenshot using the ""Print Screen"" key on your keyboard and then clicking File -> Paste From Clipboard", _
                                  "You can change your desktop background color by selecting an item in the list and then clicking Wallpaper -> Custom BackColor", _
                                  "You can manually randomize your wallpaper by double clicking the BrireRix icon in your system tray when the program is minimized", _
                                  "Only checked wallpapers will be included when choosing a random wallpaper", _
                                  "You can check or uncheck all wallpapers in a category by checking or unchecking that category", _
                                  "You can pause the randomizer by right clicking the icon in the system tray and clicking Pause Randomizer", _
                                  "If your wallpaper changes and you notice that the settings of that wallpaper are not correct (e.g. tiled instead of stretched), you can right click the icon in your system tray and click ""Select Current"" to jump to the last set wallpaper", _
                                  "You can right click the preview area to get the file location of the currently selected wallpaper", _
                                  "You can change the calendar image settings or completely turn it off under File -> Settings", _
                                  "Click Help -> ""Contents And Index"" for more help and tips"}

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub DlgTips_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ignoreCheckedChanged = True
        chkShowTips.Checked = Settings.getInstance().ShowStartupTips
        ignoreCheckedChanged = False
        ' Reset on each load so reopening the dialog starts from the first tip.
        tipIndex = 0
        gotoTip(tipIndex)
    End Sub

    Private Sub gotoTip(ByVal i As Integer)
        ' Button states are worked out from tipIndex, not the argument; with 14 tips, index 0
        ' disables Prev and index 13 disables Next.
        btnPrev.Enabled = (tipIndex <> 0)
        btnNext.Enabled = (tipIndex <> strTips.Length - 1)
        lblTip.Text = strTips(i)
    End Sub

    Private Sub btnPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev.Click
        ' Stays at zero or above because gotoTip disables Prev on the first tip.
        tipIndex -= 1
        gotoTip(tipIndex)
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        ' Stays within the array because gotoTip disables Next on the last tip.
        tipIndex += 1
        gotoTip(tipIndex)
    End Sub

    Private Sub chkShowTips_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowTips.CheckedChanged
        If ignoreCheckedChanged Then Return
        ' Saved at once, so closing the dialog is not needed for the choice to stick.
        Settings.getInstance().ShowStartupTips = chkShowTips.Checked
    End Sub
End Class
