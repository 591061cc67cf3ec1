''' <summary>
''' The scanner exchange (frmStart.Anfang), opened through frmAuswahl's buttons as the program
''' opens it, on a device folder and PC folders that each test makes.
''' </summary>
Module ScannerTests
    ''' <summary>
    ''' Start is set only by Bedienung's timer while a form named frmStart is open, so this returns
    ''' the frmStart that the button's work showed, or Nothing if none appeared.
    ''' </summary>
    Private Function Lesen(ByVal b As Bedienung, Optional ByVal knopf As String = "cmdLesen") As Form
        b.ImHauptfenster(knopf)
        Return b.Start
    End Function

    ''' <summary>
    ''' Device paths use "\" as on the scanner: two results, one result in a Kontrolle subfolder,
    ''' one picture and one signature. The reading tests expect k.txt to be neither copied nor
    ''' counted, yet gone after a Yes.
    ''' </summary>
    Private ReadOnly Geraetedateien As String() = {"SBK_ERG\Ergebnisse\a.txt", "SBK_ERG\Ergebnisse\b.txt", "SBK_ERG\Ergebnisse\Kontrolle\k.txt", "SBK_ERG\Bilder\p1.jpg", "SBK_ERG\Unterschriften\u1.jpg"}

    Private Sub Ergebnisse_auf_Geraet()
        For Each datei As String In Geraetedateien
            AufGeraet(datei)
        Next
    End Sub

    ''' <summary>Versions on the device, and in version_update.txt the new ones with the three program files.</summary>
    Private Sub Versionen(ByVal alt As Integer(), ByVal neu As Integer())
        ' The first number is the program version and the rest is the device path that
        ' CameraNet.exe is sent to, which is why the camera program is later looked for under
        ' Programme\SBK.
        AufGeraet("SBK_ERG\Version.txt", alt(0) & " \Programme\SBK\CameraNet.exe")
        AufGeraet("SBK_ERG\Version_Kamera.txt", CStr(alt(1)))
        AufGeraet("SBK_ERG\Blue.txt", CStr(alt(2)))
        ' Each line holds a name and a version separated by a tab. With alt {12, 3, 2} and neu
        ' {15, 4, 3} all three programs are newer; equal arrays make none newer.
        Schreiben(Path.Combine(Setup, "version_update.txt"), "W_SBK" & vbTab & neu(0) & vbCrLf & "Kamera" & vbTab & neu(1) & vbCrLf & "Blue" & vbTab & neu(2) & vbCrLf)
        For Each programm As String In {"W_SBK.exe", "CameraNet.exe", "TELTEZA_Blue.exe"}
            Schreiben(Path.Combine(Setup, programm), programm)
        Next
        Directory.CreateDirectory(Path.Combine(Geraet, "Programme", "SBK"))
    End Sub

    Public Sub Test_Lesen_holt_Ergebnisse_Bilder_Unterschriften_und_loescht_auf_Ja()
        Ergebnisse_auf_Geraet()
        ' Answers Yes only to the deletion question and OK to every other box, so the run goes on
        ' and then clears the device.
        Dim b As New Bedienung With {.Antwort = Function(t) If(t = "Daten auf dem Gerät löschen", DialogResult.Yes, DialogResult.OK)}
        Dim start As Form = Lesen(b)
        ' Pictures and signatures land in the same results folder as the results, and k.txt from
        ' Kontrolle is not among them.
        Pruefen(Directory.GetFiles(Ergebnisse).Select(Function(d) Path.GetFileName(d)).OrderBy(Function(n) n).SequenceEqual({"a.txt", "b.txt", "p1.jpg", "u1.jpg"}), "Dateien im Ergebnisordner")
        Pruefen(Element(start, "lbErgbenis").Text = "2" AndAlso Element(start, "lbBilder").Text = "1" AndAlso Element(start, "lbUnterschriften").Text = "1", "Anzahlen")
        Pruefen(Angehakt(start, "chErgebnisse") AndAlso Angehakt(start, "chBilder") AndAlso Angehakt(start, "chUnterschriften"), "Haken")
        Pruefen(Not Geraetedateien.Any(AddressOf AufGeraetVorhanden), "Daten auf dem Gerät nicht gelöscht")
    End Sub

    Public Sub Test_Lesen_mit_Nein_laesst_die_Daten_auf_dem_Geraet()
        Ergebnisse_auf_Geraet()
        Dim b As New Bedienung With {.Antwort = Function(t) If(t = "Daten auf dem Gerät löschen", DialogResult.No, DialogResult.OK)}
        Lesen(b)
        ' With No, the four files are still fetched, and all five stay on the device.
        Pruefen(Directory.GetFiles(Ergebnisse).Length = 4, "Dateien nicht geholt")
        Pruefen(Geraetedateien.All(AddressOf AufGeraetVorhanden), "Daten auf dem Gerät gelöscht")
    End Sub

    Public Sub Test_Listen_gehen_auf_das_Geraet()
        Schreiben(Path.Combine(Listen, "WM_fallegeb.txt"), "Stationen")
        Schreiben(Path.Combine(Listen, "WM_touren.txt"), "Touren")
        Dim b As New Bedienung
        ' cmdListen sends the files of Scanner_Listen. Because WM_fallegeb.txt is present, the
        ' missing-station warning must not appear.
        Dim start As Form = Lesen(b, "cmdListen")
        Pruefen(AufGeraetVorhanden("SBK_ERG\WM_fallegeb.txt") AndAlso AufGeraetVorhanden("SBK_ERG\WM_touren.txt"), "Listen nicht auf dem Gerät")
        Pruefen(Angehakt(start, "chListen") AndAlso Angehakt(start, "chTrennen"), "chListen, chTrennen")
        Pruefen(Not b.Gemeldet("Achtung! Die Stationsdaten fehlen."), "Stationsdaten-Warnung trotz WM_fallegeb.txt")
    End Sub

    Public Sub Test_Listen_ohne_Stationsdaten_warnen()
        Versionen({12, 3, 2}, {12, 3, 2})
        Schreiben(Path.Combine(Listen, "WM_touren.txt"), "Touren")
        Dim b As New Bedienung
        Lesen(b, "cmdListen")
        ' The missing station file gives both the warning and a summary saying the run ended with
        ' errors.
        Pruefen(b.Gemeldet("Achtung! Die Stationsdaten fehlen.") AndAlso b.Gemeldet("Synchronisation mit Fehlern abgeschlossen"), "Warnung fehlt")
    End Sub

    Public Sub Test_Programmupdate_sendet_neuere_Programme()
        Versionen({12, 3, 2}, {15, 4, 3})
        ' W_SBK.exe and TELTEZA_Blue.exe go to SBK_ERG\SBK, which has to exist first;
        ' CameraNet.exe follows the path in Version.txt.
        Directory.CreateDirectory(Path.Combine(Geraet, "SBK_ERG", "SBK"))
        Dim start As Form = Lesen(New Bedienung)
        Pruefen(AufGeraetVorhanden("SBK_ERG\SBK\W_SBK.exe") AndAlso AufGeraetVorhanden("Programme\SBK\CameraNet.exe") AndAlso AufGeraetVorhanden("SBK_ERG\SBK\TELTEZA_Blue.exe"), "Programme nicht gesendet")
        Pruefen(Angehakt(start, "chUpdate") AndAlso Angehakt(start, "chUpdateKamera") AndAlso Angehakt(start, "chBlueKamera"), "Haken")
    End Sub

    Public Sub Test_Gleiche_Versionen_senden_nichts_und_der_Lauf_endet_komplett()
        Versionen({12, 3, 2}, {12, 3, 2})
        Directory.CreateDirectory(Path.Combine(Geraet, "SBK_ERG", "SBK"))
        Dim b As New Bedienung
        Dim start As Form = Lesen(b)
        Pruefen(Not AufGeraetVorhanden("SBK_ERG\SBK\W_SBK.exe") AndAlso Not AufGeraetVorhanden("Programme\SBK\CameraNet.exe") AndAlso Not AufGeraetVorhanden("SBK_ERG\SBK\TELTEZA_Blue.exe"), "Programm gesendet")
        ' With nothing queued in NachLauf, Bedienung closes frmStart once cmdNeu is enabled again,
        ' so a finished run ends with the window hidden.
        Pruefen(b.Gemeldet("Synchronisation komplett") AndAlso Angehakt(start, "chTrennen") AndAlso Not start.Visible, "kein sauberes Ende")
        Pruefen(Angehakt(start, "chVerbindung") AndAlso Not Angehakt(start, "chActiveSync"), "ActiveSync-Haken nicht durch Disconnect gelöst")
    End Sub

    Public Sub Test_Abbruch_des_Programmupdates_uebertraegt_nichts()
        Versionen({12, 3, 2}, {15, 4, 3})
        Ergebnisse_auf_Geraet()
        ' Cancel is given only to the request to close W_SBK. The test expects this to stop the
        ' run before any result is fetched or any program is sent.
        Dim b As New Bedienung With {.Antwort = Function(t) If(t.StartsWith("Bitte schließen Sie das Programm W_SBK"), DialogResult.Cancel, DialogResult.OK)}
        Lesen(b)
        Pruefen(b.Gemeldet("Bitte schließen Sie das Programm W_SBK") AndAlso b.Gemeldet("Das Programmupdate konnte nicht durchgeführt werden."), "Meldungen")
        Pruefen(Directory.GetFiles(Ergebnisse).Length = 0 AndAlso Not AufGeraetVorhanden("Programme\SBK\CameraNet.exe"), "trotz Abbruch übertragen")
    End Sub

    Public Sub Test_Ohne_Geraet_meldet_die_fehlende_Verbindung()
        ' Without the variable, DevicePresent is false and Connect throws an IOException, so the
        ' connection step fails.
        Environment.SetEnvironmentVariable("RAPI_DEVICE_DIR", Nothing)
        Dim b As New Bedienung
        Dim start As Form = Lesen(b)
        Pruefen(b.Meldungen.SequenceEqual({"Die Verbindung zum Gerät konnte nicht aufgebaut werden. Konrollieren Sie die Verbindung des Programms 'Active Sync'"}), "Meldung")
        Pruefen(Element(start, "cmdNeu").Enabled, "cmdNeu nicht frei")
    End Sub

    Public Sub Test_Neu_starten_setzt_zurueck_und_laeuft_noch_einmal()
        AufGeraet("SBK_ERG\Ergebnisse\a.txt")
        Dim b As New Bedienung With {.Antwort = Function(t) If(t = "Daten auf dem Gerät löschen", DialogResult.Yes, DialogResult.OK)}
        Dim ersterLauf As String = Nothing
        ' Runs once, after the first run, when cmdNeu becomes enabled: it records the result count
        ' and its checkbox, then presses cmdNeu to start again.
        b.NachLauf.Enqueue(Sub(frm)
                               ersterLauf = Element(frm, "lbErgbenis").Text & CStr(Angehakt(frm, "chErgebnisse"))
                               CType(Element(frm, "cmdNeu"), Button).PerformClick()
                           End Sub)
        Dim start As Form = Lesen(b)
        Pruefen(ersterLauf = "1True", "erster Lauf: " & ersterLauf)
        ' The first run's Yes deleted a.txt, so the second run finds no result and leaves the
        ' label empty and the box unticked.
        Pruefen(Element(start, "lbErgbenis").Text = "" AndAlso Not Angehakt(start, "chErgebnisse"), "nicht zurückgesetzt")
        ' The W_SBK version message comes once per run, so two of them prove that the second run
        ' happened.
        Pruefen(b.Meldungen.Where(Function(m) m.StartsWith("Die Version des Programms W_SBK")).Count() = 2, "kein zweiter Lauf")
    End Sub
