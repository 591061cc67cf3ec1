''' <summary>
''' Export and import through Webservice.exe, which frmAuswahl starts from its own folder; here the
''' stand-in from stubs/ answers and writes each start into Webservice.log.
''' </summary>
Module WebserviceTests
    Private ReadOnly Protokoll As String = Path.Combine(Programmordner, "Webservice.log")

    Private Function Druecken(ByVal b As Bedienung, ByVal knopf As String) As String()
        ' The log is deleted first so that the returned lines come only from this press; an empty
        ' array means Webservice was never started.
        If File.Exists(Protokoll) Then File.Delete(Protokoll)
        b.ImHauptfenster(knopf)
        Return If(File.Exists(Protokoll), File.ReadAllLines(Protokoll), New String() {})
    End Function

    Public Sub Test_Export_und_Import_starten_Webservice()
        ' Single demands exactly one start per button.
        Pruefen(Druecken(New Bedienung, "cmdDatenInsInternet").Single().EndsWith("erg_in_db Nein"), "Export")
        Pruefen(Druecken(New Bedienung, "cmdListenAusinternet").Single().EndsWith("liste_aus_db Nein"), "Import")
    End Sub

    Public Sub Test_Kompletter_Datenaustausch_in_seiner_Reihenfolge()
        Schreiben(Path.Combine(Listen, "WM_fallegeb.txt"), "Stationen")
        Dim b As New Bedienung
        Dim schritte As New List(Of String)
        b.Antwort = Function(text)
                        ' At each scanner run, records how many Webservice starts have been logged
                        ' so far and whether KeineListen is set.
                        If text.StartsWith("Die Version des Programms W_SBK") Then schritte.Add(If(File.Exists(Protokoll), File.ReadAllLines(Protokoll).Length, 0) & If(KeineListen, "ohne Listen", "mit Listen"))
                        Return DialogResult.OK
                    End Function
        Dim zeilen As String() = Druecken(b, "Button1")
        ' The first run comes before any start and without lists; the second comes after both
        ' export and import, with lists.
        Pruefen(schritte.SequenceEqual({"0ohne Listen", "2mit Listen"}), String.Join("|", schritte))
        Pruefen(zeilen.Length = 2 AndAlso zeilen(0).EndsWith("erg_in_db Nein") AndAlso zeilen(1).EndsWith("liste_aus_db Nein"), String.Join("|", zeilen))
        Pruefen(AufGeraetVorhanden("SBK_ERG\WM_fallegeb.txt"), "Listen nicht gesendet")
    End Sub

    Public Sub Test_Ohne_Webservice_meldet_der_Export_den_Fehler()
        Dim exe As String = Path.Combine(Programmordner, "Webservice.exe")
        File.Move(exe, exe & ".weg")
        Try
            Dim b As New Bedienung
            Druecken(b, "cmdDatenInsInternet")
            Pruefen(b.Meldungen.Count = 1, "keine Fehlermeldung")
        Finally
            ' Restored in Finally so that later tests still find Webservice.exe.
            File.Move(exe & ".weg", exe)
        End Try
    End Sub
End Module
