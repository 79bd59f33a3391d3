' Prepares the main form for a new scan. InitScan restores the result labels to plain black text,
' resets the run flags, counters, caches and work lists, and reloads three lookup tables: scan
' gateways, tracking-cookie domains and file extensions. It then starts a 100 ms timer that calls
' OnTimedEvent and shows the scan panel. SetupThreatGrid rebuilds the threat grid with only its
' five-column header row. InitScan calls it, so each new run starts with an empty threat list.
Imports System.ServiceProcess
Imports System.Threading
Imports Microsoft.Win32
Imports System.Management
Imports System.IO
Imports System.Net.Dns
Imports System.Net.Sockets
Imports System.Web.HttpUtility
Imports System.Web.Mail
Imports C1.Win.C1FlexGrid
Imports System.Collections.Generic

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Public Variables "
#End Region

    Public Sub InitScan()
        ' Any statement that throws is skipped and execution moves to the next line, so a failed
        ' reset leaves that one value as it was and the rest of the preparation still runs.
        On Error Resume Next

        ' Each result label goes back to black regular text, clearing any colour or bold left from
        ' a previous run that found something.
        ThreatsDetected.ForeColor = Color.Black
        ThreatsDetected.Font = New Font(Me.Font, FontStyle.Regular)

        SuspiciousFilesMain.ForeColor = Color.Black
        SuspiciousFilesMain.Font = New Font(Me.Font, FontStyle.Regular)

        TrackingDetected.ForeColor = Color.Black
        TrackingDetected.Font = New Font(Me.Font, FontStyle.Regular)

        TrackingDetectedSub.ForeColor = Color.Black
        TrackingDetectedSub.Font = New Font(Me.Font, FontStyle.Regular)

        SuspiciousFiles.ForeColor = Color.Black
        SuspiciousFiles.Font = New Font(Me.Font, FontStyle.Regular)

        ThreatsDetectedGrid.ForeColor = Color.Black
        ThreatsDetectedGrid.Font = New Font(Me.Font, FontStyle.Regular)
        ThreatsDetected.Text = "0"

        ' ScanIsRunning is set and StopScan and PauseScan are cleared before the timer starts, so
        ' the first tick sees a running scan that is neither stopped nor paused.
        ScanIsRunning = True
        StopScan = False
        PauseScan = False
        ThreatPanel.Visible = False

        FinishButton.Visible = False

        ' A System.Threading.Timer calls OnTimedEvent on a thread-pool thread rather than the UI
        ' thread. The first call comes after 100 ms and then every 100 ms until the timer is
        ' changed or disposed.
        Dim oCallback As New System.Threading.TimerCallback(AddressOf OnTimedEvent)
        oTimer = New System.Threading.Timer(oCallback, Nothing, 100, 100)

        SetupThreatGrid()

        ' Results and the build list from any earlier run are dropped before new work is queued.
        LockClass.TheCacheResults.Clear()
        LockClass.BuildList.Clear()
        LockClass.TheCacheResults.Clear()
        ' Under implicit conversion the integer 0 is stored as the text "0".
        ThreatsRemovedText.Text = 0
        ThreatsQuarantinedText.Text = 0

        RebootMsg.Visible = False
        RebootPicture.Visible = False
        RestartPic.Visible = False

        FilesToScan.Clear()
        SuspiciousCount = 0

        ' Three slots are released on each of the two lockers. If a release throws, for example
        ' because of a limit, On Error Resume Next skips it.
        MD5Locker.Release(3)
        ScanLocker.Release(3)
        ThreatsArray.Clear()
        FinishButton.Visible = False

        ThreatCount = 0
        CookieCount = 0
        SuspiciousCount = 0
        OnCount = 0
        ' Status text goes through the same LanguageConversionForImagePaths call used for the grid
        ' headers.
        TheStatus.Text = LanguageConversionForImagePaths("System.String", "Preparing To Scan...", "")
        ' MaxValue and Value both start at 0, so the bar shows nothing until a maximum is set
        ' later.
        ScanProgress.MaxValue = 0
        ScanProgress.Value = 0
        FirstRunForm.TheMax = 0
        FilesFound = 0
        ThreadsComplete = 0
        SpawnedThreads = 0
        ThreatsDeleted = 0
        ThreatsQuar = 0
        ThreatsNeedReboot = 0
        FilesFoundCount = 0
        DirectoriesFound = 0
        TheModules.Clear()
        ' The collection is cleared before the adds, so a second InitScan does not add the same
        ' keys again. Each entry uses the same string as both key and value, so the table works as
        ' a set of names.
        ScanGateways.Clear()
        ScanGateways.Add("mercury.scangate.example", "mercury.scangate.example")
        ScanGateways.Add("venus.scangate.example", "venus.scangate.example")
        ScanGateways.Add("terra.scangate.example", "terra.scangate.example")
        ScanGateways.Add("mars.scangate.example", "mars.scangate.example")
        ScanGateways.Add("jupiter.scangate.example", "jupiter.scangate.example")
        ScanGateways.Add("saturn.scangate.example", "saturn.scangate.example")
        ScanGateways.Add("neptune.scangate.example", "neptune.scangate.example")
        ScanGateways.Add("pluto.scangate.example", "pluto.scangate.example")

        ' Cleared first for the same reason as the gateway table. Entries are upper-case domain
        ' names, each with an identical key and value.
        TrackingCookies.Clear()

        TrackingCookies.Add("2O7.NET", "2O7.NET")
        TrackingCookies.Add("7REALMEDIA.COM", "7REALMEDIA.COM")
        TrackingCookies.Add("ABOUT.COM", "ABOUT.COM")
        TrackingCookies.Add("ADBRITE.COM", "ADBRITE.COM")
        TrackingCookies.Add("ADLEGEND.COM", "ADLEGEND.COM")
        TrackingCookies.Add("ADREVOLVER.COM", "ADREVOLVER.COM")
        TrackingCookies.Add("ADS.BRIDGETRACK.COM", "ADS.BRIDGETRACK.COM")
        TrackingCookies.Add("ADTECH.DE", "ADTECH.DE")
        TrackingCookies.Add("ADVERTISING.COM", "ADVERTISING.COM")
        TrackingCookies.Add("ALEXA.COM", "ALEXA.COM")
        TrackingCookies.Add("APMEBF.COM", "APMEBF.COM")
        TrackingCookies.Add("ATDMT.COM", "ATDMT.COM")
        TrackingCookies.Add("ATWOLA.COM", "ATWOLA.COM")
        TrackingCookies.Add("BFAST.COM", "BFAST.COM")
        TrackingCookies.Add("BLUESTREAK.COM", "BLUESTREAK.COM")
        TrackingCookies.Add("BRAVENET.COM", "BRAVENET.COM")
        TrackingCookies.Add("BURSTNET.COM", "BURSTNET.COM")
        TrackingCookies.Add("BUY.COM", "BUY.COM")
        TrackingCookies.Add("BUYSERVICES.COM", "BUYSERVICES.COM")
        TrackingCookies.Add("CASALEMEDIA.COM", "CASALEMEDIA.COM")
        TrackingCookies.Add("CNET.COM", "CNET.COM")
        TrackingCookies.Add("COM.COM", "COM.COM")
        TrackingCookies.Add("COREMETRICS.COM", "COREMETRICS.COM")
        TrackingCookies.Add("DEALTIME.COM", "DEALTIME.COM")
        TrackingCookies.Add("DIGITALPOINT.COM", "DIGITALPOINT.COM")
        TrackingCookies.Add("DOUBLECLICK.COM", "DOUBLECLICK.COM")
        TrackingCookies.Add("DOUBLECLICK.NET", "DOUBLECLICK.NET")
        TrackingCookies.Add("EMEDIATE.DK", "EMEDIATE.DK")
        TrackingCookies.Add("ESOMNITURE.COM", "ESOMNITURE.COM")
        TrackingCookies.Add("EUROCLICK.COM", "EUROCLICK.COM")
        TrackingCookies.Add("EUROCLICK.NET", "EUROCLICK.NET")
        TrackingCookies.Add("FASTCLICK.NET", "FASTCLICK.NET")
        TrackingCookies.Add("GO.COM", "GO.COM")
        TrackingCookies.Add("GUREPORT.CO.UK", "GUREPORT.CO.UK")
        TrackingCookies.Add("HITBOX.COM", "HITBOX.COM")
        TrackingCookies.Add("HOTLOG.RU", "HOTLOG.RU")
        TrackingCookies.Add("INDEXTOOLS.COM", "INDEXTOOLS.COM")
        TrackingCookies.Add("INFORMATION.COM", "INFORMATION.COM")
        TrackingCookies.Add("INSIGHTEXPRESSAI.COM", "INSIGHTEXPRESSAI.COM")
        TrackingCookies.Add("LAYER-ADS.COM", "LAYER-ADS.COM")
        TrackingCookies.Add("LAYER-ADS.DE", "LAYER-ADS.DE")
        TrackingCookies.Add("LIVE365.COM", "LIVE365.COM")
        TrackingCookies.Add("LIVEPERSON.NET", "LIVEPERSON.NET")
        TrackingCookies.Add("MEDIAPLEX.COM", "MEDIAPLEX.COM")
        TrackingCookies.Add("ONESTAT.COM", "ONESTAT.COM")
        TrackingCookies.Add("OVERTURE.COM", "OVERTURE.COM")
        TrackingCookies.Add("POINTROLL.COM", "POINTROLL.COM")
        TrackingCookies.Add("QUESTIONMARKET.COM", "QUESTIONMARKET.COM")
        TrackingCookies.Add("REALMEDIA.COM", "REALMEDIA.COM")
        TrackingCookies.Add("REALTRACKER.COM", "REALTRACKER.COM")
        TrackingCookies.Add("REVSCI.NET", "REVSCI.NET")
        TrackingCookies.Add("SERVING-SYS.COM", "SERVING-SYS.COM")
        TrackingCookies.Add("SPECIFICCLICK.NET", "SPECIFICCLICK.NET")
        TrackingCookies.Add("SPYLOG.COM", "SPYLOG.COM")
        TrackingCookies.Add("STATCOUNTER.COM", "STATCOUNTER.COM")
        TrackingCookies.Add("TACODA.NET", "TACODA.NET")
        TrackingCookies.Add("TRAFFICMP.COM", "TRAFFICMP.COM")
        TrackingCookies.Add("TRIBALFUSION.COM", "TRIBALFUSION.COM")
        TrackingCookies.Add("VALUECLICK.NET", "VALUECLICK.NET")
        TrackingCookies.Add("WEB-STAT.COM", "WEB-STAT.COM")
        TrackingCookies.Add("WEBTRENDS.COM", "WEBTRENDS.COM")
        TrackingCookies.Add("WEBTRENDSLIVE.COM", "WEBTRENDSLIVE.COM")
        TrackingCookies.Add("YIELDMANAGER.COM", "YIELDMANAGER.COM")
        TrackingCookies.Add("ZEDO.COM", "ZEDO.COM")

        ' Extensions are lower-case with a leading dot. The list also holds document, web and
        ' archive types such as .pdf, .css, .html and .rar, not only programs.
        ExecutableFiles.Clear()

        ExecutableFiles.Add(".pdf", ".pdf")
        ExecutableFiles.Add(".js", ".js")
        ExecutableFiles.Add(".jar", ".jar")
        ExecutableFiles.Add(".css", ".css")
        ExecutableFiles.Add(".html", ".html")
        ExecutableFiles.Add(".htm", ".htm")
        ExecutableFiles.Add(".exe", ".exe")
        ExecutableFiles.Add(".com", ".com")
        ExecutableFiles.Add(".vbs", ".vbs")
        ExecutableFiles.Add(".bat", ".bat")
        ExecutableFiles.Add(".scr", ".scr")
        ExecutableFiles.Add(".cmd", ".cmd")
        ExecutableFiles.Add(".dll", ".dll")
        ExecutableFiles.Add(".cab", ".cab")
        ExecutableFiles.Add(".rar", ".rar")
        ExecutableFiles.Add(".reg", ".reg")
        ExecutableFiles.Add(".pif", ".pif")
        ExecutableFiles.Add(".ocx", ".ocx")
        ExecutableFiles.Add(".wsf", ".wsf")
        ExecutableFiles.Add(".lnk", ".lnk")
        ExecutableFiles.Add(".shs", ".shs")

        ' This second block zeroes the counters again and also resets fields the first block did
        ' not touch: CheckForConnectivity, OnFile, TotalFiles and LastCount.
        DirectoriesFound = 0
        FilesFound = 0
        FilesFoundCount = 0
        ThreadsComplete = 0
        SpawnedThreads = 0
        ThreatCount = 0
        CookieCount = 0
        SuspiciousCount = 0
        CheckForConnectivity = False
        OnFile = ""
        OnCount = 0
        TotalFiles = 0
        LastCount = 0
        ThreatsArray.Clear()

        ' The lists are cleared once more just before the scan panel is shown, so nothing queued
        ' between the earlier clears and here carries into the run.
        FinishClean.Visible = False
        FilesToScan.Clear()
        LockClass.BuildList.Clear()
        LockClass.TheCacheResults.Clear()

        ' The pause and stop controls and a percentage reading of "0%" become visible for the run
        ' that is starting.
        PauseScanButton.Visible = True
        StopScanButton.Visible = True
        ScanPercent.Visible = True
        ScanPercent.Text = "0%"

        ' This runs last, so the scan panel appears only after every counter, list and control has
        ' been reset.
        HideAllPanels(ScanPanel)

    End Sub

    ''' <summary>
    ''' Rebuilds the threat grid from scratch. It is also called by InitScan, and errors are skipped
    ''' in the same way.
    ''' </summary>
    Public Sub SetupThreatGrid()
        On Error Resume Next

        ' Clear, followed by a row count of 1 with 1 fixed row, leaves only the header row and
        ' discards any threats listed by an earlier scan.
        ThreatGrid.Clear()

        ThreatGrid.Rows.Count = 1
        ThreatGrid.Rows.Fixed = 1
        ThreatGrid.Rows(0).Height = 22
        ' ExtendLastCol stretches the last column across any spare width. The fixed widths of 115,
        ' 100, 235, 150 and 57 add up to 657 pixels before stretching.
        ThreatGrid.ExtendLastCol = True

        ThreatGrid.ScrollBars = ScrollBars.Both

        ' The "Header" style makes header text dark grey, bold and left-centre aligned, and is
        ' applied to all five header cells below.
        Dim HeaderStyle As CellStyle = ThreatGrid.Styles.Add("Header")
        HeaderStyle.DataType = Type.GetType("System.String")
        HeaderStyle.ImageAlign = ImageAlignEnum.CenterCenter
        HeaderStyle.TextAlign = TextAlignEnum.LeftCenter
        HeaderStyle.ForeColor = Color.DarkGray
        HeaderStyle.Font = New Font(Me.Font, FontStyle.Bold)

        ThreatGrid.SetCellStyle(0, 0, "Header")
        ThreatGrid.SetCellStyle(0, 1, "Header")
        ThreatGrid.SetCellStyle(0, 2, "Header")
        ThreatGrid.SetCellStyle(0, 3, "Header")
        ThreatGrid.SetCellStyle(0, 4, "Header")

        ' Column order is Status, Action, File, Directory, Rating. The widths and captions below
        ' must keep to this order.
        ThreatGrid.Cols(0).Width = 115
        ThreatGrid.Cols(1).Width = 100
        ThreatGrid.Cols(2).Width = 235
        ThreatGrid.Cols(3).Width = 150
        ThreatGrid.Cols(4).Width = 57

        ' Each caption is passed through LanguageConversionForImagePaths, so the header text comes
        ' from that conversion rather than straight from the literal.
        ThreatGrid.Item(0, 0) = LanguageConversionForImagePaths("System.String", "Status", "")
        ThreatGrid.Item(0, 1) = LanguageConversionForImagePaths("System.String", "Action", "")
        ThreatGrid.Item(0, 2) = LanguageConversionForImagePaths("System.String", "File", "")
        ThreatGrid.Item(0, 3) = LanguageConversionForImagePaths("System.String", "Directory", "")
        ThreatGrid.Item(0, 4) = LanguageConversionForImagePaths("System.String", "Rating", "")

    End Sub

#Region " Form Generated Code "

#End Region

End Class
