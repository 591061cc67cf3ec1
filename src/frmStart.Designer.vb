<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStart
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStart))
        Me.chVerbindung = New System.Windows.Forms.CheckBox
        Me.chErgebnisse = New System.Windows.Forms.CheckBox
        Me.chBilder = New System.Windows.Forms.CheckBox
        Me.chUnterschriften = New System.Windows.Forms.CheckBox
        Me.chListen = New System.Windows.Forms.CheckBox
        Me.chLoeschen = New System.Windows.Forms.CheckBox
        Me.chLoeschBilder = New System.Windows.Forms.CheckBox
        Me.chLoeschUnterschriften = New System.Windows.Forms.CheckBox
        Me.lbBilder = New System.Windows.Forms.Label
        Me.lbUnterschriften = New System.Windows.Forms.Label
        Me.chTrennen = New System.Windows.Forms.CheckBox
        Me.lbErgbenis = New System.Windows.Forms.Label
        Me.cmdNeu = New System.Windows.Forms.Button
        Me.chActiveSync = New System.Windows.Forms.CheckBox
        Me.lbTitel = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.chVersionspruefung = New System.Windows.Forms.CheckBox
        Me.chUpdate = New System.Windows.Forms.CheckBox
        Me.chUpdateKamera = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdSchliessen = New System.Windows.Forms.Button
        Me.chBlueKamera = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'chVerbindung
        '
        Me.chVerbindung.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.chVerbindung.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chVerbindung.Location = New System.Drawing.Point(45, 63)
        Me.chVerbindung.Name = "chVerbindung"
        Me.chVerbindung.Size = New System.Drawing.Size(243, 17)
        Me.chVerbindung.TabIndex = 0
        Me.chVerbindung.TabStop = False
        Me.chVerbindung.Text = "Verbindung ist aufgebaut"
        Me.chVerbindung.UseVisualStyleBackColor = False
        '
        'chErgebnisse
        '
        Me.chErgebnisse.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.chErgebnisse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chErgebnisse.Location = New System.Drawing.Point(45, 176)
        Me.chErgebnisse.Name = "chErgebnisse"
        Me.chErgebnisse.Size = New System.Drawing.Size(243, 16)
        Me.chErgebnisse.TabIndex = 1
        Me.chErgebnisse.TabStop = False
        Me.chErgebnisse.Text = "Kontrollergebnisse wurden importiert"
        Me.chErgebnisse.UseVisualStyleBackColor = False
        '
        'chBilder
        '
        Me.chBilder.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.chBilder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chBilder.Location = New System.Drawing.Point(45, 221)
        Me.chBilder.Name = "chBilder"
        Me.chBilder.Size = New System.Drawing.Size(243, 17)
        Me.chBilder.TabIndex = 2
        Me.chBilder.TabStop = False
        Me.chBilder.Text = "Bilder wurden importiert"
        Me.chBilder.UseVisualStyleBackColor = False
        '
        'chUnterschriften
        '
        Me.chUnterschriften.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.chUnterschriften.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chUnterschriften.Location = New System.Drawing.Point(45, 267)
        Me.chUnterschriften.Name = "chUnterschriften"
        Me.chUnterschriften.Size = New System.Drawing.Size(243, 17)
        Me.chUnterschriften.TabIndex = 3
        Me.chUnterschriften.TabStop = False
        Me.chUnterschriften.Text = "Unterschriften wurden importiert"
        Me.chUnterschriften.UseVisualStyleBackColor = False
        '
        'chListen
        '
        Me.chListen.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.chListen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chListen.Location = New System.Drawing.Point(45, 313)
        Me.chListen.Name = "chListen"
        Me.chListen.Size = New System.Drawing.Size(243, 17)
        Me.chListen.TabIndex = 4
        Me.chListen.TabStop = False
        Me.chListen.Text = "Listen wurden exportiert"
        Me.chListen.UseVisualStyleBackColor = False
        '
        'chLoeschen
        '
        Me.chLoeschen.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.chLoeschen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chLoeschen.Location = New System.Drawing.Point(45, 198)
        Me.chLoeschen.Name = "chLoeschen"
        Me.chLoeschen.Size = New System.Drawing.Size(243, 17)
        Me.chLoeschen.TabIndex = 5
        Me.chLoeschen.TabStop = False
        Me.chLoeschen.Text = "Ergebnisse im Scanner wurden gelöscht"
        Me.chLoeschen.UseVisualStyleBackColor = False
        '
        'chLoeschBilder
        '
        Me.chLoeschBilder.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.chLoeschBilder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chLoeschBilder.Location = New System.Drawing.Point(45, 244)
        Me.chLoeschBilder.Name = "chLoeschBilder"
        Me.chLoeschBilder.Size = New System.Drawing.Size(243, 17)
        Me.chLoeschBilder.TabIndex = 6
        Me.chLoeschBilder.TabStop = False
        Me.chLoeschBilder.Text = "Bilder wurden im Scanner gelöscht"
        Me.chLoeschBilder.UseVisualStyleBackColor = False
        '
        'chLoeschUnterschriften
        '
        Me.chLoeschUnterschriften.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.chLoeschUnterschriften.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chLoeschUnterschriften.Location = New System.Drawing.Point(45, 290)
        Me.chLoeschUnterschriften.Name = "chLoeschUnterschriften"
        Me.chLoeschUnterschriften.Size = New System.Drawing.Size(243, 17)
        Me.chLoeschUnterschriften.TabIndex = 7
        Me.chLoeschUnterschriften.TabStop = False
        Me.chLoeschUnterschriften.Text = "Unterschriften wurden im Scanner gelöscht"
        Me.chLoeschUnterschriften.UseVisualStyleBackColor = False
        '
        'lbBilder
        '
        Me.lbBilder.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.lbBilder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbBilder.Location = New System.Drawing.Point(7, 221)
        Me.lbBilder.Name = "lbBilder"
        Me.lbBilder.Size = New System.Drawing.Size(32, 16)
        Me.lbBilder.TabIndex = 8
        '
        'lbUnterschriften
        '
        Me.lbUnterschriften.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.lbUnterschriften.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbUnterschriften.Location = New System.Drawing.Point(10, 267)
        Me.lbUnterschriften.Name = "lbUnterschriften"
        Me.lbUnterschriften.Size = New System.Drawing.Size(29, 16)
        Me.lbUnterschriften.TabIndex = 9
        '
        'chTrennen
        '
        Me.chTrennen.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.chTrennen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chTrennen.Location = New System.Drawing.Point(45, 336)
        Me.chTrennen.Name = "chTrennen"
        Me.chTrennen.Size = New System.Drawing.Size(243, 17)
        Me.chTrennen.TabIndex = 10
        Me.chTrennen.TabStop = False
        Me.chTrennen.Text = "Verbindung wurde getrennt"
        Me.chTrennen.UseVisualStyleBackColor = False
        '
        'lbErgbenis
        '
        Me.lbErgbenis.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.lbErgbenis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbErgbenis.Location = New System.Drawing.Point(7, 176)
        Me.lbErgbenis.Name = "lbErgbenis"
        Me.lbErgbenis.Size = New System.Drawing.Size(32, 16)
        Me.lbErgbenis.TabIndex = 16
        '
        'cmdNeu
        '
        Me.cmdNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdNeu.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.cmdNeu.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNeu.Location = New System.Drawing.Point(45, 371)
        Me.cmdNeu.Name = "cmdNeu"
        Me.cmdNeu.Size = New System.Drawing.Size(100, 30)
        Me.cmdNeu.TabIndex = 0
        Me.cmdNeu.Text = "Neu starten"
        Me.cmdNeu.UseVisualStyleBackColor = False
        '
        'chActiveSync
        '
        Me.chActiveSync.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.chActiveSync.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chActiveSync.Location = New System.Drawing.Point(45, 40)
        Me.chActiveSync.Name = "chActiveSync"
        Me.chActiveSync.Size = New System.Drawing.Size(243, 17)
        Me.chActiveSync.TabIndex = 12
        Me.chActiveSync.TabStop = False
        Me.chActiveSync.Text = "Active Sync Verbindung ist aufgebaut"
        Me.chActiveSync.UseVisualStyleBackColor = False
        '
        'lbTitel
        '
        Me.lbTitel.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.lbTitel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTitel.Location = New System.Drawing.Point(47, 10)
        Me.lbTitel.Name = "lbTitel"
        Me.lbTitel.Size = New System.Drawing.Size(241, 18)
        Me.lbTitel.TabIndex = 13
        Me.lbTitel.Text = "Import und Export"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(7, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 18)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Anz."
        '
        'chVersionspruefung
        '
        Me.chVersionspruefung.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.chVersionspruefung.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chVersionspruefung.Location = New System.Drawing.Point(45, 86)
        Me.chVersionspruefung.Name = "chVersionspruefung"
        Me.chVersionspruefung.Size = New System.Drawing.Size(243, 17)
        Me.chVersionspruefung.TabIndex = 17
        Me.chVersionspruefung.TabStop = False
        Me.chVersionspruefung.Text = "Versionsprüfung"
        Me.chVersionspruefung.UseVisualStyleBackColor = False
        '
        'chUpdate
        '
        Me.chUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.chUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chUpdate.Location = New System.Drawing.Point(45, 109)
        Me.chUpdate.Name = "chUpdate"
        Me.chUpdate.Size = New System.Drawing.Size(243, 17)
        Me.chUpdate.TabIndex = 18
        Me.chUpdate.TabStop = False
        Me.chUpdate.Text = "Update Scanner Software"
        Me.chUpdate.UseVisualStyleBackColor = False
        '
        'chUpdateKamera
        '
        Me.chUpdateKamera.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.chUpdateKamera.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chUpdateKamera.Location = New System.Drawing.Point(45, 132)
        Me.chUpdateKamera.Name = "chUpdateKamera"
        Me.chUpdateKamera.Size = New System.Drawing.Size(243, 17)
        Me.chUpdateKamera.TabIndex = 19
        Me.chUpdateKamera.TabStop = False
        Me.chUpdateKamera.Text = "Update Kamera Software"
        Me.chUpdateKamera.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(42, 431)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(219, 13)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "© Beispielfirma 2012"
        '
        'cmdSchliessen
        '
        Me.cmdSchliessen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSchliessen.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.cmdSchliessen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdSchliessen.Image = CType(resources.GetObject("cmdSchliessen.Image"), System.Drawing.Image)
        Me.cmdSchliessen.Location = New System.Drawing.Point(235, 371)
        Me.cmdSchliessen.Name = "cmdSchliessen"
        Me.cmdSchliessen.Size = New System.Drawing.Size(53, 44)
        Me.cmdSchliessen.TabIndex = 1
        Me.cmdSchliessen.UseVisualStyleBackColor = False
        '
        'chBlueKamera
        '
        Me.chBlueKamera.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.chBlueKamera.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chBlueKamera.Location = New System.Drawing.Point(45, 155)
        Me.chBlueKamera.Name = "chBlueKamera"
        Me.chBlueKamera.Size = New System.Drawing.Size(243, 17)
        Me.chBlueKamera.TabIndex = 21
        Me.chBlueKamera.TabStop = False
        Me.chBlueKamera.Text = "Update Bluetooth Software"
        Me.chBlueKamera.UseVisualStyleBackColor = False
        '
        'frmStart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(306, 457)
        Me.Controls.Add(Me.chBlueKamera)
        Me.Controls.Add(Me.cmdSchliessen)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chUpdateKamera)
        Me.Controls.Add(Me.chUpdate)
        Me.Controls.Add(Me.chVersionspruefung)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lbTitel)
        Me.Controls.Add(Me.chActiveSync)
        Me.Controls.Add(Me.cmdNeu)
        Me.Controls.Add(Me.lbErgbenis)
        Me.Controls.Add(Me.chTrennen)
        Me.Controls.Add(Me.lbUnterschriften)
        Me.Controls.Add(Me.lbBilder)
        Me.Controls.Add(Me.chLoeschUnterschriften)
        Me.Controls.Add(Me.chLoeschBilder)
        Me.Controls.Add(Me.chLoeschen)
        Me.Controls.Add(Me.chListen)
        Me.Controls.Add(Me.chUnterschriften)
        Me.Controls.Add(Me.chBilder)
        Me.Controls.Add(Me.chErgebnisse)
        Me.Controls.Add(Me.chVerbindung)
        Me.Name = "frmStart"
        Me.Text = "SBK-Monitor Synchronisation"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chVerbindung As System.Windows.Forms.CheckBox
    Friend WithEvents chErgebnisse As System.Windows.Forms.CheckBox
    Friend WithEvents chBilder As System.Windows.Forms.CheckBox
    Friend WithEvents chUnterschriften As System.Windows.Forms.CheckBox
    Friend WithEvents chListen As System.Windows.Forms.CheckBox
    Friend WithEvents chLoeschen As System.Windows.Forms.CheckBox
    Friend WithEvents chLoeschBilder As System.Windows.Forms.CheckBox
    Friend WithEvents chLoeschUnterschriften As System.Windows.Forms.CheckBox
    Friend WithEvents lbBilder As System.Windows.Forms.Label
    Friend WithEvents lbUnterschriften As System.Windows.Forms.Label
    Friend WithEvents chTrennen As System.Windows.Forms.CheckBox
    Friend WithEvents lbErgbenis As System.Windows.Forms.Label
    Friend WithEvents cmdNeu As System.Windows.Forms.Button
    Friend WithEvents chActiveSync As System.Windows.Forms.CheckBox
    Friend WithEvents lbTitel As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chVersionspruefung As System.Windows.Forms.CheckBox
    Friend WithEvents chUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents chUpdateKamera As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdSchliessen As System.Windows.Forms.Button
    Friend WithEvents chBlueKamera As System.Windows.Forms.CheckBox

End Class
