' Stand-in for PdfSharp.Pdf and PdfSharp.Pdf.IO (documents, pages, reading a PDF for import),
' handing the work on to the served package PdfSharpCore.
Imports Core = PdfSharpCore

Namespace Global.PdfSharp.Pdf

    Public Class PdfDocument
        Implements IDisposable

        Friend ReadOnly Inner As Core.Pdf.PdfDocument
        Private ReadOnly _options As PdfDocumentOptions

        Public Sub New()
            Me.New(New Core.Pdf.PdfDocument())
        End Sub

        ''' <summary>A document that is saved to <paramref name="filename"/> when it is closed.</summary>
        Public Sub New(filename As String)
            Me.New(New Core.Pdf.PdfDocument())
            outputFile = filename
        End Sub

        ' The file that Close writes (the package does not take it in its constructor).
        Private ReadOnly outputFile As String
        Private closed As Boolean

        Friend Sub New(inner As Core.Pdf.PdfDocument)
            Me.Inner = inner
            _options = New PdfDocumentOptions(inner.Options)
        End Sub

        Public Function AddPage() As PdfPage
            Return New PdfPage(Inner.AddPage())
        End Function

        ''' <summary>Adds a page of another document (opened for import) as a copy.</summary>
        Public Function AddPage(page As PdfPage) As PdfPage
            Return New PdfPage(Inner.AddPage(page.Inner))
        End Function

        Public ReadOnly Property Pages As PdfPages
            Get
                Return New PdfPages(Inner.Pages)
            End Get
        End Property

        Public ReadOnly Property PageCount As Integer
            Get
                Return Inner.PageCount
            End Get
        End Property

        Public Property Version As Integer
            Get
                Return Inner.Version
            End Get
            Set(value As Integer)
                Inner.Version = value
            End Set
        End Property

        Public ReadOnly Property Options As PdfDocumentOptions
            Get
                Return _options
            End Get
        End Property

        Public Sub Save(path As String)
            Inner.Save(path)
        End Sub

        Public Sub Save(stream As System.IO.Stream)
            Inner.Save(stream, False)
        End Sub

        Public Sub Save(stream As System.IO.Stream, closeStream As Boolean)
            Inner.Save(stream, closeStream)
        End Sub

        ''' <summary>Writes the document to the file given to the constructor, if any, and closes it.</summary>
        Public Sub Close()
            If closed Then Return
            closed = True
            ' With a file name but no pages, this stub closes without writing anything, while
            ' PdfSharp throws InvalidOperationException because it cannot save a document with no
            ' pages. Unlike PdfSharp, this stub also does not open or create the output file in
            ' the constructor, so the file first appears when Close saves.
            If Not String.IsNullOrEmpty(outputFile) AndAlso Inner.PageCount > 0 Then
                Inner.Save(outputFile)
            Else
                Inner.Close()
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub
    End Class

    Public Class PdfDocumentOptions
        Private ReadOnly inner As Core.Pdf.PdfDocumentOptions

        Friend Sub New(inner As Core.Pdf.PdfDocumentOptions)
            Me.inner = inner
        End Sub

        Public Property CompressContentStreams As Boolean
            Get
                Return inner.CompressContentStreams
            End Get
            Set(value As Boolean)
                inner.CompressContentStreams = value
            End Set
        End Property

        Public Property NoCompression As Boolean
            Get
                Return inner.NoCompression
            End Get
            Set(value As Boolean)
                inner.NoCompression = value
            End Set
        End Property
    End Class

    Public Class PdfPages
        Implements IEnumerable(Of PdfPage)

        Private ReadOnly inner As Core.Pdf.PdfPages

        Friend Sub New(inner As Core.Pdf.PdfPages)
            Me.inner = inner
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return inner.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As PdfPage
            Get
                Return New PdfPage(inner(index))
            End Get
        End Property

        Public Function Add() As PdfPage
            Return New PdfPage(inner.Add())
        End Function

        Public Function Add(page As PdfPage) As PdfPage
            Return New PdfPage(inner.Add(page.Inner))
        End Function

        Public Function GetEnumerator() As IEnumerator(Of PdfPage) Implements IEnumerable(Of PdfPage).GetEnumerator
            Dim list As New List(Of PdfPage)
            For i As Integer = 0 To inner.Count - 1
                list.Add(New PdfPage(inner(i)))
            Next
            Return list.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class PdfPage
        Friend ReadOnly Inner As Core.Pdf.PdfPage

        Public Sub New()
            Inner = New Core.Pdf.PdfPage()
        End Sub

        Friend Sub New(inner As Core.Pdf.PdfPage)
            Me.Inner = inner
        End Sub

        Public Property Size As PageSize
            Get
                Return CType(CInt(Inner.Size), PageSize)
            End Get
            Set(value As PageSize)
                Inner.Size = CType(CInt(value), Core.PageSize)
            End Set
        End Property

        Public Property Orientation As PageOrientation
            Get
                Return CType(CInt(Inner.Orientation), PageOrientation)
            End Get
            Set(value As PageOrientation)
                Inner.Orientation = CType(CInt(value), Core.PageOrientation)
            End Set
        End Property

        Public Property Width As Drawing.XUnit
            Get
                Return Drawing.XUnit.FromPoint(Inner.Width.Point)
            End Get
            Set(value As Drawing.XUnit)
                Inner.Width = Core.Drawing.XUnit.FromPoint(value.Point)
            End Set
        End Property

        Public Property Height As Drawing.XUnit
            Get
                Return Drawing.XUnit.FromPoint(Inner.Height.Point)
            End Get
            Set(value As Drawing.XUnit)
                Inner.Height = Core.Drawing.XUnit.FromPoint(value.Point)
            End Set
        End Property
    End Class

End Namespace

Namespace Global.PdfSharp.Pdf.IO

    Public Enum PdfDocumentOpenMode
        Modify = 0
        Import = 1
        [ReadOnly] = 2
        InformationOnly = 3
    End Enum

    Public NotInheritable Class PdfReader
        Private Sub New()
        End Sub

        Public Shared Function Open(path As String, openMode As PdfDocumentOpenMode) As PdfDocument
            Return New PdfDocument(Core.Pdf.IO.PdfReader.Open(path, CType(CInt(openMode), Core.Pdf.IO.PdfDocumentOpenMode)))
        End Function

        Public Shared Function Open(path As String) As PdfDocument
            Return New PdfDocument(Core.Pdf.IO.PdfReader.Open(path))
        End Function
    End Class

End Namespace
