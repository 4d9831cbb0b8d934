Imports System.Diagnostics
Imports System.IO
Imports Xunit

''' <summary>
''' Runs "RunVelvavex -catalog 2020 [-cfg N]" as a user does, on a model file holding a round pipe
''' (id 1) and the beam that carries it (id 2), answering the picks on standard input.
''' </summary>
Public Class RunVelvavexTests
    Private Const Pipe As String = "1 Beam profile=RO114.3*6 material=S235 points=0,0,0;6000,0,0"

    ''' <summary>Runs the program on the model and returns the model's lines afterwards and what it printed.</summary>
    Private Shared Function Run(model As String(), picks As String, ParamArray args() As String) As Tuple(Of String(), String)
        Dim file As String = Path.GetTempFileName()
        IO.File.WriteAllLines(file, model)
        Dim bin As String = AppDomain.CurrentDomain.BaseDirectory
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(bin, "RunVelvavex.exe") & """ -catalog 2020 " & String.Join(" ", args)) With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True, .WorkingDirectory = bin}
        start.EnvironmentVariables("HOST_MODEL_FILE") = file
        Using p As Process = Process.Start(start)
            p.StandardInput.Write(picks)
            p.StandardInput.Close()
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return Tuple.Create(IO.File.ReadAllLines(file), output)
        End Using
    End Function

    Private Shared Function Components(lines As String(), name As String) As String()
        Return lines.Where(Function(l) l.Contains(" Component ") AndAlso l.Contains(" name=" & name & " ")).ToArray()
    End Function

    <Fact>
    Public Sub SupportHangsFromTheBeamAboveThePipe()
        Dim lines = Run({Pipe, "2 Beam profile=HEB200 material=S235 points=2000,-1000,1000;2000,1000,1000"}, "1" & vbLf & "2" & vbLf).Item1
        ' Connection point: under the beam's centre line by half its height (200), above the pipe.
        Dim support = Components(lines, "VelveLio").Single()
        Assert.Contains(" frame=1,0,0;0,1,0;0,0,1;2000,0,900 ", support)
        Assert.Contains("attr.PipeDiameter=d:114.3", support)
        Assert.Contains("attr.P01_Edim=d:800", support)
        ' The hanger starts at the beam, the clamp sits on the pipe centre.
        Assert.Contains(";2000,0,900 ", Components(lines, "DRALAVIK_CATALOG_PART__TYPE_21").Single())
        Assert.Contains(";2000,0,0 ", Components(lines, "DRALAVIK_CATALOG_PART__TYPE_45").Single())
    End Sub

    <Fact>
    Public Sub SupportReachesSidewaysToAColumnBesideThePipe()
        Dim lines = Run({Pipe, "2 Beam profile=HEB200 material=S235 points=2000,1000,-1000;2000,1000,1000"}, "1" & vbLf & "2" & vbLf).Item1
        ' Connection point: on the column's face, half the flange thickness (15) from its centre line.
        Dim support = Components(lines, "VelveLio").Single()
        Assert.Contains(" frame=1,0,0;0,0,-1;0,1,0;2000,992.5,0 ", support)
        Assert.Contains(";2000,0,0 ", Components(lines, "DRALAVIK_CATALOG_PART__TYPE_45").Single())
    End Sub

    <Fact>
    Public Sub SupportOnAPartThatIsNotABeamStartsAtThePickedPoint()
        Dim lines = Run({Pipe, "2 ContourPlate profile=PL20 material=S235 points=1500,-500,1000;2500,-500,1000;2500,500,1000"}, "1" & vbLf & "2" & vbLf & "2000 0 900" & vbLf).Item1
        Assert.Contains(" frame=1,0,0;0,1,0;0,0,1;2000,0,900 ", Components(lines, "VelveLio").Single())
    End Sub

    <Fact>
    Public Sub ConfigLevelIsTheHighestDigitOfCfg()
        Dim model = {Pipe, "2 Beam profile=HEB200 material=S235 points=2000,-1000,1000;2000,1000,1000"}
        ' Level 5 is configuration 17 of the design program, level 1 is 13, no level is 0.
        Assert.Contains("attr.VelvavexDrwNumber=s:CFG17-", Components(Run(model, "1" & vbLf & "2" & vbLf, "-cfg", "35").Item1, "VelveLio").Single())
        Assert.Contains("attr.VelvavexDrwNumber=s:CFG13-", Components(Run(model, "1" & vbLf & "2" & vbLf, "-cfg", "1").Item1, "VelveLio").Single())
        Assert.Contains("attr.VelvavexDrwNumber=s:CFG0-", Components(Run(model, "1" & vbLf & "2" & vbLf).Item1, "VelveLio").Single())
    End Sub

    <Fact>
    Public Sub RepickedSupportIsReplaced()
        Dim model = {Pipe, "2 Beam profile=HEB200 material=S235 points=2000,-1000,1000;2000,1000,1000"}
        Dim first = Run(model, "1" & vbLf & "2" & vbLf, "-cfg", "1").Item1
        Dim old = Components(first, "VelveLio").Single()
        Dim second = Run(first, old.Split(" "c)(0) & vbLf & "1" & vbLf & "2" & vbLf, "-cfg", "1").Item1
        Dim support = Components(second, "VelveLio").Single()
        Assert.NotEqual(old.Split(" "c)(0), support.Split(" "c)(0))
        ' The new support keeps the drawing number of the one it replaces.
        Assert.Contains(old.Split(" "c).Single(Function(f) f.StartsWith("attr.VelvavexDrwNumber=")), support)
    End Sub

    <Fact>
    Public Sub EmptyModelEndsInTheSelectionMessage()
        Dim result = Run({}, "")
        Assert.Empty(result.Item1)
        Assert.Contains("Program aborted: error in the selection", result.Item2)
    End Sub
End Class
