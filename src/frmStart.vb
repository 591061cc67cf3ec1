' Synchronises a handheld scanner with the PC over a RAPI connection. On load, and again on each
' cmdNeu click, Anfang works out the PC folders from the program folder or from the command line,
' then opens a connection through DeviceHandling. It copies the device's version files into the
' setup folder, and Programmupdate compares them with version_update.txt and pushes newer
' programs. Anfang then pulls results, images and signatures to the PC, optionally deletes them on
' the device, and exports the lists through ListenExport. SScannerUpdatePfad and the BVersionsInfo
' flags are shared state: Anfang must set them before Programmupdate and its *_Ermitteln helpers
' read them.
Imports OpenNETCF.Desktop
Imports OpenNETCF.Desktop.Communication

Public Class frmStart
    ''' <summary>
    ''' Form-owned RAPI object, used only for the ActiveSync events and the guest-only setting; the
    ''' transfers themselves run on the separate RAPI that DeviceHandling creates for each run.
    ''' </summary>
    Private rap As New RAPI
    Private Scanner_SBK_VErsion As String
    Private Scanner_Kamera_VErsion As String
    ''' <summary>
    ''' PC folder, ending in a backslash, that receives the device's version files and holds the
    ''' update programs and version_update.txt. For example, a program in C:\App gives
    ''' C:\App\Scanner_Setup\; with command-line arguments it is derived from the results folder
    ''' instead.
    ''' </summary>
    Private SScannerUpdatePfad As String = ""
    ''' <summary>
    ''' True only when the matching version file was copied from the device in this run. When it is
    ''' False, Programmupdate does not compare versions: it copies the program unconditionally, so
    ''' an older Version.txt left in the setup folder is ignored.
    ''' </summary>
    Private BVersionsInfo_SBK_Vorh As Boolean = False
    Private BVersionsInfo_Blue_Vorh As Boolean = False
    Private BVersionsInfo_Kamera_Vorh As Boolean = False

    ''' <summary>
    ''' Wired to rap.ActiveSync.Active in frmStart_Load; it only ticks the display box, and the
    ''' synchronisation run does not read it.
    ''' </summary>
    Public Sub ActiveSync_Active()
        chActiveSync.CheckState = CheckState.Checked
    End Sub

    ''' <summary>
    ''' Counterpart to ActiveSync_Active, wired to rap.ActiveSync.Disconnect; it only clears the
    ''' display box.
    ''' </summary>
    Public Sub ActiveSync_Disconnect()
        chActiveSync.CheckState = CheckState.Unchecked
    End Sub

    ''' <summary>
    ''' Runs one whole synchronisation. It resolves the folders, connects, reads the device's
    ''' versions and runs the program update. Only if the update succeeds does it pull results,
    ''' images and signatures, delete them on request, push the lists and disconnect. Errors along
    ''' the way set bFehler, which only decides whether the form closes at the end or stays open
    ''' with an error message.
    ''' </summary>
    Public Function Anfang() As Boolean
        Dim sPfadListenExport As String = ""
        Dim sPfadErnergebnisExport As String = ""
        Dim iFileAnzahl As Integer = 0
        Dim bAbbruch As Boolean = False
        Dim iMeldungScannerLeeren As Object = MsgBoxResult.No
        Dim iArgCount As Integer = 0
        Dim bFehler As Boolean = False
        Dim bLoeschen As Boolean
        Dim aCmdLineArgs() As String
        Dim UpdatePfad As String = ""
        Dim spath As String = ""
        Dim sLetzterOrdner As String = ""
        Dim _PfadFuerKamera As String = ""
        Dim bProgrammUpdateAusgefuehrt As Boolean = False
        Dim bKameraUpdateAusgefuehrt As Boolean = False
        Dim bBlueUpdateAusgefuehrt As Boolean = False
        ' Everything is reset at the start because cmdNeu_Click calls Anfang again on the same
        ' form, and flags or paths from the previous run must not carry over.
        SScannerUpdatePfad = ""
        BVersionsInfo_SBK_Vorh = False
        BVersionsInfo_Kamera_Vorh = False
        Scanner_SBK_VErsion = ""
        Scanner_Kamera_VErsion = ""
        bLokal = False
        bFehler = False
        BAbbrechen = False

        Try
            ' Both buttons are disabled for the run and enabled again at the Freigeben label.
            cmdNeu.Enabled = False
            cmdSchliessen.Enabled = True
            aCmdLineArgs = Environment.GetCommandLineArgs
            ' Element 0 of the argument array is the program itself, so UBound 0 means no user
            ' arguments, and UBound 3 means three arguments at indexes 1 to 3.
            iArgCount = UBound(aCmdLineArgs)

            'Pfad bestimmen in dem danoe Exe_File steht
            Try
                ' Directory of the running assembly; the three working folders are built below it
                ' when no arguments are given.
                spath = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
            Catch
                MsgBox("Pfad der Anwendung konnte nicht gefunden werden.")
                Application.DoEvents()
                Return False
            End Try
            'Seite 'file:\' abschneiden, wenn vorhanden
            If Microsoft.VisualBasic.Left(spath, 6) = "file:\" Then spath = Microsoft.VisualBasic.Right(spath, Len(spath) - 6)

            ' All three folder paths end in a backslash, because later code appends file names
            ' directly, for example SScannerUpdatePfad & "Version.txt".
            sPfadErnergebnisExport = spath & "\Scanner_Ergebnisse\"
            sPfadListenExport = spath & "\Scanner_Listen\"
            SScannerUpdatePfad = spath & "\Scanner_Setup\"
            If iArgCount = 0 Then
                'Existieren fuer die Scanneroperationen Verzeichnisse?
                Try
                    ' Each folder is created in its own Try, so a failure only shows a message and
                    ' neither stops the other folders nor the run.
                    If Not IO.Directory.Exists(sPfadErnergebnisExport) Then
                        'Unterverzeichnis existiert nicht, Verzeichnis anlegen
                        IO.Directory.CreateDirectory(sPfadErnergebnisExport)
                    End If
                Catch
                    MsgBox("Der Ordner " & sPfadErnergebnisExport & " konnte nicht angelegt werden.")
                    Application.DoEvents()
                End Try
                Try
                    If Not IO.Directory.Exists(sPfadListenExport) Then
                        'Unterverzeichnis existiert nicht, Verzeichnis anlegen
                        IO.Directory.CreateDirectory(sPfadListenExport)
                    End If
                Catch
                    MsgBox("Der Ordner " & sPfadListenExport & " konnte nicht angelegt werden.")
                    Application.DoEvents()
                End Try
                Try
                    If Not IO.Directory.Exists(SScannerUpdatePfad) Then
                        'Unterverzeichnis existiert nicht, Verzeichnis anlegen
                        IO.Directory.CreateDirectory(SScannerUpdatePfad)
                    End If
                Catch
                    MsgBox("Der Ordner " & SScannerUpdatePfad & " konnte nicht angelegt werden.")
                    Application.DoEvents()
                End Try
                If BAbbrechen = True Then
                    GoTo Freigeben    'CMDNeu enabled
                End If

            ElseIf iArgCount <> 4 Then 'einen Pfad angegeben
                If aCmdLineArgs(1) <> "" Then
                    sPfadErnergebnisExport = aCmdLineArgs(1)
                    spath = sPfadErnergebnisExport
                    'Letzen Ordner abschneiden, wg. Updatekopie
                    spath = Microsoft.VisualBasic.Left(spath, Len(spath) - 1)
                    Dim aOrdner As Object = Split(spath, "\")
                    sLetzterOrdner = aOrdner(UBound(aOrdner))
                    spath = Microsoft.VisualBasic.Left(spath, Len(spath) - Len(sLetzterOrdner))
                    SScannerUpdatePfad = spath & "Scanner_Setup\"
                    If aCmdLineArgs(2) <> "" Then
                        sPfadListenExport = aCmdLineArgs(2)
                    Else
                        bAbbruch = True
                    End If
                    ' Only the exact lower-case text "true" selects import-only mode: KeineListen
                    ' is set, the lists are not pushed, and the "no files" messages are shown.
                    If aCmdLineArgs(3) = "true" Then
                        KeineListen = True
                        lbTitel.Text = "Import"
                    Else
                        KeineListen = False
                        lbTitel.Text = "Import und Export"
                    End If

                Else
                    bAbbruch = True
                    bFehler = True
                End If

            Else
                bAbbruch = True
                bFehler = True
            End If
        Catch
            MsgBox("Starten der Anwendung ist fehlgeschlagen.")
            Application.DoEvents()
            Return False

        End Try

        ' A wrong call shows a message and requests the application exit; the method still falls
        ' through to Freigeben.
        If bAbbruch Then
            MsgBox("Die Parameter zum Aufruf dieses Programms sind nicht korrekt.")
            Application.DoEvents()
            Application.Exit()

        Else

            ' A new DeviceHandling on every run, so each run builds and later disposes its own
            ' connection.
            Dim device As New DeviceHandling
            Try
                'Verbindung zum Scanner aufbauen
                Dim bConnected As Boolean
                bConnected = device.openConnection()

                If bConnected Then
                    ' While the device is connected, the user can neither start a new run nor
                    ' close the program mid-transfer.
                    cmdSchliessen.Enabled = False
                    cmdNeu.Enabled = False
                    chVerbindung.CheckState = CheckState.Checked
                    Application.DoEvents()
                    chActiveSync.CheckState = CheckState.Checked
                    Application.DoEvents()

                    ' FileHandling keeps no state; every call gets the connection from
                    ' device.getConnection, which returns the same RAPI object each time.
                    Dim filesServer As New FileHandling
                    'Programmversion des SBK-Programms holen
                    '*****************************************
                    Dim fList As OpenNETCF.Desktop.Communication.FileList
                    ' Each of the three version checks follows the same steps: list the single
                    ' file on the device, copy it into the setup folder, and set the matching
                    ' flag. The copy overwrites the local file, so Programmupdate reads this run's
                    ' device version.
                    fList = filesServer.searchFilesOnDeviceVersionSBK(device.getConnection())
                    iFileAnzahl = 0
                    If Not IsNothing(fList) Then
                        If fList.Count > 0 Then
                            iFileAnzahl = fList.Count

                            'Version W_SBK vom Scanner kopieren
                            'SLashes vor Pfad loeschen
                            Try
                                If Microsoft.VisualBasic.Left(SScannerUpdatePfad, 6) = "file:\" Then SScannerUpdatePfad = Microsoft.VisualBasic.Right(SScannerUpdatePfad, Len(SScannerUpdatePfad) - 6)

                                ' copieFileVersionen copies only the list entry whose name matches
                                ' exactly, and returns True when that file then exists in the
                                ' setup folder.
                                If Not filesServer.copieFileVersionen(device.getConnection(), fList, SScannerUpdatePfad, "Version.txt") Then
                                    MsgBox("Die Version des Programms W_SBK auf dem Scanner konnte nicht ermittelt werden. Das Programm auf dem Scanner wird aktualisiert.")
                                    Application.DoEvents()
                                    bFehler = True
                                    BVersionsInfo_SBK_Vorh = False
                                Else
                                    BVersionsInfo_SBK_Vorh = True
                                    Application.DoEvents()

                                End If
                            Catch
                                bFehler = True
                                MsgBox("Die Version des Programms W_SBK auf dem Scanner konnte nicht ermittelt werden. Das Programm auf dem Scanner wird aktualisiert." & Space(28))
                                Application.DoEvents()
                                BVersionsInfo_SBK_Vorh = False

                            End Try
                        Else
                            MsgBox("Die Version des Programms W_SBK auf dem Scanner konnte nicht ermittelt werden. Das Programm auf dem Scanner wird aktualisiert." & Space(28))
                            Application.DoEvents()
                            BVersionsInfo_SBK_Vorh = False
                            bFehler = True

                        End If
                    Else
                        MsgBox("Die Version des Programms W_SBK auf dem Scanner konnte nicht ermittelt werden. Das Programm auf dem Scanner wird aktualisiert." & Space(28))
                        Application.DoEvents()
                        BVersionsInfo_SBK_Vorh = False
                        bFehler = True
                    End If

                    'Programmversion des Gerätetreibers Kamera holen
                    '************************************************
                    fList = filesServer.searchFilesOnDeviceVersionKamera(device.getConnection())
                    iFileAnzahl = 0
                    If Not IsNothing(fList) Then
                        If fList.Count > 0 Then
                            iFileAnzahl = fList.Count
                            'Version Kamera vom Scanner kopieren
                            Try
                                If Not filesServer.copieFileVersionen(device.getConnection(), fList, SScannerUpdatePfad, "Version_Kamera.txt") Then
                                    MsgBox("Die Version der Kamera auf dem Scanner konnte nicht ermittelt werden. Das Programm auf dem Scanner wird aktualisiert.")
                                    Application.DoEvents()
                                    BVersionsInfo_Kamera_Vorh = False
                                Else
                                    Application.DoEvents()
                                    BVersionsInfo_Kamera_Vorh = True

                                End If
                            Catch
                                MsgBox("Die Version der Kamera auf dem Scanner konnte nicht ermittelt werden. Das Programm auf dem Scanner wird aktualisiert." & Space(28))
                                Application.DoEvents()
                                BVersionsInfo_Kamera_Vorh = False
                                bFehler = True
                            End Try
                        Else
                            MsgBox("Die Version der Kamera auf dem Scanner konnte nicht ermittelt werden. Das Programm auf dem Scanner wird aktualisiert." & Space(28))
                            Application.DoEvents()
                            BVersionsInfo_Kamera_Vorh = False
                            bFehler = True
                        End If
                    Else
                        MsgBox("Die Version der Kamera auf dem Scanner konnte nicht ermittelt werden. Das Programm auf dem Scanner wird aktualisiert." & Space(28))
                        Application.DoEvents()
                        BVersionsInfo_Kamera_Vorh = False
                    End If

                    'Programmversion des Programms TELTEZA-Blue holen
                    '************************************************
                    fList = filesServer.searchFilesOnDeviceVersionBlue(device.getConnection())
                    iFileAnzahl = 0
                    If Not IsNothing(fList) Then
                        If fList.Count > 0 Then
                            iFileAnzahl = fList.Count
                            'Version TELTEZA_Blue vom Scanner kopieren
                            'Slashes vor Pfad loeschen
                            Try
                                If Microsoft.VisualBasic.Left(SScannerUpdatePfad, 6) = "file:\" Then SScannerUpdatePfad = Microsoft.VisualBasic.Right(SScannerUpdatePfad, Len(SScannerUpdatePfad) - 6)

                                If Not filesServer.copieFileVersionen(device.getConnection(), fList, SScannerUpdatePfad, "Blue.txt") Then
                                    MsgBox("Die Version des Programms TELTEZA_Blue auf dem Scanner konnte nicht ermittelt werden.")
                                    Application.DoEvents()
                                    bFehler = True
                                    BVersionsInfo_Blue_Vorh = False
                                Else
                                    BVersionsInfo_Blue_Vorh = True
                                    Application.DoEvents()
                                End If
                            Catch
                                bFehler = True
                                MsgBox("Die Version des Programms TELTEZA_Blue auf dem Scanner konnte nicht ermittelt werden." & Space(28))
                                Application.DoEvents()
                                BVersionsInfo_Blue_Vorh = False
                            End Try
                        Else
                            MsgBox("Die Version des Programms TELTEZA_Blue auf dem Scanner konnte nicht ermittelt werdent." & Space(28))
                            Application.DoEvents()
                            BVersionsInfo_Blue_Vorh = False
                            bFehler = True
                        End If
                    Else
                        BVersionsInfo_Blue_Vorh = False

                    End If


                    'Nach vorne verlagert, um beim Programmupdate direkt mit dem nächsten Update beginnen zu können. 26.05.2015
                    'Programmupdate durchfuehren
                    If Programmupdate(SScannerUpdatePfad, device.getConnection(), bProgrammUpdateAusgefuehrt, bKameraUpdateAusgefuehrt, _
                                      UpdatePfad, _PfadFuerKamera, bBlueUpdateAusgefuehrt) Then

                        'Nachrichten, Ergebnisdatei, Bilder und Unterschriften auf den Computer transferieren
                        '***************************************************************************
                        ''------------------------ Ergebnisse auf den Computer kopieren
                        fList = filesServer.searchFilesOnDeviceErgebnisse(device.getConnection())
                        ' Reached only when Programmupdate returned True. UpdatePfad and
                        ' _PfadFuerKamera came back from it by reference and are passed on to
                        ' ListenExport further down.
                        iFileAnzahl = 0   'moeliche Referenz

                        If Not IsNothing(fList) Then
                            If fList.Count > 0 Then
                                ' The question is asked only when result files exist. Its answer
                                ' governs deleting results, the Kontrolle folder, images and
                                ' signatures; with no result files, bLoeschen stays False and
                                ' nothing is deleted in this run.
                                iMeldungScannerLeeren = MsgBox("Daten auf dem Gerät löschen", MsgBoxStyle.YesNo)
                                Application.DoEvents()

                                If iMeldungScannerLeeren = MsgBoxResult.Yes Then
                                    bLoeschen = True
                                Else
                                    bLoeschen = False
                                End If
                                iFileAnzahl = fList.Count  'moegliche Referenz

                                'Ergebnisse "txt" kopieren
                                Try
                                    ' Results on the device are deleted only after
                                    ' copieFileErgebnisse reports that every file exists in the PC
                                    ' results folder.
                                    If Not filesServer.copieFileErgebnisse(device.getConnection(), fList, sPfadErnergebnisExport) Then
                                        MsgBox("Die Ergebnisdatei konnte nicht auf den PC kopiert werden.")
                                        Application.DoEvents()
                                        bFehler = True
                                    Else
                                        chErgebnisse.CheckState = CheckState.Checked
                                        ' The label shows how many files the device listed, not
                                        ' how many were newly written.
                                        lbErgbenis.Text = CStr(iFileAnzahl)
                                        Application.DoEvents()
                                        If iMeldungScannerLeeren = MsgBoxResult.Yes Then
                                            bLoeschen = True
                                            filesServer.deleteFileFromDevice(device.getConnection(), fList, "SBK_ERG\Ergebnisse\")
                                            chLoeschen.CheckState = CheckState.Checked
                                            Application.DoEvents()
                                        Else
                                            bLoeschen = False
                                        End If
                                    End If
                                    'Scanner leeren  Kontrolldirektory
                                    If bLoeschen Then
                                        ' The Kontrolle folder is only emptied, never copied; only
                                        ' its .txt files are listed and deleted.
                                        fList = filesServer.searchFilesOnDeviceKontrolle(device.getConnection())
                                        If Not IsNothing(fList) Then
                                            Try
                                                filesServer.deleteFileFromDevice(device.getConnection(), fList, "SBK_ERG\Ergebnisse\Kontrolle\")
                                            Catch
                                                MsgBox("Die Daten auf dem Gerärt im Ordner SBK_ERG\Ergebnisse\Kontrolle\ konnten nicht gelöscht werden.")
                                                Application.DoEvents()
                                            End Try
                                        End If
                                    End If
                                Catch
                                    MsgBox("Die Ergebnisdateien konnten nicht vom Gerät auf den PC kopiert werden.")
                                    Application.DoEvents()
                                    bFehler = True
                                End Try
                            Else
                                ' The "no files" message appears only in import-only mode, because
                                ' in full mode the list export follows anyway.
                                If KeineListen Then
                                    MsgBox("Es wurden keine Dateien im Gerät gefunden.")
                                    Application.DoEvents()
                                End If
                            End If
                        Else
                            If KeineListen Then
                                MsgBox("Es wurden keine Dateien im Gerät gefunden.")
                                Application.DoEvents()
                            End If
                        End If


                        '------------------------------ Bilder auf den Computer kopieren
                        iFileAnzahl = 0
                        ' Images follow the same pattern as the results, into the same PC folder.
                        ' A False copy result only shows a message; only an exception sets
                        ' bFehler.
                        fList = filesServer.searchFilesOnDeviceBilder(device.getConnection())
                        If Not IsNothing(fList) Then
                            If fList.Count > 0 Then
                                iFileAnzahl = fList.Count  'eigentliche Referenz für Anzahl der Ergebnisdateien
                                'Bilder "jpg" kopieren
                                Try
                                    If Not filesServer.copieFileBilder(device.getConnection(), fList, sPfadErnergebnisExport) Then
                                        MsgBox("Die Bilder konnten nicht auf den PC kopiert werden.")
                                        Application.DoEvents()
                                    Else
                                        chBilder.CheckState = CheckState.Checked
                                        lbBilder.Text = CStr(iFileAnzahl)
                                        Application.DoEvents()

                                        ' Each folder is deleted with the same device prefix that
                                        ' its enumeration used, so the names in fList resolve to
                                        ' the right files.
                                        If bLoeschen = True Then
                                            filesServer.deleteFileFromDevice(device.getConnection(), fList, "SBK_ERG\Bilder\")
                                            chLoeschBilder.CheckState = CheckState.Checked
                                            Application.DoEvents()
                                        End If
                                    End If
                                Catch
                                    MsgBox("Die Bilder konnten nicht vom Gerät auf den PC kopiert werden.")
                                    Application.DoEvents()
                                    bFehler = True
                                End Try
                            Else
                                ' No images on the device shows 0 rather than leaving the label
                                ' empty.
                                lbBilder.Text = "0"
                                Application.DoEvents()
                            End If
                        Else
                            lbBilder.Text = "0"
                            Application.DoEvents()
                        End If

                        '------------------------------ Unterschriftsbilder auf den Computer kopieren
                        iFileAnzahl = 0
                        ' Signatures follow the image pattern: copy, count, then delete only when
                        ' deletion was confirmed for the results.
                        fList = filesServer.searchFilesOnDeviceUnterschriften(device.getConnection())
                        If Not IsNothing(fList) Then
                            If fList.Count > 0 Then
                                iFileAnzahl = fList.Count    'eigentliche Referenz für die Ergebnisdateien
                                'Unterschriften "jpg" kopieren
                                Try
                                    If Not filesServer.copieFileUnterschriften(device.getConnection(), fList, sPfadErnergebnisExport) Then
                                        MsgBox("Die Unterschriften konnten nicht auf den PC kopiert werden.")
                                        Application.DoEvents()
                                    Else
                                        chUnterschriften.CheckState = CheckState.Checked
                                        lbUnterschriften.Text = CStr(iFileAnzahl)
                                        Application.DoEvents()

                                        If bLoeschen = True Then
                                            filesServer.deleteFileFromDevice(device.getConnection(), fList, "SBK_ERG\Unterschriften\")
                                            chLoeschUnterschriften.CheckState = CheckState.Checked
                                            Application.DoEvents()
                                        End If
                                    End If
                                Catch
                                    MsgBox("Die Unterschriften konnten nicht vom Gerät auf den PC kopiert werden.")
                                    Application.DoEvents()
                                    bFehler = True
                                End Try
                            Else
                                lbUnterschriften.Text = "0"
                                Application.DoEvents()
                            End If
                        Else
                            lbUnterschriften.Text = "0"
                            Application.DoEvents()
                        End If

                        'Listenexport
                        '************************************************************
                        If Not KeineListen Then
                            ' Lists are pushed last, after all data has been pulled, and only in
                            ' full mode; a False result marks the run as having errors.
                            If Not ListenExport(sPfadListenExport, UpdatePfad, _PfadFuerKamera, device.getConnection()) Then
                                bFehler = True
                            End If
                        End If

                        'Verbindung zum Scanner trennen
                        '*******************************
                        device.closeConnection()
                        ' The connection is closed before the final message, so the device is free
                        ' while the message is shown.
                        chTrennen.CheckState = CheckState.Checked
                        Application.DoEvents()

                        'Meldung ausgeben, wenn keine fehler aufgetreten sind
                        '*******************************************************
                        If Not bFehler Then
                            ' Only an error-free run closes the form. With errors the form stays
                            ' open, so the ticked boxes show how far the run got and cmdNeu can
                            ' repeat it.
                            MsgBox("Synchronisation komplett")
                            Application.DoEvents()
                            Me.Close()
                        Else
                            MsgBox("Synchronisation mit Fehlern abgeschlossen")
                            Application.DoEvents()
                        End If

                    Else ' Kein oder kein zureichendes Programmupdate
                        ' When the program update fails, no data is transferred and the connection
                        ' is closed at once.
                        MsgBox("Das Programmupdate konnte nicht " & _
                               "durchgeführt werden. Eine Snchronisation ist nicht möglich. " & _
                               " Schließen Sie das Programm W_SBK auf dem Scanner vollständig und wiederholen Sie den Vorgang.", vbCritical)
                        Application.DoEvents()
                        device.closeConnection()
                    End If   'Programmupdate-Ende

                Else
                    ' The connection could not be opened: openConnection found no device, Connect
                    ' did not succeed, or it failed with an exception.
                    MsgBox("Die Verbindung zum Gerät konnte nicht aufgebaut werden. " & _
                    "Konrollieren Sie die Verbindung des Programms 'Active Sync'")
                    Application.DoEvents()
                End If

            Catch
                ' An exception not handled in the steps above lands here with its message; every
                ' later step is skipped, and only the connection is closed.
                MsgBox(Err.Description)
                Application.DoEvents()
                Err.Clear()
                device.closeConnection()
            End Try

            If bLokal Then
                If lbErgbenis.Text <> "0" Then
                End If
            End If

        End If
Freigeben:
        ' Common exit of the normal and BAbbrechen paths; the Return False exits further up skip
        ' it.
        cmdNeu.Enabled = True
        cmdSchliessen.Enabled = True

    End Function


    ''' <summary>
    ''' Compares the device's W_SBK version with the newest one and returns False when an update is
    ''' needed. Example: Version.txt "12 \Programme\SBK\CameraNet.exe" gives 12, and
    ''' version_update.txt "W_SBK&lt;Tab&gt;14" gives 14; 14 &gt; 12, so it returns False. A missing
    ''' Version.txt or version_update.txt also leads to False through iScnNr = 0.
    ''' </summary>
    Public Function VersionsvergleichW_SBK(ByVal sLokalPfad As String) As Boolean
        Dim sVersionPruefung As String = sLokalPfad & "Version.txt"
        Dim sNeusteVersion As String = sLokalPfad & "version_update.txt"
        Dim NeusteVersiontxt As System.IO.StreamReader
        Dim Versiontxt As System.IO.StreamReader
        Dim sVersionPruefungTemp As String
        Dim sNeusteVersionTemp As String
        Dim iScnNr As Integer = 0
        Dim iScnPassendeNummer As Integer = 0
        Dim Zeilenteile(1) As Object
        Dim b_VErsion As Boolean = True

        If System.IO.File.Exists(sVersionPruefung) Then
            Versiontxt = New System.IO.StreamReader(sVersionPruefung)
            ' Every line overwrites iScnNr, so only the last line of Version.txt counts. Val reads
            ' leading digits, so a non-numeric field gives 0, which means an update is needed.
            Do While 1 = 1
                sVersionPruefungTemp = Versiontxt.ReadLine
                If IsNothing(sVersionPruefungTemp) Then Exit Do
                Zeilenteile = Split(sVersionPruefungTemp, " ")

                iScnNr = CInt(Val(Zeilenteile(0)))
            Loop
            Versiontxt.Close()
        Else
            iScnNr = 0
        End If

        If System.IO.File.Exists(sNeusteVersion) Then
            NeusteVersiontxt = New System.IO.StreamReader(sNeusteVersion)
            Do While 1 = 1
                sNeusteVersionTemp = NeusteVersiontxt.ReadLine
                If IsNothing(sNeusteVersionTemp) Then Exit Do

                ' version_update.txt is tab-separated; the search stops at the first row whose
                ' first field is exactly "W_SBK".
                Zeilenteile = Split(sNeusteVersionTemp, vbTab)
                If Zeilenteile(0) = "W_SBK" Then
                    iScnPassendeNummer = CInt(Val(Zeilenteile(1)))
                    Exit Do
                End If
            Loop
            NeusteVersiontxt.Close()
        Else
            iScnNr = 0
        End If

        'Update erforderlich
        If iScnNr = 0 Then
            b_VErsion = False
        ElseIf iScnPassendeNummer > iScnNr Then
            b_VErsion = False
        End If

        Return b_VErsion

    End Function

    Public Sub UhrzeitSetzen(ByVal _cDatum As String, ByVal _cZeit As String)

        Dim nVerschiebungStunden = -TimeZoneInfo.Local.GetUtcOffset(Date.Now).Hours
        Dim dDatumAuswahl As Date
        Dim oReg As New CERegistry

        'Datum setzen aus angegebener Zeit
        dDatumAuswahl = Convert.ToDateTime(_cDatum)
        'Uhrzeit setzen aus angegebener Zeit
        dDatumAuswahl = dDatumAuswahl.AddHours(Convert.ToDouble(_cZeit.Substring(0, 2)) + nVerschiebungStunden)
        dDatumAuswahl = dDatumAuswahl.AddMinutes(Convert.ToDouble(_cZeit.Substring(3, 2)))
        dDatumAuswahl = dDatumAuswahl.AddSeconds(Convert.ToDouble(_cZeit.Substring(6, 2)))

    End Sub


    ''' <summary>
    ''' Copies every file in the list folder to the device through RaPi, Anfang's open connection,
    ''' overwriting. W_SBK.exe and CameraNet.exe go to SBK_ERG\Programm\, all others to SBK_ERG\.
    ''' Returns True only when WM_fallegeb.txt was among them, so an empty folder returns False with
    ''' the station-data message, and a missing one with the missing-lists message. An exception
    ''' copying any other file is not caught here and reaches the caller.
    ''' </summary>
    Public Function ListenExport(ByVal sQuellpfad As String, _
                         ByVal ProgOrdnerScanner As String, _
                         ByVal SPfadKamera As String, _
                         ByVal RaPi As Communication.RAPI) As Boolean
        '---------------------------------------------------------------------
        'Listenexport auf das Geraet
        '---------------------------------------------------------------------
        'Uebergabewerte:   sQuellpfad     --> Pfad der Listenordners auf dem PC
        '---------------------------------------------------------------------
        'Rueckgabewerte:   True / False   --> Transfer erfolgreich ?
        '*************************************************************************
        Dim sServerFiles() As String
        Dim Pfadteile As Object
        Dim spath As String
        Dim Dateiname As String
        Dim ListenErzeugung As Boolean


        spath = ""
        ListenErzeugung = False

        ' Strips the same 6-character "file:\" prefix that Anfang strips from its own paths.
        If Microsoft.VisualBasic.Left(sQuellpfad, 6) = "file:\" Then sQuellpfad = Microsoft.VisualBasic.Right(sQuellpfad, Len(sQuellpfad) - 6)

        ' If the folder is missing, sServerFiles stays Nothing and the missing-lists branch below
        ' runs. GetFiles lists only top-level files, so subfolders are never exported.
        If System.IO.Directory.Exists(sQuellpfad) Then sServerFiles = System.IO.Directory.GetFiles(sQuellpfad)

        If Not IsNothing(sServerFiles) Then
            ' --die Files auswaehlen
            For Each spath In sServerFiles
                ' The last backslash-separated part of the full path is the bare file name, which
                ' picks the target folder. A "/" counts as a "\", as Mono gives paths.
                Pfadteile = Split(Replace(spath, "/", "\"), "\")
                Dateiname = Pfadteile(UBound(Pfadteile))

                ' Program files go to the Programm folder. Copy errors for these two are shown and
                ' the loop continues with the next file.
                If Dateiname = "W_SBK.exe" Then
                    Try
                        RaPi.CopyFileToDevice(spath, "SBK_ERG\Programm\" & Dateiname, True)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                        Application.DoEvents()
                    End Try

                ElseIf Dateiname = "CameraNet.exe" Then
                    Try
                        RaPi.CopyFileToDevice(spath, "SBK_ERG\Programm\" & Dateiname, True)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                        Application.DoEvents()
                    End Try
                Else
                    RaPi.CopyFileToDevice(spath, "SBK_ERG\" & Dateiname, True)
                End If

                ' Any file named exactly WM_fallegeb.txt counts as station data; the check runs
                ' after the copy attempt for that file.
                If Dateiname = "WM_fallegeb.txt" Then ListenErzeugung = True
            Next

            ' The lists box is ticked after the loop whether or not the station data file was
            ' found.
            chListen.CheckState = CheckState.Checked
            Application.DoEvents()

            If Not ListenErzeugung Then
                MsgBox("Achtung! Die Stationsdaten fehlen. Kontrollieren Sie bitte im Formular 'Import- und Export der Daten' die Einstellung " & Chr(39) & "Scanner" & Chr(39) & ". " & "Wählen Sie hier den Eintrag " & Chr(39) & "M3" & Chr(39) & " aus. " & _
                               " Erstellen Sie die Listen neu und wiederholen den Synchronisationsvorgang.")

                Application.DoEvents()
                Return False
            End If
            Return True
        Else

            MsgBox("Die Scannerlisten befinden sich nicht im angegebenen Verzeichnis", MsgBoxStyle.OkOnly)
            Application.DoEvents()
            Return False
        End If


    End Function

    ''' <summary>
    ''' Picks the device program folder from the camera path. One leading backslash is stripped,
    ''' then a start of "Programme" selects the German folder name and anything else the English
    ''' one. Example: "\Programme\SBK\CameraNet.exe" gives "\Programme\SBK\".
    ''' </summary>
    Private Function ProgrammordnerErmitteln(ByVal sPfadFuerKamera As String) As String
        Dim spath As String
        Try
            If Microsoft.VisualBasic.Left(sPfadFuerKamera, 1) = "\" Then sPfadFuerKamera = Microsoft.VisualBasic.Right(sPfadFuerKamera, Len(sPfadFuerKamera) - 1)

            If Microsoft.VisualBasic.Left(sPfadFuerKamera, 9) = "Programme" Then
                spath = "\Programme\SBK\"
            Else
                spath = "\Program Files\SBK\"
            End If
        Catch
            spath = "\Program Files\SBK\"
        End Try
        Return spath
    End Function

    ''' <summary>
    ''' Decides and performs the program updates from the version files Anfang copied into
    ''' sUpdatePfad. The ByRef flags report what was copied. It returns True in every case except
    ''' when the user cancels the W_SBK retry prompt. Versions are compared as integers with CInt,
    ''' so non-numeric version text throws, and that exception reaches the Catch in Anfang.
    ''' </summary>
    Public Function Programmupdate(ByVal sUpdatePfad As String, _
                                   ByVal cRapi As Communication.RAPI, _
                                   ByRef SBKUpAusfuehren As Boolean, _
                                   ByRef KameraUpdateAusfuehren As Boolean, _
                                   ByRef ProgrammOrdner As String, _
                                   ByRef SPfadKamera As String, _
                                   ByRef BlueUpdateAusfuehren As Boolean) As Boolean
        Dim filesServer As New FileHandling
        Dim iMeldungProgUpBeenden As MsgBoxResult

        Dim sVErsion_SBK As String = ""
        Dim sVErsion_Kamera As String = ""
        Dim sVErsion_Blue As String = ""
        Dim sNeueVertsionSBK As String = ""
        Dim sNeueVertsionBlue As String = ""
        Dim sneueVersionKamera As String = ""


        ' ByRef outputs are reset first. ProgrammOrdner stays empty here, and SPfadKamera is
        ' filled from Version.txt by VersionSBK_Ermitteln.
        ProgrammOrdner = ""
        SPfadKamera = ""

        'Die Programme des Scanners werden hier auf der Festplatte im Ordner \SBK_ERG\SBK abgestellt, um dort mit Version_update.txt verglichen zu werden
        'und um dort über einen Stapel auf Sollpfade kopiert zu werden.
        '---------------------------------------------------------------------

        'Updatekopieansatz
        'Kommunnikationsfile 'Scan_Komm_Manu.txt'
        'Update .exeW_SBK.exe , TELTEZA_Blue.exe und CameraNet.exe
        'Eintragen der Versionsnummer 'Scan_Komm_Manu.txt' in Datei 'version_update.txt'
        'Eintragen der Versionsnummer 'W_SBK.exe' in Datei 'version_update.txt'
        'Eintragen der Versionsnummer 'TELTEZA_Blue.exe' in Datei 'version_update.txt'
        '-------------------------------------------------------------------------

        VersionSBK_Ermitteln(sVErsion_SBK, SPfadKamera)
        ' All four readers read files under SScannerUpdatePfad, which Anfang has just filled from
        ' the device, so this order depends on Anfang having run first.
        NeueVersionen_Ermitteln(sNeueVertsionSBK, sneueVersionKamera, sNeueVertsionBlue)
        VersionKamera_Ermitteln(sVErsion_Kamera)
        VersionBlue_Ermitteln(sVErsion_Blue)

        Try
            ' Creating the update folder can fail, for example when it already exists; the
            ' exception is ignored and the run continues.
            cRapi.CreateDeviceDirectory("SBK_ERG\Updates")
        Catch ex As Exception
        Finally

        End Try

        Try
            ' Scan_Komm.exe is pushed whenever it is present, without any version check; copy
            ' errors are swallowed without a message.
            If System.IO.File.Exists(sUpdatePfad & "\Scan_Komm.exe") Then
                cRapi.CopyFileToDevice(sUpdatePfad & "Scan_Komm.exe", "\SBK_ERG\UPdates\Scan_Komm.exe", True)
            End If
        Catch ex As Exception
            ' statistisch für das Protocoll. Bel-User wird keine Meldung ausgegeben
        Finally
        End Try

        'Programmudates vorbereiten
        '-------------------------------------------------------------------
        '----------------------------------------------------------
        'Update W_SBK
        '------------
        If sNeueVertsionSBK = "" Then
            SBKUpAusfuehren = False
        ElseIf System.IO.File.Exists(sUpdatePfad & "W_SBK.exe") Then
            ' W_SBK decision. No new version gives no update. A missing W_SBK.exe only ticks
            ' chUpdate. A known device version is compared, for example 5 < 7 means copy. An
            ' unknown device version means one unconditional copy.
            If BVersionsInfo_SBK_Vorh And Not sVErsion_SBK = "" Then
                If CInt(sVErsion_SBK) < CInt(sNeueVertsionSBK) Then
                    chVersionspruefung.CheckState = CheckState.Checked
                    ' The copy is repeated until it succeeds or the user cancels. The optional
                    ' DLLs are copied only when they exist in the setup folder.
                    Do
                        Try
                            cRapi.CopyFileToDevice(sUpdatePfad & "W_SBK.exe", "\SBK_ERG\SBK\W_SBK.exe", True)
                            If System.IO.File.Exists(sUpdatePfad & "SharpEx.dll") Then
                                cRapi.CopyFileToDevice(sUpdatePfad & "SharpEx.dll", "\SBK_ERG\SBK\SharpEx.dll", True)
                            End If
                            If System.IO.File.Exists(sUpdatePfad & "SharpExCS.dll") Then
                                cRapi.CopyFileToDevice(sUpdatePfad & "SharpExCS.dll", "\SBK_ERG\SBK\SharpExCS.dll", True)
                            End If

                            SBKUpAusfuehren = True
                            chUpdate.CheckState = CheckState.Checked
                            Exit Do
                        Catch ex7 As Exception
                            ' Retry repeats the whole copy block. Cancel makes the method return
                            ' False, and Anfang then skips every data transfer.
                            iMeldungProgUpBeenden = MsgBox("Bitte schließen Sie das Programm W_SBK" & _
                                                           " auf dem Scanner vollständig und" & _
                                                           " klcicken anschließend auf 'Wiederholen'", MsgBoxStyle.Critical + MsgBoxStyle.RetryCancel)
                            Application.DoEvents()
                            If iMeldungProgUpBeenden = MsgBoxResult.Retry Then
                                Continue Do
                            Else
                                Return False   '20.12.2012
                            End If

                        End Try
                    Loop
                Else
                    ' The device version is already current, so the check box is ticked without
                    ' copying.
                    chVersionspruefung.CheckState = CheckState.Checked
                End If
            Else
                ' With no device version file, W_SBK.exe is copied once without retry, and a
                ' failure is only shown.
                If Not BVersionsInfo_SBK_Vorh Then
                    Try
                        cRapi.CopyFileToDevice(sUpdatePfad & "W_SBK.exe", "\SBK_ERG\SBK\W_SBK.exe", True)
                        SBKUpAusfuehren = True
                    Catch ex7 As Exception
                        MsgBox(ex7.Message)
                        Application.DoEvents()
                    End Try

                End If
            End If

        Else
            ' W_SBK.exe is missing from the setup folder; chUpdate is still ticked although
            ' nothing was copied.
            chUpdate.CheckState = CheckState.Checked
            SBKUpAusfuehren = False
        End If
        '---------------------------------------------------------------------------
        'Update KameraNet
        '----------------
        If Not sneueVersionKamera = "" Then
            ' A camera update needs the device path from the second field of Version.txt, and
            ' CameraNet.exe is copied straight to that path. Without the SBK version file, the
            ' camera is never updated.
            If Not SPfadKamera = "" Then
                If System.IO.File.Exists(sUpdatePfad & "CameraNet.exe") Then
                    'Update nur wenn Versionsinfo gefunden wurde
                    If BVersionsInfo_Kamera_Vorh And Not sVErsion_Kamera = "" Then
                        'Versionsinfo scanner muss kleiner sein als die Pc_versionsinfo
                        If (CInt(sVErsion_Kamera) < CInt(sneueVersionKamera)) Then
                            Try
                                ' Copied only when the device's camera version is lower as an
                                ' integer, for example 3 < 4. A failure asks the user to close the
                                ' camera program on the device.
                                cRapi.CopyFileToDevice(sUpdatePfad & "CameraNet.exe", SPfadKamera, True)
                                KameraUpdateAusfuehren = True
                                chUpdateKamera.CheckState = CheckState.Checked
                            Catch ex7 As Exception
                                MsgBox("Bitte schließen Sie das Programm CamerNet.exe mit 'exit' auf dem Scanner und wiederholen Sie den Vorgang.")
                                Application.DoEvents()
                            End Try
                        End If
                    Else
                        ' With no camera version file, the program is copied unconditionally,
                        ' once.
                        If Not BVersionsInfo_Kamera_Vorh Then
                            Try
                                cRapi.CopyFileToDevice(sUpdatePfad & "CameraNet.exe", SPfadKamera, True)
                                KameraUpdateAusfuehren = True
                                chUpdateKamera.CheckState = CheckState.Checked
                            Catch ex7 As Exception
                                MsgBox(ex7.Message)
                                Application.DoEvents()
                            End Try
                        End If
                    End If
                Else
                    ' A missing CameraNet.exe is reported, and chUpdate is ticked as for W_SBK.
                    MsgBox("Die Datei CameraNet.exe wurde nicht im Ordner: " & sUpdatePfad & " gefunden. " & _
                           "das Update für die Kamerasoftware konnte nicht durchgeführt werden.", MsgBoxStyle.OkOnly)
                    Application.DoEvents()
                    chUpdate.CheckState = CheckState.Checked
                    KameraUpdateAusfuehren = False
                End If
            End If
        End If

        '--------------------------------------------------------------------
        ' Update TELTEZA_Blue
        ' ---------------
        If Not sNeueVertsionBlue = "" Then
            ' The Blue update also requires SPfadKamera, although it copies to the fixed path
            ' \SBK_ERG\SBK\.
            If Not SPfadKamera = "" Then
                If System.IO.File.Exists(sUpdatePfad & "TELTEZA_Blue.exe") Then
                    'Update nur wenn Versionsinfo gefunden wurde
                    If BVersionsInfo_Blue_Vorh And Not sVErsion_Blue = "" Then
                        'Versionsinfo scanner muss kleiner sein als die Pc_versionsinfo

                        If CInt(sVErsion_Blue) < CInt(sNeueVertsionBlue) Then
                            Try
                                'ab Version V3.1.2.3 wird die TELTEZA_Blue.exe installiert
                                cRapi.CopyFileToDevice(sUpdatePfad & "TELTEZA_Blue.exe", "\SBK_ERG\SBK\TELTEZA_Blue.exe", True)
                                ' hinzugefügt 17.02.2015 *************************************
                                If System.IO.File.Exists(sUpdatePfad & "InTheHand.Net.Personal.dll") Then
                                    cRapi.CopyFileToDevice(sUpdatePfad & "InTheHand.Net.Personal.dll", "\SBK_ERG\SBK\InTheHand.Net.Personal.dll", True)
                                End If
                                '**************************************************************
                                BlueUpdateAusfuehren = True
                                chBlueKamera.CheckState = CheckState.Checked
                            Catch ex7 As Exception
                                MsgBox("Bitte schließen Sie das Programm TELTEZA_Blue.exe mit 'exit' auf dem Scanner und wiederholen Sie den Vorgang.")
                                Application.DoEvents()
                            End Try
                        End If
                        ' hinzugefügt 17.02.2015 *************************************

                        If System.IO.File.Exists(sUpdatePfad & "InTheHand.Net.Personal.dll") Then
                            ' The Bluetooth DLL is pushed on every run where the device's Blue
                            ' version is known, whether or not the program itself was newer.
                            cRapi.CopyFileToDevice(sUpdatePfad & "InTheHand.Net.Personal.dll", "\SBK_ERG\SBK\InTheHand.Net.Personal.dll", True)
                        End If
                        '**************************************************************
                    Else
                        ' With no Blue version file, the program and DLL are copied
                        ' unconditionally, each only when present in the setup folder.
                        If Not BVersionsInfo_Blue_Vorh Then
                            Try
                                ' hinzugefügt 17.02.2015 *************************************
                                If System.IO.File.Exists(sUpdatePfad & "TELTEZA_Blue.exe") Then
                                    cRapi.CopyFileToDevice(sUpdatePfad & "TELTEZA_Blue.exe", "\SBK_ERG\SBK\TELTEZA_Blue.exe", True)
                                End If
                                '****************************************************************************
                                If System.IO.File.Exists(sUpdatePfad & "InTheHand.Net.Personal.dll") Then
                                    cRapi.CopyFileToDevice(sUpdatePfad & "InTheHand.Net.Personal.dll", "\SBK_ERG\SBK\InTheHand.Net.Personal.dll", True)
                                End If
                                '***************************************************************
                                BlueUpdateAusfuehren = True
                                chBlueKamera.CheckState = CheckState.Checked
                            Catch ex7 As Exception
                                MsgBox(ex7.Message)
                                Application.DoEvents()
                            End Try
                        End If
                    End If
                Else
                    ' TELTEZA_Blue.exe is missing in the setup folder, so no Blue update takes
                    ' place.
                    chUpdate.CheckState = CheckState.Checked
                    BlueUpdateAusfuehren = False
                End If
            End If
        End If

        ' Failed camera or Blue copies do not change the result; only a cancelled W_SBK update
        ' stops the data transfer.
        Return True

    End Function

    ''' <summary>
    ''' Reads version_update.txt by row: row 0 holds W_SBK, row 1 the camera, row 2 TELTEZA_Blue,
    ''' each "name&lt;Tab&gt;number", and the second field is kept. Any row without a tab makes
    ''' index 1 fail, and the Catch then clears all three values. A missing file leaves all three
    ''' unchanged.
    ''' </summary>
    Private Sub NeueVersionen_Ermitteln(ByRef sVErsion_SBK As String, _
                                        ByRef sVErsion_Kamera As String, _
                                        ByRef SVErsion_Blue As String)
        Dim Versiontxt As System.IO.StreamReader
        Dim sVersionTemp As String
        Dim iZeile As Integer = 0
        Dim Zeilenteile As Object
        Try
            If System.IO.File.Exists(SScannerUpdatePfad & "version_update.txt") Then
                'DIe zweite Zeile in der Datei enthält die Programmversion W_SBK_Kamera für den Scannertreiber  
                Versiontxt = New System.IO.StreamReader(SScannerUpdatePfad & "version_update.txt", System.Text.Encoding.Default)
                ' The end-of-file check comes after the row handling, so rows 1 and 2 guard
                ' against Nothing themselves, while row 0 is split without that guard.
                Do While 1 = 1
                    sVersionTemp = Versiontxt.ReadLine
                    If iZeile = 0 Then
                        sVErsion_SBK = sVersionTemp
                        Zeilenteile = Split(sVErsion_SBK, vbTab)
                        sVErsion_SBK = Zeilenteile(1)
                    ElseIf iZeile = 1 Then
                        sVErsion_Kamera = sVersionTemp
                        If Not IsNothing(sVErsion_Kamera) Then
                            Zeilenteile = Split(sVErsion_Kamera, vbTab)
                            sVErsion_Kamera = Zeilenteile(1)
                        End If
                    ElseIf iZeile = 2 Then
                        SVErsion_Blue = sVersionTemp
                        If Not IsNothing(SVErsion_Blue) Then
                            Zeilenteile = Split(SVErsion_Blue, vbTab)
                            SVErsion_Blue = Zeilenteile(1)
                        End If
                    End If
                    If IsNothing(sVersionTemp) Then Exit Do
                    iZeile = iZeile + 1
                Loop
                Versiontxt.Close()
            End If
        Catch
            If Not IsNothing(Versiontxt) Then Versiontxt.Close()
            sVErsion_SBK = ""
            sVErsion_Kamera = ""
            SVErsion_Blue = ""
        End Try
    End Sub

    ''' <summary>
    ''' Each line of Version.txt is "version path", split at spaces; the last line wins. A path
    ''' containing a space is cut at that space. A line without a space makes index 1 fail, and the
    ''' Catch clears both values.
    ''' </summary>
    Private Sub VersionSBK_Ermitteln(ByRef sVErsion As String, _
                                     ByRef sPfadFuerKamera As String)
        Dim Versiontxt As System.IO.StreamReader
        Dim sVersionTemp As String
        Dim Zeilenteile As Object

        Try   '20.12.2012
            If System.IO.File.Exists(SScannerUpdatePfad & "Version.txt") Then
                Versiontxt = New System.IO.StreamReader(SScannerUpdatePfad & "Version.txt", System.Text.Encoding.Default)
                Do While 1 = 1
                    sVersionTemp = Versiontxt.ReadLine
                    If IsNothing(sVersionTemp) Then Exit Do
                    Zeilenteile = Split(sVersionTemp, " ")
                    sVErsion = Zeilenteile(0)
                    sPfadFuerKamera = Zeilenteile(1)
                Loop
                Versiontxt.Close()
            End If

        Catch
            If Not IsNothing(Versiontxt) Then Versiontxt.Close()
            sVErsion = ""
            sPfadFuerKamera = ""
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the last non-empty read line of Version_Kamera.txt verbatim, without trimming;
    ''' Programmupdate later parses it with CInt. A missing file leaves the value empty, which
    ''' counts as an unknown version.
    ''' </summary>
    Private Sub VersionKamera_Ermitteln(ByRef sVErsion_Kamera As String)
        Dim Versiontxt As System.IO.StreamReader
        Dim sVersionTemp As String

        Try
            If System.IO.File.Exists(SScannerUpdatePfad & "Version_Kamera.txt") Then
                Versiontxt = New System.IO.StreamReader(SScannerUpdatePfad & "Version_Kamera.txt", System.Text.Encoding.Default)
                Do While 1 = 1
                    sVersionTemp = Versiontxt.ReadLine
                    If IsNothing(sVersionTemp) Then Exit Do
                    sVErsion_Kamera = sVersionTemp
                Loop
                Versiontxt.Close()
            End If

        Catch
            sVErsion_Kamera = ""
        End Try
    End Sub

    ''' <summary>
    ''' Same as the camera reader, for Blue.txt.
    ''' </summary>
    Private Sub VersionBlue_Ermitteln(ByRef sVersion_Blue As String)
        Dim Versiontxt As System.IO.StreamReader
        Dim sVersionTemp As String

        Try
            If System.IO.File.Exists(SScannerUpdatePfad & "Blue.txt") Then
                Versiontxt = New System.IO.StreamReader(SScannerUpdatePfad & "Blue.txt", System.Text.Encoding.Default)
                Do While 1 = 1
                    sVersionTemp = Versiontxt.ReadLine
                    If IsNothing(sVersionTemp) Then Exit Do
                    sVersion_Blue = sVersionTemp
                Loop
                Versiontxt.Close()
            End If

        Catch
            sVersion_Blue = ""
        End Try
    End Sub

    ''' <summary>
    ''' Hands the guest-only setting on to the form's own ActiveSync object.
    ''' </summary>
    Private Sub GastLEsen(ByVal bGast As Boolean)
        rap.ActiveSync.ConnectAsGuestOnly = bGast
    End Sub

    ''' <summary>
    ''' Shows the form before Anfang runs, so its check boxes are visible while the whole
    ''' synchronisation runs inside Load.
    ''' </summary>
    Private Sub frmStart_Load(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) _
                              Handles MyBase.Load
        AddHandler rap.ActiveSync.Active, New ActiveHandler(AddressOf ActiveSync_Active)
        AddHandler rap.ActiveSync.Disconnect, New DisconnectHandler(AddressOf ActiveSync_Disconnect)
        Me.Show()
        GastLEsen(False)
        If Anfang() Then
            cmdNeu.Enabled = True
            cmdSchliessen.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Clears the progress boxes and count labels that Anfang ticks, then runs the whole
    ''' synchronisation again.
    ''' </summary>
    Private Sub cmdNeu_Click(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) _
                             Handles cmdNeu.Click
        chTrennen.CheckState = CheckState.Unchecked
        chErgebnisse.CheckState = CheckState.Unchecked
        chBilder.CheckState = CheckState.Unchecked
        chUnterschriften.CheckState = CheckState.Unchecked
        chListen.CheckState = CheckState.Unchecked
        chLoeschBilder.CheckState = CheckState.Unchecked
        chLoeschen.CheckState = CheckState.Unchecked
        chLoeschUnterschriften.CheckState = CheckState.Unchecked
        chVerbindung.CheckState = CheckState.Unchecked
        chVersionspruefung.CheckState = CheckState.Unchecked
        chUpdate.CheckState = CheckState.Unchecked
        chActiveSync.CheckState = CheckState.Unchecked

        lbBilder.Text = ""
        lbUnterschriften.Text = ""
        lbErgbenis.Text = ""
        Anfang()
    End Sub

    Private Sub chUnterschriften_CheckedChanged(ByVal sender As System.Object, _
                                              ByVal e As System.EventArgs) _
                                              Handles chUnterschriften.CheckedChanged

    End Sub

    Private Sub chUpdate_CheckedChanged(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) _
                                        Handles chUpdate.CheckedChanged

    End Sub

    Private Sub chVerbindung_CheckedChanged(ByVal sender As System.Object, _
                                              ByVal e As System.EventArgs) _
                                              Handles chVerbindung.CheckedChanged

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            System.Diagnostics.Process.Start("mailto:info@firma.example?subject=Dies ist ein Test?Attachment=C:\test.txt")

        Catch
            MessageBox.Show(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Clas stellt den Check fest ob Connected
    ''' </summary>
    ''' <remarks></remarks>

    Public Class DeviceHandling
        ''' <summary>
        ''' Connection of this instance: created in openConnection, handed out by getConnection, and
        ''' disconnected and disposed in closeConnection.
        ''' </summary>
        Private r As RAPI
        ''' <summary>
        ''' On a fresh instance r is Nothing, so a new RAPI is created. With no device present it
        ''' returns False without connecting. Guest-only mode is set before Connect, and the result
        ''' is the Connected state afterwards. An exception is shown and gives False.
        ''' </summary>
        Public Function openConnection() As Boolean
            Dim bConnected As Boolean = False
            'Prüfe ob schon connected , sonst bauen wir eine verbindung auf

            r = getConnection()

            If IsNothing(r) Then
                'Verbindung zum Scanner aufbauen
                Try
                    r = New RAPI
                    If r.DevicePresent Then
                        r.ActiveSync.ConnectAsGuestOnly = True
                        r.Connect()
                        bConnected = r.Connected
                    Else
                        Return False
                    End If
                Catch ex As Exception
                    MsgBox(Err.Description)
                    Application.DoEvents()
                End Try
                Return bConnected
            Else
                bConnected = r.Connected
            End If
        End Function

        ''' <summary>
        ''' Returns the same object on every call, so every FileHandling call of one run shares one
        ''' connection.
        ''' </summary>
        Public Function getConnection() As RAPI
            Return r
        End Function

        ''' <summary>
        ''' Disconnect comes before Dispose. An error in either, for example when no connection was
        ''' ever created, is only shown.
        ''' </summary>
        Public Sub closeConnection()
            Try
                r.Disconnect()
                r.Dispose()

            Catch ex As Exception
                MsgBox(Err.Description)
                Application.DoEvents()
            End Try
        End Sub
    End Class

    Private Sub cmdSchliessen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSchliessen.Click
        'Schliessen
        Application.Exit()
    End Sub


    ''' <summary>
    ''' Helper Class for FileProcessing
    ''' </summary>
    ''' <remarks></remarks>

    Public Class FileHandling
        ''' <summary>
        ''' Device paths are relative to the device root; the wildcard picks only .txt files in that
        ''' one folder.
        ''' </summary>
        Public Function searchFilesOnDeviceKontrolle(ByVal r As RAPI) As OpenNETCF.Desktop.Communication.FileList

            Return r.EnumFiles("SBK_ERG\Ergebnisse\Kontrolle\*.txt")
        End Function
        Public Function searchFilesOnDeviceErgebnisse(ByVal r As RAPI) As OpenNETCF.Desktop.Communication.FileList

            Return r.EnumFiles("SBK_ERG\Ergebnisse\*.txt")
        End Function
        Public Function searchFilesOnDeviceBilder(ByVal r As RAPI) As OpenNETCF.Desktop.Communication.FileList
            Return r.EnumFiles("SBK_ERG\Bilder\*.jpg")
        End Function
        ''' <summary>
        ''' The pattern is an exact file name, so the list holds that one file or nothing.
        ''' </summary>
        Public Function searchFilesOnDeviceVersionSBK(ByVal r As RAPI) As OpenNETCF.Desktop.Communication.FileList
            Return r.EnumFiles("SBK_ERG\Version.txt")
        End Function
        Public Function searchFilesOnDeviceVersionBlue(ByVal r As RAPI) As OpenNETCF.Desktop.Communication.FileList
            Return r.EnumFiles("SBK_ERG\Blue.txt")
        End Function
        Public Function searchFilesOnDeviceVersionKamera(ByVal r As RAPI) As OpenNETCF.Desktop.Communication.FileList
            Return r.EnumFiles("SBK_ERG\Version_Kamera.txt")
        End Function
        Public Function searchFilesOnDeviceUnterschriften(ByVal r As RAPI) As OpenNETCF.Desktop.Communication.FileList
            Return r.EnumFiles("SBK_ERG\Unterschriften\*.jpg")
        End Function

        ''' <summary>
        ''' CopyFileFromDevice takes the PC path first and the device path second and overwrites.
        ''' Each copy is checked with File.Exists, and any missing file makes the result False, but
        ''' the loop continues. An empty list returns True.
        ''' </summary>
        Public Function copieFileErgebnisse(ByVal r As RAPI, ByVal fList As OpenNETCF.Desktop.Communication.FileList, ByVal SErgebnisPfad As String) As Boolean
            Dim bRetVal As Boolean = True
            Dim iFileCount As Integer
            Dim sClientFile As String
            Dim sServerFile As String
            For iFileCount = 0 To fList.Count - 1 Step 1
                sClientFile = "SBK_ERG\Ergebnisse\" & fList.Item(iFileCount).FileName
                sServerFile = SErgebnisPfad & fList.Item(iFileCount).FileName
                If Microsoft.VisualBasic.Left(sServerFile, 6) = "file:\" Then sServerFile = Microsoft.VisualBasic.Right(sServerFile, Len(sServerFile) - 6)
                r.CopyFileFromDevice(sServerFile, sClientFile, True)
                Application.DoEvents()
                If Microsoft.VisualBasic.Left(SErgebnisPfad, 6) = "file:\" Then SErgebnisPfad = Microsoft.VisualBasic.Right(SErgebnisPfad, Len(SErgebnisPfad) - 6)
                If Not IO.File.Exists(SErgebnisPfad & fList.Item(iFileCount).FileName) Then
                    bRetVal = False
                End If

            Next
            Return bRetVal
        End Function

        ''' <summary>
        ''' Like copieFileErgebnisse, but from the device folder SBK_ERG\ and without stripping a
        ''' "file:\" prefix.
        ''' </summary>
        Public Function copieFileVersionW_SBK(ByVal r As RAPI, ByVal fList As OpenNETCF.Desktop.Communication.FileList, ByVal SErgebnisPfad As String) As Boolean
            Dim bRetVal As Boolean = True
            Dim iFileCount As Integer
            Dim sClientFile As String
            Dim sServerFile As String

            For iFileCount = 0 To fList.Count - 1 Step 1
                sClientFile = "SBK_ERG\" & fList.Item(iFileCount).FileName
                sServerFile = SErgebnisPfad & fList.Item(iFileCount).FileName
                r.CopyFileFromDevice(sServerFile, sClientFile, True)
                Application.DoEvents()
                If Not IO.File.Exists(SErgebnisPfad & fList.Item(iFileCount).FileName) Then
                    bRetVal = False
                End If

            Next
            Return bRetVal
        End Function

        Public Function copieFileVersionKamera(ByVal r As RAPI, ByVal fList As OpenNETCF.Desktop.Communication.FileList, ByVal SErgebnisPfad As String) As Boolean
            Dim bRetVal As Boolean = True
            Dim iFileCount As Integer
            Dim sClientFile As String
            Dim sServerFile As String

            For iFileCount = 0 To fList.Count - 1 Step 1
                sClientFile = "SBK_ERG\" & fList.Item(iFileCount).FileName
                sServerFile = SErgebnisPfad & fList.Item(iFileCount).FileName
                r.CopyFileFromDevice(sServerFile, sClientFile, True)
                Application.DoEvents()
                If Not IO.File.Exists(SErgebnisPfad & fList.Item(iFileCount).FileName) Then
                    bRetVal = False
                End If

            Next
            Return bRetVal
        End Function

        Public Function copieFileBilder(ByVal r As RAPI, ByVal fList As OpenNETCF.Desktop.Communication.FileList, ByVal SErgebnisPfad As String) As Boolean
            Dim bRetVal As Boolean = True
            Dim iFileCount As Integer
            Dim sClientFile As String
            Dim sServerFile As String
            For iFileCount = 0 To fList.Count - 1 Step 1
                sClientFile = "SBK_ERG\Bilder\" & fList.Item(iFileCount).FileName
                If Microsoft.VisualBasic.Left(SErgebnisPfad, 6) = "file:\" Then SErgebnisPfad = Microsoft.VisualBasic.Right(SErgebnisPfad, Len(SErgebnisPfad) - 6)
                sServerFile = SErgebnisPfad & fList.Item(iFileCount).FileName
                r.CopyFileFromDevice(sServerFile, sClientFile, True)
                Application.DoEvents()
                If Not IO.File.Exists(SErgebnisPfad & fList.Item(iFileCount).FileName) Then
                    bRetVal = False
                End If

            Next
            Return bRetVal
        End Function

        ''' <summary>
        ''' Copies only the entry whose name equals SWelcheVErsion. The result starts False and
        ''' becomes True when that file exists locally afterwards, so a list without the name
        ''' returns False.
        ''' </summary>
        Public Function copieFileVersionen(ByVal r As RAPI, ByVal fList As OpenNETCF.Desktop.Communication.FileList, _
                                           ByVal SErgebnisPfad As String, ByVal SWelcheVErsion As String) As Boolean
            Dim bRetVal As Boolean = False
            Dim iFileCount As Integer
            Dim sClientFile As String
            Dim sServerFile As String

            For iFileCount = 0 To fList.Count - 1 Step 1
                If fList.Item(iFileCount).FileName = SWelcheVErsion Then
                    sClientFile = "SBK_ERG\" & fList.Item(iFileCount).FileName
                    sServerFile = SErgebnisPfad & fList.Item(iFileCount).FileName
                    r.CopyFileFromDevice(sServerFile, sClientFile, True)
                    Application.DoEvents()
                    If IO.File.Exists(SErgebnisPfad & fList.Item(iFileCount).FileName) Then
                        bRetVal = True
                    End If
                End If
            Next
            Return bRetVal
        End Function

        ''' <summary>
        ''' Returns True after a successful copy of W_SBK.exe; otherwise it shows the error and
        ''' returns False.
        ''' </summary>
        Public Function CopieProgrammW_SBK(ByVal r As RAPI, ByVal sLokalPfad As String) As Boolean
            Try
                r.CopyFileToDevice(sLokalPfad & "W_SBK.exe", "\SBK_ERG\SBK\W_SBK.exe", True)
                Return True
            Catch ex As Exception
                CopieProgrammW_SBK = False
                MsgBox(Err.Description)
                Application.DoEvents()
            End Try
        End Function

        Public Function copieFileUnterschriften(ByVal r As RAPI, ByVal fList As OpenNETCF.Desktop.Communication.FileList, ByVal SErgebnisPfad As String) As Boolean
            Dim bRetVal As Boolean = True
            Dim iFileCount As Integer
            Dim sClientFile As String
            Dim sServerFile As String
            For iFileCount = 0 To fList.Count - 1 Step 1
                sClientFile = "SBK_ERG\Unterschriften\" & fList.Item(iFileCount).FileName
                If Microsoft.VisualBasic.Left(SErgebnisPfad, 6) = "file:\" Then SErgebnisPfad = Microsoft.VisualBasic.Right(SErgebnisPfad, Len(SErgebnisPfad) - 6)
                sServerFile = SErgebnisPfad & fList.Item(iFileCount).FileName
                r.CopyFileFromDevice(sServerFile, sClientFile, True)
                Application.DoEvents()
                If Not IO.File.Exists(SErgebnisPfad & fList.Item(iFileCount).FileName) Then
                    bRetVal = False
                End If

            Next
            Return bRetVal
        End Function

        ''' <summary>
        ''' Deletes each listed name under SVerzeichnis. The first failing delete ends the loop with
        ''' one message, and files deleted before it stay deleted.
        ''' </summary>
        Public Sub deleteFileFromDevice(ByVal r As RAPI, ByVal fList As OpenNETCF.Desktop.Communication.FileList, ByVal SVerzeichnis As String)

            Dim iFileCount As Integer
            Dim sServerFile As String
            Try
                For iFileCount = 0 To fList.Count - 1 Step 1
                    sServerFile = SVerzeichnis & fList.Item(iFileCount).FileName
                    r.DeleteDeviceFile(sServerFile)
                Next
            Catch
                MsgBox("Die Daten auf dem Gerät konnten nicht gelöscht werden.")
                Application.DoEvents()
            End Try
        End Sub
    End Class

End Class
