' Stand-in for Webservice.exe, the separate program that exports results to and imports lists
' from the internet database. That program and its database can't be had here: this one only
' appends the argument it was started with, one line per start, to Webservice.log in its own
' folder, and ends.
Module Webservice
    Sub Main(ByVal args As String())
        Dim ordner As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        System.IO.File.AppendAllText(System.IO.Path.Combine(ordner, "Webservice.log"), String.Join(" ", args) & Environment.NewLine)
    End Sub
End Module
