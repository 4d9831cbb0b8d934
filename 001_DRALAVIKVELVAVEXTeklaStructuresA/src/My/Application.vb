Namespace My
    ''' <summary>
    ''' The program's settings are the catalogue plug-ins' settings.
    ''' </summary>
    Friend Class ApplicationSettings
        Inherits DRALAVIK.TeklaStructures.PlugIns.Catalog.My.VelvavexAcadPlugInSettings
    End Class

    ''' <summary>
    ''' PlacePart shows the part placing dialog. With "-import" it imports the .L3D files named on
    ''' the command line instead, or those picked in a file dialog when it names none.
    ''' </summary>
    Partial Friend Class MyApplication
        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            ApplicationSettings.Initialize()
            If Not e.CommandLine.Contains("-import") Then Return
            e.Cancel = True
            Dim catalog As String = InsPartManDialog.GetCatalog("PlacePart")
            Dim files = e.CommandLine.Where(Function(a) a.EndsWith(".L3D", StringComparison.OrdinalIgnoreCase)).ToList()
            If files.Count = 0 Then SelectL3DFiles(catalog)
            For Each file As String In files
                ImportL3DFile(catalog, file)
            Next
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            MainForm = New InsPartManDialog
        End Sub
    End Class
End Namespace
