''' <summary>
''' Flags that frmAuswahl and frmStart share, and the start of the program: frmAuswahl is the
''' main window.
''' </summary>
Public Module Hauptmodul
    Public BAbbrechen As Boolean
    Public KeineListen As Boolean
    Public bLokal As Boolean

    <STAThread()> _
    Public Sub Main()
        Application.Run(frmAuswahl)
    End Sub
End Module
