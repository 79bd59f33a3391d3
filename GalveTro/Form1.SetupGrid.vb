' Builds the settings grid as a fixed sequence of rows: five tall header rows with section icons,
' each followed by its setting rows, with column 0 holding the label, column 1 the editable value
' and column 2 an action link. Named cell styles are created first, and each one decides how a
' value cell edits: as a check box, as a drop-down fed by that style's pipe-separated ComboList,
' or as underlined link text. Labels, list entries and images are fetched through
' LanguageConversionForImagePaths, so the grid reflects the current language at the moment it is
' built. Every setting row is tagged with the "Row" style in column 0 and collapsed to zero height
' at the end, so only header rows keep any height. The form's Resize handler hides the window
' whenever it is minimized.
Imports System.IO
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports System.Management
Imports System.Web
Imports System.Net.NetworkInformation
Imports C1.Win.C1FlexGrid
Imports System.Net.Mail

Imports System.Runtime.Remoting
Imports IPC.Common
Imports System.ServiceProcess

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends rows one by one and then addresses some of them by fixed index (5, 6, 10, 13, 15).
    ''' Those indices match the appended order only when the grid has no rows before the call, so on
    ''' a grid that already has rows the header and range settings land on the wrong rows.
    ''' </summary>
    Public Sub BuildSetupGrid()
        ' Any statement that throws is skipped and building continues with the next one, so a
        ' failure yields a partly built grid without any error reaching the caller.
        On Error Resume Next

        ' Three columns: label, value, link.
        SetupGrid.Cols.Count = 3
        Dim sty As C1.Win.C1FlexGrid.CellStyle
        sty = SetupGrid.Styles.Add("Fixed")
        ' sty holds the style returned by this second Add. Its bold Tahoma font and centred image
        ' apply to every header cell that is later given "Fixed" by name.
        sty = SetupGrid.Styles.Add("Fixed")
        sty.BackColor = Color.Transparent
        sty.DataType = Type.GetType("System.String")
        sty.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
        sty.Font = New Font("Tahoma", 9, FontStyle.Bold)

        Dim styCheckBox As C1.Win.C1FlexGrid.CellStyle
        styCheckBox = SetupGrid.Styles.Add("CheckBox")

        ' A Boolean DataType makes the grid draw and edit cells with this style as check boxes.
        ' Those cells get no initial value.
        styCheckBox.DataType = Type.GetType("System.Boolean")
        styCheckBox.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.LeftCenter

        Dim styCombo As C1.Win.C1FlexGrid.CellStyle
        ' The four combo styles differ only in ComboList. The list belongs to the style, so each
        ' drop-down needs its own named style. Each ComboList is filled in below, right after its
        ' row is added.
        styCombo = SetupGrid.Styles.Add("ComboStyleScanTypes")

        styCombo.DataType = Type.GetType("System.String")
        styCombo.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.LeftCenter
        styCombo.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
        styCombo.ForeColor = Color.Black
        styCombo.Font = New Font(Me.Font, FontStyle.Regular)

        Dim styComboLang As C1.Win.C1FlexGrid.CellStyle
        styComboLang = SetupGrid.Styles.Add("ComboStyleLangTypes")

        styComboLang.DataType = Type.GetType("System.String")
        styComboLang.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.LeftCenter
        styComboLang.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
        styComboLang.ForeColor = Color.Black
        styComboLang.Font = New Font(Me.Font, FontStyle.Regular)

        Dim styComboTransparent As C1.Win.C1FlexGrid.CellStyle
        styComboTransparent = SetupGrid.Styles.Add("ComboStyleTransparent")

        styComboTransparent.DataType = Type.GetType("System.String")
        styComboTransparent.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.LeftCenter
        styComboTransparent.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
        styComboTransparent.ForeColor = Color.Black
        styComboTransparent.Font = New Font(Me.Font, FontStyle.Regular)

        Dim styComboDur As C1.Win.C1FlexGrid.CellStyle
        styComboDur = SetupGrid.Styles.Add("ComboStyleDuration")

        styComboDur.DataType = Type.GetType("System.String")
        styComboDur.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.LeftCenter
        styComboDur.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
        styComboDur.ForeColor = Color.Black
        styComboDur.Font = New Font(Me.Font, FontStyle.Regular)

        Dim styGroup As C1.Win.C1FlexGrid.CellStyle
        styGroup = SetupGrid.Styles.Add("Row")
        ' The name "Row" is the marker that the collapse loop at the end searches for in column 0.
        styGroup = SetupGrid.Styles.Add("Row")
        styGroup.DataType = Type.GetType("System.String")
        styGroup.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.LeftCenter
        styGroup.Font = New Font("Tahoma", 9, FontStyle.Bold)


        Dim styLink As C1.Win.C1FlexGrid.CellStyle
        ' Underlined, centred text, used for the "Configure" cells in column 2.
        styLink = SetupGrid.Styles.Add("Link")

        styLink.DataType = Type.GetType("System.String")
        styLink.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        styLink.ForeColor = Color.Black
        styLink.Font = New Font(Me.Font, FontStyle.Underline)

        ' AddItem splits its text on tabs, so two tabs give three empty cells. This becomes row 0,
        ' the first section header.
        SetupGrid.AddItem(vbTab & vbTab)
        SetupGrid.Rows(0).Height = 55
        SetupGrid.Cols(0).Width = 350

        ' The section icon goes in column 0, and the same "blanksettingscol" image fills columns 1
        ' and 2 across the header.
        SetupGrid.SetCellImage(0, 0, CType(LanguageConversionForImagePaths("System.Drawing.Bitmap", "scanning", "Normal"), Image))
        SetupGrid.SetCellImage(0, 1, CType(LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Normal"), Image))
        SetupGrid.SetCellImage(0, 2, CType(LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Normal"), Image))
        SetupGrid.Styles.Normal.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
        SetupGrid.SetCellStyle(0, 0, "Fixed")
        SetupGrid.SetCellStyle(0, 1, "Fixed")
        SetupGrid.SetCellStyle(0, 2, "Fixed")

        ' The five leading spaces indent the label under its header. Text after the vbTab becomes
        ' the starting value in column 1, here the translated "Executables".
        SetupGrid.AddItem("     " & LanguageConversionForImagePaths("System.String", "File Types To Scan", "") & vbTab & LanguageConversionForImagePaths("System.String", "Executables", ""))
        ' The whole pipe-separated string is translated as one piece, so the returned text must
        ' keep its "|" separators to still give two entries.
        styCombo.ComboList = LanguageConversionForImagePaths("System.String", "Executables|All", "")
        ' Rows.Count - 1 is always the row just appended, here row 1.
        SetupGrid.SetCellStyle((SetupGrid.Rows.Count - 1), 1, "ComboStyleScanTypes")

        SetupGrid.AddItem("     " & LanguageConversionForImagePaths("System.String", "Detect Suspicious Files", ""))
        SetupGrid.SetCellStyle((SetupGrid.Rows.Count - 1), 1, "CheckBox")

        SetupGrid.AddItem("     " & LanguageConversionForImagePaths("System.String", "Scan Compressed Files", ""))
        SetupGrid.SetCellStyle((SetupGrid.Rows.Count - 1), 1, "CheckBox")

        'Language
        SetupGrid.AddItem("     " & LanguageConversionForImagePaths("System.String", "Language", "") & vbTab & "English")
        ' These language names are fixed rather than translated, and the cell starts as "English".
        styComboLang.ComboList = "English|Spanish (LA)"
        SetupGrid.SetCellStyle((SetupGrid.Rows.Count - 1), 1, "ComboStyleLangTypes")

        'Scheduled Scans
        SetupGrid.AddItem("     " & LanguageConversionForImagePaths("System.String", "Scheduled Scans", "") & vbTab & LanguageConversionForImagePaths("System.String", "Not Configured", "") & vbTab & LanguageConversionForImagePaths("System.String", "Configure", ""))
        ' Column 1 shows "Not Configured" and column 2 shows the "Configure" link text.
        SetupGrid.SetCellStyle((SetupGrid.Rows.Count - 1), 2, "Link")
        SetupGrid.Rows((SetupGrid.Rows.Count - 1)).Visible = True

        ' Tags column 0 of rows 1 to 5 with "Row" so the final loop collapses them.
        Dim cRange As C1.Win.C1FlexGrid.CellRange = SetupGrid.GetCellRange(1, 0, 5, 0)
        cRange.Style = SetupGrid.Styles("Row")

        ' Only column 1 takes input. The same settings are applied again after all rows exist.
        SetupGrid.Cols(0).AllowEditing = False
        SetupGrid.Cols(1).AllowEditing = True
        SetupGrid.Cols(2).AllowEditing = False


        'Configuration
        SetupGrid.AddItem(vbTab & vbTab)
        ' Row 6 is a header with no column 0 icon. It and its three rows (7 to 9) are all set
        ' invisible, so this section never shows.
        SetupGrid.Rows(6).Height = 55
        SetupGrid.SetCellImage(6, 1, CType(LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Normal"), Image))
        SetupGrid.SetCellImage(6, 2, CType(LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Normal"), Image))
        SetupGrid.Styles.Normal.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
        ' Turning off editing on header rows stops their column 1 cell from opening an editor,
        ' even though column 1 is editable.
        SetupGrid.Rows(6).AllowEditing = False
        SetupGrid.SetCellStyle(6, 0, "Fixed")
        SetupGrid.SetCellStyle(6, 1, "Fixed")
        SetupGrid.SetCellStyle(6, 2, "Fixed")
        SetupGrid.Rows((SetupGrid.Rows.Count - 1)).Visible = False

        ' Create Tamper Protection node
        SetupGrid.AddItem("     Tamper Protection")
        ' This label is added as fixed English text, without translation. The same holds for "Show
        ' Splash Screen".
        SetupGrid.SetCellStyle((SetupGrid.Rows.Count - 1), 1, "CheckBox")
        SetupGrid.Rows((SetupGrid.Rows.Count - 1)).Visible = False

        ' Password Protect
        SetupGrid.AddItem("     " & LanguageConversionForImagePaths("System.String", "Password Protect Settings", "") & vbTab & LanguageConversionForImagePaths("System.String", "Not Configured", "") & vbTab & LanguageConversionForImagePaths("System.String", "Configure", ""))
        SetupGrid.SetCellStyle((SetupGrid.Rows.Count - 1), 2, "Link")
        SetupGrid.Rows((SetupGrid.Rows.Count - 1)).Visible = False

        SetupGrid.AddItem("     Show Splash Screen")
        SetupGrid.SetCellStyle((SetupGrid.Rows.Count - 1), 1, "CheckBox")
        SetupGrid.Rows((SetupGrid.Rows.Count - 1)).Visible = False


        ' Rows 7 to 9, the hidden section's settings.
        cRange = SetupGrid.GetCellRange(7, 0, 9, 0)
        cRange.Style = SetupGrid.Styles("Row")

        ' Realtime Prevention
        SetupGrid.AddItem(vbTab & vbTab)
        SetupGrid.Rows(10).Height = 55
        ' Row 10 is the header for the realtime section.
        SetupGrid.SetCellImage(10, 0, CType(LanguageConversionForImagePaths("System.Drawing.Bitmap", "protection", "Normal"), Image))
        SetupGrid.SetCellImage(10, 1, CType(LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Normal"), Image))
        SetupGrid.SetCellImage(10, 2, CType(LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Normal"), Image))
        SetupGrid.Styles.Normal.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
        SetupGrid.Rows(10).AllowEditing = False
        SetupGrid.SetCellStyle(10, 0, "Fixed")
        SetupGrid.SetCellStyle(10, 1, "Fixed")
        SetupGrid.SetCellStyle(10, 2, "Fixed")

        SetupGrid.AddItem("     " & LanguageConversionForImagePaths("System.String", "Realtime Prevention", ""))
        SetupGrid.SetCellStyle((SetupGrid.Rows.Count - 1), 1, "CheckBox")

        ' A second "Password Protect Settings" row, at index 12, visible under the realtime
        ' header.
        SetupGrid.AddItem("     " & LanguageConversionForImagePaths("System.String", "Password Protect Settings", "") & vbTab & LanguageConversionForImagePaths("System.String", "Not Configured", "") & vbTab & LanguageConversionForImagePaths("System.String", "Configure", ""))
        SetupGrid.SetCellStyle((SetupGrid.Rows.Count - 1), 2, "Link")
        SetupGrid.Rows((SetupGrid.Rows.Count - 1)).Visible = True

        ' Tags rows 11 and 12.
        cRange = SetupGrid.GetCellRange(11, 0, 12, 0)
        cRange.Style = SetupGrid.Styles("Row")
        'Update
        SetupGrid.AddItem(vbTab & vbTab)
        SetupGrid.Rows(13).Height = 55
        ' Row 13 is the header for the update section.
        SetupGrid.SetCellImage(13, 0, CType(LanguageConversionForImagePaths("System.Drawing.Bitmap", "update", "Normal"), Image))
        SetupGrid.SetCellImage(13, 1, CType(LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Normal"), Image))
        SetupGrid.SetCellImage(13, 2, CType(LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Normal"), Image))
        SetupGrid.Styles.Normal.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
        SetupGrid.Rows(13).AllowEditing = False
        SetupGrid.SetCellStyle(13, 0, "Fixed")
        SetupGrid.SetCellStyle(13, 1, "Fixed")
        SetupGrid.SetCellStyle(13, 2, "Fixed")

        SetupGrid.AddItem("     " & LanguageConversionForImagePaths("System.String", "Automatic Updates", ""))
        SetupGrid.SetCellStyle((SetupGrid.Rows.Count - 1), 1, "CheckBox")

        ' A one-cell range: row 14 alone.
        cRange = SetupGrid.GetCellRange(14, 0, 14, 0)
        cRange.Style = SetupGrid.Styles("Row")

        SetupGrid.AddItem(vbTab & vbTab)
        SetupGrid.Rows(15).Height = 55
        ' Row 15 is the header for the notification section.
        SetupGrid.SetCellImage(15, 0, CType(LanguageConversionForImagePaths("System.Drawing.Bitmap", "notification", "Normal"), Image))
        SetupGrid.SetCellImage(15, 1, CType(LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Normal"), Image))
        SetupGrid.SetCellImage(15, 2, CType(LanguageConversionForImagePaths("System.Drawing.Bitmap", "blanksettingscol", "Normal"), Image))
        SetupGrid.Styles.Normal.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
        SetupGrid.Rows(15).AllowEditing = False
        SetupGrid.SetCellStyle(15, 0, "Fixed")
        SetupGrid.SetCellStyle(15, 1, "Fixed")
        SetupGrid.SetCellStyle(15, 2, "Fixed")

        SetupGrid.AddItem("     " & LanguageConversionForImagePaths("System.String", "Display Threat Notifications", ""))
        SetupGrid.SetCellStyle((SetupGrid.Rows.Count - 1), 1, "CheckBox")

        ' Row 17 starts at the translated "100 Percent".
        SetupGrid.AddItem("     " & LanguageConversionForImagePaths("System.String", "Notification Window Transparency", "") & vbTab & LanguageConversionForImagePaths("System.String", "100 Percent", ""))
        ' This list is translated, and so is the starting cell text "100 Percent".
        styComboTransparent.ComboList = LanguageConversionForImagePaths("System.String", "100 Percent|80 Percent|50 Percent|30 Percent", "")
        SetupGrid.SetCellStyle((SetupGrid.Rows.Count - 1), 1, "ComboStyleTransparent")

        ' Row 18 starts with the translated text "Seconds" in column 1.
        SetupGrid.AddItem("     " & LanguageConversionForImagePaths("System.String", "Duration To Display Notifications", "") & vbTab & LanguageConversionForImagePaths("System.String", "Seconds", ""))
        ' Five choices, from 60 down to 10 seconds, translated as one string.
        styComboDur.ComboList = LanguageConversionForImagePaths("System.String", "60 Seconds|45 Seconds|30 Seconds|15 Seconds|10 Seconds", "")
        SetupGrid.SetCellStyle((SetupGrid.Rows.Count - 1), 1, "ComboStyleDuration")

        ' Tags rows 16 to 18, the last three rows.
        cRange = SetupGrid.GetCellRange(16, 0, 18, 0)
        cRange.Style = SetupGrid.Styles("Row")

        Dim i As Integer
        Dim style As C1.Win.C1FlexGrid.CellStyle
        ' Collapses each row whose column 0 style is named "Row" to height 0. For example, row 14
        ' has "Row" and becomes 0 high, while row 13 has "Fixed" and keeps 55. Rows set invisible
        ' earlier stay hidden whatever their height.
        For i = 0 To (SetupGrid.Rows.Count - 1)
            style = SetupGrid.GetCellStyle(i, 0)
            If style.Name = "Row" Then
                SetupGrid.Rows(i).Height = 0
            End If
            ' Window messages are processed on every pass, so other event handlers can run while
            ' the grid is still being finished.
            Application.DoEvents()
        Next
        ' Applied again now that every row exists.
        SetupGrid.Cols(0).AllowEditing = False
        SetupGrid.Cols(1).AllowEditing = True
        SetupGrid.Cols(2).AllowEditing = False
        ' Row 5 (Scheduled Scans) is made read-only, so its "Not Configured" text in column 1
        ' can't be edited in place.
        SetupGrid.Rows(5).AllowEditing = False
        ' Column 0 was set to 350 earlier. Column 2 keeps its default width.
        SetupGrid.Cols(1).Width = 125

    End Sub


    ''' <summary>
    ''' Errors are ignored. A minimized window is hidden instead of being left minimized.
    ''' </summary>
    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        On Error Resume Next
        If Me.WindowState = FormWindowState.Minimized Then
            ' Hide sets Visible to False, so the form leaves the screen and the taskbar until
            ' something shows it again.
            Me.Hide()
        End If
    End Sub


End Class
