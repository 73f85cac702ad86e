Imports System.Reflection

''' <summary>The chart's display settings and the colour file they are saved in.</summary>
Public Class ChartTests

    ''' <summary>The colour file's record, read as the program writes it.</summary>
    Private Shared Function Saved() As (Back As Integer, Grid As Integer, Trace As Integer, GridOn As Byte)
        ' Reads the colour file from the working directory: three 32-bit integers at offsets 0, 4
        ' and 8 (back, grid and trace as ARGB), then the grid flag at byte 12.
        Dim bytes = File.ReadAllBytes("WS2019T4_Data.bin")
        Return (BitConverter.ToInt32(bytes, 0), BitConverter.ToInt32(bytes, 4), BitConverter.ToInt32(bytes, 8), bytes(12))
    End Function

    ''' <summary>Answers the colour dialog by picking colour and pressing OK.</summary>
    Private Shared Function PickColour(form As Form1, colour As Color) As DialogAnswer
        ' The form's non-public ColorDialog1 is fetched by reflection so that the answer can set
        ' its Color just before OK is pressed.
        Dim dialog = DirectCast(GetType(Form1).GetProperty("ColorDialog1", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(form), ColorDialog)
        Return Answer("OK", Sub(f) dialog.Color = colour)
    End Function

    ''' <summary>The colour shown on the chart at a point, as read from the screen.</summary>
    Private Shared Function ChartPixel(form As Form, x As Integer, y As Integer) As Color
        Dim chart = Find(Of PictureBox)(form, "PictureBox1")
        ' Copies one screen pixel at the chart point. The result is only meaningful while the form
        ' is shown and that point is not covered on screen.
        Using shot As New Bitmap(1, 1), g = Graphics.FromImage(shot)
            g.CopyFromScreen(chart.PointToScreen(New Point(x, y)), Point.Empty, New Size(1, 1))
            Return shot.GetPixel(0, 0)
        End Using
    End Function

    <Fact>
    Public Sub GridOnOffRedrawsTheChartAndSavesTheFlag()
        Ui.Run(Sub()
                   Dim form = Connected()
                   Click(form, "Button77")
                   Assert.Equal("Grid Off", Text(form, "Button77"))
                   Assert.Equal(0, Saved().GridOn)
                   ' Point (40, 100) shows black with the grid off and DimGray with it on, so the
                   ' test relies on that point lying on a grid line.
                   Assert.Equal(Color.Black.ToArgb(), ChartPixel(form, 40, 100).ToArgb())
                   Click(form, "Button77")
                   Assert.Equal("Grid On", Text(form, "Button77"))
                   Assert.Equal(1, Saved().GridOn)
                   Assert.Equal(Color.DimGray.ToArgb(), ChartPixel(form, 40, 100).ToArgb())
               End Sub)
    End Sub

    <Fact>
    Public Sub GridColourIsPickedAndRestored()
        Ui.Run(Sub()
                   Dim form = Connected()
                   Using PickColour(form, Color.Blue)
                       Click(form, "Button76")
                   End Using
                   ' Colours are compared as ARGB integers, because the file holds only the
                   ' integer, not a named Color.
                   Assert.Equal(Color.Blue.ToArgb(), Saved().Grid)
                   ' Right-clicking asks for confirmation, and "Yes" puts back the default colour,
                   ' which is DimGray for the grid. The next two tests expect Silver for the trace
                   ' and SlateGray for the back.
                   Using Answer("Yes")
                       MouseDown(form, "Button76", MouseButtons.Right)
                   End Using
                   Assert.Contains(Answered, Function(t) t.Contains("Change to default color."))
                   Assert.Equal(Color.DimGray.ToArgb(), Saved().Grid)
               End Sub)
    End Sub

    <Fact>
    Public Sub TraceColourIsPickedAndRestored()
        Ui.Run(Sub()
                   Dim form = Connected()
                   Using PickColour(form, Color.Yellow)
                       Click(form, "Button78")
                   End Using
                   Assert.Equal(Color.Yellow.ToArgb(), Saved().Trace)
                   Using Answer("Yes")
                       MouseDown(form, "Button78", MouseButtons.Right)
                   End Using
                   Assert.Equal(Color.Silver.ToArgb(), Saved().Trace)
               End Sub)
    End Sub

    <Fact>
    Public Sub BackColourRecoloursTheFormAndIsRestored()
        Ui.Run(Sub()
                   Dim form = Connected()
                   Using PickColour(form, Color.Navy)
                       Click(form, "Button75")
                   End Using
                   ' The back colour is expected on both the form and GroupBox9, so the change
                   ' reaches the group boxes as well as the form.
                   Assert.Equal(Color.Navy.ToArgb(), form.BackColor.ToArgb())
                   Assert.Equal(Color.Navy.ToArgb(), Back(form, "GroupBox9").ToArgb())
                   Assert.Equal(Color.Navy.ToArgb(), Saved().Back)
                   Using Answer("Yes")
                       MouseDown(form, "Button75", MouseButtons.Right)
                   End Using
                   Assert.Equal(Color.SlateGray.ToArgb(), form.BackColor.ToArgb())
                   Assert.Equal(Color.SlateGray.ToArgb(), Saved().Back)
               End Sub)
    End Sub

    <Fact>
    Public Sub SavedSettingsAreAppliedAtTheNextStart()
        Ui.Run(Sub()
                   Dim form = Connected()
                   Using PickColour(form, Color.DarkOliveGreen)
                       Click(form, "Button75")
                   End Using
                   Click(form, "Button77")
                   form.Close()
                   ' The number of message boxes so far is recorded, so the restart can be shown
                   ' to open none.
                   Dim boxes = Answered.Count

                   ' A new Form1 is given 200 ms of message pumping to load the file. It must show
                   ' the saved back colour, including on GroupBox4, and the grid flag, with no box
                   ' asked.
                   Dim again As New Form1()
                   again.Show()
                   Pump(200)
                   Assert.Equal(boxes, Answered.Count)
                   Assert.Equal(Color.DarkOliveGreen.ToArgb(), again.BackColor.ToArgb())
                   Assert.Equal(Color.DarkOliveGreen.ToArgb(), Back(again, "GroupBox4").ToArgb())
                   Assert.Equal("Grid Off", Text(again, "Button77"))
               End Sub)
    End Sub
End Class
