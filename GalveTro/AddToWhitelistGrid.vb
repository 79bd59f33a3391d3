Module AddToWhitelistGrid
    Public Sub WriteToWhitelistGrid(ByVal TheAppExe As String, ByVal ThePath As String, ByVal TheFinger As String, ByVal SaveGrid As Boolean, ByVal AlloworDeny As String)
        On Error Resume Next

        'Does finger already exist?
        If SaveGrid = True Then
            Form1.WhitelistButton_Click(Nothing, Nothing)

            Dim myFingerCount As Integer
            For myFingerCount = 1 To Form1.WhitelistGrid.Rows.Count - 1
                If Form1.WhitelistGrid.Item(myFingerCount, 2) = TheFinger Then
                    Exit Sub
                End If
                Application.DoEvents()
            Next

            Form1.WhitelistGrid.AddItem(TheAppExe & vbTab & ThePath & vbTab & TheFinger & vbTab & CStr(Now) & vbTab & AlloworDeny)
            Form1.WhitelistGrid.SetCellStyle(Form1.WhitelistGrid.Rows.Count - 1, 4, "Combo")
            Form1.WhitelistGrid.SetCellStyle(Form1.WhitelistGrid.Rows.Count - 1, 0, "RegFont")
            Form1.WhitelistGrid.SetCellStyle(Form1.WhitelistGrid.Rows.Count - 1, 1, "PathStyle")
            Form1.WhitelistGrid.SetCellStyle(Form1.WhitelistGrid.Rows.Count - 1, 2, "RegFont")
            Form1.WhitelistGrid.SetCellStyle(Form1.WhitelistGrid.Rows.Count - 1, 3, "RegFont")
            'Save grid
            SaveWhitelistGrid()
        Else

            Dim myFingerCount As Integer
            For myFingerCount = 1 To Form1.WhitelistGrid.Rows.Count - 1
                If Form1.WhitelistGrid.Item(myFingerCount, 2) = TheFinger Then
                    Exit Sub
                End If
                Application.DoEvents()
            Next

            Form1.WhitelistGrid.AddItem(TheAppExe & vbTab & ThePath & vbTab & TheFinger & vbTab & CStr(Now) & vbTab & AlloworDeny)
            Form1.WhitelistGrid.SetCellStyle(Form1.WhitelistGrid.Rows.Count - 1, 4, "Combo")
            Form1.WhitelistGrid.SetCellStyle(Form1.WhitelistGrid.Rows.Count - 1, 0, "RegFont")
            Form1.WhitelistGrid.SetCellStyle(Form1.WhitelistGrid.Rows.Count - 1, 1, "PathStyle")
            Form1.WhitelistGrid.SetCellStyle(Form1.WhitelistGrid.Rows.Count - 1, 2, "RegFont")
            Form1.WhitelistGrid.SetCellStyle(Form1.WhitelistGrid.Rows.Count - 1, 3, "RegFont")

        End If

        If Form1.WhitelistGrid.Rows.Count > 1 Then
            Form1.WhitelistGrid.BackgroundImage = Nothing
        Else
            Form1.WhitelistGrid.BackgroundImage = Form1.LanguageConversionForImagePaths("System.Drawing.Bitmap", "DragDrop1", "")
        End If

    End Sub

    Private Sub SaveWhitelistGrid()
        On Error Resume Next
        Form1.WhitelistGrid.SaveGrid(Form1.InstallDirIS & "wl.dat", C1.Win.C1FlexGrid.FileFormatEnum.Binary, C1.Win.C1FlexGrid.FileFlags.None)

        If Form1.WhitelistGrid.Rows.Count > 1 Then
            Form1.WhitelistGrid.BackgroundImage = Nothing
        Else
            Form1.WhitelistGrid.BackgroundImage = Form1.LanguageConversionForImagePaths("System.Drawing.Bitmap", "DragDrop1", "")
        End If
    End Sub

    Public Sub RemoveOneLineFromBP_A(ByVal TheMD5 As String)

        Try
            Dim Lines As New List(Of String)(System.IO.File.ReadAllLines(Form1.InstallDirIS & "bp_a.dat"))
            Dim lineCount As Integer = Lines.IndexOf(TheMD5)
            If (lineCount <> -1) Then
                Lines.RemoveAt(lineCount)
            End If
            System.IO.File.WriteAllLines(Form1.InstallDirIS & "bp_a.dat", Lines.ToArray())
            Lines = Nothing
        Catch
        End Try

    End Sub

    Public Sub RemoveOneLineFromBP_BL(ByVal TheMD5 As String)

        Try
            Dim Lines As New List(Of String)(System.IO.File.ReadAllLines(Form1.InstallDirIS & "bp_bl.dat"))
            Dim lineCount As Integer = Lines.IndexOf(TheMD5)
            If (lineCount <> -1) Then
                Lines.RemoveAt(lineCount)
            End If
            System.IO.File.WriteAllLines(Form1.InstallDirIS & "bp_bl.dat", Lines.ToArray())
            Lines = Nothing
        Catch
        End Try

    End Sub

    Public Sub RemoveArrayFromBP_BL(ByVal TheArrayToRemove As ArrayList)

        Try

            Dim Lines As New List(Of String)(System.IO.File.ReadAllLines(Form1.InstallDirIS & "bp_bl.dat"))
            Dim i As Integer = 0
            For i = 0 To TheArrayToRemove.Count - 1
                Dim lineCount As Integer = Lines.IndexOf(TheArrayToRemove.Item(i))
                If (lineCount <> -1) Then
                    Lines.RemoveAt(lineCount)
                End If
                Application.DoEvents()
            Next
            System.IO.File.WriteAllLines(Form1.InstallDirIS & "bp_bl.dat", Lines.ToArray())
            i = Nothing
            Lines = Nothing
        Catch
        End Try

    End Sub

    Public Sub RemoveArrayFromBP_A(ByVal TheArrayToRemove As ArrayList)

        Try

            Dim Lines As New List(Of String)(System.IO.File.ReadAllLines(Form1.InstallDirIS & "bp_a.dat"))
            Dim i As Integer = 0
            For i = 0 To TheArrayToRemove.Count - 1
                Dim lineCount As Integer = Lines.IndexOf(TheArrayToRemove.Item(i))
                If (lineCount <> -1) Then
                    Lines.RemoveAt(lineCount)
                End If
                Application.DoEvents()
            Next
            System.IO.File.WriteAllLines(Form1.InstallDirIS & "bp_a.dat", Lines.ToArray())
            i = Nothing
            Lines = Nothing
        Catch
        End Try

    End Sub

    Public Sub AddArrayToBP_BL(ByVal ArrayToAdd As ArrayList)

        Try

            Dim Lines As New List(Of String)(If(System.IO.File.Exists(Form1.InstallDirIS & "bp_bl.dat"), System.IO.File.ReadAllLines(Form1.InstallDirIS & "bp_bl.dat"), New String() {}))
            Dim i As Integer = 0
            For i = 0 To ArrayToAdd.Count - 1
                If Lines.IndexOf(ArrayToAdd.Item(i)) = -1 Then
                    Lines.Add(ArrayToAdd.Item(i))
                End If
                Application.DoEvents()
            Next
            System.IO.File.WriteAllLines(Form1.InstallDirIS & "bp_bl.dat", Lines.ToArray())
            i = Nothing
            Lines = Nothing

        Catch
        End Try

    End Sub

    Public Sub AddArrayToBP_A(ByVal ArrayToAdd As ArrayList)

        Try

            Dim Lines As New List(Of String)(If(System.IO.File.Exists(Form1.InstallDirIS & "bp_a.dat"), System.IO.File.ReadAllLines(Form1.InstallDirIS & "bp_a.dat"), New String() {}))
            Dim i As Integer = 0
            For i = 0 To ArrayToAdd.Count - 1
                If Lines.IndexOf(ArrayToAdd.Item(i)) = -1 Then
                    Lines.Add(ArrayToAdd.Item(i))
                End If
                Application.DoEvents()
            Next
            System.IO.File.WriteAllLines(Form1.InstallDirIS & "bp_a.dat", Lines.ToArray())
            i = Nothing
            Lines = Nothing

        Catch
        End Try

    End Sub
    Public Sub AddSingleToBP_A(ByVal MD5ToAdd As String)

        Try

            Dim Lines As New List(Of String)(System.IO.File.ReadAllLines(Form1.InstallDirIS & "bp_a.dat"))
            If Lines.IndexOf(MD5ToAdd) = -1 Then
                Lines.Add(MD5ToAdd)
            End If
            System.IO.File.WriteAllLines(Form1.InstallDirIS & "bp_a.dat", Lines.ToArray())

            Lines = Nothing

        Catch
        End Try

    End Sub
End Module
