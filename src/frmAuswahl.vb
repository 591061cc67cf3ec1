''' <summary>
''' Main selection form that runs the other program steps. Its buttons open frmStart either without
''' lists (KeineListen True) or with lists (False). Other buttons run Webservice.exe from the
''' executable's folder to upload results ("erg_in_db") or fetch lists ("liste_aus_db"). Button1
''' chains all of these steps in a fixed order, and each one waits for the previous to finish. The
''' exit paths set BAbbrechen before closing.
''' </summary>
Public Class frmAuswahl
    Private Sub cmdAbbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        BAbbrechen = True
        Me.Close()
    End Sub
    Private Sub BeendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeendenToolStripMenuItem.Click
        BAbbrechen = True
        Me.Close()
    End Sub

    Private Sub EMailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EMailToolStripMenuItem.Click
        eMail.ShowDialog()
    End Sub

    Private Sub cmdLesen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLesen.Click
        ' KeineListen must be set before ShowDialog, because frmStart reads the mode while it is
        ' open.
        KeineListen = True
        frmStart.ShowDialog()
    End Sub
    Private Sub cmdListen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdListen.Click
        KeineListen = False
        frmStart.ShowDialog()
    End Sub
    Private Sub frmAuswahl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bLokal = True
    End Sub

    Private Sub cmdDatenInsInternet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDatenInsInternet.Click
        Try
            ' Errors inside WebServiceStarten are caught and shown there, so this handler sees
            ' only what escapes that handler.
            WebServiceStarten("erg_in_db", False)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Starts Webservice.exe for one task and blocks until it exits. With task "erg_in_db" and
    ''' Beenden False, the argument is "ohne", the character with code 186, then "erg_in_db Nein";
    ''' Beenden True ends it with " Ja" instead. An empty task starts the program with no arguments.
    ''' </summary>
    Private Sub WebServiceStarten(ByVal sAufgabe As String, ByVal Beenden As Boolean)
        Try
            Dim WebS As String
            WebS = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
            ' Location is a plain path, e.g. "C:\Prog"; a leading "file:\" is dropped all the same.
            If Strings.Left(WebS, 6) = "file:\" Then WebS = Strings.Right(WebS, Len(WebS) - 6)
            Dim strExeFile As String = WebS & "\Webservice.exe"
            Dim Proc1 As New Process()
            Proc1.StartInfo.FileName = strExeFile
            If sAufgabe <> "" Then
                Dim Arbeit As String
                If Beenden = False Then
                    Arbeit = "ohne" & Chr(186) & sAufgabe & " Nein"
                Else
                    Arbeit = "ohne" & Chr(186) & sAufgabe & " Ja"
                End If
                Proc1.StartInfo.Arguments = Arbeit
            End If
            Proc1.Start()
            ' Waiting here makes the caller's next step run only after the external program has
            ' finished.
            Proc1.WaitForExit()
            Proc1.Dispose()
        Catch ex As Exception
            ' Err.Description holds the message of the exception caught here.
            MsgBox(Err.Description)
        End Try
    End Sub
    Private Sub cmdListenAusinternet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdListenAusinternet.Click
        Try
            WebServiceStarten("liste_aus_db", False)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return
        End Try
    End Sub

    Private Sub cmdAbbrechen_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbbrechen.Click
        ' Programm Beenden.
        BAbbrechen = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs the whole cycle: read without lists, upload results, download lists, then open frmStart
    ''' again with lists enabled.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        KeineListen = True
        frmStart.ShowDialog()
        ' Lets pending window messages run before the UI thread blocks on the external process.
        Application.DoEvents()
        ' Datenbank Update
        Try
            WebServiceStarten("erg_in_db", False)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Application.DoEvents()
        Try
            WebServiceStarten("liste_aus_db", False)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        ' Datenbankupdate e
        KeineListen = False
        ' Listenversand
        frmStart.ShowDialog()
    End Sub
End Class
