' Loads the quarantine and detection history grids from binary files in the install folder, then
' fills ThreatGrid from ThreatsArray. Each ThreatsArray entry is split on "!*!" into five fields,
' and field 4, a level, picks the row's icons; most level-1 entries are skipped. Fewer than 250
' entries are all loaded with the paging controls hidden; otherwise the paging controls are shown
' and only indices 0 to 200 are loaded. Rows are added with painting suspended, then sorted by
' level and redrawn.
#Region "Imports"

Imports System.IO
Imports System.Drawing.Imaging
Imports System.Threading
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports C1.Win.C1FlexGrid

#End Region

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    Public Sub ShowThreats()
        ' Any runtime error, such as a failed grid load or an entry split into fewer than five
        ' fields, makes execution carry on with the following statement instead of leaving the
        ' method.
        On Error Resume Next


        ' Each history grid is loaded only when its file exists; when the file is absent the grid
        ' keeps whatever it already holds.
        If File.Exists(InstallDirIS & "Quar.dat") Then _
            QuarantinedGrid.LoadGrid(InstallDirIS & "Quar.dat", C1.Win.C1FlexGrid.FileFormatEnum.Binary, C1.Win.C1FlexGrid.FileFlags.None)
        If File.Exists(InstallDirIS & "Detected.dat") Then _
            DetectedGrid.LoadGrid(InstallDirIS & "Detected.dat", C1.Win.C1FlexGrid.FileFormatEnum.Binary, C1.Win.C1FlexGrid.FileFlags.None)


        ' ThreatOnNum is a form-level field that both loading branches below use as their entry
        ' index.
        ThreatOnNum = 0

        ' Each added row uses three named styles: Combo for column 1, SmallText for column 2 and
        ' InvisibleText for column 4. SetCellStyle finds them by name, so the names here must
        ' match those calls.
        Dim s As CellStyle = ThreatGrid.Styles.Add("Combo")
        s.DataType = System.Type.GetType("System.String")
        s.ImageAlign = ImageAlignEnum.LeftCenter
        s.TextAlign = TextAlignEnum.LeftCenter
        s.ForeColor = Color.Black
        s.Font = New System.Drawing.Font(Font, FontStyle.Regular)
        ' The pipe-separated list gives the three choices offered in each row's column-1 dropdown;
        ' the font used in the end is the Arial 8 point set just below.
        s.ComboList = LanguageConversionForImagePaths("System.String", "Remove|Ignore|Quarantine", "")
        Dim u As New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        s.Font = u
        'InvisibleText style
        Dim r As CellStyle = ThreatGrid.Styles.Add("InvisibleText")
        r.DataType = System.Type.GetType("System.String")
        r.ImageAlign = ImageAlignEnum.LeftCenter
        ' ImageOnly shows only the level image in column 4 while the level text stays in the cell,
        ' which the final sort on column 4 relies on.
        r.Display = DisplayEnum.ImageOnly
        Dim v As CellStyle = ThreatGrid.Styles.Add("SmallText")
        v.DataType = System.Type.GetType("System.String")
        v.TextAlign = TextAlignEnum.LeftCenter
        ' Long column-2 text is cut at a word boundary and ends in an ellipsis.
        v.Trimming = StringTrimming.EllipsisWord
        Dim p As New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        v.Font = p

        ' Painting stays off while rows are added one by one and is turned back on after the sort
        ' at the end.
        ThreatGrid.Redraw = False


        'Workaround Begins

        If ThreatsArray.Count > 0 Then
            ' Below 250 entries everything is loaded at once and the Next/Back paging controls are
            ' not needed.
            If ThreatsArray.Count < 250 Then
                NextClick.Visible = False
                BackClick.Visible = False
                OfNumbers.Visible = False

                For ThreatOnNum = 0 To ThreatsArray.Count - 1
                    ' DoEvents keeps the window responsive and lets the UI change PauseScan while
                    ' rows are being loaded.
                    Application.DoEvents()
                    ' InStr turns the index into text and looks for "000", so the status updates
                    ' at 1000, 2000 and so on; here the index is at most 248, so it never matches.
                    If InStr((ThreatOnNum), "000") <> 0 Then
                        TheStatus.Text = (ThreatOnNum) & " - " & (ThreatsArray.Count - 1)
                        Thread.Sleep(3)
                    End If
                    'Check if the scan has been paused before scanning the file
                    While PauseScan
                        Application.DoEvents()
                        Thread.Sleep(5)
                        TheStatus.Text = LanguageConversionForImagePaths("System.String", "Scanning Paused", "")
                    End While
                    ' Field 0 is the type name, fields 1 to 3 fill the next columns, and field 4
                    ' is the level. AddItem joins them with tabs, so field n lands in column n.
                    Dim Threats() As String = Split(ThreatsArray.GetByIndex(ThreatOnNum), "!*!")

                    ' At level "1" only two kinds of entry are shown, and any other level-1 entry
                    ' adds no row.
                    If Threats(4) = "1" Then
                        'check cookie browser settings in setup
                        If Threats(0) = LanguageConversionForImagePaths("System.String", "Suspicious", "") Then
                            ' A suspicious entry is added only when the setup grid's cell at row
                            ' 2, column 1 is True.
                            If SetupGrid.Item(2, 1) = True Then
                                ThreatGrid.AddItem(Threats(0) & vbTab & Threats(1) & vbTab & Threats(2) & vbTab & Threats(3) & vbTab & Threats(4))
                                ' The 25-pixel row height leaves room for the icons placed in
                                ' columns 0 and 4.
                                ThreatGrid.Rows.Item(ThreatGrid.Rows.Count - 1).Height = 25
                                ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 1, "Combo")
                                ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 2, "SmallText")
                                ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 4, "InvisibleText")
                                ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.low_1_)
                                ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 0, My.Resources.suspicious)
                            End If
                        ElseIf Threats(0) = LanguageConversionForImagePaths("System.String", "Tracking Cookie", "") Then
                            ThreatGrid.AddItem(Threats(0) & vbTab & Threats(1) & vbTab & Threats(2) & vbTab & Threats(3) & vbTab & Threats(4))
                            ThreatGrid.Rows.Item(ThreatGrid.Rows.Count - 1).Height = 25
                            ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 1, "Combo")
                            ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 2, "SmallText")
                            ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 4, "InvisibleText")
                            ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.low_1_)
                            ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 0, My.Resources.suspicious)


                        End If
                    Else
                        ' Any level other than "1" always gets a row, with the bug icon in column
                        ' 0.
                        ThreatGrid.AddItem(Threats(0) & vbTab & Threats(1) & vbTab & Threats(2) & vbTab & Threats(3) & vbTab & Threats(4))
                        ThreatGrid.Rows.Item(ThreatGrid.Rows.Count - 1).Height = 25

                        ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 1, "Combo")
                        ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 2, "SmallText")
                        ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 4, "InvisibleText")

                        ' Level images: 2 low_2_, 3 med_3_, 4 med_4_, 5 high_5_, 6 high_6_, and
                        ' both 7 and 8 severe_7_. Any other value leaves column 4 without an
                        ' image.
                        ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 0, My.Resources.smallFoundBug)

                        If Threats(4) = "2" Then
                            ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.low_2_)
                        End If
                        If Threats(4) = "3" Then
                            ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.med_3_)
                        End If
                        If Threats(4) = "4" Then
                            ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.med_4_)
                        End If
                        If Threats(4) = "5" Then
                            ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.high_5_)
                        End If
                        If Threats(4) = "6" Then
                            ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.high_6_)
                        End If
                        If Threats(4) = "7" Then
                            ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.severe_7_)
                        End If
                        If Threats(4) = "8" Then
                            ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.severe_7_)
                        End If

                    End If
                Next
            Else
                ' With 250 or more entries the paging controls are shown and only the first block
                ' of entries is loaded here.
                NextClick.Visible = True
                BackClick.Visible = True
                OfNumbers.Visible = True

                ThreatOnNum = 0


                ' The loop runs for indices 0 to 200, which is 201 entries. Every index is valid
                ' because this branch needs at least 250 entries. The body repeats the
                ' row-building rules of the first branch.
                Do
                    Application.DoEvents()
                    ' Here the index never passes 200, so this check for "000" never matches
                    ' either.
                    If InStr((ThreatOnNum), "000") <> 0 Then
                        TheStatus.Text = (ThreatOnNum) & " - " & (ThreatsArray.Count - 1)
                        Thread.Sleep(3)
                    End If
                    'Check if the scan has been paused before scanning the file
                    While PauseScan
                        Application.DoEvents()
                        Thread.Sleep(5)
                        TheStatus.Text = LanguageConversionForImagePaths("System.String", "Scanning Paused", "")
                    End While
                    Dim Threats() As String = Split(ThreatsArray.GetByIndex(ThreatOnNum), "!*!")

                    If Threats(4) = "1" Then
                        If Threats(0) = LanguageConversionForImagePaths("System.String", "Suspicious", "") Then
                            If SetupGrid.Item(2, 1) = True Then
                                ThreatGrid.AddItem(Threats(0) & vbTab & Threats(1) & vbTab & Threats(2) & vbTab & Threats(3) & vbTab & Threats(4))
                                ThreatGrid.Rows.Item(ThreatGrid.Rows.Count - 1).Height = 25
                                ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 1, "Combo")
                                ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 2, "SmallText")
                                ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 4, "InvisibleText")
                                ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.low_1_)
                                ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 0, My.Resources.suspicious)
                            End If
                            'check cookie browser settings in setup
                        ElseIf Threats(0) = LanguageConversionForImagePaths("System.String", "Tracking Cookie", "") Then
                            ThreatGrid.AddItem(Threats(0) & vbTab & Threats(1) & vbTab & Threats(2) & vbTab & Threats(3) & vbTab & Threats(4))
                            ThreatGrid.Rows.Item(ThreatGrid.Rows.Count - 1).Height = 25
                            ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 1, "Combo")
                            ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 2, "SmallText")
                            ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 4, "InvisibleText")
                            ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.low_1_)
                            ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 0, My.Resources.suspicious)
                        End If
                    Else
                        ThreatGrid.AddItem(Threats(0) & vbTab & Threats(1) & vbTab & Threats(2) & vbTab & Threats(3) & vbTab & Threats(4))
                        ThreatGrid.Rows.Item(ThreatGrid.Rows.Count - 1).Height = 25

                        ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 1, "Combo")
                        ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 2, "SmallText")
                        ThreatGrid.SetCellStyle(ThreatGrid.Rows.Count - 1, 4, "InvisibleText")

                        ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 0, My.Resources.smallFoundBug)

                        If Threats(4) = "2" Then
                            ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.low_2_)
                        End If
                        If Threats(4) = "3" Then
                            ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.med_3_)
                        End If
                        If Threats(4) = "4" Then
                            ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.med_4_)
                        End If
                        If Threats(4) = "5" Then
                            ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.high_5_)
                        End If
                        If Threats(4) = "6" Then
                            ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.high_6_)
                        End If
                        If Threats(4) = "7" Then
                            ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.severe_7_)
                        End If
                        If Threats(4) = "8" Then
                            ThreatGrid.SetCellImage(ThreatGrid.Rows.Count - 1, 4, My.Resources.severe_7_)
                        End If
                    End If
                    ' The Do loop has no built-in counter, so ThreatOnNum is advanced by hand; it
                    ' ends at 201.
                    ThreatOnNum = ThreatOnNum + 1
                Loop Until ThreatOnNum > 200

            End If

        End If

        ' Clears the progress or paused text left by the loading loops.
        TheStatus.Text = ""

        ' The sort puts the highest levels first. Levels 1 to 8 are single characters, so text
        ' order matches numeric order. It must run before the column move below, while the level
        ' is still in column 4.
        ThreatGrid.Sort(SortFlags.Descending, 4)
        ThreatGrid.Redraw = True
        ThreatGrid.Refresh()

        ' Hides the scan progress indicator once the list is filled.
        ScanPercent.Visible = False
        ' Moving column 3 to position 4 shifts the level column to index 3, so AutoSizeCol(4) then
        ' sizes the column that was column 3.
        ThreatGrid.Cols.Item(3).Move(4)

        ThreatGrid.AutoSizeCol(4)

    End Sub

End Class
