<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the real main form as the program does: buttons by PerformClick, the panels and the
''' fret box by their mouse and key events, and the jobs behind file dialogs through the methods
''' under the dialogs.
''' </summary>
Public Class NotaterTests
    Implements IDisposable

    ''' <summary>
    ''' Every test shares this one palette file in the user's application data folder, and the
    ''' constructor deletes it before each test. Tests also swap Console.Out, which belongs to the
    ''' whole process. For both reasons the tests must not run in parallel.
    ''' </summary>
    Private Shared ReadOnly PalettePath As String = IO.Path.Combine(FileIO.SpecialDirectories.CurrentUserApplicationData, "palette.xml")
    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so each test gets a fresh, randomly
    ''' named temp folder. Dispose deletes that folder together with everything in it.
    ''' </summary>
    Private ReadOnly Folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
    ''' <summary>
    ''' Only Start sets this, so it stays Nothing in a test that never shows the main form, and
    ''' Dispose checks for that.
    ''' </summary>
    Private Form As Global.Notater.Notater

    Public Sub New()
        ' Removing any palette.xml left by earlier tests or runs means the form starts with an
        ' empty palette, unless a test writes the file before calling Start.
        IO.File.Delete(PalettePath)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Form IsNot Nothing Then Form.Dispose()
        IO.Directory.Delete(Folder, True)
    End Sub

    ''' <summary>
    ''' DoEvents runs the form's Load and any queued messages before the test reads fields or raises
    ''' events.
    ''' </summary>
    Private Function Start() As Global.Notater.Notater
        Form = New Global.Notater.Notater
        Form.Show()
        Application.DoEvents()
        Return Form
    End Function

    Private Function Field(ByVal Name As String) As Object
        ' GetField returns Nothing for an unknown name, so a misspelt field fails here with a
        ' NullReferenceException rather than a clear message.
        Return GetType(Global.Notater.Notater).GetField(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Form)
    End Function

    Private Function Board() As Global.Notater.Fretboard
        ' Fretboard is a class, so this returns the editor's live board, not a copy. Later clicks
        ' show up in it at once.
        Return Field("aFretboard")
    End Function

    Private Function Palette() As ArrayList
        Return Field("Palette")
    End Function

    Private Function Run(ByVal Name As String, ByVal ParamArray Args() As Object) As Object
        ' Any exception the private method throws arrives wrapped in a TargetInvocationException.
        Return GetType(Global.Notater.Notater).GetMethod(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Form, Args)
    End Function

    ''' <summary>
    ''' Raises a control's event as Windows Forms does, through its protected On method.
    ''' </summary>
    Private Shared Sub Raise(ByVal Target As Control, ByVal EventName As String, ByVal Args As EventArgs)
        ' Calling the protected On method, such as OnClick or OnMouseDown, fires every attached
        ' handler and any override, just as a real mouse or key event would.
        GetType(Control).GetMethod("On" & EventName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Target, {Args})
    End Sub

    Private Shared Function Mouse(ByVal X As Integer, ByVal Y As Integer) As MouseEventArgs
        ' A single click of the left button, with a wheel delta of zero.
        Return New MouseEventArgs(MouseButtons.Left, 1, X, Y, 0)
    End Function

    ''' <summary>
    ''' The middle of the editor's cell in fret column i on string j.
    ''' </summary>
    Private Shared Function Cell(ByVal i As Integer, ByVal j As Integer) As MouseEventArgs
        ' For example, Cell(1, 2) gives (70 + 45, 69 + 60) = (115, 129).
        Return Mouse(70 + 45 * i, 69 + 30 * j)
    End Function

    Private Sub ClickEditor(ByVal Args As MouseEventArgs)
        ' Panel1 is the chord editor, and Panel2 holds the palette thumbnails.
        Raise(Form.SplitContainer1.Panel1, "Click", Args)
    End Sub

    ''' <summary>
    ''' A press in fret column i and a drag along it, with the click that the release brings.
    ''' </summary>
    Private Sub Drag(ByVal i As Integer, ByVal FromString As Integer, ByVal ToString As Integer)
        Dim Panel = Form.SplitContainer1.Panel1
        ' The events come in Windows order (down, move, click, up), so the barre logic sees the
        ' click after the drag has ended.
        Raise(Panel, "MouseDown", Cell(i, FromString))
        Raise(Panel, "MouseMove", Cell(i, ToString))
        Raise(Panel, "Click", Cell(i, ToString))
        Raise(Panel, "MouseUp", Cell(i, ToString))
    End Sub

    Private Sub TypeFretNumber(ByVal Text As String)
        ' A click at (60, 240) is how these tests reach the fret-number box before typing into
        ' TextBox2.
        ClickEditor(Mouse(60, 240))
        Form.TextBox2.Text = Text
        ' Pressing Enter commits the text. The FretNumber test checks that the box is hidden
        ' afterwards.
        Raise(Form.TextBox2, "KeyDown", New KeyEventArgs(Keys.Enter))
    End Sub

    ''' <summary>
    ''' Does Action, which shows a modal dialog, closes the dialog once it is open and returns it.
    ''' </summary>
    Private Shared Function CloseDialog(ByVal Action As Action) As Form
        Dim Dialog As Form = Nothing
        ' A Windows Forms Timer ticks on the UI thread, so it keeps ticking inside the dialog's
        ' own modal loop while Action is blocked in ShowDialog.
        Dim Timer As New Timer With {.Interval = 100}
        AddHandler Timer.Tick, Sub()
                                   Dialog = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal)
                                   If Dialog IsNot Nothing Then
                                       ' Stopping the timer first keeps later ticks from closing
                                       ' some other form. Closing the dialog lets ShowDialog, and
                                       ' so Action, return.
                                       Timer.Stop()
                                       Dialog.Close()
                                   End If
                               End Sub
        Timer.Start()
        Action()
        Timer.Dispose()
        ' This is Nothing if no modal form appeared before Action returned.
        Return Dialog
    End Function

    ''' <summary>
    ''' Does Action and returns what it printed, where the Word stand-in reports each picture.
    ''' </summary>
    Private Shared Function Printed(ByVal Action As Action) As String
        Dim Out As New IO.StringWriter, Before = Console.Out
        ' The Finally restores the real console even if Action throws.
        Console.SetOut(Out)
        Try
            Action()
        Finally
            Console.SetOut(Before)
        End Try
        Return Out.ToString
    End Function

    <Fact>
    Sub Start_FillsThePaletteFromPaletteXml()
        ' This palette holds a single entry with only a chord name, so every other field keeps its
        ' default.
        IO.File.WriteAllText(PalettePath, "<ArrayOfFretboard><Fretboard><Chord>Em</Chord></Fretboard></ArrayOfFretboard>")
        Start()
        Assert.True(Form.Visible)
        Assert.Equal("Em", Palette().Cast(Of Global.Notater.Fretboard).Single().Chord)
    End Sub

    <Fact>
    Sub Dot_ClickTogglesTheCell()
        Start()
        ClickEditor(Cell(1, 2))
        ' The default Item property indexes Dots, so this reads Dots(1)(2).
        Assert.Equal(1, Board()(1)(2))
        ClickEditor(Cell(1, 2))
        Assert.Equal(0, Board()(1)(2))
    End Sub

    <Fact>
    Sub StringMarker_ClicksCycleMutedOpenNone()
        Start()
        Dim Marks As New List(Of Integer)
        For k = 1 To 3
            ' x = 35 lies left of the first cell column, and y = 189 is string 4. This is where
            ' the marker for that string is clicked.
            ClickEditor(Mouse(35, 69 + 30 * 4))
            Marks.Add(Board().Strings(4))
        Next
        Assert.Equal({1, 2, 0}, Marks)
    End Sub

    <Fact>
    Sub Barre_DragDrawsItAndASecondDragInItsColumnRemovesIt()
        Start()
        Drag(3, 0, 5)
        Assert.Equal({3, 0, 5}, Board().Barre)
        ' The click that ends the drag must not also set a dot at the end cell.
        Assert.Equal(0, Board()(3)(5))
        ' A second drag in the same fret column removes the barre, even though it covers other
        ' strings.
        Drag(3, 1, 4)
        Assert.Null(Board().Barre)
    End Sub

    <Fact>
    Sub FretNumber_EnterSetsItAndTextThatIsNoNumberGivesZero()
        Start()
        TypeFretNumber("5")
        Assert.Equal(5, Board().FretNumber)
        Assert.False(Form.TextBox2.Visible)
        TypeFretNumber("x")
        Assert.Equal(0, Board().FretNumber)
    End Sub

    <Fact>
    Sub ChordName_TypedAndTheSymbolButtonsAppend()
        Start()
        Form.TextBox1.Text = "A"
        Form.Button2.PerformClick()
        Form.Button3.PerformClick()
        ' The board's chord name follows TextBox1, and each button appends its symbol: first ♯,
        ' then ♭.
        Assert.Equal("A♯♭", Board().Chord)
    End Sub

    <Fact>
    Sub Clear_GivesAnEmptyDiagramAndName()
        Start()
        Form.TextBox1.Text = "C"
        ClickEditor(Cell(0, 0))
        Form.Button8.PerformClick()
        Assert.Equal("", Form.TextBox1.Text)
        Assert.Equal(0, Board()(0)(0))
    End Sub

    <Fact>
    Sub Add_StoresACopySelectsItAndWritesPaletteXml()
        Start()
        Form.TextBox1.Text = "D"
        Form.Button7.PerformClick()
        ClickEditor(Cell(2, 3))
        Dim Entry As Global.Notater.Fretboard = Palette()(0)
        ' Editing the editor after Add leaves the stored entry unchanged, which shows that Add
        ' stored a copy. Clone copies the arrays as well.
        Assert.Equal(0, Entry(2)(3))
        Assert.Equal(0, Field("Selected"))
        Assert.Contains("<Chord>D</Chord>", IO.File.ReadAllText(PalettePath))
    End Sub

    <Fact>
    Sub Select_ClickOnAThumbnailHighlightsItAndEmptySpaceDeselects()
        Start()
        Form.Button7.PerformClick()
        Form.Button7.PerformClick()
        Raise(Form.SplitContainer1.Panel2, "Click", Mouse(30, 30))
        Assert.Equal(0, Field("Selected"))
        ' y = 500 lies below both thumbnails, so this click selects nothing and Selected becomes
        ' -1.
        Raise(Form.SplitContainer1.Panel2, "Click", Mouse(30, 500))
        Assert.Equal(-1, Field("Selected"))
    End Sub

    <Fact>
    Sub Replace_PutsTheEditorsDiagramInTheSelectedEntry()
        Start()
        Form.Button7.PerformClick()
        Form.TextBox1.Text = "E"
        Form.Button1.PerformClick()
        ' Changing the name after Replace must not reach the stored entry.
        Form.TextBox1.Text = "F"
        Assert.Equal("E", Palette()(0).Chord)
        Assert.Contains("<Chord>E</Chord>", IO.File.ReadAllText(PalettePath))
    End Sub

    <Fact>
    Sub Edit_LoadsACopyOfTheSelectedEntry()
        Start()
        Form.TextBox1.Text = "G"
        Form.Button7.PerformClick()
        Form.Button8.PerformClick()
        Form.Button6.PerformClick()
        Assert.Equal("G", Form.TextBox1.Text)
        ClickEditor(Cell(0, 1))
        ' The loaded board is a copy too, so editing it leaves palette entry 0 as it was.
        Assert.Equal(0, Palette()(0)(0)(1))
    End Sub

    <Fact>
    Sub Remove_DropsTheSelectedEntry()
        Start()
        Form.Button7.PerformClick()
        Form.Button5.PerformClick()
        Assert.Empty(Palette())
        Assert.Equal(-1, Field("Selected"))
        Assert.DoesNotContain("<Fretboard>", IO.File.ReadAllText(PalettePath))
    End Sub

    <Fact>
    Sub ButtonsThatNeedASelection_DoNothingWithoutOne()
        Start()
        Form.TextBox1.Text = "A"
        Form.Button7.PerformClick()
        Raise(Form.SplitContainer1.Panel2, "Click", Mouse(30, 500))
        Form.TextBox1.Text = "B"
        Dim Out = Printed(Sub()
                              ' These are Replace, Edit, Remove and Add to Word. An empty output
                              ' shows that no picture reached Word.
                              For Each Button In {Form.Button1, Form.Button6, Form.Button5, Form.Button4}
                                  Button.PerformClick()
                              Next
                          End Sub)
        Assert.Equal("A", Palette().Cast(Of Global.Notater.Fretboard).Single().Chord)
        Assert.Equal("B", Board().Chord)
        Assert.Equal("", Out)
    End Sub

    <Fact>
    Sub AddToWord_InsertsTheSelectedDiagramAsPng()
        Start()
        Form.Button7.PerformClick()
        Dim Out = Printed(Sub() Form.Button4.PerformClick())
        ' Word starts with one document, so its name matches Document followed by a digit.
        Dim Found = Text.RegularExpressions.Regex.Match(Out, "Word: inserted picture (.*chord\d+\.png) into Document\d")
        Assert.True(Found.Success, Out)
        ' GDI+ takes the backslash in the path literally, so it stands in the file's name.
        Dim Picture = Found.Groups(1).Value, Where = Picture.Substring(0, Picture.LastIndexOf("/") + 1)
        ' The name after the last forward slash must be a file in the folder before that slash.
        Assert.Contains(Picture.Substring(Where.Length), New IO.DirectoryInfo(Where).GetFiles().Select(Function(f) f.Name))
    End Sub

    <Fact>
    Sub Open_ReadsEveryPartBackAndAnUnreadableFileKeepsThePalette()
        Start()
        Form.TextBox1.Text = "Am"
        ClickEditor(Cell(1, 1))
        ' Clicking the marker for string 0 once sets it to 1 (muted), which is checked below.
        ClickEditor(Mouse(35, 69))
        TypeFretNumber("7")
        Drag(2, 1, 3)
        Form.Button7.PerformClick()
        Dim Saved = IO.Path.Combine(Folder, "saved.xml"), Broken = IO.Path.Combine(Folder, "broken.xml")
        Run("SavePaletteToDisk", Saved)
        Form.Button5.PerformClick()
        ' Reading back the file saved before the Remove restores the single entry.
        Run("ReadPaletteFromDisk", Saved)
        IO.File.WriteAllText(Broken, "<ArrayOfFretboard><Fretboard>")
        ' The broken XML must neither clear the palette nor add to it, so the entry read above is
        ' still the only one.
        Run("ReadPaletteFromDisk", Broken)
        Dim Entry As Global.Notater.Fretboard = Palette().Cast(Of Global.Notater.Fretboard).Single()
        Assert.Equal("Am", Entry.Chord)
        Assert.Equal(1, Entry(1)(1))
        Assert.Equal(1, Entry.Strings(0))
        Assert.Equal(7, Entry.FretNumber)
        Assert.Equal({2, 1, 3}, Entry.Barre)
    End Sub

    <Fact>
    Sub Save_WritesPaletteXml()
        Start()
        Form.TextBox1.Text = "B7"
        Form.Button7.PerformClick()
        ' Deleting the file first shows that Save writes it again.
        IO.File.Delete(PalettePath)
        Form.SaveToolStripMenuItem.PerformClick()
        Assert.Contains("<Chord>B7</Chord>", IO.File.ReadAllText(PalettePath))
    End Sub

    <Fact>
    Sub SaveAs_WritesTheChosenFileAsXml()
        Start()
        Form.TextBox1.Text = "C7"
        Form.Button7.PerformClick()
        Dim Chosen As String = Run("CleanseFileName", IO.Path.Combine(Folder, "mine.txt"), "xml")
        Run("SavePaletteToDisk", Chosen)
        ' The chosen .txt extension is replaced with the one passed in.
        Assert.Equal(IO.Path.Combine(Folder, "mine.xml"), Chosen)
        Assert.Contains("<Chord>C7</Chord>", IO.File.ReadAllText(Chosen))
    End Sub

    <Fact>
    Sub Export_WritesTheSelectedDiagramOrAsksForOne()
        Start()
        Dim Dialog = CloseDialog(Sub() Form.ExportToolStripMenuItem1.PerformClick())
        ' With nothing selected, Export shows a modal message box instead of a file dialog.
        Assert.Contains("MessageBox", Dialog.GetType().Name)
        Form.Button7.PerformClick()
        Dim Chosen As String = Run("CleanseFileName", IO.Path.Combine(Folder, "chord.jpeg"), "jpg")
        Run("ExportChordImage", Chosen, Imaging.ImageFormat.Jpeg)
        Using Picture = Image.FromFile(Chosen)
            ' The exported image is 512 by 512 pixels, whatever the size of the editor.
            Assert.Equal(New Size(512, 512), Picture.Size)
            Assert.Equal(Imaging.ImageFormat.Jpeg, Picture.RawFormat)
        End Using
    End Sub

    <Fact>
    Sub Exit_ClosesTheMainWindow()
        ' Application.Exit ends the message loops of its thread, so it gets a thread of its own.
        Dim Worker As New Threading.Thread(Sub() Start().ExitToolStripMenuItem.PerformClick())
        ' The form and its message loop belong to the worker thread, so Join returns once Exit has
        ' ended that loop.
        Worker.Start()
        Worker.Join()
        Assert.False(Form.Visible)
    End Sub

    <Fact>
    Sub About_ShowsTheProgramsNameAndVersion()
        Start()
        Dim Dialog As Global.Notater.About = CloseDialog(Sub() Form.AboutNotaterMenuItem.PerformClick())
        Assert.StartsWith("Version ", Dialog.LabelVersion.Text)
        ' These labels come from the assembly information that About reads in its Load handler.
        Assert.NotEqual("", Dialog.LabelProductName.Text)
    End Sub

    <Fact>
    Sub License_ShowsTheLicenceText()
        Start()
        Dim Dialog As Global.Notater.License = CloseDialog(Sub() Form.LicenseToolStripMenuItem.PerformClick())
        Assert.Contains("All rights reserved", Dialog.TextBox1.Text)
        Assert.True(Dialog.TextBox1.ReadOnly)
    End Sub
End Class
