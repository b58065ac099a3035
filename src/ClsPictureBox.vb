Public Class ClsPictureBox
    Inherits PictureBox

    ''' <summary>
    ''' str is the tile number shown and ne is the fixed slot. When vtf is False, this slot becomes
    ''' the hidden empty space.
    ''' </summary>
    Public Sub New(ByVal ctrlParent As Control, ByVal str As String, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal vtf As Boolean, ByVal ne As String)
        Me.Parent = ctrlParent
        Me.Text = str
        Me.Name = ne
        Me.Location = New Point(x, y)
        Me.Size = New Size(cx, cy)
        Me.SizeMode = PictureBoxSizeMode.StretchImage
        Me.BorderStyle = BorderStyle.FixedSingle
        Me.BackColor = Drawing.Color.Gray
        If vtf Then Me.Visible = True Else Me.Visible = False
        ' Tiles never take focus when clicked.
        Me.SetStyle(ControlStyles.Selectable, False)
    End Sub

End Class
