Imports System.IO
Imports System.Windows.Forms
Imports DRALAVIK.VELVAVEX.TeklaStructures.Applications
Imports Xunit

' One form and one model at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' These tests drive the dialog in this process and share one model file for all tests.
''' </summary>
Public Class PlacePartTests
    ''' <summary>
    ''' The shared initializer runs before any test uses the class, so HOST_MODEL_FILE is already
    ''' set when a form or model is created.
    ''' </summary>
    Private Shared ReadOnly ModelFile As String = InitModelFile()

    Private Shared Function InitModelFile() As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "placepart-test-model.txt")
        ' File.Delete does not throw for a missing file, so each test run starts from an empty
        ' model file.
        File.Delete(path)
        Environment.SetEnvironmentVariable("HOST_MODEL_FILE", path)
        ' The host is running, with its model open, before the program starts.
        Dim model As New Tekla.Structures.Model.Model()
        Return path
    End Function

    Private Shared Function Find(Of T As Control)(form As Form, name As String) As T
        ' Searching all children also finds controls inside panels or tabs; Single fails the test
        ' if the name is missing or repeated.
        Return CType(form.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>Lets the form handle its events for the given time (its range check runs a second after typing).</summary>
    Private Shared Sub Wait(milliseconds As Integer)
        Dim until = DateTime.Now.AddMilliseconds(milliseconds)
        While DateTime.Now < until
            ' Each pass lets the form's timers and handlers run on this thread, then sleeps 20 ms
            ' until the time is up.
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>Opens the dialog and picks the type and part number as a user does.</summary>
    Private Shared Function OpenWith(typ As String, partNo As String) As InsPartManDialog
        Dim form As New InsPartManDialog()
        form.Show()
        Wait(300)
        Dim types = Find(Of ComboBox)(form, "cbType")
        ' FindStringExact returns -1 when no item matches, which leaves nothing selected.
        types.SelectedIndex = types.FindStringExact(typ)
        ' The pause lets the form fill the part-number list for the chosen type before that list
        ' is searched.
        Wait(300)
        Dim numbers = Find(Of ComboBox)(form, "cbArtNo")
        numbers.SelectedIndex = numbers.FindStringExact(partNo)
        Wait(300)
        Return form
    End Function

    <Fact>
    Public Sub InsertPlacesThePickedPartAtTheTypedPoint()
        Dim form = OpenWith("TYPE21", "212215")
        Find(Of TextBox)(form, "tbEdim").Text = "450"
        Dim keyboard = Console.In
        ' The insert button reads its point from Console.In, so "100 200 300" stands in for the
        ' user's typed coordinates.
        Console.SetIn(New StringReader("100 200 300" & vbLf))
        Try
            Find(Of Button)(form, "btnInsertPart").PerformClick()
        Finally
            ' The keyboard reader is restored in Finally, so later tests read the real input even
            ' if the click throws.
            Console.SetIn(keyboard)
        End Try
        ' The changes are committed before the file is read, so the inserted objects have been
        ' written to it.
        Call New Tekla.Structures.Model.Model().CommitChanges()

        ' Lines from earlier tests stay in the file, so the component just inserted is the last
        ' one.
        Dim component = File.ReadAllLines(ModelFile).Last(Function(l) l.Contains(" Component "))
        Assert.Contains("name=DRALAVIK_CATALOG_PART__TYPE_21 ", component)
        Assert.Contains(";100,200,300 ", component)
        Assert.Contains("attr.partno=s:212215", component)
        Assert.Contains("attr.edim=d:450", component)
        Dim id = component.Split(" "c)(0)
        ' The id is the first field of the line; a line owned by that id shows that the component
        ' created objects of its own.
        Assert.Contains(File.ReadAllLines(ModelFile), Function(l) l.Contains(" owner=" & id & " "))
    End Sub

    <Fact>
    Public Sub TypedValuesAreClampedToTheCatalogueRange()
        ' 212215: block position 0 .. 100 (travel digit 2), E 400 .. 500.
        Dim form = OpenWith("TYPE21", "212215")
        Dim e = Find(Of TextBox)(form, "tbEdim")
        Dim blockPos = Find(Of TextBox)(form, "tbBlockPos")

        e.Text = "900"
        ' The range check runs a second after typing, so the 1500 ms wait lets it finish.
        Wait(1500)
        Assert.Equal("500", e.Text)
        ' E 900 is cut to the maximum of 500, and the block position follows to 500 - 400 = 100.
        Assert.Equal("100", blockPos.Text)

        e.Text = "10"
        Wait(1500)
        Assert.Equal("400", e.Text)

        blockPos.Text = "500"
        Wait(1500)
        ' A block position of 500 is cut to its maximum of 100, and E stays 400 + 100 = 500.
        Assert.Equal("100", blockPos.Text)
        Assert.Equal("500", e.Text)
        form.Close()
    End Sub
End Class
