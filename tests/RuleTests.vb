''' <summary>The rules the jobs rest on: slides, the win, reading setting.txt and a failed load.</summary>
Public Class RuleTests
    Inherits PuzzleTest

    <Theory>
    <InlineData(4)>
    <InlineData(3)>
    Public Sub A_tile_does_not_slide_across_the_end_of_a_row(ByVal columns As Integer)
        OpenMain(2, columns)
        ' Clicking from 2c - 1 down to c + 1 walks the gap left along the bottom row; with 3
        ' columns, clicking 5 then 4 leaves it at 4.
        For slot As Integer = 2 * columns - 1 To columns + 1 Step -1
            Click(slot)
        Next
        ' Slot c ends the top row and c + 1 starts the next, so they are not neighbours.
        Click(columns)
        Assert.Equal(columns + 1, EmptySlot())
        ' Slot 1 is above c + 1, so the gap moves up, then right to c.
        Click(1)
        For slot As Integer = 2 To columns
            Click(slot)
        Next
        Click(columns + 1)
        Assert.Equal(columns, EmptySlot())
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub The_empty_slot_back_in_the_corner_is_no_win_while_the_tiles_are_out_of_order()
        OpenMain(2, 2)
        ' Starting from 1, 2, 3 and the gap, these slides take the gap round and leave 2, 3, 1.
        For Each slot As Integer In {3, 1, 2, 4}
            Click(slot)
        Next
        Assert.Equal(4, EmptySlot())
        Assert.Equal({"2", "3", "1"}, {Tile(1).Text, Tile(2).Text, Tile(3).Text})
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub A_missing_setting_txt_shows_File_Not_Found_and_the_puzzle_still_opens()
        ' With no setting.txt written, ShowMain still waits for one puzzle.
        ShowMain()
        Assert.Equal({"File Not Found"}, Messages)
    End Sub

    <Fact>
    Public Sub A_file_that_is_no_picture_stops_the_load_with_a_message()
        OpenMain(2, 2)
        IO.File.WriteAllText(SamplePicture("text.jpg"), "no picture")
        ChooseFile(SamplePicture("text.jpg"))
        Item(0, 1).PerformClick()
        Assert.Equal({"The picture could not be loaded."}, Messages)
        Assert.Empty(TempFiles())
        Assert.Null(Tile(1).Image)
        Assert.False(Item(1).Enabled)
    End Sub

End Class
