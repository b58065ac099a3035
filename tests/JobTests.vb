''' <summary>One test for each job of the program, from its menu to what it shows and writes.</summary>
Public Class JobTests
    Inherits PuzzleTest

    ''' <summary>
    ''' Starts the program through My.Application with a 3 x 4 setting and checks the first puzzle
    ''' before any click.
    ''' </summary>
    <Fact>
    Public Sub Start_opens_a_puzzle_of_the_setting_size_with_the_last_slot_empty()
        WriteSetting("Rows=3" & vbCrLf & "Columns=4")
        ' The checks run in the callback while the forms still exist, so their results wait in
        ' these locals to be asserted after the program ends.
        Dim title As String = Nothing, count, empty As Integer, locked, gray, newOn, processOn, buttonShown As Boolean
        RunProgram(Sub()
                       title = Puzzle.Text
                       count = Tiles().Count()
                       empty = EmptySlot()
                       locked = Tiles().All(Function(t) Not t.Enabled)
                       gray = Tiles().All(Function(t) t.BackColor = Color.Gray)
                       newOn = Item(0, 0).Enabled
                       processOn = Item(1).Enabled
                       buttonShown = Puzzle.btnImageLoad.Bottom <= Puzzle.ClientSize.Height
                       Main.Close()
                   End Sub)
        Assert.Equal("R=3; C=4", title)
        Assert.Equal(12, count)
        ' Slots count row by row from 1, so a 3 x 4 puzzle ends at slot 12.
        Assert.Equal(12, empty)
        Assert.True(locked And gray)
        Assert.False(newOn Or processOn)
        Assert.True(buttonShown)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub Option_ok_rewrites_setting_txt_and_cancel_changes_nothing()
        OpenMain(4, 5)
        Dim shown As String = Nothing
        ' Answering is set before the click, since PerformClick returns only when the modal dialog
        ' closes; the clock passes the dialog here a tick after it shows.
        Answering = Sub(f)
                        Dim options As Picture_Slider.frmOption = f
                        shown = options.nudRows.Value & "x" & options.nudColumns.Value
                        options.nudRows.Value = 3
                        options.nudColumns.Value = 6
                        options.btnOk.PerformClick()
                    End Sub
        Item(2, 0).PerformClick()
        Assert.Equal("4x5", shown)
        ' The file holds exactly two lines joined by CRLF, with no line break after them.
        Assert.Equal("Rows=3" & vbCrLf & "Columns=6", IO.File.ReadAllText("setting.txt"))

        Answering = Sub(f)
                        Dim options As Picture_Slider.frmOption = f
                        options.nudRows.Value = 2
                        options.btnCancel.PerformClick()
                    End Sub
        Item(2, 0).PerformClick()
        ' Rows stay 3 although the dialog was set to 2 before Cancel.
        Assert.Equal(3, Picture_Slider.RowCount)
        Assert.Equal(6, Picture_Slider.ColumnCount)
        Assert.Equal("Rows=3" & vbCrLf & "Columns=6", IO.File.ReadAllText("setting.txt"))
    End Sub

    <Fact>
    Public Sub Load_picture_cuts_it_into_a_slice_a_tile_saved_in_Temp()
        OpenMain(2, 3)
        ' Six 100-pixel squares, three across and two down: colour k, counted from 0, fills column
        ' k Mod 3 and row k \ 3, so Cyan, k = 4, sits at 100, 100.
        Dim colors As Color() = {Color.Red, Color.Lime, Color.Blue, Color.Yellow, Color.Cyan, Color.Magenta}
        Dim picture As New Bitmap(300, 200)
        Using g As Graphics = Graphics.FromImage(picture)
            For slot As Integer = 0 To 5
                g.FillRectangle(New SolidBrush(colors(slot)), (slot Mod 3) * 100, (slot \ 3) * 100, 100, 100)
            Next
        End Using
        picture.Save(SamplePicture("picture.jpg"), Imaging.ImageFormat.Png)
        ChooseFile(SamplePicture("picture.jpg"))
        Item(0, 1).PerformClick()

        ' Each tile loads its slice in the background, showing a 16 x 16 mark until then.
        WaitFor(Function() Enumerable.Range(1, 5).All(Function(slot) Tile(slot).Image IsNot Nothing AndAlso Tile(slot).Image.Width = 100))
        ' Slot k should show colour k - 1; a summed R, G and B difference of up to 60 at the
        ' middle pixel counts as a match.
        For slot As Integer = 1 To 5
            Dim middle As Color = CType(Tile(slot).Image, Bitmap).GetPixel(50, 50)
            Assert.InRange(Math.Abs(CInt(middle.R) - colors(slot - 1).R) + Math.Abs(CInt(middle.G) - colors(slot - 1).G) + Math.Abs(CInt(middle.B) - colors(slot - 1).B), 0, 60)
        Next
        ' The empty slot 6 gets no slice, so Temp holds five files.
        Assert.Null(Tile(6).Image)
        Assert.Equal(5, TempFiles().Length)
        Assert.NotNull(Puzzle.picImage.Image)
        Assert.True(Item(1).Enabled)
    End Sub

    <Fact>
    Public Sub Start_game_shuffles_by_slides_and_unlocks_the_tiles()
        OpenMain(3, 3)
        Item(1, 0).PerformClick()
        Dim shown As String() = Enumerable.Range(1, 9).Select(Function(slot) Tile(slot).Text).ToArray()
        ' Sorted, the texts must be the blank and 1 to 8 once each, so no tile is lost or doubled.
        Assert.Equal({"", "1", "2", "3", "4", "5", "6", "7", "8"}, shown.OrderBy(Function(t) t).ToArray())
        Assert.Equal("", Tile(EmptySlot()).Text)
        Assert.NotEqual({"1", "2", "3", "4", "5", "6", "7", "8", ""}, shown)
        Assert.True(Tiles().All(Function(t) t.Enabled))
        ' While playing, New, Load, Process and the image button are off.
        Assert.False(Item(0, 0).Enabled Or Item(0, 1).Enabled Or Item(1).Enabled Or Puzzle.btnImageLoad.Enabled)
    End Sub

    <Fact>
    Public Sub Play_slides_tiles_beside_the_empty_slot_until_the_winner_message()
        OpenMain(2, 2)
        Item(1, 0).PerformClick()
        Dim empty As Integer = EmptySlot()
        ' In a 2 x 2 grid, 5 - empty is the slot diagonally across from the gap (1 and 4, 2 and
        ' 3), so this click moves nothing.
        Click(5 - empty)
        Assert.Equal(empty, EmptySlot())

        ' Slots 1, 2, 4, 3 go round the 2 x 2 grid: sliding the next one round always brings the tiles home.
        Dim round As Integer() = {1, 2, 4, 3}
        For moves As Integer = 1 To 12
            If Messages.Count > 0 Then Exit For
            ' This picks the slot after the gap in the round, wrapping at the end: a gap at 4 is
            ' index 2, so slot 3 is clicked.
            Dim beside As Integer = round((Array.IndexOf(round, EmptySlot()) + 1) Mod 4)
            Click(beside)
            ' A slide swaps the tile and the gap, so the gap lands on the clicked slot.
            Assert.Equal(beside, EmptySlot())
        Next
        Assert.Equal({"You are a winner. Congraguration.....!"}, Messages)
        Assert.True(Tiles().All(Function(t) Not t.Enabled))
        Assert.True(Item(0, 1).Enabled And Item(0, 2).Enabled)
    End Sub

    <Fact>
    Public Sub Close_deletes_the_slices_in_Temp()
        OpenMain(2, 2)
        ' Close must remove any file in Temp.
        IO.File.WriteAllText(IO.Path.Combine(Folder, "Temp", "0.jpg"), "slice")
        Item(0, 2).PerformClick()
        WaitFor(Function() Main.MdiChildren.Length = 0)
        Assert.Empty(TempFiles())
        Assert.True(Item(0, 0).Enabled)
        Assert.False(Item(0, 1).Enabled Or Item(1).Enabled Or Item(0, 2).Enabled)
    End Sub

    <Fact>
    Public Sub New_opens_a_puzzle_of_the_current_rows_and_columns()
        OpenMain(2, 2)
        Item(0, 2).PerformClick()
        WaitFor(Function() Main.MdiChildren.Length = 0)
        ' RowCount is changed in the program while setting.txt still says 2 x 2, so New must use
        ' the current value.
        Picture_Slider.RowCount = 3
        Item(0, 0).PerformClick()
        Assert.Equal("R=3; C=2", Puzzle.Text)
        Assert.Equal(6, EmptySlot())
        Assert.False(Item(0, 0).Enabled)
        Assert.True(Item(0, 1).Enabled And Item(0, 2).Enabled)
    End Sub

    <Fact>
    Public Sub Exit_ends_the_program()
        WriteSetting("Rows=2" & vbCrLf & "Columns=2")
        ' Exit must end Application.Run itself, or the 30-second watch ends it and the test fails.
        RunProgram(Sub() Item(0, 3).PerformClick())
        Assert.Empty(Application.OpenForms)
    End Sub

End Class
