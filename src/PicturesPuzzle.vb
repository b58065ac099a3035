' Runs a sliding picture puzzle on a grid of tiles. ButtonFrame lays out one tile per slot with
' the bottom-right slot hidden as the gap. ImageLoad cuts a chosen picture into per-slot JPEG
' files under Temp, and MPosition moves a tile into an adjacent gap. Tiles never move on screen: a
' move copies the tile number (Text) and Image into the hidden slot and hides the source slot.
' StartGame shuffles with 20000 random MPosition calls and then unlocks the tiles, each click is
' checked for the solved order, and closing the form deletes the Temp files.
Partial Class PicturesPuzzle
    Inherits Form

    ''' <summary>
    ''' Row and column counts, copied from mdlValue by ButtonFrame; the slot loops below run to c *
    ''' r.
    ''' </summary>
    Private r As Integer
    Private c As Integer
    ''' <summary>
    ''' One tile per slot, indexed by slot number minus one; the ReDim upper bound r * c leaves one
    ''' extra last element that stays Nothing.
    ''' </summary>
    Private picBox As ClsPictureBox()
    ''' <summary>
    ''' Row-boundary slot pairs, rebuilt by each MPosition call; 2 * (r - 1) entries are used, so at
    ''' most 101 fit.
    ''' </summary>
    Private p(100) As Integer
    Private chOperation As Char
    ''' <summary>
    ''' Tile width and height in pixels, used for both the frame size and the tile layout.
    ''' </summary>
    Private w As Integer = 100
    Private h As Integer = 80
    Private aryobj(25) As Object


    Public Sub New()

        InitializeComponent()

        'You can put your own code in here...

        Me.WindowState = FormWindowState.Normal
        Me.FormBorderStyle = FormBorderStyle.Fixed3D
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(1000, 600)
        ' The frame fits the whole grid plus a 4-pixel margin; with 3 columns and 2 rows it is 304
        ' by 164.
        Me.picFrame.Size = New Size(mdlValue.ColumnCount * w + 4, mdlValue.RowCount * h + 4)
        Me.picFrame.Location = New Point(0, 0)
        ' The preview is square, but no taller than leaves room for the load button below it.
        Me.picImage.Size = New Size(Me.Size.Width - Me.picFrame.Width, Math.Min(Me.Size.Width - Me.picFrame.Width, Me.ClientSize.Height - Me.btnImageLoad.Height))
        Me.picImage.Location = New Point(Me.picFrame.Width + 4, 0)
        Me.btnImageLoad.Location = New Point(Me.picFrame.Width + 4, Me.picImage.Height)
        Call ButtonFrame()   'Create PictureBox buttons
        Me.MaximizeBox = False
        ' Tiles start disabled and stay so until a shuffle unlocks them.
        Call Lock_Un_Lock(False)


    End Sub

    Private Sub ButtonFrame()

        r = mdlValue.RowCount   'Rows.
        c = mdlValue.ColumnCount   'Columns.
        ReDim picBox(r * c)
        Me.Text = "R=" & r & "; C=" & c

        Dim x, y, z As Integer
        y = 0
        z = 0
        x = 0

        ' Walks column by column: the first-row tile goes at index x1 - 1 and the inner loop fills
        ' the rows below. The tile in column x1 and row x2 therefore gets number x1 + c * (x2 - 1)
        ' and an index one less. With c = 3 and r = 2, row two holds tiles 4, 5 and 6 at indices 3
        ' to 5.
        For x1 As Integer = 1 To Me.c  '// Columns.

            x = x1 - 1
            picBox(x) = New ClsPictureBox(Me, x1, z, y, Me.w, Me.h, True, x1)
            AddHandler picBox(x).Click, AddressOf ButtonOnClick
            Me.picFrame.Controls.Add(picBox(x))

            Dim imin As Integer = x1

            For x2 As Integer = 2 To r  '// Rows.

                ' Only the bottom-right slot is created hidden, which makes it the starting gap;
                ' with r = 1 the inner loop never runs and no slot is hidden.
                If x1 = Me.c And x2 = Me.r Then

                    x = imin + Me.c - 1
                    picBox(x) = New ClsPictureBox(Me, imin + Me.c, z, y + Me.h * (x2 - 1) + 0.5, Me.w, Me.h, False, imin + Me.c)
                    AddHandler picBox(x).Click, AddressOf ButtonOnClick
                Else

                    x = imin + Me.c - 1
                    picBox(x) = New ClsPictureBox(Me, imin + Me.c, z, y + Me.h * (x2 - 1) + 0.5, Me.w, Me.h, True, imin + Me.c)
                    AddHandler picBox(x).Click, AddressOf ButtonOnClick
                End If  '// ...1 = Me.c And...

                Me.picFrame.Controls.Add(picBox(x))
                imin += Me.c
            Next   '// For x2...

            ' The next column starts w pixels further right.
            z = w * x1 + 0.5
        Next   '// For x1...

    End Sub

    Private Sub MenuFileNewOnClick(ByVal obj As Object, ByVal ea As EventArgs)

        Call Mixer()
        Call Lock_Un_Lock(True)

    End Sub

    Sub StartGame()

        mdiMain.ChMnuEnable(4)
        btnImageLoad.Enabled = False
        ' The tiles unlock after the shuffle, so a click cannot move them or win while it runs.
        Call Mixer()
        Call Lock_Un_Lock(True)

    End Sub

    Private Sub MenuFileCloseOnClick(ByVal obj As Object, ByVal ea As EventArgs)
        Me.Close()
    End Sub

    Private Sub Mixer()

        Me.Cursor = Cursors.WaitCursor

        ' Each round picks a slot from 1 to c * r, since Rnd is below 1 and Fix drops the
        ' fraction. MPosition moves that tile only if it touches the gap, so the shuffle is a
        ' chain of legal moves and stays solvable.
        For iLoop As Integer = 0 To 19999

            Me.Activate()
            Dim minIndex As Integer
            Dim maxindex As Integer
            minIndex = 1 : maxindex = c * r
            Dim i As Integer = minIndex + Fix(Rnd() * (maxindex - minIndex + 1))
            Call MPosition(i)
            ' DoEvents lets the form repaint and respond during the long loop.
            Application.DoEvents()
            Threading.Thread.Sleep(0)

        Next

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub ButtonOnClick(ByVal obj As Object, ByVal ea As EventArgs)

        Dim cpic As ClsPictureBox = obj
        ' Name holds the fixed slot number, so MPosition receives the clicked slot, not the tile
        ' number it shows.
        Dim i As Integer = cpic.Name
        Call MPosition(i)

        ' On a win the tiles lock again, so no further moves are possible until the next shuffle.
        If Me.CheckComplete Then
            MsgBox("You are a winner. Congraguration.....!")
            Call Lock_Un_Lock(False)
            mdiMain.ChMnuEnable(1)
        End If

    End Sub

    Private Function CheckComplete() As Boolean
        Try
            Dim v As Integer
            ' Scores every slot but the last: +1 when it shows its own number and -1 otherwise, so
            ' v reaches c * r - 1 only when all of them match; a 3 by 2 grid needs 5. If the gap's
            ' empty Text lies in this range, the cast throws and the result is False.
            For x As Integer = 0 To c * r - 2
                If CType(picBox(x).Text, Integer) = x + 1 Then
                    v += 1
                Else
                    v -= 1
                End If
            Next
            If v = c * r - 1 Then CheckComplete = True
        Catch ex As InvalidCastException
            CheckComplete = False
        End Try
    End Function

    Private Sub Lock_Un_Lock(ByVal unlock As Boolean)


        For i As Integer = 0 To c * r - 1

            picBox(i).Enabled = unlock

        Next

    End Sub

    Private Sub MPosition(ByVal vindex As Integer)

        Dim l As Integer
        ' t1 counts the row-boundary slots, two for each boundary between adjacent rows.
        Dim t1 As Integer = (r - 1) * 2
        Dim z As Integer
        Dim iUp As Integer = vindex - c
        Dim iDown As Integer = vindex + c
        Dim iRight As Integer = vindex + 1
        Dim iLeft As Integer = vindex - 1

        Dim k1 As Integer = 1

        ' Fills p with c * x, the last slot of row x, and c * x + 1, the first slot of row x + 1;
        ' with c = 3 and r = 2, p starts 3, 4.
        For x As Integer = 1 To t1 / 2

            While k1 < 3
                If k1 = 1 Then
                    p(l) = c * x
                ElseIf k1 = 2 Then
                    p(l) = c * x + 1
                End If
                k1 += 1
                l += 1
            End While

            k1 = 1

        Next

        ' For a boundary slot, the neighbour one step sideways that lies on the other row is set
        ' to -1, so a row end loses iRight and a row start loses iLeft. An even c tells the two
        ' apart by parity, an odd c by vindex Mod c. With c = 3, slot 3 drops right neighbour 4
        ' and slot 4 drops left neighbour 3.
        For v As Integer = 1 To t1

            If vindex = p(v - 1) Then

                For z2 As Integer = 1 To 2

                    If c Mod 2 = 0 Then

                        If vindex Mod 2 = 0 Then

                            If iRight = p(v - 1) + 1 Then
                                iRight = -1
                            End If

                        ElseIf Not vindex Mod 2 = 0 Then

                            If iLeft = p(v - 1) - 1 Then
                                iLeft = -1
                            End If

                        End If


                    ElseIf Not c Mod 2 = 0 Then

                        If Not (vindex Mod c = 0) Then

                            If iLeft = p(v - 1) - 1 Then iLeft = -1

                        ElseIf vindex Mod c = 0 Then

                            If iRight = p(v - 1) + 1 Then iRight = -1

                        End If '// If vi...

                    End If 'If c

                Next 'z2...

            End If

        Next 'v...

        For Ln As Integer = 0 To 3

            If Ln = 0 Then

                z = iRight

            ElseIf Ln = 1 Then

                z = iLeft

            ElseIf Ln = 2 Then

                z = iUp

            ElseIf Ln = 3 Then

                z = iDown

            End If

            ' Neighbours outside 1 to c * r, such as left of slot 1 or below the bottom row, are
            ' dropped as well.
            If z <= 0 Or z > c * r Then

                z = -1

            End If


            If Not z = -1 Then

                ' Only the hidden gap accepts the tile: its number and image are copied in and the
                ' given slot becomes the new gap. At most one move happens per call, and a call on
                ' the gap itself changes nothing.
                If picBox(z - 1).Visible = False Then

                    picBox(z - 1).Visible = True
                    picBox(z - 1).Text = picBox(vindex - 1).Text
                    picBox(z - 1).Image = picBox(vindex - 1).Image
                    picBox(vindex - 1).Visible = False
                    picBox(vindex - 1).Image = Nothing
                    picBox(vindex - 1).Text = ""

                End If

            End If

        Next
    End Sub

    'Image Loading Code

    Sub ImageLoad()

        Dim iCol As Integer
        Dim openfileDialog1 As New OpenFileDialog

        openfileDialog1.InitialDirectory = "Sample Pictures"
        openfileDialog1.Filter = "All files (*.*)|*.*|JPEG files (*.jpg)|*.jpg"
        ' FilterIndex 2 selects the JPEG entry of the two filters.
        openfileDialog1.FilterIndex = 2
        openfileDialog1.RestoreDirectory = True


        If openfileDialog1.ShowDialog() = DialogResult.OK Then
            Try

                Dim bmp As Bitmap
                Dim uBmp As Bitmap
                Dim w, h As Integer


                Me.Cursor = Cursors.WaitCursor


                Application.DoEvents()
                picImage.SizeMode = PictureBoxSizeMode.StretchImage
                bmp = CType(Image.FromFile(openfileDialog1.FileName), Bitmap)
                ' Piece size is the picture divided by the grid, rounded to Integer; an 800 by 600
                ' picture on 3 columns and 2 rows gives 267 by 300.
                w = bmp.Width / ColumnCount
                h = bmp.Height / RowCount
                uBmp = New Bitmap(w, h)

                Dim xa As Integer = 0
                Dim ya As Integer = 0

                ' Cuts the picture column by column, saving each piece as Temp\<slot index>.jpg
                ' and pointing that slot's tile at the file. The Temp folder under the current
                ' directory must already exist, since nothing here creates it, and a failed save
                ' ends in the Catch below.
                For x As Integer = 1 To Me.c

                    iCol = x - 1

                    For iX As Integer = 0 To w - 1
                        For iY As Integer = 0 To h - 1
                            uBmp.SetPixel(iX, iY, bmp.GetPixel(iX + xa, iY))
                        Next
                    Next

                    Dim ie As Integer = x

                    uBmp.Save(IO.Path.Combine(My.Computer.FileSystem.CurrentDirectory, "Temp", iCol.ToString & ".jpg"))
                    picBox(iCol).ImageLocation = My.Computer.FileSystem.CurrentDirectory & "\Temp\" & iCol.ToString & ".jpg"

                    Application.DoEvents()

                    For j As Integer = 2 To r

                        ' iCol still holds the previous piece here; when it equals c * (r - 1) -
                        ' 1, the next piece would be the bottom-right gap, which gets no image.
                        ' With 3 by 2 that index is 2, so slot index 5 is skipped.
                        If Not iCol = ColumnCount * (RowCount - 1) - 1 Then

                            ' Offsets advance by one pixel less than the piece size, so
                            ' neighbouring pieces share one edge line of pixels.
                            ya += h - 1

                            For iX As Integer = 0 To w - 1
                                For iY As Integer = 0 To h - 1
                                    uBmp.SetPixel(iX, iY, bmp.GetPixel(iX + xa, iY + ya))
                                Next
                            Next


                            ' Same index scheme as ButtonFrame, so each piece goes to the slot
                            ' whose starting tile number matches its place in the picture.
                            iCol = ie + Me.c - 1

                            uBmp.Save(IO.Path.Combine(My.Computer.FileSystem.CurrentDirectory, "Temp", iCol.ToString & ".jpg"))
                            picBox(iCol).ImageLocation = My.Computer.FileSystem.CurrentDirectory & "\Temp\" & iCol.ToString & ".jpg"

                            Application.DoEvents()
                            ie += Me.c

                        End If '// If Not iCol...

                    Next ' For j...

                    xa += w - 1
                    ya = 0

                Next 'For x....

                uBmp.Dispose()
                ' The preview of an earlier load is released as the new one replaces it.
                If picImage.Image IsNot Nothing Then picImage.Image.Dispose()
                ' The full bitmap stays on as the preview and is released by the next load.
                picImage.Image = bmp
                Me.Cursor = Cursors.Default
                mdiMain.ChMnuEnable(2)

            Catch ex As Exception

                ' Any failure, including an unreadable file, stops the load with a message.
                Me.Cursor = Cursors.Default
                MsgBox("The picture could not be loaded.")
                Exit Sub

            End Try


        End If

    End Sub


    Private Sub btnImageLoad_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImageLoad.Click

        Call ImageLoad()

    End Sub


    Private Sub PicturesPuzzle_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed

        ' The Temp pieces are removed when the form closes.
        Call ClearTempImg()

    End Sub

    Sub ClearTempImg()

        Try

            Me.Cursor = Cursors.WaitCursor
            mdiMain.ChMnuEnable(3)

            ' Deletes every file in Temp, not only this form's pieces; any error, such as a
            ' missing folder, is swallowed after the cursor is restored.
            For Each f As String In My.Computer.FileSystem.GetFiles(My.Computer.FileSystem.CurrentDirectory & "\Temp\")
                My.Computer.FileSystem.DeleteFile(f)
                Application.DoEvents()
            Next

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            Me.Cursor = Cursors.Default

        End Try

    End Sub

End Class
