Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's own forms in a folder of the test's own, as the program does from the folder
''' it starts in, and answers its modal dialogs, found among the open forms whichever has the focus:
''' message boxes are read and closed, any other dialog is handed to Answering once it shows. One
''' that nothing answers is closed after 30 seconds, so that the test fails and does not hang.
''' </summary>
Public MustInherit Class PuzzleTest
    Implements IDisposable

    Protected ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    Protected ReadOnly Messages As New List(Of String)
    Protected Answering As Action(Of Form)
    Private ReadOnly Clock As New Timer With {.Interval = 100}
    Private seen As Form
    Private seenAt As Date
    Protected Main As Picture_Slider.mdiMain

    Protected Sub New()
        IO.Directory.CreateDirectory(IO.Path.Combine(Folder, "Temp"))
        Environment.CurrentDirectory = Folder
        AddHandler Clock.Tick, AddressOf AnswerDialogs
        Clock.Start()
    End Sub

    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        Dim dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
        If dialog Is Nothing Then Return
        If dialog.GetType().Name = "MessageBoxForm" Then
            Messages.Add(dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog))
            dialog.Close()
        ElseIf dialog IsNot seen Then
            ' Answered a tick after it shows, once it has filled itself in.
            seen = dialog
            seenAt = Date.Now
        ElseIf Answering IsNot Nothing Then
            Dim answer As Action(Of Form) = Answering
            Answering = Nothing
            answer(dialog)
        ElseIf Date.Now > seenAt.AddSeconds(30) Then
            dialog.Close()
        End If
    End Sub

    Protected Sub WriteSetting(ByVal text As String)
        IO.File.WriteAllText(IO.Path.Combine(Folder, "setting.txt"), text)
    End Sub

    ''' <summary>Shows the main window, as My.Application does, and waits for its first puzzle.</summary>
    Protected Sub OpenMain(ByVal rows As Integer, ByVal columns As Integer)
        WriteSetting("Rows=" & rows & vbCrLf & "Columns=" & columns)
        ShowMain()
    End Sub

    Protected Sub ShowMain()
        Main = Picture_Slider.My.MyProject.Forms.mdiMain
        Main.Show()
        WaitFor(Function() Main.MdiChildren.Length = 1)
    End Sub

    ''' <summary>
    ''' Runs the program through My.Application, calling whenOpen once the puzzle shows; a program
    ''' still running 30 seconds on is ended, and the test fails.
    ''' </summary>
    Protected Sub RunProgram(ByVal whenOpen As Action)
        Dim until As Date = Date.Now.AddSeconds(30), called As Boolean
        Dim watch As New Timer With {.Interval = 100}
        AddHandler watch.Tick, Sub()
                                   If Date.Now > until Then Application.Exit()
                                   Main = Application.OpenForms.OfType(Of Picture_Slider.mdiMain)().FirstOrDefault()
                                   If called OrElse Main Is Nothing OrElse Main.MdiChildren.Length = 0 Then Return
                                   called = True
                                   whenOpen()
                               End Sub
        watch.Start()
        Picture_Slider.My.MyProject.Application.Run(New String() {})
        watch.Dispose()
        Assert.True(called And Date.Now < until, "the program did not end")
    End Sub

    Protected Sub WaitFor(ByVal done As Func(Of Boolean))
        Dim until As Date = Date.Now.AddSeconds(30)
        While Not done() AndAlso Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Assert.True(done(), "timed out")
    End Sub

    Friend ReadOnly Property Puzzle As Picture_Slider.PicturesPuzzle
        Get
            Return Main.MdiChildren(0)
        End Get
    End Property

    ''' <summary>The menu item at File (0), Process (1) or Tool (2), and its place below.</summary>
    Protected Function Item(ByVal top As Integer, Optional ByVal below As Integer = -1) As MenuItem
        If below < 0 Then Return Main.Menu.MenuItems(top)
        Return Main.Menu.MenuItems(top).MenuItems(below)
    End Function

    ''' <summary>The tile control that stands at the given slot, numbered row by row from 1.</summary>
    Protected Function Tile(ByVal slot As Integer) As Picture_Slider.ClsPictureBox
        Return Puzzle.picFrame.Controls(slot.ToString())
    End Function

    Protected Sub Click(ByVal slot As Integer)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Tile(slot), {EventArgs.Empty})
    End Sub

    Protected Function Tiles() As IEnumerable(Of Control)
        Return Puzzle.picFrame.Controls.Cast(Of Control)()
    End Function

    ''' <summary>The slot of the hidden tile, the empty space.</summary>
    Protected Function EmptySlot() As Integer
        Return Tiles().Single(Function(t) Not t.Visible).Name
    End Function

    ''' <summary>
    ''' A file in Sample Pictures, where ImageLoad's dialog opens when that folder exists; elsewhere
    ''' Mono's dialog opens in the folder it last saw, which may be gone, and then refuses the file.
    ''' </summary>
    Protected Function SamplePicture(ByVal name As String) As String
        Return IO.Path.Combine(IO.Directory.CreateDirectory(IO.Path.Combine(Folder, "Sample Pictures")).FullName, name)
    End Function

    ''' <summary>Answers the next file dialog by typing the file's path and pressing Open.</summary>
    Protected Sub ChooseFile(ByVal file As String)
        Answering = Sub(dialog)
                        Dim controls As Control() = dialog.Controls.Cast(Of Control)().ToArray()
                        controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                        ' Pressed after this tick, so that a message box the dialog shows is answered too.
                        dialog.BeginInvoke(New Action(AddressOf controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick))
                    End Sub
    End Sub

    Protected Function TempFiles() As String()
        Return IO.Directory.GetFiles(IO.Path.Combine(Folder, "Temp"))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Main IsNot Nothing AndAlso Not Main.IsDisposed Then Main.Close()
        Clock.Dispose()
        Environment.CurrentDirectory = IO.Path.GetTempPath()
        IO.Directory.Delete(Folder, True)
    End Sub

End Class
