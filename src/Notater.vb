''' <summary>
''' Main form: edits one chord diagram in the left panel and keeps a palette of saved diagrams in
''' the right panel. Each palette change is written at once to palette.xml in the user's application
''' data folder.
''' </summary>
Public Class Notater
    ''' <summary>
    ''' Holds Fretboard items in display order, so an index here is what Selected refers to.
    ''' </summary>
    Dim Palette As New ArrayList
    Dim aFretboard As Fretboard 'actual fretboard
    ''' <summary>
    ''' A barre is three integers: (0) fret column 0..3, (1) start string and (2) end string, each
    ''' 0..5.
    ''' </summary>
    Dim Barre(2) As Integer
    Dim previousBarre(2) As Integer
    Dim barreAtMouseDown(2) As Integer


    ''' <summary>
    ''' Index into Palette of the highlighted diagram, or -1 when nothing is selected.
    ''' </summary>
    Dim Selected As Integer
    Dim isDrawingBarre As Boolean
    Dim hasBarre As Boolean
    Dim isEditingFret As Boolean
    Private Sub Notater_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ReadPalette()

        aFretboard = New Fretboard
        Selected = -1
        isDrawingBarre = False
        isEditingFret = False
        If aFretboard.Barre IsNot Nothing Then
            hasBarre = True
        Else
            hasBarre = False

        End If
        TextBox1.Text = aFretboard.Chord
        SplitContainer1.Panel1.Invalidate()
        SplitContainer1.Panel2.Invalidate()
    End Sub

    ''' <summary>
    ''' Origin, Gridspacing, Offset and Adjustment must match the values repeated in the Panel1
    ''' mouse handlers and TextBox1_TextChanged, or clicks will hit the wrong cells.
    ''' </summary>
    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SplitContainer1.Panel1.Paint
        Dim g As Graphics = e.Graphics
        Dim Origin As New Point(25, 15)
        Dim Gridspacing As New Point(45, 30)

        DrawGrid(g, Origin, Gridspacing, 2, aFretboard)


    End Sub
    ''' <summary>
    ''' Palette thumbnails use a 12 x 8 grid and half-width pens, a quarter of the editor's 45 x 30
    ''' scale.
    ''' </summary>
    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SplitContainer1.Panel2.Paint
        Dim g As Graphics = e.Graphics
        Dim Origin As New Point(5, 8)
        Dim Gridspacing As New Point(12, 8)
        Dim Displace As Point
        ' AutoScrollPosition is negative once scrolled, so this shift moves every thumbnail with
        ' the scroll bar. Panel2_MouseClicked adds the same offset to its hit boxes.
        e.Graphics.TranslateTransform(SplitContainer1.Panel2.AutoScrollPosition.X, SplitContainer1.Panel2.AutoScrollPosition.Y)
        ' The highlight goes first so the selected diagram is painted over the aqua fill.
        If Selected <> -1 Then DrawHighlight(g, Origin, Gridspacing)

        For k = 0 To Palette.Count - 1
            Dim yDisplace As Integer
            Dim xDisplace As Integer

            ' Four diagrams per row. For k = 6, row = Int(1.5) = 1 and column = 6 - 4 = 2.
            yDisplace = Int(k / 4)
            xDisplace = k - yDisplace * 4

            ' Each cell is 12 * 5.65 = 67.8 px wide and 8 * 7.85 = 62.8 px tall. For k = 6 the
            ' corner is (5 + 135.6, 8 + 62.8), rounded to (141, 71).
            Displace = New Point(Origin.X + Gridspacing.X * xDisplace * 5.65, Origin.Y + Gridspacing.Y * yDisplace * 7.85)
            DrawGrid(g, Displace, Gridspacing, 0.5, Palette(k))
        Next

    End Sub

    Private Sub DrawHighlight(ByVal g As Graphics, ByVal Origin As Point, ByVal Gridspacing As Point)
        Dim yDisplace As Integer
        Dim xDisplace As Integer

        yDisplace = Int(Selected / 4)
        xDisplace = Selected - yDisplace * 4

        Dim Displace = New Point(Origin.X + Gridspacing.X * xDisplace * 5.65, Origin.Y + Gridspacing.Y * yDisplace * 7.85)
        ' The highlight is 5.65 x 7.9 cells, a little taller than a thumbnail cell.
        Dim rect = New Rectangle(Displace, New Size(New Point(Gridspacing.X * 5.65, Gridspacing.Y * 7.9)))
        g.FillRectangle(Brushes.Aqua, rect)
        Dim Pen As Pen = New Pen(Color.Blue, 0.5)
        g.DrawRectangle(Pen, rect)
        Pen.Dispose()

    End Sub
    ''' <summary>
    ''' Draws one diagram at any scale. Strings are the six horizontal lines and frets are the five
    ''' vertical lines, giving four fret columns. Font sizes follow PenWidth: 28 pt in the editor, 7
    ''' pt in the palette and 56 pt on export.
    ''' </summary>
    Private Sub DrawGrid(ByVal g As Graphics, ByVal Origin As Point, ByVal Gridspacing As Point, _
                         ByVal PenWidth As Single, ByRef Fretboard As Fretboard)
        Dim Pen As Pen = New Pen(Color.Black, PenWidth)
        Dim Brush As Brush = New SolidBrush(Color.Black)
        ' A dot is Gridspacing.X * 0.5 in both directions. Moving it up 0.25 * aspectratio rows
        ' centres it on its string. At 45 x 30 that is 0.375 rows, or 11.25 px, for a 22.5 px dot.
        Dim aspectratio As Single = Gridspacing.X / Gridspacing.Y
        Dim Offset As Single = 0.6
        Dim Adjustment As Single = 1.8
        Dim fnt As Font = New Font("Arial Unicode MS", PenWidth * 14, FontStyle.Regular)

        ' VB's Or evaluates both sides, but neither side reads a member of Chord. Nothing compares
        ' equal to "", so a Nothing chord is skipped.
        If Fretboard.Chord IsNot Nothing Or Not Fretboard.Chord = "" Then
            ' Roughly centres the name over the grid. At PenWidth 2, "Am" starts 0.5 * (45 * 4.6 -
            ' 24) = 91.5 px right of Origin.X.
            g.DrawString(Fretboard.Chord, fnt, Brushes.Black, New Point(Origin.X + 0.5 * (Gridspacing.X * (4 + Offset) _
                                                       - (Fretboard.Chord.Length - 1) * PenWidth * 12), Origin.Y))
        End If

        For i = 0 To 5
            g.DrawLine(Pen, New Point(Origin.X + Gridspacing.X * Offset, Origin.Y + (i + Adjustment) * Gridspacing.Y), _
                        New Point(Origin.X + Gridspacing.X * (0.25 + Offset + 4), Origin.Y + (i + Adjustment) * Gridspacing.Y))
        Next

        For j = 0 To 4
            g.DrawLine(Pen, New Point(Origin.X + Gridspacing.X * (j + Offset), Origin.Y + Gridspacing.Y * Adjustment), _
                        New Point(Origin.X + Gridspacing.X * (j + Offset), Origin.Y + Gridspacing.Y * (5 + Adjustment)))

        Next
        For j = 0 To 5
            For i = 0 To 3
                ' Fretboard(i)(j) is fret column i and string j. A value of 1 draws a dot midway
                ' between fret lines i and i + 1.
                If Fretboard(i)(j) = 1 Then
                    g.FillEllipse(Brush, New Rectangle(New Point(Origin.X + Gridspacing.X * (i + 0.25 + Offset), Origin.Y + Gridspacing.Y * (j - 0.25 * aspectratio + Adjustment)), _
                                              New Size(New Point(Gridspacing.X * 0.5, Gridspacing.X * 0.5))))
                    g.DrawEllipse(Pen, New Rectangle(New Point(Origin.X + Gridspacing.X * (i + 0.25 + Offset), Origin.Y + Gridspacing.Y * (j - 0.25 * aspectratio + Adjustment)), _
                                              New Size(New Point(Gridspacing.X * 0.5, Gridspacing.X * 0.5))))
                End If

            Next
        Next
        fnt.Dispose()
        fnt = New Font("Times New Roman", PenWidth * 14, FontStyle.Bold Or FontStyle.Italic)
        For i = 0 To 5
            ' 1 marks a muted string with "x" and 2 an open string with "o". Any other value draws
            ' nothing.
            If Fretboard.Strings(i) = 1 Then
                g.DrawString("x", fnt, Brushes.Black, New Point(Origin.X, Origin.Y + Gridspacing.Y * (i + 1)))
            End If
            If Fretboard.Strings(i) = 2 Then
                g.DrawString("o", fnt, Brushes.Black, New Point(Origin.X, Origin.Y + Gridspacing.Y * (i + 1)))
            End If
        Next
        fnt.Dispose()
        fnt = New Font("Arial", PenWidth * 10, FontStyle.Bold Or FontStyle.Italic)
        ' A fret number equal to Nothing (0 for a number) draws no label. ParseFretBox returns 0
        ' for empty or non-numeric input.
        If Not Fretboard.FretNumber = Nothing Then
            g.DrawString(Fretboard.FretNumber.ToString, fnt, Brushes.Black, New Point(Origin.X + Gridspacing.X * Offset, Origin.Y + Gridspacing.Y * (5.4 + Adjustment)))
        End If
            ' A barre is a vertical bar, four pen widths thick, in the middle of column Barre(0),
            ' running from string Barre(1) to Barre(2).
            Pen.Dispose()
            Pen = New Pen(Brush, 4 * PenWidth)
            If Fretboard.Barre IsNot Nothing Then
                If Fretboard.Barre(1) < Fretboard.Barre(2) Then
                g.DrawLine(Pen, New Point(Origin.X + Int(Gridspacing.X * (Fretboard.Barre(0) + 0.5 + Offset)), Origin.Y + Gridspacing.Y * (Fretboard.Barre(1) + Adjustment)), _
                           New Point(Origin.X + Int(Gridspacing.X * (Fretboard.Barre(0) + 0.5 + Offset)), Origin.Y + Gridspacing.Y * (Fretboard.Barre(2) + Adjustment)))
                Else
                    g.DrawLine(Pen, New Point(Origin.X + Int(Gridspacing.X * (Fretboard.Barre(0) + 0.5 + Offset)), Origin.Y + Gridspacing.Y * (Fretboard.Barre(1) + Adjustment)), _
                          New Point(Origin.X + Int(Gridspacing.X * (Fretboard.Barre(0) + 0.5 + Offset)), Origin.Y + Gridspacing.Y * (Fretboard.Barre(2) + Adjustment)))
                End If
            End If
        Pen.Dispose()
        Brush.Dispose()
        fnt.Dispose()
    End Sub
    ''' <summary>
    ''' Starts a possible barre. The column and string under the cursor go into a new Barre array.
    ''' barreAtMouseDown keeps the board's earlier barre for MouseUp to compare.
    ''' </summary>
    Private Sub Panel1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer1.Panel1.MouseDown
        Dim Cursor As Point = New Point(e.X, e.Y)
        Dim Origin As New Point(25, 15)
        Dim Gridspacing As New Point(45, 30)
        Dim Offset As Single = 0.6
        Dim Adjustment As Single = 1.8
        Dim rect As Rectangle

        If aFretboard.Barre IsNot Nothing Then
            hasBarre = True
        Else
            hasBarre = False

        End If
        barreAtMouseDown = aFretboard.Barre

        ' ReDim gives a fresh array, so the array the board already holds from an earlier drag is
        ' left alone. A press outside every column leaves Barre(0) at 0.
        ReDim Barre(2)
        For i = 0 To 3
            ' Each column's hit box spans six rows, starting half a row above the first string.
            rect = New Rectangle(New Point(Origin.X + Int(Gridspacing.X * (i + Offset)), Origin.Y + Int(Gridspacing.Y * (Adjustment - 0.5))), New Size(New Point(Gridspacing.X, Gridspacing.Y * 6)))
            If rect.Contains(Cursor) Then Barre(0) = i

        Next
        For j = 0 To 5
            ' Only strings inside the chosen column are tested. Start and end are the same string
            ' until the drag moves.
            rect = New Rectangle(New Point(Origin.X + Int(Gridspacing.X * (Barre(0) + Offset)), Origin.Y + Int(Gridspacing.Y * (j - 0.5 + Adjustment))), New Size(New Point(Gridspacing.X, Gridspacing.Y)))
            If rect.Contains(Cursor) Then
                Barre(1) = j
                Barre(2) = j
            End If
        Next

    End Sub
    ''' <summary>
    ''' Ends a drag. If the drag stays in the column of the barre that existed at mouse down, that
    ''' barre is removed, so dragging there again toggles it off.
    ''' </summary>
    Private Sub Panel1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer1.Panel1.MouseUp
        Dim Origin As New Point(25, 15)
        Dim Gridspacing As New Point(45, 30)
        Dim Offset As Single = 0.6
        Dim Adjustment As Single = 1.8
        If isDrawingBarre Then
            If aFretboard.Barre IsNot Nothing Then
                ' Column strip 7 rows tall, starting 1.05 rows below Origin.Y, so it covers the
                ' whole bar.
                Dim rect As Rectangle = New Rectangle(New Point(Origin.X + Int(Gridspacing.X * (aFretboard.Barre(0) + Offset)), Origin.Y + Int(Gridspacing.Y * (Adjustment - 0.75))), New Size(New Point(Gridspacing.X, Gridspacing.Y * 7)))
                If Not barreAtMouseDown Is Nothing Then
                    If barreAtMouseDown(0) = Barre(0) Then
                        aFretboard.Barre = Nothing
                    End If
                End If
                SplitContainer1.Panel1.Invalidate(rect)
            End If
            isDrawingBarre = False
        End If
    End Sub

    ''' <summary>
    ''' Any move with the left button held counts as a barre drag. That sets isDrawingBarre, which
    ''' makes the Click handler skip dot and string toggling.
    ''' </summary>
    Private Sub Panel1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer1.Panel1.MouseMove
        Dim Cursor As Point = New Point(e.X, e.Y)
        Dim Origin As New Point(25, 15)
        Dim Gridspacing As New Point(45, 30)
        Dim Offset As Single = 0.6
        Dim Adjustment As Single = 1.8
        Dim rect, brect As Rectangle
        If e.Button = MouseButtons.Left Then

            isDrawingBarre = True
            For j = 0 To 5
                rect = New Rectangle(New Point(Origin.X + Int(Gridspacing.X * (Barre(0) + Offset)), Origin.Y + Int(Gridspacing.Y * (j - 0.5 + Adjustment))), New Size(New Point(Gridspacing.X, Gridspacing.Y)))
                If rect.Contains(Cursor) Then
                    ' Keeps the previous barre so its old column can be repainted if the bar moves
                    ' to another column.
                    If hasBarre Then previousBarre = aFretboard.Barre
                    ' The board now shares the Barre array. Setting element 2 here also updates
                    ' Barre until the next MouseDown replaces it.
                    aFretboard.Barre = Barre
                    aFretboard.Barre(2) = j
                    If hasBarre Then
                        brect = New Rectangle(New Point(Origin.X + Int(Gridspacing.X * (previousBarre(0) + Offset)), Origin.Y + Gridspacing.Y * (Adjustment - 0.75)), _
                                                        New Size(New Point(Gridspacing.X, Gridspacing.Y * 7)))

                        SplitContainer1.Panel1.Invalidate(brect)
                    End If
                End If
            Next
            If aFretboard.Barre IsNot Nothing Then
                Dim rect2 = New Rectangle(New Point(Origin.X + Int(Gridspacing.X * (aFretboard.Barre(0) + Offset)), _
                                                     Origin.Y + Int(Gridspacing.Y * (Adjustment - 0.75))), _
                                               New Size(New Point(Gridspacing.X, Gridspacing.Y * 7)))

                SplitContainer1.Panel1.Invalidate(rect2)
            End If
        End If
    End Sub



    ''' <summary>
    ''' Click fires after MouseUp, which has already cleared isDrawingBarre. So this check only
    ''' blocks a click if a drag is still marked as under way.
    ''' </summary>
    Private Sub Panel1_MouseClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer1.Panel1.Click
        Dim rect, crect As Rectangle
        Dim Cursor As Point = New Point(e.X, e.Y)
        Dim Origin As New Point(25, 15)
        Dim Gridspacing As New Point(45, 30)
        Dim aspectratio As Single = Gridspacing.X / Gridspacing.Y
        Dim Offset As Single = 0.6
        Dim Adjustment As Single = 1.8
        If Not isDrawingBarre Then


            For j = 0 To 5
                For i = 0 To 3
                    ' The hit box is 0.6 * X (27 px) square, a little larger than the drawn dot.
                    rect = New Rectangle(New Point(Origin.X + Gridspacing.X * (i + 0.15 + Offset), Origin.Y + Gridspacing.Y * (j - 0.3 * aspectratio + Adjustment)), _
                                        New Size(New Point(Gridspacing.X * 0.6, Gridspacing.X * 0.6)))
                    If rect.Contains(Cursor) Then
                        If aFretboard(i)(j) = 0 Then
                            aFretboard(i)(j) = 1
                        Else : aFretboard(i)(j) = 0
                        End If
                        crect = rect
                    End If
                Next
            Next
            For i = 0 To 5
                rect = New Rectangle(New Point(Origin.X, Origin.Y + Gridspacing.Y * (i - 0.3 * aspectratio + Adjustment)), _
                               New Size(New Point(Gridspacing.X * 0.6, Gridspacing.X * 0.6)))
                If rect.Contains(Cursor) Then

                    ' Each click cycles a string marker: none (0), muted (1), open (2), then back
                    ' to none.
                    If aFretboard.Strings(i) = 0 Then
                        aFretboard.Strings(i) = 1
                    Else
                        If aFretboard.Strings(i) = 1 Then
                            aFretboard.Strings(i) = 2
                        Else : aFretboard.Strings(i) = 0
                        End If
                    End If
                    crect = rect
                End If
            Next
            SplitContainer1.Panel1.Invalidate(crect)
            ' isEditingFret stops a second click from reopening the box until Enter closes it.
            If Not isEditingFret Then

                ' Hit box over the fret-number label, below the grid.
                rect = New Rectangle(New Point(Origin.X + Gridspacing.X * Offset, Origin.Y + Gridspacing.Y * (5.4 + Adjustment)), _
                                         New Size(New Point(Gridspacing.X, Gridspacing.Y)))

                If rect.Contains(Cursor) Then
                    With TextBox2
                        .Text = aFretboard.FretNumber.ToString
                        .Visible = True
                        .Focus()
                    End With
                    isEditingFret = True
                End If
            End If
        End If

    End Sub
    Private Sub Panel2_MouseClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer1.Panel2.Click
        Dim rect, crect As Rectangle
        Dim x, y As Integer
        Dim Cursor As Point = New Point(e.X, e.Y)
        Dim Origin As New Point(5, 8)
        Dim Gridspacing As New Point(12, 8)
        Dim Displace As Point = SplitContainer1.Panel2.AutoScrollPosition

        ' The repaint box is slightly larger than the highlight so its border is cleared as well.
        If Selected <> -1 Then 'deselect
            y = Int(Selected / 4)
            x = Selected - y * 4
            crect = New Rectangle(New Point(Origin.X + Displace.X + Gridspacing.X * x * 5.65, Origin.Y + Displace.Y + Gridspacing.Y * y * 7.85), _
                                            New Size(New Point(Gridspacing.X * 5.8, Gridspacing.Y * 7.95)))
            Selected = -1
            SplitContainer1.Panel2.Invalidate(crect)
        End If

        ' A click that misses every cell leaves Selected at -1, so clicking empty space deselects.
        For k = 0 To Palette.Count - 1
            y = Int(k / 4)
            x = k - y * 4

            rect = New Rectangle(New Point(Origin.X + Displace.X + Gridspacing.X * x * 5.65, Origin.Y + Displace.Y + Gridspacing.Y * y * 7.85), _
                                            New Size(New Point(Gridspacing.X * 5.65, Gridspacing.Y * 7.85)))

            If rect.Contains(Cursor) Then
                Selected = k 'select grid
            End If
        Next
        If Selected <> -1 Then 'select
            y = Int(Selected / 4)
            x = Selected - y * 4
            crect = New Rectangle(New Point(Origin.X + Displace.X + Gridspacing.X * x * 5.65, Origin.Y + Displace.Y + Gridspacing.Y * y * 7.85), _
                                            New Size(New Point(Gridspacing.X * 5.8, Gridspacing.Y * 7.95)))

            SplitContainer1.Panel2.Invalidate(crect)
        End If


    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Keeps Enter from reaching the single-line text box as a key press.
            e.SuppressKeyPress = True
            aFretboard.FretNumber = ParseFretBox(TextBox2.Text)
            TextBox2.Visible = False
            SplitContainer1.Panel1.Invalidate()
            isEditingFret = False

        End If
    End Sub
    ''' <summary>
    ''' Returns 0 for empty or non-numeric text. TextBox2 allows two characters, so results run from
    ''' -9 to 99.
    ''' </summary>
    Private Function ParseFretBox(ByVal Text As String) As Integer
        Dim FretNo As Integer
        If Text = "" Then Return 0
        Try
            FretNo = Convert.ToInt32(Text)
        Catch ex As Exception
            FretNo = 0
        End Try
        Return FretNo
    End Function
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Dim Origin As New Point(25, 15)
        Dim Gridspacing As New Point(45, 30)
        Dim Offset As Single = 0.6
        Dim Adjustment As Single = 1.8
        aFretboard.Chord = TextBox1.Text
        Dim rect As Rectangle
        ' Repaints only the band above the grid where the chord name is drawn: 45 * 5.6 = 252 px
        ' wide and 30 * 1.8 = 54 px tall.
        rect = New Rectangle(New Point(Origin.X, Origin.Y), New Size(Gridspacing.X * (Offset + 5), Gridspacing.Y * Adjustment))
        SplitContainer1.Panel1.Invalidate(rect)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        With TextBox1
            Dim i As Integer = .Text.Length
            ' The symbol always goes at the end. The caret is moved after Focus so it lands behind
            ' the new symbol.
            .Text = .Text.Insert(i, "♯")
            .Focus()
            .SelectionStart = i + 1
        End With
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        With TextBox1
            Dim i As Integer = .Text.Length
            .Text = .Text.Insert(i, "♭")
            .Focus()
            .SelectionStart = i + 1
        End With
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Application.Exit()
    End Sub

    Private Sub AboutNotaterMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutNotaterMenuItem.Click
        About.ShowDialog()
    End Sub


    Private Sub LicenseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LicenseToolStripMenuItem.Click
        License.ShowDialog()
    End Sub
    Private Sub Button6_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click 'EDIT BUTTON
        If Selected <> -1 Then 'STOP IF SELECTED NOT SELECTED
            Try
                ' Palette holds Object, so Clone is called late-bound. Cloning keeps later edits
                ' from changing the stored entry.
                aFretboard = Palette(Selected).Clone()
                TextBox1.Text = aFretboard.Chord
            Catch ex As MissingMemberException

            End Try

            Me.SplitContainer1.Panel1.Invalidate()
        End If
    End Sub

    Private Sub Button8_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click 'CLEAR BUTTON
        aFretboard = New Fretboard
        TextBox1.Text = ""
        Me.SplitContainer1.Panel1.Invalidate()

    End Sub
    Private Sub Button7_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click 'ADD BUTTON
        ' Stores a copy, so further editing does not change the new palette entry.
        Palette.Add(aFretboard.Clone())
        Selected = Palette.Count - 1
        SplitContainer1.Panel2.Invalidate()
        RecordPalette()
    End Sub

    Private Sub Button1_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click 'REPLACE BUTTON
        If Selected <> -1 Then 'STOP IF SELECTED NOT SELECTED
            Palette.Item(Selected) = aFretboard.Clone()
            SplitContainer1.Panel2.Invalidate()
            RecordPalette()
        End If
    End Sub
    Private Sub Button5_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click 'DELETE BUTTON
        If Selected <> -1 Then 'STOP IF SELECTED NOT SELECTED
            Palette.RemoveAt(Selected)
            ' Indices after the removed item shift down, so the old selection index no longer
            ' applies.
            Selected = -1
            SplitContainer1.Panel2.Invalidate()
            RecordPalette()
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If Selected <> -1 Then 'STOP IF SELECTED NOT SELECTED

            Dim app As Microsoft.Office.Interop.Word.Application
            Dim doc As Microsoft.Office.Interop.Word.Document
            Dim selection As Microsoft.Office.Interop.Word.Selection

            ' Tries a running Word instance first. CreateDocument starts Word with a new blank
            ' document. If Word cannot start, app stays Nothing and nothing is inserted.
            Try : app = GetObject(, "Word.Application") : app.Visible = True
            Catch ex As Exception : app = CreateDocument()
            End Try

            Dim path As String
            If Not app Is Nothing Then
                path = GetTemporaryPath()
                ' Word inserts the picture from a file, so the selected palette diagram is first
                ' written as PNG to the temp folder.
                ExportChordImage(path, Imaging.ImageFormat.Png)

                doc = app.ActiveDocument
                selection = app.Selection
                ' Collapsing first makes the picture go in at the cursor instead of replacing
                ' selected text.
                selection.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseStart)
                selection.InlineShapes.AddPicture(path)
                selection.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseEnd)
            End If

        End If
    End Sub
    Private Function CreateDocument() As Microsoft.Office.Interop.Word.Application
        Dim app As Microsoft.Office.Interop.Word.Application
        Dim doc As Microsoft.Office.Interop.Word.Document
        Try
            app = CreateObject("Word.Application")
            app.Visible = True
            doc = app.Documents.Add()
        Catch ex As Exception
            app = Nothing
        End Try
        Return app
    End Function

    Private Function GetTemporaryPath() As String
        Dim path As String = "chord" & GetDigits() & ".png"
        path = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & path
        Return path
    End Function
    Private Function GetDigits() As String
        ' Rnd() * 10000 rounds to 0..10000. D4 pads with zeros, so 4.2 becomes "0004" and 10000
        ' stays five digits.
        Return CInt(Rnd() * 10000).ToString("D4")
    End Function
    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        OpenPalette()
        ' Indices from the previous palette no longer apply after a new one is loaded.
        Selected = -1
    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        RecordPalette()
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        SavePalette()
    End Sub

    Private Sub OpenPalette()
        Dim dialog = New OpenFileDialog()
        dialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.Desktop
        dialog.Filter = "XML file|*.xml|All Files|*.*"
        dialog.DefaultExt = "xml"
        dialog.Title = "Read Palette from File"
        dialog.RestoreDirectory = True
        If (dialog.ShowDialog() = DialogResult.OK) Then
            ReadPaletteFromDisk(dialog.FileName)
        End If
    End Sub

    Private Sub SavePalette()
        Dim dialog = New SaveFileDialog()
        dialog.Filter = "XML file|*.xml|All Files|*.*"
        dialog.DefaultExt = "xml"
        dialog.Title = "Save a Palette to File"
        dialog.ShowDialog()
        ' A cancelled dialog leaves FileName empty, so nothing is written. Both filter choices
        ' save as .xml.
        If dialog.FileName <> "" Then
            Dim aString As String = dialog.FileName
            Select Case dialog.FilterIndex
                Case 1
                    aString = CleanseFileName(aString, "xml")
                    SavePaletteToDisk(aString)
                Case 2
                    aString = CleanseFileName(aString, "xml")
                    SavePaletteToDisk(aString)
            End Select

        End If


    End Sub
    Private Sub ExportToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToolStripMenuItem1.Click
        Dim dialog = New SaveFileDialog()
        If Selected = -1 Then
            MsgBox("Please select a chord from the Palette.")
            Return
        End If
        dialog.Filter = "PNG Image|*.png|JPeg Image|*.jpg|Gif Image|*.gif|Bitmap Image|*.bmp|All Files|*.*"
        dialog.DefaultExt = "png"
        dialog.Title = "Save a Chord Graphic"
        dialog.ShowDialog()
        If dialog.FileName <> "" Then
            Dim aString As String = dialog.FileName
            Select Case dialog.FilterIndex
                Case 1
                    aString = CleanseFileName(aString, "png")
                    ExportChordImage(aString, Imaging.ImageFormat.Png)
                Case 2
                    aString = CleanseFileName(aString, "jpg")
                    ExportChordImage(aString, Imaging.ImageFormat.Jpeg)
                Case 3
                    aString = CleanseFileName(aString, "gif")
                    ExportChordImage(aString, Imaging.ImageFormat.Gif)
                Case 4
                    aString = CleanseFileName(aString, "bmp")
                    ExportChordImage(aString, Imaging.ImageFormat.Bmp)
                ' "All Files" saves as PNG.
                Case 5
                    aString = CleanseFileName(aString, "png")
                    ExportChordImage(aString, Imaging.ImageFormat.Png)
            End Select

        End If
    End Sub
    ''' <summary>
    ''' Exports Palette(Selected), not the diagram in the editor.
    ''' </summary>
    Private Sub ExportChordImage(ByVal ImagePath As String, ByVal Format As Imaging.ImageFormat)
        Dim bitMap As Bitmap
        bitMap = WriteChordToImage()
        bitMap.Save(ImagePath, Format)
        bitMap.Dispose()
    End Sub
    Private Function WriteChordToImage() As Bitmap
        ' Drawn at 90 x 60 per cell, twice the editor scale. SetResolution only changes the stored
        ' DPI: 512 px at 867 dpi is about 0.59 in when placed in Word.
        Dim bitMap As New Bitmap(512, 512)
        Dim gr As Graphics = Graphics.FromImage(bitMap)
        Dim Origin As New Point(10, 0)
        Dim Gridspacing As New Point(90, 60)
        gr.Clear(Color.White)
        DrawGrid(gr, Origin, Gridspacing, 4, Palette(Selected))
        gr.Dispose()
        bitMap.SetResolution(867, 867)


        Return bitMap
    End Function

    ''' <summary>
    ''' Replaces the text after the last dot with Ext, so "chord.jpeg" becomes "chord.png". A dot at
    ''' position 0 is kept: ".x" becomes ".x.png".
    ''' </summary>
    Private Function CleanseFileName(ByVal Name As String, ByVal Ext As String)
        Dim delimiter As Integer
        delimiter = Name.LastIndexOf(".")
        If delimiter > 0 Then
            Name = Name.Substring(0, delimiter) ' Remove existing extension.
        End If
        Name = Name & "." & Ext
        Return Name
    End Function
    ''' <summary>
    ''' Always writes the fixed app-data file, even after a palette was opened from elsewhere.
    ''' </summary>
    Private Sub RecordPalette()
        Dim Saveto = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\" & "palette.xml"
        SavePaletteToDisk(Saveto)
    End Sub

    Private Sub ReadPalette()
        Dim ReadFrom = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\" & "palette.xml"
        ReadPaletteFromDisk(ReadFrom)
    End Sub

    Private Sub SavePaletteToDisk(ByVal FileName As String)
        ' Copies into a typed Fretboard() so XmlSerializer knows the element type. An empty
        ' palette gives a zero-length array.
        Dim aPalette(0 To Palette.Count - 1) As Fretboard
        Dim i As Integer = 0
        For Each Grid As Fretboard In Palette
            aPalette(i) = Grid
            i = i + 1
        Next

        Dim myWriter As New System.IO.StreamWriter(FileName)
        Try
            Dim mySerializer As New System.Xml.Serialization.XmlSerializer(aPalette.GetType)
            mySerializer.Serialize(myWriter, aPalette)

        Catch ex As Exception

        Finally
            myWriter.Close()
        End Try
    End Sub
    Private Sub ReadPaletteFromDisk(ByVal FileName As String)


        ' The empty array only supplies the Fretboard() type to the serializer.
        Dim aPalette(-1) As Fretboard
        ' A missing file leaves the current palette unchanged.
        If System.IO.File.Exists(FileName) = False Then Return
        Dim myReader As New IO.StreamReader(FileName)
        Try
            Dim mySerializer As New System.Xml.Serialization.XmlSerializer(aPalette.GetType)
            aPalette = mySerializer.Deserialize(myReader)
            ' Cleared only after Deserialize returns, so an unreadable file keeps the existing
            ' palette.
            Palette.Clear()

            For i = 0 To aPalette.GetLength(0) - 1
                Palette.Add(aPalette(i))

            Next
            SplitContainer1.Panel2.Invalidate()
        Catch ex As Exception

        Finally
            myReader.Close()
        End Try

    End Sub

End Class
