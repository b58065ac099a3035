''' <summary>
''' Builds the MDI parent's File, Process and Tool menus in code and hosts one PicturesPuzzle child,
''' whose reference the menu handlers share. On first activation it reads the row and column counts
''' from setting.txt in the current directory into the shared RowCount and ColumnCount properties.
''' It then opens the puzzle child with New and Process disabled. The Option dialog edits those
''' counts, and on OK they are written back to the same file in the Name=value line format the
''' reader parses. ChMnuEnable switches groups of menu items between fixed states after actions.
''' </summary>
Public Class mdiMain
    'Declare menu variable 
    Dim miNew As MenuItem
    Dim miLoadPic As MenuItem
    Dim miClose As MenuItem
    ''' <summary>
    ''' Kept as a field, unlike miStart, so that Start can disable the whole Process menu.
    ''' </summary>
    Dim miProcess As MenuItem
    '//---------------------------------------------------------------------
    '//declare from
    Dim frmPicPuzzle As PicturesPuzzle
    '//---------------------------------------------------------------------
    Dim fst As Boolean = True

    Public Sub New()
        Dim seq As Integer
        Dim miExit, miFile, miOption, miStart, miTool As MenuItem
        InitializeComponent()
        Menu = New MainMenu()


        ' Each item binds its click handler and shortcut at construction, and the ampersand in the
        ' caption marks its access key.
        miNew = New MenuItem("&New", AddressOf MenuFileNewOnClick, Shortcut.CtrlN)
        miLoadPic = New MenuItem("&Load Picture", AddressOf MenuFileLoadPicOnClick, Shortcut.CtrlL)
        miStart = New MenuItem("&Start", AddressOf MenuFileStartOnClick, Shortcut.CtrlS)
        miClose = New MenuItem("Close", AddressOf MenuFileCloseOnClick, Shortcut.CtrlC)
        miExit = New MenuItem("E&xit", AddressOf MenuFileExitOnClick, Shortcut.CtrlX)

        miOption = New MenuItem("&Option", AddressOf MenuOptionOnClick, Shortcut.CtrlT)
        miFile = New MenuItem("&File")
        miProcess = New MenuItem("&Process")
        miTool = New MenuItem("&Tool")

        '//Compose menu File
        seq = Menu.MenuItems.Add(miFile)
        ' Add returns the index of the new top-level item, so seq selects the menu just added for
        ' its submenu items.
        Menu.MenuItems(seq).MenuItems.Add(miNew)
        Menu.MenuItems(seq).MenuItems.Add(miLoadPic)
        Menu.MenuItems(seq).MenuItems.Add(miClose)
        Menu.MenuItems(seq).MenuItems.Add(miExit)

        '//Compose menu Process
        seq = Menu.MenuItems.Add(miProcess)
        Menu.MenuItems(seq).MenuItems.Add(miStart)

        '//Compose menu Tool
        seq = Menu.MenuItems.Add(miTool)
        Menu.MenuItems(seq).MenuItems.Add(miOption)

    End Sub

    Private Sub MenuFileLoadPicOnClick(ByVal obj As Object, ByVal ea As EventArgs)
        ' Acts on whichever child frmPicPuzzle currently refers to; state 1 then enables Load
        ' Picture and Close and keeps New off.
        frmPicPuzzle.ImageLoad()
        ChMnuEnable(1)
    End Sub
    Private Sub MenuOptionOnClick(ByVal obj As System.Object, ByVal ea As System.EventArgs)
        Dim frmOption As New frmOption()
        ' frmOption copies its spinner values into RowCount and ColumnCount only when OK is
        ' clicked, so the file is rewritten only with accepted values.
        If DialogResult.OK = frmOption.ShowDialog(Me) Then
            SaveSetting()
        End If
        ' A form shown with ShowDialog is hidden rather than disposed when it closes, so it is
        ' released here.
        frmOption.Dispose()
    End Sub
    Private Sub MenuFileStartOnClick(ByVal obj As Object, ByVal ea As EventArgs)
        ' Disabling Process blocks a second Start while a game is running.
        miProcess.Enabled = False
        frmPicPuzzle.StartGame()
    End Sub
    '//##############################################################################################
    Private Sub MenuFileNewOnClick(ByVal obj As Object, ByVal ea As EventArgs)
        ' The new child replaces the stored reference, so Load Picture, Start and Close act on the
        ' most recent puzzle window.
        frmPicPuzzle = New PicturesPuzzle()
        frmPicPuzzle.MdiParent = Me
        frmPicPuzzle.Show()
        ChMnuEnable(1)
    End Sub
 
    Private Sub MenuFileExitOnClick(ByVal obj As Object, ByVal ea As EventArgs)
        Application.Exit()
    End Sub
    Private Sub MenuFileCloseOnClick(ByVal obj As Object, ByVal ea As EventArgs)
        frmPicPuzzle.Close()
    End Sub

    Private Sub mdiMain_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Activated fires each time the window regains focus; fst limits this setup to the first
        ' time, and settings are loaded before the child is created.
        If fst Then
            OpenSetting()
            miNew.Enabled = False
            miProcess.Enabled = False
            frmPicPuzzle = New PicturesPuzzle()
            frmPicPuzzle.MdiParent = Me
            frmPicPuzzle.Show()
            fst = False
        End If
    End Sub

    '############################################################################################
    '//make a new or open menu's enable to false
    '//new, file ,start ,process
    '//while the new file process is going on or unsave
    Public Sub ChMnuEnable(ByVal id As Int32)
        ' Id 1 enables Load Picture and Close, and id 2 also enables Process. Id 3 leaves only New
        ' enabled, id 4 leaves only Close, and any other id changes nothing.
        Select Case id
            Case 1
                miNew.Enabled = False
                miLoadPic.Enabled = True
                miClose.Enabled = True
            Case 2
                miNew.Enabled = False
                miProcess.Enabled = True
                miLoadPic.Enabled = True
                miClose.Enabled = True
            Case 3
                miNew.Enabled = True
                miLoadPic.Enabled = False
                miProcess.Enabled = False
                miClose.Enabled = False
            Case 4
                miNew.Enabled = False
                miLoadPic.Enabled = False
                miProcess.Enabled = False
                miClose.Enabled = True
        End Select
    End Sub
    Private Sub SaveSetting()
        ' False overwrites the file, and the two lines match the Name=value form that OpenSetting
        ' parses, with rows first.
        My.Computer.FileSystem.WriteAllText(My.Computer.FileSystem.CurrentDirectory + "\setting.txt", "Rows=" & RowCount & vbCrLf &
                                                        "Columns=" & ColumnCount, False)

    End Sub
    Private Sub OpenSetting()
        Try
            Using sread As IO.StreamReader = New IO.StreamReader(My.Computer.FileSystem.CurrentDirectory + "\setting.txt")
            Dim first As Boolean = True
            Dim valmain As String = sread.ReadLine()
            Dim iEqual As Int32
            ' ReadLine returns Nothing at end of file, which VB treats as equal to "", so reading
            ' stops at end of file or at the first blank line. For example, "Rows=4" then
            ' "Columns=5" gives 4 and 5.
            While valmain <> ""
                iEqual = valmain.IndexOf("=")
                '//----------------------------------------------------------------
                If first Then
                    ' Text after the first "=" is trimmed and implicitly converted to Integer;
                    ' with no "=", IndexOf gives -1, so the whole line is used.
                    RowCount = valmain.Substring(iEqual + 1).Trim()
                    first = False
                Else
                    ' Every line after the first lands here, so the last nonblank line before a
                    ' blank one sets ColumnCount.
                    ColumnCount = valmain.Substring(iEqual + 1).Trim()
                End If
                '//----------------------------------------------------------------
                valmain = sread.ReadLine()
            End While
            End Using
        Catch ex As Exception
            ' Any exception from opening, reading or converting ends here, and any count not yet
            ' assigned keeps its previous value.
            MsgBox("File Not Found")
        End Try

    End Sub

End Class
