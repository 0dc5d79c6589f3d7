''' <summary>
''' Exercises Form1 through reflection: it writes a synthetic tile sheet file once, places a
''' generated map in the form's private map field, and calls private and protected methods such as
''' LoadPLY, OnScroll and OnMouseClick directly instead of sending real input. Each sheet pixel's
''' blue channel is its tile index, and each map byte follows a fixed formula. A test can therefore
''' read one pixel of the Level bitmap and know which map tile was drawn there. Open sets the map
''' before LoadPLY, and tests read Level straight after Open without another draw call.
''' </summary>
Public Class Form1Tests
    ' Sheet pixel (x, y) has red x, green y and blue the index of the tile it belongs to.
    Private Shared Function Sheet(ByVal x As Integer, ByVal y As Integer) As Color
        ' Ten 32-pixel columns by twelve rows give indices 0 to 119; for example, pixel (70, 40)
        ' gets blue 2 + 1 * 10 = 12.
        Return Color.FromArgb(x Mod 256, y Mod 256, x \ 32 + (y \ 32) * 10)
    End Function

    ' Map tile (x, y) holds (x + 3y) Mod 120.
    Private Shared Function TileAt(ByVal x As Integer, ByVal y As Integer) As Integer
        ' Mod 120 keeps every value a valid tile index; for example, TileAt(3, 3) = 12.
        Return (x + 3 * y) Mod 120
    End Function

    ''' <summary>
    ''' The shared initializer runs once, so every test reads the same temp file.
    ''' </summary>
    Private Shared ReadOnly PlyPath As String = WritePly()
    Private Shared Function WritePly() As String
        ' Headerless RGB, three bytes per pixel, row-major with a 320-pixel stride, 368,640 bytes
        ' in all.
        Dim data(320 * 384 * 3 - 1) As Byte
        For y = 0 To 383
            For x = 0 To 319
                Dim c As Color = Sheet(x, y)
                data((x + y * 320) * 3) = c.R
                data((x + y * 320) * 3 + 1) = c.G
                data((x + y * 320) * 3 + 2) = c.B
            Next
        Next
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "SRMapEd.Tests.ply")
        IO.File.WriteAllBytes(path, data)
        Return path
    End Function

    Private Shared Function CallHidden(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        ' Invoke wraps any exception from the called method, so a throwing handler fails the test.
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function
    Private Shared Function Field(ByVal name As String) As FieldInfo
        Return GetType(Form1).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance)
    End Function
    Private Shared Function Click(ByVal button As MouseButtons, ByVal x As Integer, ByVal y As Integer) As MouseEventArgs
        Return New MouseEventArgs(button, 1, x, y, 0)
    End Function

    ' A Form1 with the PLY loaded, after a 256x128 map when withMap is set, as Button1_Click does.
    Private Shared Function Open(ByVal withMap As Boolean) As Form1
        Dim f As New Form1()
        If withMap Then
            Dim map(256 * 128 - 1) As Byte
            For i = 0 To map.Length - 1
                ' Rows are 256 bytes wide, so map tile (x, y) sits at index x + y * 256.
                map(i) = TileAt(i Mod 256, i \ 256)
            Next
            Field("map").SetValue(f, map)
        End If
        CallHidden(f, "LoadPLY", PlyPath)
        Return f
    End Function
    Private Shared Function Tiles(ByVal f As Form1) As Collections.ObjectModel.Collection(Of Bitmap)
        Return Field("tiles").GetValue(f)
    End Function
    ' The tile drawn at view tile (col, row), read from its centre in the Level bitmap.
    Private Shared Function Drawn(ByVal f As Form1, ByVal col As Integer, ByVal row As Integer) As Integer
        ' Every pixel of a tile shares its blue value, so the centre gives the tile index whatever
        ' the red and green values are.
        Return CType(Field("Level").GetValue(f), Bitmap).GetPixel(col * 32 + 16, row * 32 + 16).B
    End Function

    <Fact>
    Public Sub StartCreatesForm1()
        ' OnCreateMainForm is called without running the application, and MainForm is then read by
        ' reflection.
        Dim app As New Global.SRMapEd.My.MyApplication()
        CallHidden(app, "OnCreateMainForm")
        Dim main As Form = app.GetType().GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(app)
        Assert.IsType(Of Form1)(main)
        Assert.Equal("SRMapEd", main.Text)
    End Sub

    <Fact>
    Public Sub LoadPLYCutsTheSheetIntoTiles()
        Dim f As Form1 = Open(True)
        Dim t = Tiles(f)
        Assert.Equal(120, t.Count)
        For n = 0 To 119
            For y = 0 To 31
                For x = 0 To 31
                    ' Tile n comes from sheet column n Mod 10 and row n \ 10; for example, tile 23
                    ' starts at pixel (96, 64).
                    Assert.Equal(Sheet((n Mod 10) * 32 + x, (n \ 10) * 32 + y).ToArgb(), t(n).GetPixel(x, y).ToArgb())
                Next
            Next
        Next
        Assert.Equal(PlyPath, f.TextBox2.Text)
        Assert.Same(t(0), f.PictureBox1.Image)
    End Sub

    <Fact>
    Public Sub TruncatedPLYKeepsTheTilesBefore()
        Dim f As Form1 = Open(True)
        Dim t = Tiles(f)
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "SRMapEd.Tests.short.ply")
        ' 50,000 bytes is more than one tile row (320 * 32 * 3 = 30,720 bytes) but less than two,
        ' so the file ends inside the second row of tiles.
        IO.File.WriteAllBytes(path, IO.File.ReadAllBytes(PlyPath).Take(50000).ToArray())
        ' The error MsgBox is modal, so a timer closes it.
        Dim closer As New Timer With {.Interval = 100}
        ' A WinForms timer ticks from the message loop that the modal box keeps pumping, and each
        ' tick closes every open form except f.
        AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form).Where(Function(w) w IsNot f).ToList().ForEach(Sub(w) w.Close())
        closer.Start()
        CallHidden(f, "LoadPLY", path)
        closer.Stop()
        ' The same collection instance must survive the failed load, and DrawLevel must still run
        ' afterwards.
        Assert.Same(t, Tiles(f))
        f.DrawLevel()
    End Sub

    <Fact>
    Public Sub LevelIsDrawnFromTheMapAndScrolls()
        Dim f As Form1 = Open(True)
        Assert.Equal(TileAt(1, 2), Drawn(f, 1, 2))
        f.HScrollBar1.Value = 64
        f.VScrollBar1.Value = 32
        ' Scroll values count pixels, so 64 and 32 shift the view by two columns and one row. View
        ' tile (1, 2) then shows map tile (3, 3), which holds 12. Only the vertical OnScroll is
        ' raised, so the redraw must read both bars.
        CallHidden(f.VScrollBar1, "OnScroll", New ScrollEventArgs(ScrollEventType.ThumbPosition, 32))
        Assert.Equal(TileAt(3, 3), Drawn(f, 1, 2))
    End Sub

    <Fact>
    Public Sub ClicksOnTheLevelPaintAndPick()
        Dim f As Form1 = Open(True)
        f.VScrollBar1.Value = 64
        f.Tilesel.Value = 42
        ' With a vertical offset of two rows, point (69, 37) is view tile (2, 1). That is map tile
        ' (2, 3), at index 2 + 3 * 256 = 770.
        CallHidden(f.Panel1, "OnMouseClick", Click(MouseButtons.Left, 2 * 32 + 5, 32 + 5))
        Assert.Equal(42, CType(Field("map").GetValue(f), Byte())(2 + 3 * 256))
        Assert.Equal(42, Drawn(f, 2, 1))
        ' A right click picks instead of painting: (37, 5) is view tile (1, 0), which is map tile
        ' (1, 2), so Tilesel becomes 7.
        CallHidden(f.Panel1, "OnMouseClick", Click(MouseButtons.Right, 32 + 5, 5))
        Assert.Equal(TileAt(1, 2), f.Tilesel.Value)
    End Sub

    <Fact>
    Public Sub DragWithTheLeftButtonPaintsEachTile()
        Dim f As Form1 = Open(True)
        f.Tilesel.Value = 50
        ' A move with no button must not paint, so byte 2 keeps TileAt(2, 0) = 2.
        CallHidden(f.Panel1, "OnMouseMove", Click(MouseButtons.None, 2 * 32 + 5, 5))
        CallHidden(f.Panel1, "OnMouseMove", Click(MouseButtons.Left, 5, 5))
        CallHidden(f.Panel1, "OnMouseMove", Click(MouseButtons.Left, 32 + 5, 5))
        ' x = -40 lies left of the panel; the move must not throw, and only the first three bytes
        ' are checked.
        CallHidden(f.Panel1, "OnMouseMove", Click(MouseButtons.Left, -40, 5))
        Dim map As Byte() = Field("map").GetValue(f)
        Assert.Equal(New Byte() {50, 50, TileAt(2, 0)}, map.Take(3).ToArray())
    End Sub

    <Fact>
    Public Sub PaletteClickSelectsTileAndPreviewFollows()
        Dim f As Form1 = Open(True)
        ' x = 10 is in the first 32 pixels and y = 101 is in row 3, so tile 3 is chosen. Tilesel
        ' holds a Decimal, hence 3D.
        CallHidden(f.Panel2, "OnMouseClick", Click(MouseButtons.Left, 10, 3 * 32 + 5))
        Assert.Equal(3D, f.Tilesel.Value)
        f.Tilesel.Value = 7
        Assert.Same(Tiles(f)(7), f.PictureBox1.Image)
    End Sub

    <Fact>
    Public Sub PaletteScrolledToItsEndReachesTheLastTile()
        Dim f As Form1 = Open(True)
        ' Maximum - LargeChange + 1 is the largest value a user can scroll to.
        f.VScrollBar2.Value = f.VScrollBar2.Maximum - f.VScrollBar2.LargeChange + 1
        CallHidden(f.VScrollBar2, "OnScroll", New ScrollEventArgs(ScrollEventType.Last, f.VScrollBar2.Value))
        ' After that scroll, the panel's bottom pixel row must select the last tile.
        CallHidden(f.Panel2, "OnMouseClick", Click(MouseButtons.Left, 10, f.Panel2.Height - 1))
        Assert.Equal(119D, f.Tilesel.Value)
    End Sub

    <Fact>
    Public Sub PLYWithoutMapLeavesTheLevelEmpty()
        Dim f As Form1 = Open(False)
        Assert.Equal(120, Tiles(f).Count)
        ' Clicking the level without a map must neither throw nor create one.
        CallHidden(f.Panel1, "OnMouseClick", Click(MouseButtons.Left, 5, 5))
        Assert.Null(Field("map").GetValue(f))
    End Sub
End Class
