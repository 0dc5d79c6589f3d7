' A tile map editor: a MAP file is read as a flat byte array in which each byte picks a tile, and
' a companion PLY file of raw RGB pixels is cut into 120 tiles of 32x32. Opening a MAP also tries
' the PLY with the same base name. The shared loaded flag and tiles collection gate every drawing
' and editing handler. Panel1 shows the scrolled map and Panel2 the scrolled tile strip; left
' clicks or drags on the map paint the selected tile, and right clicks pick one up.
Imports System.Collections.ObjectModel

Public Class Form1
    Public Sub New()
        InitializeComponent()
        AddHandler Panel1.MouseMove, AddressOf Panel1_MouseMove
    End Sub

    ''' <summary>
    ''' The map is 256 cells wide in row-major order, so cell (3,2) is byte 3 + 512 = 515; Byte
    ''' parameters keep both coordinates within 0..255.
    ''' </summary>
    Function CoordsToAddress(ByVal x As Byte, ByVal y As Byte) As Integer
        Return x + (y * 256)
    End Function
    ''' <summary>
    ''' The PLY image is 320 pixels wide at 3 bytes per pixel, so each row takes 960 bytes; pixel
    ''' (10,1) starts at byte 30 + 960 = 990.
    ''' </summary>
    Function CoordsToAddressPLY(ByVal x As Integer, ByVal y As Integer) As UInt32
        Return (x * 3) + (y * 960)
    End Function

    Private Sub ScrollBar_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll, VScrollBar1.Scroll
        If Not loaded Then Exit Sub
        DrawLevel()
    End Sub

    Private Level As New Bitmap(640, 480)
    Private lastMouse As Point
    Private map As Byte()
    ''' <summary>
    ''' Renders into an offscreen 640x480 bitmap, then copies it to the panel in one draw.
    ''' </summary>
    Friend Sub DrawLevel() Handles Panel1.Paint
        Using g As Graphics = Graphics.FromImage(Level)
            g.Clear(Color.Blue)
            ' Exiting here skips the copy to the panel, so nothing reaches the screen until both
            ' map and tiles exist.
            If Not loaded OrElse map Is Nothing Then Exit Sub
            ' Only cells overlapping the view are drawn: with a scroll value of 100 and a width of
            ' 640, columns 3 through 23 are drawn, and column 3 lands at x = -4.
            For i As Byte = HScrollBar1.Value \ 32 To (HScrollBar1.Value + Panel1.Width) \ 32
                For j As Byte = VScrollBar1.Value \ 32 To (VScrollBar1.Value + Panel1.Height) \ 32
                    g.DrawImage(tiles(map(CoordsToAddress(i, j))), (i * 32) - HScrollBar1.Value, (j * 32) - VScrollBar1.Value, 32, 32)
                Next
            Next
            Using pg As Graphics = Panel1.CreateGraphics
                pg.DrawImage(Level, 0, 0, 640, 480)
            End Using
        End Using
    End Sub
    Private Sub Panel2_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel2.MouseClick
        If Not loaded Then Exit Sub
        ' Tiles are stacked one per 32 pixels, so y = 40 with a scroll of 64 selects tile 104 \ 32
        ' = 3.
        If e.Button = Windows.Forms.MouseButtons.Left Then Tilesel.Value = ((e.Y + VScrollBar2.Value) \ 32)
    End Sub
    Friend Sub DrawList() Handles Panel2.Paint
        ' The strip is a single tile wide and as tall as the panel.
        Using PL As New Bitmap(32, Panel2.Height), g As Graphics = Graphics.FromImage(PL)
            g.Clear(Color.Blue)
            If Not loaded Then Exit Sub

            ' Draws only the tiles that fall inside the visible part of the strip.
            For j As Byte = VScrollBar2.Value \ 32 To (VScrollBar2.Value + Panel2.Height) \ 32
                g.DrawImage(tiles(j), 0, (j * 32) - VScrollBar2.Value, 32, 32)
            Next

            Using pg As Graphics = Panel2.CreateGraphics
                pg.DrawImage(PL, 0, 0, 32, Panel2.Height)
            End Using
        End Using
    End Sub
    Private Sub Panel1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseClick
        If Not loaded OrElse map Is Nothing Then Exit Sub
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                ' Panel coordinates plus the scroll offsets give the cell, whose byte is set to
                ' the selected tile number before redrawing.
                map(CoordsToAddress((e.X + HScrollBar1.Value) \ 32, (e.Y + VScrollBar1.Value) \ 32)) = Tilesel.Value
                DrawLevel()
            Case Windows.Forms.MouseButtons.Right
                ' The picked number goes into the selector, which updates the preview through
                ' Tilesel_ValueChanged.
                Tilesel.Value = map(CoordsToAddress((e.X + HScrollBar1.Value) \ 32, (e.Y + VScrollBar1.Value) \ 32))
        End Select
    End Sub
    Private Sub Panel1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Only movement with a button held repeats the click action; an unchanged position or a
        ' point outside the panel is skipped, so the same cell is not rewritten and cells out of
        ' view are not touched.
        If e.Button = Windows.Forms.MouseButtons.None OrElse e.Location = lastMouse OrElse Not Panel1.ClientRectangle.Contains(e.Location) Then Exit Sub
        lastMouse = e.Location
        Panel1_MouseClick(sender, e)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim dia As New OpenFileDialog
        With dia
            .DefaultExt = "map"
            .Filter = "MAP Files|*.map"
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                Try
                    ' The whole file becomes the map, and its length is not checked here.
                    map = My.Computer.FileSystem.ReadAllBytes(.FileName)
                Catch ex As Exception
                    MsgBox("There was an error opening the MAP file!" + vbCrLf + "The error returned was: " + ex.Message, MsgBoxStyle.Critical)
                    Exit Sub
                End Try
                TextBox1.Text = .FileName
                Button2.Enabled = True
                ' A failing tileset load only shows a message, and the map stays loaded.
                LoadPLY(IO.Path.ChangeExtension(.FileName, ".ply"))
            End If
        End With
    End Sub
    Dim tiles As New Collection(Of Bitmap)
    Dim loaded As Boolean = False
    Private Sub LoadPLY(ByVal fileName As String)
        Try
            Dim data As Byte() = My.Computer.FileSystem.ReadAllBytes(fileName)
            Dim newTiles As New Collection(Of Bitmap)
            ' 12 rows of 10 tiles are numbered left to right, then top to bottom, so tile n sits
            ' at column n Mod 10 and row n \ 10.
            For j = 0 To 11
                For i = 0 To 9
                    Dim p As New Bitmap(32, 32)
                    For y = 0 To 31
                        For x = 0 To 31
                            Dim pixel As UInt32 = CoordsToAddressPLY(i * 32 + x, j * 32 + y)
                            ' The three bytes are read in red, green, blue order.
                            p.SetPixel(x, y, Color.FromArgb(data(pixel), data(pixel + 1), data(pixel + 2)))
                        Next
                    Next
                    newTiles.Add(p)
                Next
            Next
            ' The tiles and the flag are replaced only after every tile decodes, so a failing file
            ' leaves the previous set in place.
            tiles = newTiles
            loaded = True
            TextBox2.Text = fileName
            Tilesel.Value = 0
            PictureBox1.Image = tiles(0)
            DrawLevel()
            DrawList()
        Catch ex As Exception
            MsgBox("There was an error opening the PLY file!" + vbCrLf + "The error returned was: " + ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Tilesel_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tilesel.ValueChanged
        If loaded Then
            PictureBox1.Image = tiles(Tilesel.Value)
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim dia As New SaveFileDialog
        With dia
            .DefaultExt = "map"
            .Filter = "MAP Files|*.map"
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                Try
                    ' Passing False overwrites the file with the loaded bytes and any edits made
                    ' to them.
                    My.Computer.FileSystem.WriteAllBytes(.FileName, map, False)
                Catch ex As Exception
                    MsgBox("There was an error saving the MAP file!" + vbCrLf + "The error returned was: " + ex.Message, MsgBoxStyle.Critical)
                End Try
            End If
        End With
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim dia As New OpenFileDialog
        With dia
            .DefaultExt = "ply"
            .Filter = "PLY Files|*.ply"
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                LoadPLY(.FileName)
            End If
        End With
    End Sub

    Private Sub VScrollBar2_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar2.Scroll
        If Not loaded Then Exit Sub
        DrawList()
    End Sub

End Class
