Public Class ClsPictureBox
    Inherits PictureBox

    ''' <summary>
    ''' tile is the tile number shown and slot is the fixed slot. When shown is False, this slot
    ''' becomes the hidden empty space.
    ''' </summary>
    Public Sub New(ByVal ctrlParent As Control, ByVal tile As String, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal shown As Boolean, ByVal slot As String)
        Me.Parent = ctrlParent
        Me.Text = tile
        Me.Name = slot
        Me.Location = New Point(x, y)
        Me.Size = New Size(cx, cy)
        Me.SizeMode = PictureBoxSizeMode.StretchImage
        Me.BorderStyle = BorderStyle.FixedSingle
        Me.BackColor = Drawing.Color.Gray
        If shown Then Me.Visible = True Else Me.Visible = False
        ' Tiles never take focus when clicked.
        Me.SetStyle(ControlStyles.Selectable, False)
    End Sub

End Class
