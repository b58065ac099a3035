''' <summary>
''' A white label with a sunken 3D border, placed on the given parent at the given position and
''' size, and allowed to take focus.
''' </summary>
Public Class ClsLabel
    Inherits Label


    Public Sub New(ByVal ctrlParent As Control, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer)

        Me.Parent = ctrlParent
        Me.Location = New Point(x, y)
        Me.Size = New Size(cx, cy)
        Me.BackColor = Color.White
        Me.BorderStyle = BorderStyle.Fixed3D
        Me.SetStyle(ControlStyles.Selectable, True)

    End Sub


End Class
