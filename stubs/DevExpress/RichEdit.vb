' Stand-in for DevExpress: the rich text editor (DevExpress.XtraRichEdit, .API.Native, .Design).
' A RichTextBox. An image inserted into the document (from code or pasted) stands in the text as
' a numbered marker (①, ②...) that keeps the image; HtmlText gives the text with the images
' embedded, and ExportToPdf writes the text and images to a PDF through PDFsharp.

Imports System.IO
Imports System.Net
Imports System.Text
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraRichEdit.API.Native
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf

Namespace DevExpress.XtraRichEdit.API.Native

    Public Class DocumentPosition
        Friend ReadOnly Offset As Integer

        Friend Sub New(offset As Integer)
            Me.Offset = offset
        End Sub

        Public Overrides Function ToString() As String
            Return Offset.ToString()
        End Function
    End Class

    Public Class DocumentRange
        Public ReadOnly Property [End] As DocumentPosition

        Friend Sub New([end] As Integer)
            Me.End = New DocumentPosition([end])
        End Sub
    End Class

    ''' <summary>Encoded image data (JPEG or PNG as given; anything else becomes PNG).</summary>
    Public Class DocumentImageSource
        Friend ReadOnly Data As Byte()
        Friend ReadOnly MimeType As String

        Private Sub New(data As Byte(), mimeType As String)
            Me.Data = data
            Me.MimeType = mimeType
        End Sub

        ''' <summary>Reads the stream from where it stands to its end, as any reader of a stream does.</summary>
        Public Shared Function FromStream(stream As Stream) As DocumentImageSource
            Dim ms As New MemoryStream()
            stream.CopyTo(ms)
            Dim bytes = ms.ToArray()
            Using img = Image.FromStream(New MemoryStream(bytes))
                If img.RawFormat.Equals(Imaging.ImageFormat.Jpeg) Then Return New DocumentImageSource(bytes, "image/jpeg")
                If img.RawFormat.Equals(Imaging.ImageFormat.Png) Then Return New DocumentImageSource(bytes, "image/png")
                Return FromImage(img)
            End Using
        End Function

        Friend Shared Function FromImage(img As Image) As DocumentImageSource
            Dim ms As New MemoryStream()
            img.Save(ms, Imaging.ImageFormat.Png)
            Return New DocumentImageSource(ms.ToArray(), "image/png")
        End Function
    End Class

    Public Class DocumentImageCollection
        Private ReadOnly _owner As RichEditControl

        Friend Sub New(owner As RichEditControl)
            _owner = owner
        End Sub

        Public Sub Insert(pos As DocumentPosition, imageSource As DocumentImageSource)
            _owner.InsertImage(pos.Offset, imageSource)
        End Sub
    End Class

    ''' <summary>The editor's document: caret, whole range and images.</summary>
    Public Class Document
        Private ReadOnly _owner As RichEditControl
        Public ReadOnly Property Images As DocumentImageCollection

        Friend Sub New(owner As RichEditControl)
            _owner = owner
            Images = New DocumentImageCollection(owner)
        End Sub

        Public Property CaretPosition As DocumentPosition
            Get
                Return New DocumentPosition(_owner.SelectionStart)
            End Get
            Set(value As DocumentPosition)
                _owner.Select(Math.Min(value.Offset, _owner.TextLength), 0)
            End Set
        End Property

        Public ReadOnly Property Range As DocumentRange
            Get
                Return New DocumentRange(_owner.TextLength)
            End Get
        End Property
    End Class

End Namespace

Namespace DevExpress.XtraRichEdit

    Public Enum RichEditViewType
        PrintLayout
        Draft
        Simple
    End Enum

    Public Enum DocumentLayoutUnit
        Document
        Twip
        Pixel
    End Enum

    ''' <summary>The rich text editor (see the file header).</summary>
    Public Class RichEditControl
        Inherits RichTextBox

        Private ReadOnly _images As New Dictionary(Of Char, DocumentImageSource)
        Private _border As BorderStyles
        Public ReadOnly Property Document As Document
        Public Property ActiveViewType As RichEditViewType
        Public Property LayoutUnit As DocumentLayoutUnit
        Public Property EnableToolTips As Boolean
        Public Property MenuManager As Object

        Public Sub New()
            Document = New Document(Me)
        End Sub

        Public Shadows Property BorderStyle As BorderStyles
            Get
                Return _border
            End Get
            Set(value As BorderStyles)
                _border = value
                MyBase.BorderStyle = If(value = BorderStyles.NoBorder, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property

        ''' <summary>The next unused marker: circled numbers 1-50, then private-use characters.</summary>
        Private Function NewMarker() As Char
            Dim n = _images.Count
            If n < 20 Then Return ChrW(&H2460 + n)
            If n < 35 Then Return ChrW(&H3251 + n - 20)
            If n < 50 Then Return ChrW(&H32B1 + n - 35)
            Return ChrW(&HE000 + n - 50)
        End Function

        Friend Sub InsertImage(pos As Integer, src As DocumentImageSource)
            Dim marker = NewMarker()
            _images(marker) = src
            [Select](Math.Max(0, Math.Min(pos, TextLength)), 0)
            SelectedText = marker
        End Sub

        ''' <summary>
        ''' Pastes a clipboard image as an inserted image; False when the clipboard holds none. Mono's
        ''' X11 clipboard hands over no Image for the Bitmap format (Clipboard.SetImage), but it does
        ''' hand over a "PNG" or "image/png" stream that a Mono program put there.
        ''' </summary>
        Private Function PasteImage() As Boolean
            Dim data = Clipboard.GetDataObject()
            If data Is Nothing Then Return False
            For Each formatName In {DataFormats.Bitmap, "PNG", "image/png"}
                Dim o = data.GetData(formatName)
                Dim src As DocumentImageSource = Nothing
                If TypeOf o Is Image Then src = DocumentImageSource.FromImage(CType(o, Image))
                Dim clipStream = TryCast(o, Stream)
                If clipStream IsNot Nothing Then
                    ' A clipboard's stream is read from its start (Mono hands back the very stream that was put on it).
                    If clipStream.CanSeek Then clipStream.Position = 0
                    src = DocumentImageSource.FromStream(clipStream)
                End If
                If src IsNot Nothing Then
                    InsertImage(SelectionStart, src)
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Pastes the clipboard: an image as an inserted image, else its text. Mono can't read every
        ''' clipboard: an image/png from another X program is also offered as text, and Mono throws
        ''' converting it ("String conversion error"); then nothing is pasted.
        ''' </summary>
        Friend Sub PasteClipboard()
            Try
                If Not PasteImage() Then Paste()
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Ctrl+V and Shift+Insert paste here, and go no further. Mono's own handling of them looks at
        ''' the modifier keys held by then, not at the key pressed: asking the clipboard for an image
        ''' first runs the X events that came meanwhile, the Ctrl release among them, so it typed a "v".
        ''' </summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
            If Not [ReadOnly] AndAlso (keyData = (Keys.Control Or Keys.V) OrElse keyData = (Keys.Shift Or Keys.Insert)) Then
                PasteClipboard()
                Return True
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        ''' <summary>The text split into text runs and images, line breaks as vbLf.</summary>
        Private Iterator Function Parts() As IEnumerable(Of Object)
            Dim run As New StringBuilder()
            For Each ch In Text.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)
                Dim img As DocumentImageSource = Nothing
                If _images.TryGetValue(ch, img) Then
                    If run.Length > 0 Then Yield run.ToString()
                    run.Clear()
                    Yield img
                Else
                    run.Append(ch)
                End If
            Next
            If run.Length > 0 Then Yield run.ToString()
        End Function

        ''' <summary>The document as HTML, images embedded as data URIs.</summary>
        Public ReadOnly Property HtmlText As String
            Get
                Dim sb As New StringBuilder("<html><head><meta charset=""utf-8""></head><body><div style=""font-family:'" &
                                            WebUtility.HtmlEncode(Font.Name) & "',sans-serif;white-space:pre-wrap"">")
                For Each p In Parts()
                    Dim img = TryCast(p, DocumentImageSource)
                    If img IsNot Nothing Then
                        sb.Append("<img src=""data:").Append(img.MimeType).Append(";base64,").Append(Convert.ToBase64String(img.Data)).Append(""" />")
                    Else
                        sb.Append(WebUtility.HtmlEncode(CStr(p)).Replace(vbLf, "<br />"))
                    End If
                Next
                Return sb.Append("</div></body></html>").ToString()
            End Get
        End Property

        ''' <summary>Writes the text (wrapped) and images (scaled to the page) to an A4 PDF file.</summary>
        Public Sub ExportToPdf(path As String)
            PdfFonts.Register()
            Using doc As New PdfDocument()
                Const margin As Double = 40
                Dim font As New XFont("Sans", 10)
                Dim page As PdfPage = Nothing
                Dim gfx As XGraphics = Nothing
                Dim y As Double = 0, width As Double = 0, bottom As Double = 0
                Dim newPage = Sub()
                                  gfx?.Dispose()
                                  page = doc.AddPage()
                                  gfx = XGraphics.FromPdfPage(page)
                                  width = page.Width.Point - 2 * margin
                                  bottom = page.Height.Point - margin
                                  y = margin
                              End Sub
                newPage()
                Dim lineHeight = font.GetHeight()
                For Each p In Parts()
                    Dim src = TryCast(p, DocumentImageSource)
                    If src IsNot Nothing Then
                        Using ximg = XImage.FromStream(New MemoryStream(src.Data))
                            Dim w = ximg.PointWidth, h = ximg.PointHeight
                            Dim k = Math.Min(1.0, Math.Min(width / w, (bottom - margin) / h))
                            If y + h * k > bottom Then newPage()
                            gfx.DrawImage(ximg, margin, y, w * k, h * k)
                            y += h * k
                        End Using
                        Continue For
                    End If
                    Dim lines = CStr(p).Split(ControlChars.Lf)
                    For i = 0 To lines.Length - 1
                        If i > 0 Then y += lineHeight
                        Dim line = ""
                        For Each word In lines(i).Split(" "c)
                            Dim probe = If(line.Length = 0, word, line & " " & word)
                            If line.Length > 0 AndAlso gfx.MeasureString(probe, font).Width > width Then
                                If y + lineHeight > bottom Then newPage()
                                gfx.DrawString(line, font, XBrushes.Black, margin, y, XStringFormats.TopLeft)
                                y += lineHeight
                                line = word
                            Else
                                line = probe
                            End If
                        Next
                        If y + lineHeight > bottom Then newPage()
                        gfx.DrawString(line, font, XBrushes.Black, margin, y, XStringFormats.TopLeft)
                    Next
                    If lines.Length > 0 AndAlso lines(lines.Length - 1).Length > 0 Then y += lineHeight
                Next
                gfx.Dispose()
                doc.Save(path)
            End Using
        End Sub
    End Class

    ''' <summary>Gives PDFsharp a system TrueType font for every family (PDFsharp has none of its own).</summary>
    Friend Class PdfFonts
        Implements IFontResolver

        Private Shared ReadOnly Candidates As String() = {
            Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Fonts), "arial.ttf"),
            "/usr/share/fonts/truetype/dejavu/DejaVuSans.ttf",
            "/usr/share/fonts/truetype/liberation/LiberationSans-Regular.ttf",
            "/usr/share/fonts/truetype/noto/NotoSans-Regular.ttf",
            "/usr/share/fonts/truetype/lato/Lato-Regular.ttf"}

        Friend Shared Sub Register()
            If GlobalFontSettings.FontResolver IsNot Nothing Then Return
            Try
                GlobalFontSettings.FontResolver = New PdfFonts()
            Catch ex As InvalidOperationException
                ' Fonts are already in use with another resolver; keep it.
            End Try
        End Sub

        Public Function ResolveTypeface(familyName As String, bold As Boolean, italic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            Dim file = Candidates.FirstOrDefault(Function(f) System.IO.File.Exists(f))
            If file Is Nothing Then Throw New FileNotFoundException("No TrueType font found for the PDF export.")
            Return New FontResolverInfo(file, bold, italic)
        End Function

        Public Function GetFont(faceName As String) As Byte() Implements IFontResolver.GetFont
            Return System.IO.File.ReadAllBytes(faceName)
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraRichEdit.Design

    Public Class RepositoryItemRichEditFontSizeEdit
        Inherits XtraEditors.Repository.RepositoryItemButtonEdit
        Public Property Control As RichEditControl
    End Class

End Namespace
