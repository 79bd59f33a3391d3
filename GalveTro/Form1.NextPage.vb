' Fills the threat grid with one page of scan results each time the Next button is clicked,
' reading records by position from ThreatsArray and tracking the page in ThreatOnNum. Each record
' is a string split on "!*!" into at least five fields; field 0 is the threat type, field 4 a
' severity level from "1" to "8", and all five go into grid columns 0 to 4. Three branches choose
' the index range: the first page, a full 200-index middle page, or the last page. After the rows
' are added, the page label is set and ThreatOnNum is moved on, so the next click reads the
' following range.
Imports IPC.Common
Imports System.ServiceProcess
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports System.Management
Imports System.Xml.XPath
Imports System.DirectoryServices
Imports System.Security.Cryptography
Imports System.Threading

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub NextClick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextClick.Click
        ' Any statement that fails is skipped and the method carries on, so a short record or a
        ' grid error does not reach the caller.
        On Error Resume Next
        ' The "Combo" style gives column 1 a drop-down of actions for each threat row.
        Dim oStyle1 As CellStyle = ThreatGrid.Styles.Add("Combo")
        oStyle1.DataType = System.Type.GetType("System.String")
        oStyle1.ImageAlign = ImageAlignEnum.LeftCenter
        oStyle1.TextAlign = TextAlignEnum.LeftCenter
        oStyle1.ForeColor = Color.Black
        oStyle1.Font = New Font(Me.Font, FontStyle.Regular)

        ' ComboList uses "|" to separate choices, so the returned string becomes the list of
        ' actions a user can pick.
        oStyle1.ComboList = LanguageConversionForImagePaths("System.String", "Remove|Ignore|Quarantine", "")
        ' This replaces the font set from Me.Font above, so cells using "Combo" are drawn in 8
        ' point Arial.
        oStyle1.Font = New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

        Dim oStyle2 As CellStyle = ThreatGrid.Styles.Add("InvisibleText")
        oStyle2.DataType = System.Type.GetType("System.String")
        oStyle2.ImageAlign = ImageAlignEnum.LeftCenter
        ' Column 4 gets this style so the severity icon is shown alongside the level text stored
        ' there.
        oStyle2.Display = DisplayEnum.Stack

        ' Column 2 uses this style, which trims long text at a word boundary with an ellipsis.
        Dim ThreatNameStyle As CellStyle = ThreatGrid.Styles.Add("SmallText")
        ThreatNameStyle.DataType = System.Type.GetType("System.String")
        ThreatNameStyle.TextAlign = TextAlignEnum.LeftCenter
        ThreatNameStyle.Trimming = StringTrimming.EllipsisWord
        ThreatNameStyle.Font = New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))


        ' A ThreatOnNum of 0 or 1 means the first page, which reads indexes 0 to 200, or fewer if
        ' the list is shorter, so up to 201 records.
        If ThreatOnNum = 1 Or ThreatOnNum = 0 Then

            ' Painting is suspended while rows are added and turned back on after the loops, once
            ' the page is full.
            SetupThreatGrid()
            ThreatGrid.Redraw() = False
            ' The paging buttons stay hidden during the fill because DoEvents below can process
            ' clicks, and a second click would start another fill while this one is still running.
            NextClick.Visible = False
            BackClick.Visible = False
            ' With 500 records this reads indexes 0 to 200. With an empty list, Math.Min gives -1
            ' and the loop does not run.
            For A As Integer = 0 To Math.Min(200, ThreatsArray.Count - 1)
                ' DoEvents keeps the form responsive while a long page is filled.
                System.Windows.Forms.Application.DoEvents()
                ' The fill blocks here, polling every 5 ms, until PauseScan is cleared by an event
                ' handler that DoEvents lets run.
                While PauseScan = True
                    System.Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(5)
                    TheStatus.Text = LanguageConversionForImagePaths("System.String", "Scanning Paused", "")
                End While
                ' The record must have at least five "!*!"-separated fields for ThreatArr(4) to
                ' exist.
                Dim ThreatArr() As String = Split(ThreatsArray.GetByIndex(A), "!*!")

                ' A level "1" record is added only if its type matches the string returned for
                ' "Suspicious" or "Tracking Cookie". Any other level-1 record is skipped, so a
                ' page can hold fewer rows than indexes read.
                If ThreatArr(4) = "1" Then
                    If ThreatArr(0) = LanguageConversionForImagePaths("System.String", "Suspicious", "") Then
                        ' A Suspicious record is added only when SetupGrid(2, 1) returns True.
                        If SetupGrid(2, 1) = True Then
                            ' AddItem splits the tab-separated text across columns 0 to 4 in
                            ' order.
                            ThreatGrid.AddItem(ThreatArr(0) & vbTab & ThreatArr(1) & vbTab & ThreatArr(2) & vbTab & ThreatArr(3) & vbTab & ThreatArr(4))
                            ThreatGrid.Rows(ThreatGrid.Rows.Count - 1).Height = 25
                            ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 1, "Combo")
                            ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 2, "SmallText")
                            ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 4, "InvisibleText")
                            ' Level-1 rows of either accepted type get the same low-level icon in
                            ' column 4 and the suspicious icon in column 0.
                            ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.low_1_)
                            ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 0, My.Resources.suspicious)
                        End If
                    ElseIf ThreatArr(0) = LanguageConversionForImagePaths("System.String", "Tracking Cookie", "") Then
                        ThreatGrid.AddItem(ThreatArr(0) & vbTab & ThreatArr(1) & vbTab & ThreatArr(2) & vbTab & ThreatArr(3) & vbTab & ThreatArr(4))
                        ThreatGrid.Rows(ThreatGrid.Rows.Count - 1).Height = 25
                        ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 1, "Combo")
                        ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 2, "SmallText")
                        ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 4, "InvisibleText")
                        ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.low_1_)
                        ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 0, My.Resources.suspicious)
                    End If
                Else
                    ' Records at levels other than "1" are always added, with the found-threat
                    ' icon in column 0.
                    ThreatGrid.AddItem(ThreatArr(0) & vbTab & ThreatArr(1) & vbTab & ThreatArr(2) & vbTab & ThreatArr(3) & vbTab & ThreatArr(4))
                    ThreatGrid.Rows(ThreatGrid.Rows.Count - 1).Height = 25
                    ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 1, "Combo")
                    ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 2, "SmallText")
                    ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 4, "InvisibleText")

                    ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 0, My.Resources.smallFoundBug)
                    ' Each level from "2" to "8" sets one severity icon. "8" reuses the level-7
                    ' image, and any other value leaves column 4 without an icon.
                    If ThreatArr(4) = "2" Then ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.low_2_)
                    If ThreatArr(4) = "3" Then ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.med_3_)
                    If ThreatArr(4) = "4" Then ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.med_4_)
                    If ThreatArr(4) = "5" Then ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.high_5_)
                    If ThreatArr(4) = "6" Then ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.high_6_)
                    If ThreatArr(4) = "7" Then ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.severe_7_)
                    If ThreatArr(4) = "8" Then ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.severe_7_)

                End If
            Next


        ElseIf (ThreatOnNum + 200) < ThreatsArray.Count - 1 Then


            SetupThreatGrid()
            ThreatGrid.Redraw() = False
            NextClick.Visible = False
            BackClick.Visible = False
            ' This range covers 200 indexes. For example, ThreatOnNum = 201 reads 201 to 400.
            For A As Integer = ThreatOnNum To (ThreatOnNum + 199)
                System.Windows.Forms.Application.DoEvents()
                While PauseScan = True
                    System.Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(5)
                    TheStatus.Text = LanguageConversionForImagePaths("System.String", "Scanning Paused", "")
                End While
                Dim ThreatArr() As String = Split(ThreatsArray.GetByIndex(A), "!*!")

                If ThreatArr(4) = "1" Then
                    If ThreatArr(0) = LanguageConversionForImagePaths("System.String", "Suspicious", "") Then
                        If SetupGrid(2, 1) = True Then
                            ThreatGrid.AddItem(ThreatArr(0) & vbTab & ThreatArr(1) & vbTab & ThreatArr(2) & vbTab & ThreatArr(3) & vbTab & ThreatArr(4))
                            ThreatGrid.Rows(ThreatGrid.Rows.Count - 1).Height = 25
                            ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 1, "Combo")
                            ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 2, "SmallText")
                            ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 4, "InvisibleText")
                            ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.low_1_)
                            ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 0, My.Resources.suspicious)
                        End If
                    ElseIf ThreatArr(0) = LanguageConversionForImagePaths("System.String", "Tracking Cookie", "") Then
                        ThreatGrid.AddItem(ThreatArr(0) & vbTab & ThreatArr(1) & vbTab & ThreatArr(2) & vbTab & ThreatArr(3) & vbTab & ThreatArr(4))
                        ThreatGrid.Rows(ThreatGrid.Rows.Count - 1).Height = 25
                        ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 1, "Combo")
                        ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 2, "SmallText")
                        ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 4, "InvisibleText")
                        ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.low_1_)
                        ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 0, My.Resources.suspicious)
                    End If
                Else
                    ThreatGrid.AddItem(ThreatArr(0) & vbTab & ThreatArr(1) & vbTab & ThreatArr(2) & vbTab & ThreatArr(3) & vbTab & ThreatArr(4))
                    ThreatGrid.Rows(ThreatGrid.Rows.Count - 1).Height = 25
                    ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 1, "Combo")
                    ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 2, "SmallText")
                    ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 4, "InvisibleText")
                    ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 0, My.Resources.smallFoundBug)
                    If ThreatArr(4) = "2" Then ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.low_2_)
                    If ThreatArr(4) = "3" Then ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.med_3_)
                    If ThreatArr(4) = "4" Then ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.med_4_)
                    If ThreatArr(4) = "5" Then ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.high_5_)
                    If ThreatArr(4) = "6" Then ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.high_6_)
                    If ThreatArr(4) = "7" Then ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.severe_7_)
                    If ThreatArr(4) = "8" Then ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.severe_7_)

                End If
            Next

        Else


            SetupThreatGrid()
            ThreatGrid.Redraw() = False
            NextClick.Visible = False
            BackClick.Visible = False
            ' The upper bound reduces to ThreatsArray.Count - 1. For example, with ThreatOnNum =
            ' 401 and 500 records, it reads indexes 401 to 499.
            For A As Integer = ThreatOnNum To ThreatsArray.Count - ThreatOnNum + ThreatOnNum - 1
                System.Windows.Forms.Application.DoEvents()
                While PauseScan = True
                    System.Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(5)
                    TheStatus.Text = LanguageConversionForImagePaths("System.String", "Scanning Paused", "")
                End While
                Dim ThreatArr() As String = Split(ThreatsArray.GetByIndex(A), "!*!")

                If ThreatArr(4) = "1" Then
                    If ThreatArr(0) = LanguageConversionForImagePaths("System.String", "Suspicious", "") Then
                        If SetupGrid(2, 1) = True Then
                            ThreatGrid.AddItem(ThreatArr(0) & vbTab & ThreatArr(1) & vbTab & ThreatArr(2) & vbTab & ThreatArr(3) & vbTab & ThreatArr(4))
                            ThreatGrid.Rows(ThreatGrid.Rows.Count - 1).Height = 25
                            ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 1, "Combo")
                            ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 2, "SmallText")
                            ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 4, "InvisibleText")
                            ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.low_1_)
                            ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 0, My.Resources.suspicious)
                        End If
                    ElseIf ThreatArr(0) = LanguageConversionForImagePaths("System.String", "Tracking Cookie", "") Then
                        ThreatGrid.AddItem(ThreatArr(0) & vbTab & ThreatArr(1) & vbTab & ThreatArr(2) & vbTab & ThreatArr(3) & vbTab & ThreatArr(4))
                        ThreatGrid.Rows(ThreatGrid.Rows.Count - 1).Height = 25
                        ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 1, "Combo")
                        ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 2, "SmallText")
                        ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 4, "InvisibleText")
                        ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.low_1_)
                        ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 0, My.Resources.suspicious)
                    End If
                Else
                    ThreatGrid.AddItem(ThreatArr(0) & vbTab & ThreatArr(1) & vbTab & ThreatArr(2) & vbTab & ThreatArr(3) & vbTab & ThreatArr(4))
                    ThreatGrid.Rows(ThreatGrid.Rows.Count - 1).Height = 25
                    ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 1, "Combo")
                    ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 2, "SmallText")
                    ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 4, "InvisibleText")
                    ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 0, My.Resources.smallFoundBug)
                    If ThreatArr(4) = "2" Then ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.low_2_)
                    If ThreatArr(4) = "3" Then ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.med_3_)
                    If ThreatArr(4) = "4" Then ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.med_4_)
                    If ThreatArr(4) = "5" Then ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.high_5_)
                    If ThreatArr(4) = "6" Then ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.high_6_)
                    If ThreatArr(4) = "7" Then ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.severe_7_)
                    If ThreatArr(4) = "8" Then ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.severe_7_)

                End If
            Next

        End If
        ' Painting resumes and the grid is refreshed so all rows added while Redraw was off appear
        ' at once.
        ThreatGrid.Redraw = True
        ThreatGrid.Refresh()
        NextClick.Visible = True
        BackClick.Visible = True

        ' This repeats the ElseIf test against the ThreatOnNum value the fill used, so the label
        ' and the next start match the range just read.
        If ThreatOnNum + 200 < ThreatsArray.Count - 1 Then
            ' A start of 0 is shown as 1. For example, with 500 records, the first click reads 0
            ' to 200, labels "1 - 201" and sets ThreatOnNum to 201. The next click reads 201 to
            ' 400, labels "201 - 401" and sets it to 401.
            If ThreatOnNum = 0 Then ThreatOnNum = 1
            OfNumbers.Text = CStr(ThreatOnNum) & " - " & CStr((ThreatOnNum + 200))
            ThreatOnNum += 200
        Else
            ' The second number reduces to ThreatsArray.Count. For example, ThreatOnNum = 401 with
            ' 500 records labels "401 - 500", and a 50-record list read from the start labels "1 -
            ' 50".
            OfNumbers.Text = CStr(Math.Max(ThreatOnNum, 1)) & " - " & CStr(ThreatsArray.Count - ThreatOnNum + ThreatOnNum)
            ' CInt of a Boolean gives -1 for True and 0 for False. ThreatOnNum therefore becomes
            ' -1 when it was 1 and 0 otherwise, and 0 sends the next click back to the first-page
            ' branch.
            ThreatOnNum = CInt(ThreatOnNum = 1)
        End If

        ' Only column 1, the action drop-down, accepts edits. The type, name, detail and severity
        ' columns are read-only.
        ThreatGrid.Cols(0).AllowEditing = False
        ThreatGrid.Cols(1).AllowEditing = True
        ThreatGrid.Cols(2).AllowEditing = False
        ThreatGrid.Cols(3).AllowEditing = False
        ThreatGrid.Cols(4).AllowEditing = False
        ' Moving column 3 to position 4 shifts the severity column to position 3. AutoSizeCol(4)
        ' then sizes the column that was column 3.
        ThreatGrid.Cols(3).Move(4)
        ThreatGrid.AutoSizeCol(4)

    End Sub

End Class
