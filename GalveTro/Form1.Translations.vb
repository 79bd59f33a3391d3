' Translates interface text into the language held in Form1.Language, turns localized combo-box
' entries back into English values, and picks the button image resources that fit that language
' and a button state. One shared function does all of this. It switches first on the language,
' then on a category string (objectType), then compares a key (objectName) and, for combo boxes
' and images, a state (objStatus) against fixed literals. Each comparison sits in a chain of If
' blocks, and the first match returns at once. The result is typed Object, so the caller gets a
' String or a resource image according to the category it asked for and must cast it itself.
Imports System.Runtime.InteropServices
Imports System.Management
Imports C1.Win.C1FlexGrid
Imports System.Runtime.Serialization.Formatters.Binary
Partial Public Class Form1
    Inherits System.Windows.Forms.Form
#Region "Language Filtering"

    ''' <summary>
    ''' objectType names the category: "TimeConversion", "System.Windows.Forms.ComboBox",
    ''' "System.String" or "System.Drawing.Bitmap". Any other value matches none of the blocks.
    ''' objectName is the lookup key, which for strings is nearly always the English source text
    ''' itself. objStatus only matters for combo boxes, where it carries the displayed entry, and
    ''' for images, where it carries the button state. With no As clause the return type is Object.
    ''' When nothing matches, the English branch leaves the Select and returns Nothing, while the
    ''' Spanish branch returns objectName unchanged.
    ''' </summary>
    Public Shared Function LanguageConversionForImagePaths(ByVal objectType As String, _
    ByVal objectName As String, ByVal objStatus As String)
        ' test holds the Split pieces for the English time conversion and myarr holds those for
        ' the Spanish one. Each is filled only inside its own branch and lives only for this call.
        Dim test(), myarr() As String
        ' Form1.Language is read on every call, so a change of language applies from the next
        ' lookup on. The value must be "" for English or "es-ES" for Spanish. Any other language
        ' string matches no Case, and the function then returns Nothing for every input, strings
        ' included.
        Select Case Form1.Language

#Region "Default/English"
            ' English branch. Most string keys return themselves, but a few keys are Spanish and
            ' return English: "Diario" gives "Daily" and "Escanéo Completo" gives "Complete Scan".
            ' The combo-box lookups here accept some Spanish entries as well. This branch has no
            ' closing Return, so an unmatched request yields Nothing rather than its key.
            Case ""
                ' Keeps the text before the first "(" and trims it. For example, "Daily (Diario)"
                ' splits into "Daily " and "Diario)", so the result is "Daily". Input without "("
                ' comes back whole but trimmed, so "  Weekly " gives "Weekly".
                If objectType = "TimeConversion" Then
                    ' Split returns at least one element even when the delimiter is absent, so
                    ' test(0) always exists here.
                    test = Split(objectName, "(")
                    ' Trimming happens before the Replace, and the Replace strips any ")" left in
                    ' the first piece, so "Monthly)" gives "Monthly".
                    Return Replace(LTrim(RTrim(test(0))), ")", "")
                End If

                ' Combo-box lookups run in the opposite direction to string lookups. objectName
                ' chooses which combo box, objStatus carries the entry the user sees, and the
                ' answer is the English value. A name not listed here, or a ScanType or Password
                ' status that no test accepts, drops through the later category checks. None of
                ' those match this objectType, so the call ends in Nothing.
                If objectType = "System.Windows.Forms.ComboBox" Then
                    ' Both the English and the Spanish spelling of the executables entry collapse
                    ' to "Executables", so the result does not depend on which language filled the
                    ' list.
                    If objectName = "ScanType" Then
                        If objStatus = "Executables" Then
                            Return "Executables"
                        End If
                        If objStatus = "Ejecutables" Then
                            Return "Executables"
                        End If
                        If objStatus = "All" Then
                            Return "All"
                        End If
                        If objStatus = "All" Then
                            Return "Todo"
                        End If
                    End If
                    ' Only the English wording is accepted here. "Habilitado" or "No Configurado"
                    ' gives Nothing in this branch, while the Spanish branch accepts those words
                    ' and returns the same English values.
                    If objectName = "Password" Then
                        If objStatus = "Enabled" Then
                            Return "Enabled"
                        End If
                        If objStatus = "Not Configured" Then
                            Return "Not Configured"
                        End If

                    End If
                    ' InStr returns the 1-based position of the substring, or 0 when it is absent,
                    ' so > 0 means the Spanish unit word is present. "50 Por Ciento" becomes "50
                    ' Percent", while "50 Percent" is returned untouched. Both arms return, so a
                    ' Transparent lookup always yields a string.
                    If objectName = "Transparent" Then
                        If InStr(objStatus, "Por Ciento") > 0 Then
                            Return Replace(objStatus, "Por Ciento", "Percent")
                        Else
                            Return objStatus
                        End If
                    End If

                    ' Same pattern as the Transparent block, with the seconds unit. "15 Segundos"
                    ' becomes "15 Seconds", and text without "Segundos" returns as it came in.
                    ' Every Seconds lookup therefore yields a string.
                    If objectName = "Seconds" Then
                        If InStr(objStatus, "Segundos") > 0 Then
                            Return Replace(objStatus, "Segundos", "Seconds")
                        Else
                            Return objStatus
                        End If
                    End If
                End If

                ' Keys must match the literal in spacing and punctuation. "Quick Scan Started..."
                ' needs its three dots, and "Expires in " needs its trailing space. Nearly every
                ' entry returns its own key, so the English text of a message is the same as the
                ' key used to ask for it. The exceptions are the Spanish keys and the " Days "
                ' entry noted below.
                If objectType = "System.String" Then
                    If objectName = "EXPIRED" Then
                        Return "EXPIRED"
                    End If
                    If objectName = "Performing Cleanup" Then
                        Return "Performing Cleanup"
                    End If
                    If objectName = "MelleDor is up to date" Then
                        Return "MelleDor is up to date"
                    End If
                    If objectName = "Complete Scan Started" Then
                        Return "Complete Scan Started"
                    End If
                    If objectName = "Quick Scan Started..." Then
                        Return "Quick Scan Started..."
                    End If
                    If objectName = "Checking For Updates..." Then
                        Return "Checking For Updates..."
                    End If
                    If objectName = "Allow" Then
                        Return "Allow"
                    End If
                    If objectName = "Deny" Then
                        Return "Deny"
                    End If
                    If objectName = "Please choose an option before continuing" Then
                        Return "Please choose an option before continuing"
                    End If
                    If objectName = "Canceled" Then
                        Return "Canceled"
                    End If
                    If objectName = "Scan Results" Then
                        Return "Scan Results"
                    End If
                    ' A pipe-separated list is one key and one result and is not split here. The
                    ' Spanish branch returns "Eliminar|Ignorar|Cuarentena" in the same order, so
                    ' position i in one list names the same action as position i in the other.
                    If objectName = "Remove|Ignore|Quarantine" Then
                        Return "Remove|Ignore|Quarantine"
                    End If
                    If objectName = "Invalid key" Then
                        Return "Invalid key"
                    End If
                    If objectName = "UNPROTECTED" Then
                        Return "UNPROTECTED"
                    End If
                    If objectName = "Date & Time" Then
                        Return "Date & Time"
                    End If
                    If objectName = "Fingerprint" Then
                        Return "Fingerprint"
                    End If
                    If objectName = "Unknown File Detected" Then
                        Return "Unknown File Detected"
                    End If
                    If objectName = "High Risk" Then
                        Return "High Risk"
                    End If
                    If objectName = "High Risk Application Blocked" Then
                        Return "High Risk Application Blocked"
                    End If
                    If objectName = "Unknown" Then
                        Return "Unknown"
                    End If
                    If objectName = "Invalid Certificate!" Then
                        Return "Invalid Certificate!"
                    End If
                    If objectName = "Safe" Then
                        Return "Safe"
                    End If
                    If objectName = "Analyzing..." Then
                        Return "Analyzing..."
                    End If
                    If objectName = "Application Blocked" Then
                        Return "Application Blocked"
                    End If
                    If objectName = "MelleDor has prevented an application containing an invalid digital signature" Then
                        Return "MelleDor has prevented an application containing an invalid digital signature"
                    End If
                    If objectName = "This application is either corrupt or has been tampered with" Then
                        Return "This application is either corrupt or has been tampered with"
                    End If
                    ' This key holds two spaces after "application.", so a caller passing a single
                    ' space will not match. The Spanish result uses a single space.
                    If objectName = "MelleDor has prevented a high risk application.  The publisher of this application cannot be verified" Then
                        Return "MelleDor has prevented a high risk application.  The publisher of this application cannot be verified"
                    End If
                    If objectName = "It is highly recommended that you click deny on this application unless you are sure this application is safe" Then
                        Return "It is highly recommended that you click deny on this application unless you are sure this application is safe"
                    End If
                    If objectName = "Downloading Updates..." Then
                        Return "Downloading Updates..."
                    End If
                    If objectName = "Installation Mode" Then
                        Return "Installation Mode"
                    End If
                    If objectName = "Downloading" Then
                        Return "Downloading"
                    End If
                    If objectName = "Remove All Rules" Then
                        Return "Remove All Rules"
                    End If
                    ' The parentheses in this key have no effect here; only the TimeConversion
                    ' blocks split text on "(".
                    If objectName = "Remove Rule(s)" Then
                        Return "Remove Rule(s)"
                    End If
                    If objectName = "Import Rules" Then
                        Return "Import Rules"
                    End If
                    If objectName = "Export Rules" Then
                        Return "Export Rules"
                    End If
                    ' The trailing space belongs to both key and result, so text joined after the
                    ' result stays apart from it. A caller that trims the key first will not
                    ' match.
                    If objectName = "An error occurred importing ruleset from " Then
                        Return "An error occurred importing ruleset from "
                    End If
                    If objectName = "Complete" Then
                        Return "Complete"
                    End If
                    If objectName = "This key has expired" Then
                        Return "This key has expired"
                    End If
                    ' Another key with a trailing space. Combined with the " Days " result below,
                    ' "Expires in " & 5 & " days" reads "Expires in 5 days".
                    If objectName = "Expires in " Then
                        Return "Expires in "
                    End If
                    If objectName = "Passwords do not match" Then
                        Return "Passwords do not match"
                    End If
                    If objectName = "MelleDor Updated" Then
                        Return "MelleDor Updated"
                    End If
                    If objectName = "Unknown error occurred" Then
                        Return "Unknown error occurred"
                    End If
                    If objectName = "Quick Scan Process" Then
                        Return "Quick Scan Process"
                    End If
                    If objectName = "Complete Scan Process" Then
                        Return "Complete Scan Process"
                    End If
                    If objectName = "Please enter a password" Then
                        Return "Please enter a password"
                    End If
                    If objectName = "This key is not valid for this product" Then
                        Return "This key is not valid for this product"
                    End If
                    If objectName = "Cleanup Complete" Then
                        Return "Cleanup Complete"
                    End If
                    If objectName = "updates" Then
                        Return "updates"
                    End If
                    If objectName = "This key has already been activated on another computer" Then
                        Return "This key has already been activated on another computer"
                    End If
                    If objectName = "Clear Items" Then
                        Return "Clear Items"
                    End If
                    If objectName = "SECURE" Then
                        Return "SECURE"
                    End If
                    If objectName = "Analyzing Results..." Then
                        Return "Analyzing Results..."
                    End If
                    If objectName = "Invalid Password" Then
                        Return "Invalid Password"
                    End If
                    If objectName = "Suspicious Detected" Then
                        Return "Suspicious Detected"
                    End If
                    If objectName = "Threats Detected" Then
                        Return "Threats Detected"
                    End If
                    ' Here the result differs from the key. The key has spaces on both sides and a
                    ' capital letter; the result has only a leading space and is lowercase. Placed
                    ' after a number, 3 gives "3 days". The Spanish branch returns " días " and
                    ' keeps both spaces.
                    If objectName = " Days " Then
                        Return " days"
                    End If
                    If objectName = "Language" Then
                        Return "Language"
                    End If
                    If objectName = "Disable Protection" Then
                        Return "Disable Protection"
                    End If
                    If objectName = "Enable Protection" Then
                        Return "Enable Protection"
                    End If
                    If objectName = "Suspicious" Then
                        Return "Suspicious"
                    End If
                    If objectName = "Stopping Scan..." Then
                        Return "Stopping Scan..."
                    End If
                    If objectName = "Quick Scan" Then
                        Return "Quick Scan"
                    End If
                    If objectName = "Complete Scan" Then
                        Return "Complete Scan"
                    End If
                    If objectName = "Type" Then
                        Return "Type"
                    End If
                    If objectName = "File" Then
                        Return "File"
                    End If
                    If objectName = "Rating" Then
                        Return "Rating"
                    End If
                    If objectName = "Action Taken" Then
                        Return "Action Taken"
                    End If
                    If objectName = "Scanning Your Computer..." Then
                        Return "Scanning Your Computer..."
                    End If
                    If objectName = "Remove" Then
                        Return "Remove"
                    End If
                    If objectName = "Ignore" Then
                        Return "Ignore"
                    End If
                    If objectName = "Quarantine" Then
                        Return "Quarantine"
                    End If
                    If objectName = "Tracking Cookie" Then
                        Return "Tracking Cookie"
                    End If
                    If objectName = "Tracking Cookies" Then
                        Return "Tracking Cookies"
                    End If
                    ' Trailing space again, kept in the result so that a value can follow it
                    ' directly.
                    If objectName = "Your computer will not be protected in " Then
                        Return "Your computer will not be protected in "
                    End If
                    If objectName = "Already have a serial number?" Then
                        Return "Already have a serial number?"
                    End If
                    If objectName = "Click Here" Then
                        Return "Click Here"
                    End If
                    If objectName = "File Types To Scan" Then
                        Return "File Types To Scan"
                    End If
                    If objectName = "Executables" Then
                        Return "Executables"
                    End If
                    If objectName = "Location" Then
                        Return "Location"
                    End If
                    If objectName = "Please connect to the internet before scanning your computer." Then
                        Return "Please connect to the internet before scanning your computer."
                    End If
                    If objectName = "Please connect to the Internet." Then
                        Return "Please connect to the Internet."
                    End If
                    If objectName = "Executables|All" Then
                        Return "Executables|All"
                    End If
                    If objectName = "Detect Suspicious Files" Then
                        Return "Detect Suspicious Files"
                    End If
                    If objectName = "Scan Compressed Files" Then
                        Return "Scan Compressed Files"
                    End If
                    If objectName = "Configure" Then
                        Return "Configure"
                    End If
                    If objectName = "Not Configured" Then
                        Return "Not Configured"
                    End If
                    If objectName = "All" Then
                        Return "All"
                    End If
                    If objectName = "Disabled" Then
                        Return "Disabled"
                    End If
                    If objectName = "Enabled" Then
                        Return "Enabled"
                    End If
                    If objectName = "Scheduled Scans" Then
                        Return "Scheduled Scans"
                    End If
                    If objectName = "Scheduled Scans" Then
                        Return "Scheduled Scans"
                    End If
                    If objectName = "Tamper Protection" Then
                        Return "Tamper Protection"
                    End If
                    If objectName = "Password Protect Settings" Then
                        Return "Password Protect Settings"
                    End If
                    If objectName = "Automatic Updates" Then
                        Return "Automatic Updates"
                    End If
                    If objectName = "Display Threat Notifications" Then
                        Return "Display Threat Notifications"
                    End If
                    If objectName = "Notification Window Transparency" Then
                        Return "Notification Window Transparency"
                    End If
                    ' Percent options as one pipe list. The Spanish branch returns the same four
                    ' values with "Por Ciento", and the Transparent combo-box lookup in either
                    ' branch converts a chosen "80 Por Ciento" back to "80 Percent".
                    If objectName = "100 Percent|80 Percent|50 Percent|30 Percent" Then
                        Return "100 Percent|80 Percent|50 Percent|30 Percent"
                    End If
                    If objectName = "Percent" Then
                        Return "Percent"
                    End If
                    If objectName = "Blocked" Then
                        Return "Blocked"
                    End If
                    If objectName = "Duration To Display Notifications" Then
                        Return "Duration To Display Notifications"
                    End If
                    ' This String key is unrelated to the "Seconds" combo-box name above.
                    ' objectType decides which block answers, so the same objectName can give a
                    ' label here and a converted entry there.
                    If objectName = "Seconds" Then
                        Return "Seconds"
                    End If
                    If objectName = "Your computer is not protected, subscription expired!" Then
                        Return "Your computer is not protected, subscription expired!"
                    End If
                    If objectName = "Realtime Prevention" Then
                        Return "Realtime Prevention"
                    End If
                    If objectName = "Password Protect Settings" Then
                        Return "Password Protect Settings"
                    End If
                    If objectName = "Directory" Then
                        Return "Directory"
                    End If
                    ' Seconds options as one pipe list. Its Spanish counterpart uses "Segundos",
                    ' which the Seconds combo-box lookup turns back, so "45 Segundos" becomes "45
                    ' Seconds".
                    If objectName = "60 Seconds|45 Seconds|30 Seconds|15 Seconds|10 Seconds" Then
                        Return "60 Seconds|45 Seconds|30 Seconds|15 Seconds|10 Seconds"
                    End If
                    If objectName = "Never" Then
                        Return "Never"
                    End If
                    ' Spanish key with an English result. The Spanish branch maps "Daily" to
                    ' "Diario", so together the two branches let this value go from English to
                    ' Spanish and back.
                    If objectName = "Diario" Then
                        Return "Daily"
                    End If
                    ' Single percent values with keys of their own. "10 Percent" is not one of the
                    ' four values in the pipe list above but is still answered.
                    If objectName = "100 Percent" Then
                        Return "100 Percent"
                    End If
                    If objectName = "10 Percent" Then
                        Return "10 Percent"
                    End If
                    If objectName = "Check For Updates" Then
                        Return "Check For Updates"
                    End If
                    If objectName = "Description" Then
                        Return "Description"
                    End If
                    If objectName = "Threat" Then
                        Return "Threat"
                    End If
                    If objectName = "Clear All Quarantined Items" Then
                        Return "Clear All Quarantined Items"
                    End If
                    If objectName = "Clear Item" Then
                        Return "Clear Item"
                    End If
                    If objectName = "Restore All Quarantined Items" Then
                        Return "Restore All Quarantined Items"
                    End If
                    If objectName = "Restore Item" Then
                        Return "Restore Item"
                    End If
                    If objectName = "Restore Item" Then
                        Return "Restore Item"
                    End If
                    If objectName = "Yes" Then
                        Return "Yes"
                    End If
                    If objectName = "No" Then
                        Return "No"
                    End If
                    If objectName = "Preparing To Scan..." Then
                        Return "Preparing To Scan..."
                    End If
                    If objectName = "Scanning Memory" Then
                        Return "Scanning Memory"
                    End If
                    If objectName = "Quarantine" Then
                        Return "Quarantine"
                    End If
                    If objectName = "Remove" Then
                        Return "Remove"
                    End If
                    If objectName = "Location" Then
                        Return "Location"
                    End If
                    If objectName = "Directory" Then
                        Return "Directory"
                    End If
                    If objectName = "Threat prevented and quarantined, no further action necessary" Then
                        Return "Threat prevented and quarantined, no further action necessary"
                    End If
                    If objectName = "Threat prevented and deleted, no further action necessary" Then
                        Return "Threat prevented and deleted, no further action necessary"
                    End If
                    If objectName = "MelleDor Security utilizes the cloud to quickly detect new threats, protecting you without the need for definition updates" Then
                        Return "MelleDor Security utilizes the cloud to quickly detect new threats, protecting you without the need for definition updates"
                    End If
                    If objectName = "MelleDor Security prevents zero-day threats with advanced prevention techniques" Then
                        Return "MelleDor Security prevents zero-day threats with advanced prevention techniques"
                    End If
                    If objectName = "Scanning Paused" Then
                        Return "Scanning Paused"
                    End If
                    If objectName = "Scan Complete" Then
                        Return "Scan Complete"
                    End If
                    If objectName = "Scan Canceled" Then
                        Return "Scan Canceled"
                    End If
                    If objectName = "No updates available" Then
                        Return "No updates available"
                    End If
                    If objectName = "Status" Then
                        Return "Status"
                    End If
                    If objectName = "Processing..." Then
                        Return "Processing..."
                    End If
                    If objectName = "Virus scan each file (slower)" Then
                        Return "Virus scan each file (slower)"
                    End If
                    If objectName = "Importing Ruleset..." Then
                        Return "Importing Ruleset..."
                    End If
                    If objectName = "Action" Then
                        Return "Action"
                    End If
                    ' Schedule words. Each has a Spanish counterpart in the other branch, but only
                    ' "Diario" is mapped back to English in this branch; the other Spanish day and
                    ' period names have no entry here.
                    If objectName = "Daily" Then
                        Return "Daily"
                    End If
                    If objectName = "Monday" Then
                        Return "Monday"
                    End If
                    If objectName = "Tuesday" Then
                        Return "Tuesday"
                    End If
                    If objectName = "Wednesday" Then
                        Return "Wednesday"
                    End If
                    If objectName = "Thursday" Then
                        Return "Thursday"
                    End If
                    If objectName = "Friday" Then
                        Return "Friday"
                    End If
                    If objectName = "Saturday" Then
                        Return "Saturday"
                    End If
                    If objectName = "Sunday" Then
                        Return "Sunday"
                    End If
                    If objectName = "Weekly" Then
                        Return "Weekly"
                    End If
                    If objectName = "Monthly" Then
                        Return "Monthly"
                    End If
                    ' Spanish key with an English result. The Spanish branch maps "Complete Scan",
                    ' "Scan Complete" and "Escanéo Completo" all to "Escanéo Completo". A round
                    ' trip back through here therefore always ends as "Complete Scan", even when
                    ' the text started as "Scan Complete".
                    If objectName = "Escanéo Completo" Then
                        Return "Complete Scan"
                    End If
                    ' Key with three dots, distinct from "Complete Scan Started" without them.
                    If objectName = "Complete Scan Started..." Then
                        Return "Complete Scan Started..."
                    End If
                End If
                ' Image lookups use objStatus as the button state, one of "Down", "Over" or
                ' "Normal". A name not listed under the given state, or any other state value,
                ' falls to the end of the branch and gives Nothing.
                If objectType = "System.Drawing.Bitmap" Then
                    ' Checked before any state, so this image is returned whatever objStatus
                    ' holds, including a state the blocks below do not know.
                    If objectName = "DragDrop1" Then Return My.Resources.DragDrop1
                    ' Pressed images. The six main buttons and the two result-list buttons use the
                    ' ON resources, and the lowercase section names further down use the DWN ones.
                    ' This state covers fifteen names.
                    If objStatus = "Down" Then
                        If objectName = "MainStatusButton" Then
                            Return My.Resources.statusON
                        End If
                        If objectName = "MainScanButton" Then
                            Return My.Resources.scanON
                        End If
                        If objectName = "MainSettingsButton" Then
                            Return My.Resources.settingsON
                        End If
                        If objectName = "MainAdvancedButton" Then
                            Return My.Resources.historyON
                        End If
                        If objectName = "MainUpdateButton" Then
                            Return My.Resources.updateOn
                        End If
                        If objectName = "MainSupportButton" Then
                            Return My.Resources.HelpOn
                        End If
                        If objectName = "DetectedButton" Then
                            Return My.Resources.DETECTEDON1
                        End If
                        If objectName = "QuarButton" Then
                            Return My.Resources.QUARANTINEDON1
                        End If
                        ' HistoryButton and WhitelistButton draw on the historys and ruleset
                        ' resources, which are separate from the history images used by
                        ' MainAdvancedButton.
                        If objectName = "HistoryButton" Then
                            Return My.Resources.historysON
                        End If
                        If objectName = "WhitelistButton" Then
                            Return My.Resources.rulesetON
                        End If
                        ' The lowercase names use their own DWN, MouOvr and UP resource family
                        ' rather than the ON and OFF images of the main buttons.
                        If objectName = "scanning" Then
                            Return My.Resources.scanningDWN
                        End If
                        If objectName = "protection" Then
                            Return My.Resources.protectionDWN
                        End If
                        If objectName = "update" Then
                            Return My.Resources.updateDWN
                        End If
                        If objectName = "notification" Then
                            Return My.Resources.notificationDWN
                        End If
                        If objectName = "blanksettingscol" Then
                            Return My.Resources.blanksettingscolDown
                        End If

                    End If
                    ' Hover images. This state has no entries for HistoryButton, WhitelistButton
                    ' or blanksettingscol, so those names with "Over" give Nothing.
                    If objStatus = "Over" Then
                        If objectName = "MainStatusButton" Then
                            Return My.Resources.statusMouOvr
                        End If
                        If objectName = "MainScanButton" Then
                            Return My.Resources.scanMouOvr
                        End If
                        If objectName = "MainSettingsButton" Then
                            Return My.Resources.settingsMouOvr
                        End If
                        If objectName = "MainAdvancedButton" Then
                            Return My.Resources.historyMouOvr
                        End If
                        If objectName = "MainUpdateButton" Then
                            Return My.Resources.updateMouOvr
                        End If
                        If objectName = "MainSupportButton" Then
                            Return My.Resources.HelpMouOvr
                        End If
                        ' On hover, DetectedButton and QuarButton get the same resources as in the
                        ' Normal state below, so in English these two images do not change on
                        ' hover.
                        If objectName = "DetectedButton" Then
                            Return My.Resources.DETECTED
                        End If
                        If objectName = "QuarButton" Then
                            Return My.Resources.QUARANTINED
                        End If

                        If objectName = "scanning" Then
                            Return My.Resources.scanningMouOvr
                        End If
                        If objectName = "protection" Then
                            Return My.Resources.protectionMouOvr
                        End If
                        ' "update" shares updateMouOvr with MainUpdateButton, so both names show
                        ' one hover image.
                        If objectName = "update" Then
                            Return My.Resources.updateMouOvr
                        End If
                        If objectName = "notification" Then
                            Return My.Resources.notificationMouOvr
                        End If

                    End If
                    ' Resting images. This state lists the same fifteen names as the Down state,
                    ' so each pressed image has a resting counterpart.
                    If objStatus = "Normal" Then
                        If objectName = "MainStatusButton" Then
                            Return My.Resources.statusOFF
                        End If
                        If objectName = "MainScanButton" Then
                            Return My.Resources.scanOFF
                        End If
                        If objectName = "MainSettingsButton" Then
                            Return My.Resources.settingsOff
                        End If
                        If objectName = "MainAdvancedButton" Then
                            Return My.Resources.historyoFF
                        End If
                        If objectName = "MainUpdateButton" Then
                            Return My.Resources.updateOff
                        End If
                        If objectName = "MainSupportButton" Then
                            Return My.Resources.HelpOff
                        End If
                        If objectName = "HistoryButton" Then
                            Return My.Resources.historysOFF
                        End If
                        If objectName = "WhitelistButton" Then
                            Return My.Resources.rulesetOFF
                        End If
                        If objectName = "DetectedButton" Then
                            Return My.Resources.DETECTED
                        End If
                        If objectName = "QuarButton" Then
                            Return My.Resources.QUARANTINED
                        End If
                        If objectName = "scanning" Then
                            Return My.Resources.scanningUP
                        End If
                        If objectName = "protection" Then
                            Return My.Resources.protectionUP
                        End If
                        If objectName = "update" Then
                            Return My.Resources.updateUP
                        End If
                        If objectName = "notification" Then
                            Return My.Resources.notificationUP
                        End If
                        If objectName = "blanksettingscol" Then
                            Return My.Resources.blankSettingsColUp
                        End If

                    End If
                End If


#End Region


#Region "Spanish"
            ' Spanish branch. Keys stay English, as in the English branch. Results are Spanish
            ' strings, English combo-box values, or images whose resource names mostly end in
            ' "SP".
            Case "es-ES"

                'TimeConversion
                If objectType = "TimeConversion" Then
                    ' Keeps the text after the first "(" and drops ")", so "Daily (Diario)" gives
                    ' "Diario". Nothing is trimmed, so spaces inside the parentheses survive.
                    ' Input without "(" splits into one element only, and myarr(1) then raises
                    ' IndexOutOfRangeException.
                    myarr = Split(objectName, "(")
                    Return Replace(myarr(1), ")", "")

                End If

                'Main category
                If objectType = "System.Windows.Forms.ComboBox" Then
                    If objectName = "ScanType" Then
                        If objStatus = "Executables" Then
                            Return "Executables"
                        End If
                        If objStatus = "Ejecutables" Then
                            Return "Executables"
                        End If
                        If objStatus = "All" Then
                            Return "All"
                        End If
                        ' Spanish entry for the all-files option, mapped back to the English
                        ' "All".
                        If objStatus = "Todo" Then
                            Return "All"
                        End If
                    End If
                    ' Only the Spanish wording is accepted here. An English status such as
                    ' "Enabled" matches nothing and runs on to the closing Return, so the caller
                    ' receives the key "Password".
                    If objectName = "Password" Then
                        If objStatus = "Habilitado" Then
                            Return "Enabled"
                        End If
                        If objStatus = "No Configurado" Then
                            Return "Not Configured"
                        End If

                    End If
                    ' Identical to the English Transparent block: "30 Por Ciento" becomes "30
                    ' Percent", and anything else returns unchanged.
                    If objectName = "Transparent" Then
                        If InStr(objStatus, "Por Ciento") > 0 Then
                            Return Replace(objStatus, "Por Ciento", "Percent")
                        Else
                            Return objStatus
                        End If
                    End If

                    ' Identical to the English Seconds block: "10 Segundos" becomes "10 Seconds",
                    ' and anything else returns unchanged.
                    If objectName = "Seconds" Then
                        If InStr(objStatus, "Segundos") > 0 Then
                            Return Replace(objStatus, "Segundos", "Seconds")
                        Else
                            Return objStatus
                        End If
                    End If
                End If

                ' English keys map to Spanish text. The chain returns on the first equal key, so
                ' when a key appears more than once in this block, only its earliest entry decides
                ' the text.
                If objectType = "System.String" Then
                    If objectName = "EXPIRED" Then
                        Return "Vencida"
                    End If
                    If objectName = "Complete Scan Started" Then
                        Return "Escanéo Completo Empezado"
                    End If
                    If objectName = "Complete Scan Started..." Then
                        Return "Escanéo Completo Empezado..."
                    End If
                    ' Text that is already Spanish comes back as itself, so passing a translated
                    ' label through again leaves it unchanged. The key carries the accented é, so
                    ' "Escaneo" without the accent would not match.
                    If objectName = "Escanéo Completo" Then
                        Return "Escanéo Completo"
                    End If

                    If objectName = "Quick Scan Started..." Then
                        Return "Comenzando Escanéo..."
                    End If
                    If objectName = "Allow" Then
                        Return "Permitir"
                    End If
                    If objectName = "Deny" Then
                        Return "Negar"
                    End If
                    If objectName = "Please enter a password" Then
                        Return "Por favor introduzca una contraseña"
                    End If

                    If objectName = "Stopping Scan..." Then
                        Return "Detener Escanéo..."
                    End If

                    If objectName = "Downloading" Then
                        Return "Descargando"
                    End If
                    If objectName = "MelleDor has prevented an application containing an invalid digital signature" Then
                        Return "MelleDor ha impedido una aplicación con una firma digital no válida"
                    End If
                    If objectName = "This application is either corrupt or has been tampered with" Then
                        Return "Esta aplicación está corrupta o ha sido manipulada"
                    End If

                    If objectName = "MelleDor has prevented a high risk application.  The publisher of this application cannot be verified" Then
                        Return "MelleDor ha impedido una aplicación de alto riesgo. El editor de esta solicitud no puede ser verificado"
                    End If
                    If objectName = "It is highly recommended that you click deny on this application unless you are sure this application is safe" Then
                        Return "Es altamente recomendable que usted haga clic en negar esta aplicación a menos que usted esté seguro de que esta aplicación es segura"
                    End If
                    ' Uppercase status words keep their uppercase in Spanish, as "PROTEGIDO" here
                    ' and "DESPROTEGIDO" below.
                    If objectName = "SECURE" Then
                        Return "PROTEGIDO"
                    End If
                    If objectName = "Remove All Rules" Then
                        Return "Remover todas las reglas"
                    End If
                    If objectName = "Remove Rule(s)" Then
                        Return "Remover la regla(s)"
                    End If
                    If objectName = "Import Rules" Then
                        Return "Reglas de importación"
                    End If
                    If objectName = "Installation Mode" Then
                        Return "Modo de Instalación"
                    End If
                    If objectName = "Export Rules" Then
                        Return "Reglas de exportación"
                    End If
                    If objectName = "Processing..." Then
                        Return "Procesando..."
                    End If
                    If objectName = "Virus scan each file (slower)" Then
                        Return "Escanear cada archivo antes de crear regla (más lento)"
                    End If
                    If objectName = "Importing Ruleset..." Then
                        Return "Importando Reglas..."
                    End If
                    ' The trailing space is kept in the Spanish result, matching the English
                    ' entry, so joined text stays separated in both languages.
                    If objectName = "An error occurred importing ruleset from " Then
                        Return "Un error ha ocurrido importando reglas desde "
                    End If
                    If objectName = "Date & Time" Then
                        Return "Fecha y Hora"
                    End If
                    If objectName = "UNPROTECTED" Then
                        Return "DESPROTEGIDO"
                    End If
                    If objectName = "Canceled" Then
                        Return "Cancelado"
                    End If
                    If objectName = "Passwords do not match" Then
                        Return "Las contraseñas no coinciden"
                    End If
                    If objectName = "Checking For Updates..." Then
                        Return "Buscando Actualizaciones"
                    End If
                    If objectName = "Unknown error occurred" Then
                        Return "Ha ocurrido un error desconocido"
                    End If
                    If objectName = "This key has expired" Then
                        Return "Esta clave ha caducado"
                    End If
                    If objectName = "Complete" Then
                        Return "Completo"
                    End If
                    If objectName = "Fingerprint" Then
                        Return "Huella"
                    End If
                    If objectName = "Invalid key" Then
                        Return "Llave Invalida"
                    End If
                    ' Trailing space kept, as in the English "Expires in ".
                    If objectName = "Expires in " Then
                        Return "Expira en "
                    End If
                    If objectName = "Threats Detected" Then
                        Return "Amenazas Detectadas"
                    End If
                    If objectName = "MelleDor Updated" Then
                        Return "MelleDor está actualizado"
                    End If
                    If objectName = "Analyzing Results..." Then
                        Return "Analizando los Resultados..."
                    End If
                    If objectName = "This key is not valid for this product" Then
                        Return "Esta clave no es válida para este producto"
                    End If
                    If objectName = "Performing Cleanup" Then
                        Return "Ejecución de limpieza"
                    End If
                    If objectName = "Remove|Ignore|Quarantine" Then
                        Return "Eliminar|Ignorar|Cuarentena"
                    End If
                    ' First "Remove" entry of this block. Because the chain stops at the first
                    ' match, "Eliminar" is the text returned for that key.
                    If objectName = "Remove" Then
                        Return "Eliminar"
                    End If
                    If objectName = "Ignore" Then
                        Return "Ignorar"
                    End If
                    If objectName = "Quarantine" Then
                        Return "Cuarentena"
                    End If
                    If objectName = "Unknown File Detected" Then
                        Return "Archivo Desconocido Detectado"
                    End If
                    If objectName = "High Risk" Then
                        Return "Alto Riesgo"
                    End If
                    If objectName = "High Risk Application Blocked" Then
                        Return "Aplicación de alto riesgo bloqueada"
                    End If
                    If objectName = "Blocked" Then
                        Return "Bloqueada"
                    End If
                    If objectName = "Please choose an option before continuing" Then
                        Return "Por favor seleccione una opción antes de continuar"
                    End If
                    If objectName = "Unknown" Then
                        Return "Desconocido"
                    End If
                    If objectName = "Invalid Certificate!" Then
                        Return "Certificado No Es Valido!"
                    End If
                    If objectName = "Safe" Then
                        Return "Seguro"
                    End If
                    If objectName = "Analyzing..." Then
                        Return "Analizando..."
                    End If
                    If objectName = "Application Blocked" Then
                        Return "Apicación Bloqueada"
                    End If
                    If objectName = "Downloading Updates..." Then
                        Return "Descargando Actualizaciones..."
                    End If
                    ' Keeps both the leading and the trailing space of the key, unlike the English
                    ' " days". Placed after a number, 3 gives "3 días ".
                    If objectName = " Days " Then
                        Return " días "
                    End If
                    If objectName = "Suspicious Detected" Then
                        Return "Sospechoso Detectadas"
                    End If
                    If objectName = "Disable Protection" Then
                        Return "Desactivar La Protección"
                    End If
                    If objectName = "Scanning Your Computer..." Then
                        Return "Escaneando..."
                    End If
                    If objectName = "Remove" Then
                        Return "Eliminar"
                    End If
                    If objectName = "Suspicious" Then
                        Return "Sospechoso"
                    End If
                    If objectName = "Cleanup Complete" Then
                        Return "Limpieza Completa"
                    End If
                    If objectName = "Tracking Cookie" Then
                        Return "Cookie De Rastreo"
                    End If
                    ' The singular and plural keys return the same text.
                    If objectName = "Tracking Cookies" Then
                        Return "Cookie De Rastreo"
                    End If
                    If objectName = "MelleDor is up to date" Then
                        Return "MelleDor está actualizado"
                    End If
                    If objectName = "This key has already been activated on another computer" Then
                        Return "Esta clave ya se ha activado en otro equipo"
                    End If
                    If objectName = "updates" Then
                        Return "actualizaciones"
                    End If
                    If objectName = "Invalid Password" Then
                        Return "No es válida la contraseña"
                    End If
                    If objectName = "Your computer will not be protected in " Then
                        Return "Su equipo no estará protegido en "
                    End If
                    If objectName = "Already have a serial number?" Then
                        Return "Ya tengo una licencia?"
                    End If
                    If objectName = "Click Here" Then
                        Return "Haga clic aquí"
                    End If
                    If objectName = "Scan Results" Then
                        Return "Resultados del Análisis"
                    End If
                    If objectName = "File Types To Scan" Then
                        Return "Tipos de archivo para escanear"
                    End If
                    If objectName = "Executables" Then
                        Return "Ejecutables"
                    End If
                    If objectName = "Executables|All" Then
                        Return "Ejecutables|Todo"
                    End If
                    If objectName = "Clear Items" Then
                        Return "Borrar Todo"
                    End If
                    'Settings
                    If objectName = "Language" Then
                        Return "Idioma"
                    End If
                    If objectName = "Detect Suspicious Files" Then
                        Return "Detectar archivos sospechosos"
                    End If
                    If objectName = "Scan Compressed Files" Then
                        Return "Escanear archivos comprimidos"
                    End If
                    If objectName = "Configure" Then
                        Return "Configurar"
                    End If
                    If objectName = "Not Configured" Then
                        Return "No Configurado"
                    End If
                    If objectName = "All" Then
                        Return "Todo"
                    End If
                    If objectName = "Please connect to the internet before scanning your computer." Then
                        Return "Asegure estar conectado al Internet antes de escanear su computadora."
                    End If
                    If objectName = "Please connect to the Internet." Then
                        Return "Asegure estar conectado al Internet."
                    End If
                    If objectName = "Disabled" Then
                        Return "Desactivado"
                    End If
                    If objectName = "Enable Protection" Then
                        Return "Activar Protección"
                    End If
                    If objectName = "Enabled" Then
                        Return "Habilitado"
                    End If
                    If objectName = "Scheduled Scans" Then
                        Return "Escaneos Programados"
                    End If
                    If objectName = "Tamper Protection" Then
                        Return "Protección Contra Manipulaciones"
                    End If
                    If objectName = "Quick Scan" Then
                        Return "Escaneo Rápido"
                    End If
                    ' Shares its result with "Scan Complete" and "Escanéo Completo". The English
                    ' branch maps that text back to "Complete Scan" only.
                    If objectName = "Complete Scan" Then
                        Return "Escanéo Completo"
                    End If
                    If objectName = "Quick Scan Process" Then
                        Return "Escaneo Rápido Proceso"
                    End If
                    If objectName = "Complete Scan Process" Then
                        Return "Escanéo Completo Proceso"
                    End If
                    ' This is the earlier of two "Password Protect Settings" entries in this
                    ' block, so this text is the one returned.
                    If objectName = "Password Protect Settings" Then
                        Return "Contraseña Para Configuraciones"
                    End If
                    If objectName = "Automatic Updates" Then
                        Return "Actualizaciones Automáticas"
                    End If
                    If objectName = "Directory" Then
                        Return "Directorio"
                    End If
                    If objectName = "Display Threat Notifications" Then
                        Return "Mostrar Todas Las Notificaciones De Amenazas"
                    End If
                    If objectName = "Notification Window Transparency" Then
                        Return "Transparencia Para La Ventana De Notificación"
                    End If
                    ' Same four values in the same order as the English list. The Transparent
                    ' combo-box block changes "Por Ciento" back to "Percent" in whichever entry is
                    ' chosen.
                    If objectName = "100 Percent|80 Percent|50 Percent|30 Percent" Then
                        Return "100 Por Ciento|80 Por Ciento|50 Por Ciento|30 Por Ciento"
                    End If
                    If objectName = "Duration To Display Notifications" Then
                        Return "Duración Para La Ventana De Notificación"
                    End If
                    If objectName = "Seconds" Then
                        Return "Segundos"
                    End If
                    If objectName = "Your computer is not protected, subscription expired!" Then
                        Return "Su computadora no estará protegida, su subscripción expiró!"
                    End If
                    If objectName = "Realtime Prevention" Then
                        Return "Prevención En Tiempo Real"
                    End If
                    If objectName = "Password Protect Settings" Then
                        Return "Contraseña Para Proteger La Configuración"
                    End If
                    ' Seconds list in the English order. The Seconds block turns a chosen "60
                    ' Segundos" back into "60 Seconds".
                    If objectName = "60 Seconds|45 Seconds|30 Seconds|15 Seconds|10 Seconds" Then
                        Return "60 Segundos|45 Segundos|30 Segundos|15 Segundos|10 Segundos"
                    End If
                    If objectName = "Percent" Then
                        Return "Por Ciento"
                    End If
                    If objectName = "Never" Then
                        Return "Nunca"
                    End If
                    If objectName = "100 Percent" Then
                        Return "100 Por Ciento"
                    End If
                    If objectName = "10 Percent" Then
                        Return "10 Por Ciento"
                    End If
                    If objectName = "Check For Updates" Then
                        Return "Actualizar El Programa"
                    End If
                    If objectName = "Type" Then
                        Return "Tipo"
                    End If
                    If objectName = "Threat" Then
                        Return "Amenaza"
                    End If
                    If objectName = "Description" Then
                        Return "Descripción"
                    End If
                    If objectName = "File" Then
                        Return "Archivo"
                    End If
                    If objectName = "Rating" Then
                        Return "Indice"
                    End If
                    If objectName = "Action Taken" Then
                        Return "Acción Adoptada"
                    End If
                    If objectName = "Location" Then
                        Return "Localización"
                    End If
                    If objectName = "Clear All Quarantined Items" Then
                        Return "Borrar Toda La Cuarentena"
                    End If
                    If objectName = "Clear Item" Then
                        Return "Borrar Archivo"
                    End If
                    If objectName = "Restore All Quarantined Items" Then
                        Return "Restaurar Toda La Cuarentena"
                    End If
                    If objectName = "Restore Item" Then
                        Return "Restaurar Archivo"
                    End If
                    If objectName = "Yes" Then
                        Return "Sí"
                    End If
                    If objectName = "No" Then
                        Return "No"
                    End If
                    If objectName = "Preparing To Scan..." Then
                        Return "Preparando Para Escanear"
                    End If
                    If objectName = "Scanning Memory" Then
                        Return "Escaneando Memoria"
                    End If
                    If objectName = "Quarantine" Then
                        Return "Cuarentena"
                    End If
                    If objectName = "Remove" Then
                        Return "Remover"
                    End If
                    If objectName = "Threat prevented and quarantined, no further action necessary" Then
                        Return "Amenaza detenida y puesta en cuarentena, no es necesario hacer nada más"
                    End If
                    If objectName = "Threat prevented and deleted, no further action necessary" Then
                        Return "Amenaza prevenida y eliminada, ninguna otra medida necesaria"
                    End If
                    If objectName = "MelleDor Security utilizes the cloud to quickly detect new threats, protecting you without the need for definition updates" Then
                        Return "MelleDor Security utiliza la nube para detectar rápidamente las nuevas amenazas, protegiendo su computadora, sin necesidad de actualizar definiciones"
                    End If
                    If objectName = "MelleDor Security prevents zero-day threats with advanced prevention techniques" Then
                        Return "MelleDor Security previene amenazas de día cero, con avanzadas técnicas de prevención"
                    End If
                    If objectName = "Scanning Paused" Then
                        Return "Escaneo Detenido"
                    End If
                    ' Gives the same text as "Complete Scan", so once translated the two English
                    ' keys cannot be told apart.
                    If objectName = "Scan Complete" Then
                        Return "Escanéo Completo"
                    End If
                    If objectName = "Scan Canceled" Then
                        Return "Escanéo Cancelado"
                    End If
                    If objectName = "No updates available" Then
                        Return "No existen actualizaciones disponibles"
                    End If
                    If objectName = "Status" Then
                        Return "Estatus"
                    End If
                    If objectName = "Action" Then
                        Return "Acción"
                    End If
                    ' "Daily" and the following "Diario" both give "Diario", so a value that is
                    ' already Spanish stays Spanish.
                    If objectName = "Daily" Then
                        Return "Diario"
                    End If
                    If objectName = "Diario" Then
                        Return "Diario"
                    End If
                    If objectName = "Monday" Then
                        Return "Lunes"
                    End If
                    If objectName = "Tuesday" Then
                        Return "Martes"
                    End If
                    If objectName = "Wednesday" Then
                        Return "Miercoles"
                    End If
                    If objectName = "Thursday" Then
                        Return "Jueves"
                    End If
                    If objectName = "Friday" Then
                        Return "Viernes"
                    End If
                    If objectName = "Saturday" Then
                        Return "Sabado"
                    End If
                    If objectName = "Sunday" Then
                        Return "Domingo"
                    End If
                    If objectName = "Weekly" Then
                        Return "Semanal"
                    End If
                    If objectName = "Monthly" Then
                        Return "Mensual"
                    End If

                End If

                ' Spanish images come from the resources ending in "SP" or "s", except a few hover
                ' and history images that use the English resource. "DragDrop1" uses
                ' DragDrop1s for every state.
                If objectType = "System.Drawing.Bitmap" Then
                    If objectName = "DragDrop1" Then Return My.Resources.DragDrop1s
                    ' Pressed images in Spanish. Each name appears once in this state, so the
                    ' HistoryButton and WhitelistButton tests at the end are reached like the
                    ' others. This state covers the same fifteen names as the English Down state.
                    If objStatus = "Down" Then

                        If objectName = "MainStatusButton" Then
                            Return My.Resources.statusONSP
                        End If
                        If objectName = "MainScanButton" Then
                            Return My.Resources.scanONSP
                        End If
                        If objectName = "MainSettingsButton" Then
                            Return My.Resources.settingsONSP
                        End If
                        If objectName = "MainAdvancedButton" Then
                            Return My.Resources.historyONSP
                        End If
                        If objectName = "MainUpdateButton" Then
                            Return My.Resources.updateOnSP
                        End If
                        If objectName = "MainSupportButton" Then
                            Return My.Resources.HelpOnSP
                        End If
                        If objectName = "DetectedButton" Then
                            Return My.Resources.DETECTEDON1SP
                        End If
                        If objectName = "QuarButton" Then
                            Return My.Resources.QUARANTINEDON1SP
                        End If
                        If objectName = "scanning" Then
                            Return My.Resources.scanningDWNSP
                        End If
                        If objectName = "protection" Then
                            Return My.Resources.protectionDWNSP
                        End If
                        If objectName = "update" Then
                            Return My.Resources.updateDWNSP
                        End If
                        If objectName = "notification" Then
                            Return My.Resources.notificationDWNSP
                        End If
                        If objectName = "blanksettingscol" Then
                            Return My.Resources.blanksettingscolDownSP
                        End If
                        If objectName = "HistoryButton" Then
                            Return My.Resources.historysON
                        End If

                        If objectName = "WhitelistButton" Then
                            Return My.Resources.rulesetONs
                        End If
                    End If
                    ' Unlike English, DetectedButton and QuarButton show the same ON1SP images on
                    ' hover as when pressed. There are no entries here for HistoryButton,
                    ' WhitelistButton or blanksettingscol, so those requests reach the closing
                    ' Return and get their name back as a String.
                    If objStatus = "Over" Then
                        If objectName = "MainStatusButton" Then
                            Return My.Resources.statusMouOvrSP
                        End If
                        If objectName = "MainScanButton" Then
                            Return My.Resources.scanMouOvrSP
                        End If
                        If objectName = "MainSettingsButton" Then
                            Return My.Resources.settingsMouOvrSP
                        End If
                        If objectName = "MainAdvancedButton" Then
                            Return My.Resources.historyMouOvrSP
                        End If
                        If objectName = "MainUpdateButton" Then
                            Return My.Resources.updateMouOvrSP
                        End If
                        If objectName = "MainSupportButton" Then
                            Return My.Resources.HelpMouOvrSP
                        End If
                        If objectName = "DetectedButton" Then
                            Return My.Resources.DETECTEDON1SP
                        End If
                        If objectName = "QuarButton" Then
                            Return My.Resources.QUARANTINEDON1SP
                        End If
                        If objectName = "scanning" Then
                            Return My.Resources.scanningMouOvr
                        End If
                        If objectName = "protection" Then
                            Return My.Resources.protectionMouOvr
                        End If

                        ' "update" shares updateMouOvrSP with MainUpdateButton, as in English,
                        ' where both names share one hover image.
                        If objectName = "update" Then
                            Return My.Resources.updateMouOvrSP
                        End If
                        If objectName = "notification" Then
                            Return My.Resources.notificationMouOvr
                        End If
                    End If
                    ' Resting images in Spanish, covering the same fifteen names as the Spanish
                    ' Down state.
                    If objStatus = "Normal" Then
                        If objectName = "MainStatusButton" Then
                            Return My.Resources.statusOFFSP
                        End If
                        If objectName = "MainScanButton" Then
                            Return My.Resources.scanOFFSP
                        End If
                        If objectName = "MainSettingsButton" Then
                            Return My.Resources.settingsOffSP
                        End If
                        If objectName = "MainAdvancedButton" Then
                            Return My.Resources.historyoFFSP
                        End If
                        ' The update and support buttons use resources named Normal here, where
                        ' the English branch uses updateOff and HelpOff.
                        If objectName = "MainUpdateButton" Then
                            Return My.Resources.updateNormalSP
                        End If
                        If objectName = "MainSupportButton" Then
                            Return My.Resources.HelpNormalSP
                        End If

                        If objectName = "DetectedButton" Then
                            Return My.Resources.DETECTEDSP
                        End If
                        If objectName = "QuarButton" Then
                            Return My.Resources.QUARANTINEDSP
                        End If
                        If objectName = "scanning" Then
                            Return My.Resources.scanningUPSP
                        End If
                        If objectName = "protection" Then
                            Return My.Resources.protectionUPSP
                        End If
                        If objectName = "update" Then
                            Return My.Resources.updateUPSP
                        End If
                        If objectName = "notification" Then
                            Return My.Resources.notificationUPSP
                        End If
                        If objectName = "blanksettingscol" Then
                            Return My.Resources.blankSettingsColUpSP
                        End If
                        If objectName = "WhitelistButton" Then
                            Return My.Resources.rulesetOFFs
                        End If
                        If objectName = "HistoryButton" Then
                            Return My.Resources.historysOFF
                        End If
                    End If
                End If
                ' Fallback for every unmatched Spanish request, reached after all category blocks.
                ' An untranslated string shows in English. An unknown combo-box name or status
                ' gives the combo name back, as in the Password case. An unmatched image request
                ' returns the name as a String instead of an image. Unknown objectType values land
                ' here too.
                Return objectName

#End Region
        End Select
    End Function

#End Region


End Class
