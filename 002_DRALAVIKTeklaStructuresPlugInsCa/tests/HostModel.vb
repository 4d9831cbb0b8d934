Imports System.IO
Imports Tekla.Structures.Geometry3d
Imports Tekla.Structures.Model

' The program opens its catalogue and model from one thread.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Inserts components the way the programs do and reads back what the host's model file holds.
''' </summary>
Public Module HostModel
    Private ReadOnly ModelFile As String = InitModelFile()

    Private Function InitModelFile() As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "plugins-test-model.txt")
        File.Delete(path)
        Environment.SetEnvironmentVariable("HOST_MODEL_FILE", path)
        Return path
    End Function

    ''' <summary>The model file's lines, each split into its id, its kind of object and its key=value fields.</summary>
    Public Function Objects() As List(Of Dictionary(Of String, String))
        Dim result As New List(Of Dictionary(Of String, String))
        Call New Model().CommitChanges()
        For Each line As String In File.ReadAllLines(ModelFile)
            Dim parts = line.Split(" "c)
            Dim fields As New Dictionary(Of String, String) From {{"id", parts(0)}, {"kind", parts(1)}}
            For Each kv In parts.Skip(2)
                Dim i = kv.IndexOf("="c)
                fields(kv.Substring(0, i)) = kv.Substring(i + 1).Replace("%20", " ")
            Next
            result.Add(fields)
        Next
        Return result
    End Function

    ''' <summary>Inserts the component at the point and returns the objects it added, component first.</summary>
    Public Function Insert(name As String, at As Point, ParamArray attributes() As Object) As List(Of Dictionary(Of String, String))
        Dim before = Objects().Select(Function(o) CInt(o("id"))).DefaultIfEmpty(0).Max()
        Dim c As New Component With {.Name = name, .Number = -100000}
        For i = 0 To attributes.Length - 1 Step 2
            If TypeOf attributes(i + 1) Is Double Then
                c.SetAttribute(CStr(attributes(i)), CDbl(attributes(i + 1)))
            ElseIf TypeOf attributes(i + 1) Is Integer Then
                c.SetAttribute(CStr(attributes(i)), CInt(attributes(i + 1)))
            Else
                c.SetAttribute(CStr(attributes(i)), CStr(attributes(i + 1)))
            End If
        Next
        Dim input As New ComponentInput()
        input.AddOneInputPosition(at)
        c.SetComponentInput(input)
        If Not c.Insert() Then Return New List(Of Dictionary(Of String, String))
        Return Objects().Where(Function(o) CInt(o("id")) > before).ToList()
    End Function

    ''' <summary>The points of an object (of its operative part for a boolean part).</summary>
    Public Function Points(o As Dictionary(Of String, String)) As List(Of Double())
        Dim text = If(o.ContainsKey("points"), o("points"), o("operative.points"))
        Return text.Split(";"c).Select(Function(p) p.Split(","c).Select(Function(v) Double.Parse(v, Globalization.CultureInfo.InvariantCulture)).ToArray()).ToList()
    End Function

    Public Function Profile(o As Dictionary(Of String, String)) As String
        Return If(o.ContainsKey("profile"), o("profile"), o("operative.profile"))
    End Function
End Module
