''' <summary>
''' Checks the main window's image button and five visible buttons, then that both cmdAbbrechen and
''' the first menu's Beenden item set BAbbrechen and hide the window.
''' </summary>
Module HauptfensterTests
    Public Sub Test_Hauptfenster_zeigt_Knoepfe_und_Bild()
        Dim haupt As New frmAuswahl
        haupt.Show()
        Application.DoEvents()
        Pruefen(CType(Element(haupt, "cmdAbbrechen"), Button).Image IsNot Nothing, "Bildknopf ohne Bild")
        For Each knopf As String In {"Button1", "cmdLesen", "cmdDatenInsInternet", "cmdListenAusinternet", "cmdListen"}
            Pruefen(Element(haupt, knopf).Visible, knopf & " fehlt")
        Next
        CType(Element(haupt, "cmdAbbrechen"), Button).PerformClick()
        Pruefen(BAbbrechen AndAlso Not haupt.Visible, "Abbrechen schließt das Fenster nicht")
        haupt = New frmAuswahl
        haupt.Show()
        ' BAbbrechen is module-wide and still True from the first close, so resetting it keeps the
        ' menu check from passing on its own.
        BAbbrechen = False
        CType(haupt.MainMenuStrip.Items(0), ToolStripMenuItem).DropDownItems("BeendenToolStripMenuItem").PerformClick()
        Pruefen(BAbbrechen AndAlso Not haupt.Visible, "Datei > Abbrechen schließt das Fenster nicht")
    End Sub
End Module
