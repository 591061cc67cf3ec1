' Stand-in for the OpenNETCF desktop communication library, which reaches a handheld scanner
' docked through ActiveSync. There is no such device here: a folder named by the environment
' variable RAPI_DEVICE_DIR stands for the device's file system. Only what frmStart uses is here.
Namespace OpenNETCF.Desktop.Communication

    Public Delegate Sub ActiveHandler()
    Public Delegate Sub DisconnectHandler()

    ''' <summary>
    ''' Like ActiveSync's notices, which reach every program on the PC, Active and Disconnect reach
    ''' the listeners of every ActiveSync object when any RAPI connects or disconnects.
    ''' </summary>
    Public Class ActiveSync
        Private Shared ReadOnly alle As New List(Of ActiveSync)
        Public Property ConnectAsGuestOnly As Boolean
        Public Event Active As ActiveHandler
        Public Event Disconnect As DisconnectHandler

        Public Sub New()
            SyncLock alle
                alle.Add(Me)
            End SyncLock
        End Sub

        Friend Shared Sub AllenMelden(ByVal verbunden As Boolean)
            Dim empfaenger As ActiveSync()
            SyncLock alle
                empfaenger = alle.ToArray()
            End SyncLock
            For Each a As ActiveSync In empfaenger
                a.Melden(verbunden)
            Next
        End Sub

        Private Sub Melden(ByVal verbunden As Boolean)
            If verbunden Then
                RaiseEvent Active()
            Else
                RaiseEvent Disconnect()
            End If
        End Sub
    End Class

    Public Class FileInformation
        Public ReadOnly Property FileName As String

        Friend Sub New(ByVal name As String)
            FileName = name
        End Sub
    End Class

    Public Class FileList
        Private ReadOnly eintraege As New List(Of FileInformation)

        Friend Sub New(ByVal namen As IEnumerable(Of String))
            For Each name As String In namen
                eintraege.Add(New FileInformation(name))
            Next
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return eintraege.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As FileInformation
            Get
                Return eintraege(index)
            End Get
        End Property
    End Class

    Public Class CERegistry
    End Class

    Public Class RAPI
        Implements IDisposable

        Public ReadOnly Property ActiveSync As New ActiveSync
        Public ReadOnly Property Connected As Boolean

        Private Shared ReadOnly Property Geraeteordner As String
            Get
                Return Environment.GetEnvironmentVariable("RAPI_DEVICE_DIR")
            End Get
        End Property

        Public ReadOnly Property DevicePresent As Boolean
            Get
                Return Not String.IsNullOrEmpty(Geraeteordner) AndAlso Directory.Exists(Geraeteordner)
            End Get
        End Property

        Public Sub Connect()
            If Not DevicePresent Then Throw New IOException("Kein Gerät verbunden.")
            _Connected = True
            ActiveSync.AllenMelden(True)
        End Sub

        Public Sub Disconnect()
            If Not _Connected Then Return
            _Connected = False
            ActiveSync.AllenMelden(False)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Disconnect()
        End Sub

        ''' <summary>
        ''' A device path onto the folder: a leading "\" is dropped, each "\" part is a folder,
        ''' and names match whatever their case, as on the device. Only a connected RAPI reaches it.
        ''' </summary>
        Private Function PcPfad(ByVal geraetePfad As String) As String
            If Not _Connected Then Throw New IOException("Keine Verbindung zum Gerät.")
            Dim pfad As String = Geraeteordner
            For Each teil As String In geraetePfad.Split("\"c)
                If teil = "" Then Continue For
                Dim gefunden As String = Path.Combine(pfad, teil)
                If Directory.Exists(pfad) Then
                    For Each eintrag As String In Directory.GetFileSystemEntries(pfad)
                        If String.Equals(Path.GetFileName(eintrag), teil, StringComparison.OrdinalIgnoreCase) Then gefunden = eintrag
                    Next
                End If
                pfad = gefunden
            Next
            Return pfad
        End Function

        ''' <summary>
        ''' The files in the pattern's folder whose names fit its last part (* and ?, or an exact
        ''' name); an empty list when none fits.
        ''' </summary>
        Public Function EnumFiles(ByVal pattern As String) As FileList
            Dim trenner As Integer = pattern.LastIndexOf("\"c)
            Dim ordner As String = PcPfad(pattern.Substring(0, trenner + 1))
            Dim muster As New Regex("^" & Regex.Escape(pattern.Substring(trenner + 1)).Replace("\*", ".*").Replace("\?", ".") & "$", RegexOptions.IgnoreCase)
            Dim namen As New List(Of String)
            If Directory.Exists(ordner) Then
                For Each datei As String In Directory.GetFiles(ordner)
                    If muster.IsMatch(Path.GetFileName(datei)) Then namen.Add(Path.GetFileName(datei))
                Next
            End If
            namen.Sort(StringComparer.OrdinalIgnoreCase)
            Return New FileList(namen)
        End Function

        Public Sub CopyFileFromDevice(ByVal pcDatei As String, ByVal geraeteDatei As String, ByVal ueberschreiben As Boolean)
            File.Copy(PcPfad(geraeteDatei), pcDatei, ueberschreiben)
        End Sub

        Public Sub CopyFileToDevice(ByVal pcDatei As String, ByVal geraeteDatei As String, ByVal ueberschreiben As Boolean)
            File.Copy(pcDatei, PcPfad(geraeteDatei), ueberschreiben)
        End Sub

        Public Sub DeleteDeviceFile(ByVal geraeteDatei As String)
            File.Delete(PcPfad(geraeteDatei))
        End Sub

        Public Sub CreateDeviceDirectory(ByVal geraeteOrdner As String)
            Directory.CreateDirectory(PcPfad(geraeteOrdner))
        End Sub
    End Class

End Namespace
