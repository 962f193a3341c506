' Stand-in for Microsoft Word: no Word runs on these machines. It keeps each document's inserted
' pictures in memory and reports every insertion on standard output.
Namespace Microsoft.Office.Interop.Word

    Public Enum WdCollapseDirection
        wdCollapseEnd = 0
        wdCollapseStart = 1
    End Enum

    ''' <summary>
    ''' Like a running Word, it starts with one open document.
    ''' </summary>
    <ProgId("Word.Application")>
    Public Class Application
        Public Property Visible As Boolean
        Public Property ActiveDocument As Document
        Public ReadOnly Property Documents As Documents
        Public ReadOnly Property Selection As Selection

        Public Sub New()
            Documents = New Documents(Me)
            Selection = New Selection(Me)
            Documents.Add()
        End Sub
    End Class

    Public Class Documents
        Private ReadOnly Owner As Application
        Private Count As Integer

        Friend Sub New(ByVal Owner As Application)
            Me.Owner = Owner
        End Sub

        Public Function Add() As Document
            Count = Count + 1
            Owner.ActiveDocument = New Document("Document" & Count)
            Owner.Selection.Start = 0
            Owner.Selection.End = 0
            Return Owner.ActiveDocument
        End Function
    End Class

    Public Class Document
        Public ReadOnly Property Name As String
        ''' <summary>
        ''' The file names of the inserted pictures, in document order.
        ''' </summary>
        Public ReadOnly Property Pictures As New List(Of String)

        Friend Sub New(ByVal Name As String)
            Me.Name = Name
        End Sub
    End Class

    ''' <summary>
    ''' The cursor in the active document: Start and End count pictures from its beginning.
    ''' </summary>
    Public Class Selection
        Friend Start, [End] As Integer
        Public ReadOnly Property InlineShapes As InlineShapes

        Friend Sub New(ByVal Owner As Application)
            InlineShapes = New InlineShapes(Owner)
        End Sub

        Public Sub Collapse(ByVal Direction As WdCollapseDirection)
            If Direction = WdCollapseDirection.wdCollapseStart Then [End] = Start Else Start = [End]
        End Sub
    End Class

    Public Class InlineShapes
        Private ReadOnly Owner As Application

        Friend Sub New(ByVal Owner As Application)
            Me.Owner = Owner
        End Sub

        ''' <summary>
        ''' Puts the picture in place of the selection, which then holds just the picture.
        ''' </summary>
        Public Sub AddPicture(ByVal FileName As String)
            Dim doc As Document = Owner.ActiveDocument
            Dim cursor As Selection = Owner.Selection
            doc.Pictures.RemoveRange(cursor.Start, cursor.End - cursor.Start)
            doc.Pictures.Insert(cursor.Start, FileName)
            cursor.End = cursor.Start + 1
            Console.WriteLine("Word: inserted picture " & FileName & " into " & doc.Name)
        End Sub
    End Class

End Namespace
