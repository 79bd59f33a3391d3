Imports System.Runtime.InteropServices
Imports Microsoft.Win32.SafeHandles
Imports System.IO
Imports System.Threading


Imports IPC.Common
Imports IPC.Common.HandleRegistry

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared sorted lists, one instance per process, visible from any thread that reaches this
    ''' class.
    ''' </summary>
    Public Class LockClass
        Public Shared BuildList As New SortedList(StringComparer.OrdinalIgnoreCase)
        Public Shared TheCacheResults As New SortedList
    End Class

    ''' <summary>
    ''' Reads and writes one INI file through the ANSI Win32 profile calls. Every member swallows
    ''' errors, so a failed read or write gives no sign.
    ''' </summary>
    Public Class IniFile
        Private strFilename As String

        ''' <summary>
        ''' Same entry point as WritePrivateProfileStringA, but declared with Integer parameters so
        ''' that passing 0 sends null pointers. With section, key and value all null, the call
        ''' flushes the cached copy of the file to disk.
        ''' </summary>
        Private Declare Ansi Function FlushPrivateProfileString Lib "kernel32.dll" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As Integer, _
        ByVal lpKeyName As Integer, ByVal lpString As Integer, ByVal lpFileName As String) As Integer

        Public Sub New(ByVal Filename As String)
            strFilename = Filename
        End Sub

        Public ReadOnly Property FileName() As String
            Get
                Return strFilename
            End Get
        End Property

        Public Function GetString(ByVal Section As String, ByVal Key As String, ByVal [Default] As String) As String
            On Error Resume Next
            Dim intCharCount As Integer
            ' Values are cut to 255 characters, because the buffer holds 256 including the
            ' terminating null.
            Dim objResult As New Text.StringBuilder(256)
            intCharCount = GetPrivateProfileString(Section, Key, [Default], objResult, objResult.Capacity, strFilename)
            ' The return count excludes the terminating null, so Mid keeps only the text that was
            ' written.
            Return Mid(objResult.ToString, 1, intCharCount)
        End Function

        Public Function GetInteger(ByVal Section As String, ByVal Key As String, ByVal [Default] As Integer) As Integer
            On Error Resume Next
            Return GetPrivateProfileInt(Section, Key, [Default], strFilename)
        End Function

        Public Function GetBoolean(ByVal Section As String, ByVal Key As String, ByVal [Default] As Boolean) As Boolean
            On Error Resume Next
            ' Only a stored integer of exactly 1 reads as True.
            Return (GetPrivateProfileInt(Section, Key, [Default], strFilename) = 1)
        End Function

        Public Sub WriteString(ByVal Section As String, ByVal Key As String, ByVal Value As String)
            On Error Resume Next
            WritePrivateProfileString(Section, Key, Value, strFilename)
            Flush()
        End Sub

        Public Sub WriteInteger(ByVal Section As String, ByVal Key As String, ByVal Value As Integer)
            On Error Resume Next
            WriteString(Section, Key, CStr(Value))
            Flush()
        End Sub

        Public Sub WriteBoolean(ByVal Section As String, ByVal Key As String, ByVal Value As Boolean)
            On Error Resume Next
            WriteString(Section, Key, CStr(CInt(Value)))
            Flush()
        End Sub

        Private Sub Flush()
            On Error Resume Next
            'Note that this is a bit of overkill especially with win2k - See Q147171
            FlushPrivateProfileString(0, 0, 0, strFilename)
        End Sub


    End Class

    ''' <summary> Enumeration of the different ways of moving a file </summary>
    Enum MoveFileFlags As UInteger '  As got to be unsigned
        ''' <summary>
        ''' Bit flags; combine them with Or.
        ''' </summary>
        MOVEFILE_REPLACE_EXISTING = &H1
        MOVEFILE_COPY_ALLOWED = &H2
        MOVEFILE_DELAY_UNTIL_REBOOT = &H4
        MOVEFILE_WRITE_THROUGH = &H8
        MOVEFILE_CREATE_HARDLINK = &H10
        MOVEFILE_FAIL_IF_NOT_TRACKABLE = &H20
    End Enum

#Region " Windows Form Designer generated code "

#End Region


    ''' <summary>
    ''' The path of the file to import arrives as this thread's Name. Rows already in the grid are
    ''' kept across the load when their column 2 value is absent from the imported file.
    ''' </summary>
    Private Sub ImportThread()
        Control.CheckForIllegalCrossThreadCalls = False
        Dim TheCurrList As New Collection
        Dim TheCurrListKeys As New Collection
        Dim ImportPath As String = System.Threading.Thread.CurrentThread.Name

        Dim RowI As Integer

        Try
            ' Row 0 is the header, so data rows start at 1. Each row is joined with tabs so that
            ' AddItem later fills columns 0 to 4 of a new row.
            For RowI = 1 To Me.WhitelistGrid.Rows.Count - 1
                TheCurrList.Add(WhitelistGrid.Item(RowI, 0) & vbTab & WhitelistGrid.Item(RowI, 1) & vbTab & WhitelistGrid.Item(RowI, 2) & vbTab & WhitelistGrid.Item(RowI, 3) & vbTab & WhitelistGrid.Item(RowI, 4), _
                    WhitelistGrid.Item(RowI, 0) & vbTab & WhitelistGrid.Item(RowI, 1) & vbTab & WhitelistGrid.Item(RowI, 2) & vbTab & WhitelistGrid.Item(RowI, 3) & vbTab & WhitelistGrid.Item(RowI, 4))
                ' Column 2 is the rule key. It is used to spot rows that the import also contains.
                TheCurrListKeys.Add(WhitelistGrid.Item(RowI, 2), WhitelistGrid.Item(RowI, 2))
                Application.DoEvents()
            Next
        Catch : End Try


        ' This parses as (Dir(...) = "") = False, meaning Dir found the file. The file must also
        ' exist.
        If Dir(ImportPath, FileAttribute.Normal) = "" = False And System.IO.File.Exists(ImportPath) = True Then
            Try
                Me.WhitelistGrid.Redraw = False
                Me.WhitelistGrid.LoadGrid(ImportPath, C1.Win.C1FlexGrid.FileFormatEnum.Binary, CType(2 ^ 5, C1.Win.C1FlexGrid.FileFlags))
                Me.WhitelistGrid.Redraw = True
                Me.WhitelistGrid.Refresh()
            Catch ex As Exception
                MsgBox(LanguageConversionForImagePaths("System.String", "An error occurred importing ruleset from ", "") & ImportPath & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, Nothing)
                ' Leaves without re-adding the earlier rows and without sending the lists to the
                ' service.
                Exit Sub
            End Try
        End If

        Dim BPWhitelistKeys As New Collection

        Try
            For RowI = 1 To Me.WhitelistGrid.Rows.Count - 1
                BPWhitelistKeys.Add(WhitelistGrid.Item(RowI, 2), WhitelistGrid.Item(RowI, 2))
                Application.DoEvents()
            Next
        Catch : End Try

        Try
            For RowI = 1 To TheCurrListKeys.Count
                If BPWhitelistKeys.Contains(TheCurrListKeys(RowI)) = False Then
                    ' Only earlier rows whose key is missing from the imported set come back, so
                    ' an imported row wins over an existing one with the same key.
                    Me.WhitelistGrid.AddItem(TheCurrList(RowI))
                End If
                Application.DoEvents()
            Next
        Catch : End Try

        Dim R_A_BL_Allow As New ArrayList
        Dim R_A_BL_Deny As New ArrayList

        Try
            For RowI = 1 To Me.WhitelistGrid.Rows.Count - 1
                ' Column 4 holds the localized action text. A row matching neither Allow nor Deny
                ' goes to neither list.
                If WhitelistGrid.Item(RowI, 4) = LanguageConversionForImagePaths("System.String", "Allow", "") Then
                    R_A_BL_Allow.Add(WhitelistGrid.Item(RowI, 2))
                End If
                If WhitelistGrid.Item(RowI, 4) = LanguageConversionForImagePaths("System.String", "Deny", "") Then
                    R_A_BL_Deny.Add(WhitelistGrid.Item(RowI, 2))
                End If
                Application.DoEvents()
            Next
        Catch : End Try

        Call AddToWhitelistGrid.AddArrayToBP_A(R_A_BL_Allow)
        Call AddToWhitelistGrid.AddArrayToBP_BL(R_A_BL_Deny)

        R_A_BL_Deny = Nothing
        R_A_BL_Allow = Nothing

        TheCurrList.Clear()
        TheCurrList = Nothing
        RowI = 0
    End Sub

    Private Sub HistoryButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HistoryButton.Click
        On Error Resume Next
        Me.QuarButton.BackgroundImage = CType(LanguageConversionForImagePaths("System.Drawing.Bitmap", "QuarButton", "Normal"), Image)
        Me.DetectedButton.BackgroundImage = CType(LanguageConversionForImagePaths("System.Drawing.Bitmap", "DetectedButton", "Normal"), Image)
        Me.WhitelistButton.BackgroundImage = CType(LanguageConversionForImagePaths("System.Drawing.Bitmap", "WhitelistButton", "Normal"), Image)
        Me.HistoryButton.BackgroundImage = CType(LanguageConversionForImagePaths("System.Drawing.Bitmap", "HistoryButton", "Down"), Image)
    End Sub

    Private Sub RemoveOneRule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveOneRule.Click
        On Error Resume Next

        ' RowSel of 0 is the header row, which also stands for no selection.
        If WhitelistGrid.RowSel = Nothing Then
            Exit Sub
        End If

        Dim BotRow As Integer
        Dim SelRow As Integer
        Dim TopRow As Integer
        Dim RowL As Integer

        ' A difference of zero means a single row is selected.
        SelRow = Me.WhitelistGrid.Selection.BottomRow - Me.WhitelistGrid.Selection.TopRow
        BotRow = Me.WhitelistGrid.Selection.BottomRow
        TopRow = Me.WhitelistGrid.Selection.TopRow

        If SelRow = 0 Then
            ' A rule may sit in either the allow or the deny list, so it is removed from both.
            Call AddToWhitelistGrid.RemoveOneLineFromBP_A(WhitelistGrid.Item(Me.WhitelistGrid.RowSel, 2))
            Call AddToWhitelistGrid.RemoveOneLineFromBP_BL(WhitelistGrid.Item(Me.WhitelistGrid.RowSel, 2))
            Me.WhitelistGrid.RemoveItem(Me.WhitelistGrid.RowSel)
        Else
            ' Rows are removed bottom to top, so deleting one row does not shift the indexes of
            ' the rows still to be removed.
            For RowL = BotRow To TopRow Step -1
                Call AddToWhitelistGrid.RemoveOneLineFromBP_A(Me.WhitelistGrid.Item(RowL, 2))
                Call AddToWhitelistGrid.RemoveOneLineFromBP_BL(Me.WhitelistGrid.Item(RowL, 2))
                Me.WhitelistGrid.RemoveItem(RowL)
            Next
        End If

        ' The service is told to reload both lists after the removals.
        MiddleManSend.SetText(TheIPCName & "|" & "ReloadW")
        MiddleManSend.SetText(TheIPCName & "|" & "ReloadB")

        Call SaveWhitelistGrid()

        BotRow = 0
        TopRow = 0
        SelRow = 0


        ' When only the header row remains, the drag-and-drop hint image is shown.
        If Me.WhitelistGrid.Rows.Count > 1 Then
            Me.WhitelistGrid.BackgroundImage = Nothing
            Exit Sub
        Else
            Me.WhitelistGrid.BackgroundImage = CType(LanguageConversionForImagePaths("System.Drawing.Bitmap", "DragDrop1", ""), Image)
        End If

    End Sub

    Private Sub QuarantineMenu_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles QuarantineMenu.Opening
        ' A count above 1 means at least one data row exists beyond the header.
        If Me.QuarantinedGrid.Rows.Count > 1 Then
            Me.ClearAllQuars.Enabled = True
            Me.ClearItemToolStripMenuItem.Enabled = True
            Me.RestoreAllQuarantinedItemsToolStripMenuItem.Enabled = True
            Me.RestoreItemToolStripMenuItem.Enabled = True
        Else
            Me.ClearAllQuars.Enabled = False
            Me.ClearItemToolStripMenuItem.Enabled = False
            Me.RestoreAllQuarantinedItemsToolStripMenuItem.Enabled = False
            Me.RestoreItemToolStripMenuItem.Enabled = False
        End If
    End Sub

    Private Sub DetectedMenu_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles DetectedMenu.Opening
        If Me.DetectedGrid.Rows.Count > 1 Then
            Me.ClearDetectedMenu.Enabled = True
        Else
            Me.ClearDetectedMenu.Enabled = False
        End If
    End Sub

    Private Sub InstallModeMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstallModeMenu.Click
        On Error Resume Next
        ' While the subscription text shows the localized EXPIRED value, the mode cannot be
        ' changed.
        If Me.SubscriptTimeText.Text = LanguageConversionForImagePaths("System.String", "EXPIRED", "") Then
            Exit Sub
        End If

        On Error Resume Next
        If IsPassEnabled.IsPasswordEnabled = True Then
            EnterPassword.Show()
            ' This polls until the password dialog hides, pumping messages so the dialog stays
            ' responsive.
            Do Until EnterPassword.Visible = False
                Application.DoEvents()
                Threading.Thread.Sleep(1)
                Application.DoEvents()
            Loop
            If PasswordVerified = False Then
                Exit Sub
            End If
            ' The flag is reset, so the next mode change asks for the password again.
            PasswordVerified = False
        End If

        ' Unchecked at click time leads to Lockdown; otherwise Install. Each branch sets ModeIn,
        ' saves it to Settings.ini, then tells the service.
        If InstallModeMenu.CheckState = CheckState.Unchecked Then
            ApprovalForm.Close()
            Form1.ModeIn = "Lockdown"

            ' InstallDirIS is joined directly to the file name, so it must end with a path
            ' separator.
            Dim MyIni10 As New GalveTro.Form1.IniFile(InstallDirIS & "Settings.ini")
            MyIni10.WriteString("LastMode", "ModeIs", "Lockdown")

            MiddleManSend.SetText(TheIPCName & "|" & "ModeChange=Lockdown")

        Else
            Form1.ModeIn = "Install"
            Dim MyIni12 As New GalveTro.Form1.IniFile(InstallDirIS & "Settings.ini")
            MyIni12.WriteString("LastMode", "ModeIs", "Install")

            MiddleManSend.SetText(TheIPCName & "|" & "ModeChange=Install")
            ApprovalForm.Close()
            ' Closing first means the approval window opens fresh in Install mode.
            ApprovalForm.Show()
            Exit Sub

        End If

    End Sub

    Private Sub SysTrayMenu_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SysTrayMenu.Opening
        ' The menu check mark is rebuilt from ModeIn each time the menu opens.
        If Form1.ModeIn = "Install" Then
            Me.InstallModeMenu.CheckState = CheckState.Checked
        Else
            Me.InstallModeMenu.CheckState = CheckState.Unchecked
        End If
    End Sub

End Class

''' <summary>
''' Holds a text payload and an integer operation code. They default to "" and 0.
''' </summary>
Public Class DataHolder
    Private strData1 As String = ""
    Private intOp1 As Integer = 0

    Public Property Data() As String
        Get
            Return strData1
        End Get
        Set(ByVal value As String)
            strData1 = value
        End Set
    End Property

    Public Property Operation() As Integer
        Get
            Return intOp1
        End Get
        Set(ByVal value As Integer)
            intOp1 = value
        End Set
    End Property
End Class