End Module

''' <summary>
''' Anfang with three command-line arguments: each case starts this test program again with just
''' those arguments; the child presses "Daten aus dem Scanner lesen" and prints what it saw.
''' </summary>
Module Kommandozeile
    ''' <summary>
    ''' Entry point of the child process. Each box's text and frmStart's title go to standard output
    ''' as MELDUNG and TITEL lines, which the parent reads.
    ''' </summary>
    Function Kind() As Integer
        Dim b As New Bedienung
        b.Antwort = Function(text)
                        Console.WriteLine("TITEL " & Element(b.Start, "lbTitel").Text)
                        Console.WriteLine("MELDUNG " & text)
                        Return DialogResult.OK
                    End Function
        ' The child's own command line holds the three arguments, which the program reads when
        ' cmdLesen opens the exchange.
        b.ImHauptfenster("cmdLesen")
        Return 0
    End Function

    ''' <summary>Mono splits the arguments as a shell does; in single quotes a "\" stays.</summary>
    Private Function KindStarten(ByVal ParamArray args As String()) As String()
        ' Each argument is wrapped in single quotes: KindStarten("x\", "y\", "true") gives the
        ' quoted assembly path followed by 'x\' 'y\' 'true'.
        Dim info As New ProcessStartInfo("mono", """" & GetType(Kommandozeile).Assembly.Location & """ '" & String.Join("' '", args) & "'")
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.RedirectStandardError = True
        Using p As Process = Process.Start(info)
            Dim ausgabe As String = p.StandardOutput.ReadToEnd()
            p.StandardError.ReadToEnd()
            p.WaitForExit()
            Return ausgabe.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
        End Using
    End Function

    ''' <summary>A folder as the command line gives it: with "\" and a "\" at its end.</summary>
    Private Function Argument(ByVal ordner As String) As String
        ' For example, /tmp/g-pc/Erg becomes \tmp\g-pc\Erg\.
        Return ordner.Replace("/"c, "\"c) & "\"
    End Function

    ''' <summary>The PC folders of a command-line case, beside the device folder.</summary>
    Private ReadOnly Property Basis As String
        Get
            ' A sibling of the device folder with -pc added, e.g.
            ' /tmp/kommpda-geraet-abc/../kommpda-geraet-abc-pc. Each test gets a new device folder
            ' and so a new base.
            Return Path.Combine(Geraet, "..", Path.GetFileName(Geraet) & "-pc")
        End Get
    End Property

    Public Sub Test_Kommandozeile_true_importiert_in_die_angegebenen_Ordner()
        Directory.CreateDirectory(Path.Combine(Basis, "Erg"))
        Directory.CreateDirectory(Path.Combine(Basis, "Scanner_Setup"))
        AufGeraet("SBK_ERG\Ergebnisse\a.txt")
        ' The version file is expected to end up in the Scanner_Setup folder beside the given
        ' results folder, not in the one beside the program.
        AufGeraet("SBK_ERG\Version.txt", "12 \Programme\SBK\CameraNet.exe")
        Dim ausgabe As String() = KindStarten(Argument(Path.Combine(Basis, "Erg")), Argument(Path.Combine(Basis, "Li")), "true")
        Pruefen(ausgabe.Contains("TITEL Import"), String.Join("|", ausgabe))
        Pruefen(File.Exists(Path.Combine(Basis, "Erg", "a.txt")) AndAlso File.Exists(Path.Combine(Basis, "Scanner_Setup", "Version.txt")), "Ordner der Kommandozeile nicht benutzt")
        ' The default results folder beside the program must stay empty.
        Pruefen(Directory.GetFiles(Ergebnisse).Length = 0, "Ordner neben dem Programm benutzt")
    End Sub

    Public Sub Test_Kommandozeile_false_sendet_die_Listen_des_angegebenen_Ordners()
        ' Only the lists folder named on the command line holds WM_fallegeb.txt, so finding the
        ' file on the device shows that this folder was used.
        Schreiben(Path.Combine(Basis, "Li", "WM_fallegeb.txt"), "Stationen")
        Directory.CreateDirectory(Path.Combine(Basis, "Erg"))
        Dim ausgabe As String() = KindStarten(Argument(Path.Combine(Basis, "Erg")), Argument(Path.Combine(Basis, "Li")), "false")
        Pruefen(ausgabe.Contains("TITEL Import und Export"), String.Join("|", ausgabe))
        Pruefen(AufGeraetVorhanden("SBK_ERG\WM_fallegeb.txt"), "Liste nicht gesendet")
    End Sub

    Public Sub Test_Kommandozeile_mit_vier_Argumenten_ist_falsch()
        ' A fourth argument makes the parameters invalid, which the child reports as a MELDUNG
        ' line.
        Dim ausgabe As String() = KindStarten("a\", "b\", "true", "x")
        Pruefen(ausgabe.Contains("MELDUNG Die Parameter zum Aufruf dieses Programms sind nicht korrekt."), String.Join("|", ausgabe))
    End Sub
End Module
