Imports System.Diagnostics
Imports System.IO
Imports Xunit

''' <summary>
''' Runs the program as a user does, "PlacePart -import [-catalog name] files", on the sample
''' .L3D files of 006, each run with a model file of its own.
''' </summary>
Public Class L3DImportTests
    ''' <summary>
    ''' The test output folder holds the program, the sample .L3D files and any program copies, and
    ''' every run uses it as its working directory.
    ''' </summary>
    Private Shared ReadOnly Bin As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>Runs the program and returns the model's lines and what it printed.</summary>
    Private Shared Function Run(program As String, ParamArray args() As String) As Tuple(Of String(), String)
        ' GetTempFileName creates an empty file, so a run that inserts nothing still leaves a
        ' file, and ReadAllLines then returns an empty array.
        Dim model As String = Path.GetTempFileName()
        ' Only arguments ending in ".L3D" (case-sensitive) become quoted full paths in the output
        ' folder, so "support.L3D" reaches the program as that file's full path, while "-import",
        ' "-catalog" and "2020" pass unchanged.
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(Bin, program) & """ " & String.Join(" ", args.Select(Function(a) If(a.EndsWith(".L3D"), """" & Path.Combine(Bin, a) & """", a)))) With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True, .WorkingDirectory = Bin}
        ' The program finds its model through HOST_MODEL_FILE, so each run writes only into its
        ' own temporary file.
        start.EnvironmentVariables("HOST_MODEL_FILE") = model
        Using p As Process = Process.Start(start)
            ' Closing standard input at once means a program that reads from it gets end of input
            ' instead of waiting for a user.
            p.StandardInput.Close()
            ' The output is read to its end before waiting for exit, so a full output pipe cannot
            ' block both processes.
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            ' The model file is read only after the process has exited, so it holds everything the
            ' run wrote.
            Return Tuple.Create(File.ReadAllLines(model), output)
        End Using
    End Function

    Private Shared Function Component(lines As String(), name As String) As String
        ' Single fails when no line or more than one line matches, so each use also checks that
        ' the component was inserted exactly once; the spaces around the name keep "TYPE_2" from
        ' matching "TYPE_21".
        Return lines.Single(Function(l) l.Contains(" Component ") AndAlso l.Contains(" name=" & name & " "))
    End Function

    <Fact>
    Public Sub ImportInsertsTheSupportTurnedAndMoved()
        Dim result = Run("PlacePart.exe", "-import", "-catalog", "2020", "support.L3D")
        Dim lines = result.Item1
        ' Global info: at (1000, 2000, 0 + height 3000), turned by Z-angle 90 the other way round.
        Dim support = Component(lines, "VelveLio")
        ' The last triple is the support's point: z is the ground 0 plus the height 3000. The
        ' first three triples are the axes after the quarter turn.
        Assert.Contains(" frame=0,-1,0;1,0,0;0,0,1;1000,2000,3000 ", support)
        Assert.Contains("attr.HangerMarkNumber=s:HM-01", support)
        Assert.Contains("attr.VelvavexDrwNumber=s:D-4711", support)
        Assert.Contains("attr.PipeDiameter=d:114.3", support)
        ' Each part of the list in its slot; the clamp turned a quarter back and 200 down.
        Assert.Contains("attr.P01_PartNumber=s:212215", support)
        ' The clamp is the second part of the list, so its offset lands in the P02 slot.
        Assert.Contains("attr.P02_Zoff=d:-200", support)
        Assert.Contains("attr.Material=s:S235", Component(lines, "DRALAVIK_CATALOG_PART__TYPE_21"))
        ' Its z of 2800 is the support's 3000 plus the clamp's Zoff of -200.
        Assert.Contains(" frame=1,0,0;0,1,0;0,0,1;1000,1950,2800 ", Component(lines, "DRALAVIK_CATALOG_PART__TYPE_45"))
    End Sub

    <Fact>
    Public Sub OlderFilesTakeTheMaterialFromTheirMaterialLines()
        Dim lines = Run("PlacePart.exe", "-import", "-catalog", "2020", "support-v9.L3D").Item1
        Assert.Contains("attr.Material=s:S355", Component(lines, "DRALAVIK_CATALOG_PART__TYPE_21"))
        ' In this older file the clamp sits straight above the origin at z 2400, with unturned
        ' axes.
        Assert.Contains(" frame=1,0,0;0,1,0;0,0,1;0,0,2400 ", Component(lines, "DRALAVIK_CATALOG_PART__TYPE_45"))
    End Sub

    <Fact>
    Public Sub FileStartingWithAPotAndADecimalTemperatureIsImported()
        Dim support = Component(Run("PlacePart.exe", "-import", "-catalog", "2020", "pot-first.L3D").Item1, "VelveLio")
        Assert.Contains("attr.P01_PartNumber=s:202915", support)
        Assert.Contains("attr.Temperature=d:20.5", support)
    End Sub

    <Fact>
    Public Sub FileWithoutPartsInsertsNothing()
        Dim result = Run("PlacePart.exe", "-import", "-catalog", "2020", "empty.L3D")
        ' An empty file adds no lines to the model, so the file stays as GetTempFileName created
        ' it.
        Assert.Empty(result.Item1)
        ' The message is read from the program's standard output.
        Assert.Contains("No parts found", result.Item2)
    End Sub

    <Fact>
    Public Sub CatalogueComesFromTheCommandLineElseTheProgramName()
        ' Overwriting replaces a copy left by an earlier run; the number in the copy's name is
        ' what selects catalogue 2020.
        File.Copy(Path.Combine(Bin, "PlacePart.exe"), Path.Combine(Bin, "PlacePart2020.exe"), True)
        Assert.Contains("attr.Catalog=s:2020", Component(Run("PlacePart2020.exe", "-import", "support.L3D").Item1, "VelveLio"))
        ' Neither a -catalog argument nor a number in the program name gives catalogue 2010.
        Assert.Contains("attr.Catalog=s:2010", Component(Run("PlacePart.exe", "-import", "support.L3D").Item1, "VelveLio"))
        Assert.Contains("attr.Catalog=s:2020", Component(Run("PlacePart.exe", "-import", "-catalog", "2020", "support.L3D").Item1, "VelveLio"))
    End Sub
End Class
