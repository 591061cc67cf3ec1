' The test program: Main runs every Sub named Test_... and ends with "N passed, N failed". Started
' with arguments, it is the child process of a command-line test (Kommandozeile.Kind).
Module Testlauf
    <STAThread()> _
    Function Main(ByVal args As String()) As Integer
        If args.Length > 0 Then Return Kommandozeile.Kind()
        Dim bestanden As Integer = 0, fehlgeschlagen As Integer = 0
        Dim tests = From t In GetType(Testlauf).Assembly.GetTypes() From m In t.GetMethods(BindingFlags.Public Or BindingFlags.Static) _
                    Where m.Name.StartsWith("Test_") Order By t.Name, m.MetadataToken Select m
        For Each test As MethodInfo In tests
            Try
                Umgebung.Anlegen()
                test.Invoke(Nothing, Nothing)
                bestanden += 1
                Console.WriteLine("PASS " & test.Name)
            Catch ex As TargetInvocationException
                fehlgeschlagen += 1
                Console.WriteLine("FAIL " & test.Name & ": " & ex.InnerException.ToString())
            End Try
        Next
        Console.WriteLine(bestanden & " passed, " & fehlgeschlagen & " failed")
        Return If(fehlgeschlagen = 0, 0, 1)
    End Function

    Sub Pruefen(ByVal bedingung As Boolean, ByVal was As String)
        If Not bedingung Then Throw New Exception(was)
    End Sub

    Function Element(ByVal form As Control, ByVal name As String) As Control
        Return form.Controls.Find(name, True).Single()
    End Function

    Function Angehakt(ByVal form As Control, ByVal name As String) As Boolean
        Return CType(Element(form, name), CheckBox).Checked
    End Function
End Module

''' <summary>
''' Folders of one test: the device folder (RAPI_DEVICE_DIR) and the three folders beside
''' KommPDA.exe that Anfang uses when it is started without arguments.
''' </summary>
Module Umgebung
    Public Programmordner As String = Path.GetDirectoryName(GetType(frmAuswahl).Assembly.Location)
    Public Geraet As String
    Public Ergebnisse As String = Path.Combine(Programmordner, "Scanner_Ergebnisse")
    Public Listen As String = Path.Combine(Programmordner, "Scanner_Listen")
    Public Setup As String = Path.Combine(Programmordner, "Scanner_Setup")

    Sub Anlegen()
        For Each ordner As String In {Ergebnisse, Listen, Setup}
            If Directory.Exists(ordner) Then Directory.Delete(ordner, True)
            Directory.CreateDirectory(ordner)
        Next
        Geraet = Path.Combine(Path.GetTempPath(), "kommpda-geraet-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Geraet)
        Environment.SetEnvironmentVariable("RAPI_DEVICE_DIR", Geraet)
    End Sub

    ''' <summary>Writes a file on the device; the path is given with "\" as on the device.</summary>
    Sub AufGeraet(ByVal geraetePfad As String, Optional ByVal inhalt As String = "x")
        Schreiben(Path.Combine(Geraet, geraetePfad.Replace("\"c, "/"c)), inhalt)
    End Sub

    Function AufGeraetVorhanden(ByVal geraetePfad As String) As Boolean
        Return File.Exists(Path.Combine(Geraet, geraetePfad.Replace("\"c, "/"c)))
    End Function

    Sub Schreiben(ByVal datei As String, ByVal inhalt As String)
        Directory.CreateDirectory(Path.GetDirectoryName(datei))
        File.WriteAllText(datei, inhalt)
    End Sub
End Module

''' <summary>
''' Plays the user while a button's work runs: a WinForms timer answers each message box (under
''' Mono a form in Application.OpenForms) and records its text; when frmStart has finished a run,
''' it does the next step of NachLauf, or closes frmStart. Other windows get Fenster.
''' </summary>
Class Bedienung
    Private Shared ReadOnly boxTyp As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.MessageBox+MessageBoxForm")
    Private Shared ReadOnly boxText As FieldInfo = boxTyp.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
    Public ReadOnly Meldungen As New List(Of String)
    Public Antwort As Func(Of String, DialogResult) = Function(text) DialogResult.OK
    Public ReadOnly NachLauf As New Queue(Of Action(Of Form))
    Public Start As Form
    ''' <summary>Done once, outside the tick, for each other window that opens.</summary>
    Public Fenster As Action(Of Form)
    Private ReadOnly beantwortet As New HashSet(Of Form)
    Private schrittLaeuft As Boolean
    Private WithEvents uhr As New Timer With {.Interval = 50}
    Private ReadOnly uhrzeit As Stopwatch = Stopwatch.StartNew()

    Sub Ausfuehren(ByVal aktion As Action)
        uhr.Start()
        Try
            aktion()
        Finally
            uhr.Stop()
        End Try
    End Sub

    Sub Klicken(ByVal form As Control, ByVal knopf As String)
        Ausfuehren(Sub() CType(Element(form, knopf), Button).PerformClick())
    End Sub

    ''' <summary>Presses a button of a new main window, as the program shows it.</summary>
    Sub ImHauptfenster(ByVal knopf As String)
        Dim haupt As New frmAuswahl
        haupt.Show()
        Klicken(haupt, knopf)
        haupt.Close()
    End Sub

    Function Gemeldet(ByVal anfang As String) As Boolean
        Return Meldungen.Any(Function(m) m.StartsWith(anfang))
    End Function

    Private Sub uhr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles uhr.Tick
        Dim offen As Form() = Application.OpenForms.Cast(Of Form)().ToArray()
        Dim frm As Form = offen.FirstOrDefault(Function(f) f.Name = "frmStart")
        If frm IsNot Nothing Then Start = frm
        Dim box As Form = offen.FirstOrDefault(Function(f) f.GetType() Is boxTyp)
        If box IsNot Nothing Then
            If beantwortet.Add(box) Then
                Dim text As String = CStr(boxText.GetValue(box))
                Meldungen.Add(text)
                box.DialogResult = Antwort(text)
            End If
            Return
        End If
        For Each f As Form In offen
            If Fenster IsNot Nothing AndAlso f IsNot frm AndAlso Not TypeOf f Is frmAuswahl AndAlso f.Visible AndAlso beantwortet.Add(f) Then f.BeginInvoke(Fenster, f)
        Next
        If frm Is Nothing OrElse Not frm.Visible Then Return
        If uhrzeit.Elapsed.TotalSeconds > 60 Then
            Meldungen.Add("Zeit abgelaufen")
            frm.Close()
        End If
        If schrittLaeuft OrElse Not Element(frm, "cmdNeu").Enabled Then Return
        If NachLauf.Count > 0 Then
            ' Run outside this tick, so that the timer goes on answering while the step runs.
            Dim schritt As Action(Of Form) = NachLauf.Dequeue()
            schrittLaeuft = True
            frm.BeginInvoke(Sub()
                                schritt(frm)
                                schrittLaeuft = False
                            End Sub)
        Else
            frm.Close()
        End If
    End Sub
End Class
