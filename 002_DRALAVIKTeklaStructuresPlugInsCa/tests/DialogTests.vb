Imports System.Windows.Forms
Imports Xunit

Public Class DialogTests
    ''' <summary>Lets the dialog handle its events.</summary>
    Private Shared Sub Wait()
        For i = 1 To 10
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Next
    End Sub

    Private Shared Function Open(form As Form) As Form
        form.Show()
        Wait()
        Return form
    End Function

    Private Shared Function Box(form As Form, name As String) As Control
        Return form.Controls.Find(name, True).Single()
    End Function

    ''' <summary>Clicks a button of the dialog's OK/Apply/Modify/Get/OnOff/Cancel row and returns what it printed.</summary>
    Private Shared Function Press(form As Form, button As String) As String
        Dim printed As New IO.StringWriter()
        Dim out = Console.Out
        Console.SetOut(printed)
        Try
            CType(Box(form, button & "Button"), Button).PerformClick()
            Wait()
        Finally
            Console.SetOut(out)
        End Try
        Return printed.ToString()
    End Function

    <Fact>
    Public Sub AppliedPartNumberIsKeptAndGetShowsIt()
        Dim form = Open(New LiType21PropForm())
        Box(form, "partnoTextBox").Text = "212215"
        ' The catalogue's ranges of the part; E starts at its lowest value.
        Assert.Equal("( 400 .. 500)", Box(form, "lEdimInfo").Text)
        Assert.Equal("( 0 .. 100)", Box(form, "lBlockPosInfo").Text)
        Assert.Equal("400", Box(form, "edimTextBox").Text)
        Assert.Equal("", Press(form, "Apply"))

        Box(form, "partnoTextBox").Text = ""
        Box(form, "edimTextBox").Text = ""
        Press(form, "Get")
        Assert.Equal("212215", Box(form, "partnoTextBox").Text)
        Assert.Equal("400", Box(form, "edimTextBox").Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub ApplyRefusesValuesOutsideTheCatalogue()
        Dim form = Open(New LiType21PropForm())
        Box(form, "partnoTextBox").Text = "212215"
        Box(form, "edimTextBox").Text = "399"
        Dim said = Press(form, "Apply")
        Assert.Contains("The E is less than the catalogue's minimum.", said)
        Box(form, "edimTextBox").Text = "501"
        Assert.Contains("The E is greater than the catalogue's maximum.", Press(form, "Apply"))
        Box(form, "edimTextBox").Text = "450"
        Box(form, "blockposTextBox").Text = "101"
        Assert.Contains("The Block position is greater than the catalogue's maximum.", Press(form, "Apply"))
        Box(form, "partnoTextBox").Text = "219999"
        Assert.Contains("The part number is not in the catalogue.", Press(form, "Apply"))
        form.Close()
    End Sub

    ''' <summary>Typing E moves the block position with it and back: a hanger's block position grows
    ''' with E above its lowest value, a support's with E below its highest.</summary>
    <Fact>
    Public Sub EAndBlockPositionMoveTogether()
        Dim hanger = Open(New LiType21PropForm())
        Box(hanger, "partnoTextBox").Text = "212215"
        Box(hanger, "edimTextBox").Focus()
        Box(hanger, "edimTextBox").Text = "450"
        Assert.Equal("50", Box(hanger, "blockposTextBox").Text)
        Box(hanger, "blockposTextBox").Focus()
        Box(hanger, "blockposTextBox").Text = "20"
        Assert.Equal("420", Box(hanger, "edimTextBox").Text)
        hanger.Close()

        ' 162215: E from 250 to 400 (e 400, travel 150); a new support starts at its highest E.
        Dim support = Open(New LiType16_15PropForm())
        Box(support, "partnoTextBox").Text = "162215"
        Assert.Equal("400", Box(support, "edimTextBox").Text)
        Box(support, "edimTextBox").Focus()
        Box(support, "edimTextBox").Text = "350"
        Assert.Equal("50", Box(support, "blockposTextBox").Text)
        support.Close()
    End Sub
End Class
