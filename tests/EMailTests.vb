''' <summary>
''' The eMail window, opened from the Datei menu, sends to the server that App.config names: here
''' 127.0.0.1, where the test starts Debian's aiosmtpd, which prints each mail it receives.
''' </summary>
Module EMailTests
    ''' <summary>Opens the window from the Datei menu, attaches a file and sends.</summary>
    Private Function Senden() As Bedienung
        Dim anhang As String = Path.Combine(Geraet, "anhang.txt")
        Schreiben(anhang, "Anhang")
        Dim b As New Bedienung
        Dim fenster As Form = Nothing
        b.Fenster = Sub(f)
                        If f.Name = "eMail" Then
                            fenster = f
                            CType(Element(f, "btnAddAttachment"), Button).PerformClick()
                            CType(Element(f, "btnSend"), Button).PerformClick()
                            f.Close()
                        Else
                            ' Mono's file dialog: the editable box is the file name.
                            f.Controls.OfType(Of ComboBox)().Single(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = anhang
                            f.Controls.OfType(Of Button)().Single(Function(k) k.Text = "Open").PerformClick()
                        End If
                    End Sub
        Dim haupt As New frmAuswahl
        haupt.Show()
        b.Ausfuehren(Sub() CType(haupt.MainMenuStrip.Items(0), ToolStripMenuItem).DropDownItems("EMailToolStripMenuItem").PerformClick())
        haupt.Close()
        ' Disposed here: Mono's finalizer of a window with a TextBox fails when the program ends.
        fenster.Dispose()
        Return b
    End Function

    Public Sub Test_eMail_aus_dem_Menue_sendet_den_Anhang()
        Dim server As New ProcessStartInfo("/usr/bin/python3", "-u -m aiosmtpd -n -l 127.0.0.1:25")
        server.UseShellExecute = False
        server.RedirectStandardOutput = True
        Dim ausgabe As String
        Using p As Process = Process.Start(server)
            For versuch As Integer = 1 To 100
                Try
                    Using New TcpClient("127.0.0.1", 25)
                    End Using
                    Exit For
                Catch ex As SocketException
                    Threading.Thread.Sleep(100)
                End Try
            Next
            Dim b As Bedienung = Senden()
            Threading.Thread.Sleep(500)
            p.Kill()
            ausgabe = p.StandardOutput.ReadToEnd()
            Pruefen(b.Meldungen.SequenceEqual({"Your mail has been successfully sent!"}), String.Join("|", b.Meldungen))
        End Using
        Pruefen(ausgabe.Contains("Subject: test") AndAlso ausgabe.Contains("anhang.txt"), ausgabe)
    End Sub

    Public Sub Test_eMail_ohne_Server_meldet_das_Problem()
        Dim b As Bedienung = Senden()
        Pruefen(b.Meldungen.Single().StartsWith("The following problem occurred when attempting to send your mail: "), String.Join("|", b.Meldungen))
    End Sub
End Module
