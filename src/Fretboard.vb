''' <summary>
''' One chord diagram: its name, fret label, string markers, dots and barre. Public fields keep
''' every part in the palette's XML.
''' </summary>
Public Class Fretboard
    Public Chord As String
    ''' <summary>
    ''' The label below the grid; 0 draws none.
    ''' </summary>
    Public FretNumber As Integer
    ''' <summary>
    ''' One marker a string, 0..5: 0 none, 1 muted ("x"), 2 open ("o").
    ''' </summary>
    Public Strings(5) As Integer
    ''' <summary>
    ''' Dots(i)(j) is fret column i (0..3) and string j (0..5); 1 draws a dot.
    ''' </summary>
    Public Dots As Integer()() = {New Integer(5) {}, New Integer(5) {}, New Integer(5) {}, New Integer(5) {}}
    ''' <summary>
    ''' Nothing, or (0) fret column 0..3, (1) start string and (2) end string.
    ''' </summary>
    Public Barre As Integer()

    Default Public ReadOnly Property Item(ByVal i As Integer) As Integer()
        Get
            Return Dots(i)
        End Get
    End Property

    ''' <summary>
    ''' Copies every array too, so later edits of either board leave the other alone.
    ''' </summary>
    Public Function Clone() As Fretboard
        Dim aCopy As Fretboard = MemberwiseClone()
        aCopy.Strings = Strings.Clone()
        aCopy.Dots = Dots.Select(Function(Column) DirectCast(Column.Clone(), Integer())).ToArray()
        If Barre IsNot Nothing Then aCopy.Barre = Barre.Clone()
        Return aCopy
    End Function
End Class
