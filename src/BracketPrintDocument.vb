Option Strict On
Option Compare Binary
Option Explicit On

Imports System.Drawing
Imports System.Drawing.Printing

''' <summary>
''' PrintDocument that renders a division's bracket once per print job, cuts it into margin-sized
''' tiles and prints one tile per page. Set isSinglePage or printScale before printing, because
''' getBracketImage reads them on the first page.
''' </summary>
Public Class BracketPrintDocument
    Inherits PrintDocument

#Region "Instance Variables"
    ''' <summary>
    ''' Division whose bracket is drawn; the constructor sets it once.
    ''' </summary>
    Dim ivDivision As Division
    ' Holds image tiles.
    Dim ivImageTiles As Collection
    ' Index of the tile to be printed.
    Dim ivTileIndex As Int16
    ' Denotes whether or not the entire pool will fit on one page.
    Dim ivSinglePage As Boolean
    ' Holds the currently selected scale.
    Dim ivPrintScale As Int16
#End Region

#Region "Constructors"
    Public Sub New(ByVal pDivision As Division)
        ivDivision = pDivision
        Me.DocumentName = ivDivision.Name & " Bracket"
        ivTileIndex = 0
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' In single-page mode, width and height are clamped to the margin box separately, so the
    ''' aspect ratio can change: a 1200x900 bracket in a 650x900 box becomes 650x900. Otherwise both
    ''' sides are multiplied by printScale percent, so 50 turns 1200x900 into 600x450.
    ''' </summary>
    Private Function getBracketImage(ByVal e As PrintPageEventArgs) As Bitmap
        Dim bracketImage As Bitmap
        Dim bracketWidth, bracketHeight As Int32
        bracketImage = BracketImageFactory.drawBracket(ivDivision)
        Dim fullImage As Bitmap = bracketImage

        If (ivSinglePage) Then
            ' Just shrink to fit.
            bracketWidth = bracketImage.Width
            If (bracketWidth > e.MarginBounds.Right - e.MarginBounds.Left) Then
                ' Shrink to fit margins.
                bracketWidth = e.MarginBounds.Right - e.MarginBounds.Left
            End If
            bracketHeight = bracketImage.Height
            If (bracketHeight > e.MarginBounds.Height) Then
                ' Shrink to fit margins.
                bracketHeight = e.MarginBounds.Height
            End If

            ' Scale the image so that it will appear correctly.
            bracketImage = CType(scaleImage(bracketImage, CType(bracketWidth, Int16), _
                                                          CType(bracketHeight, Int16)), Bitmap)
        Else
            ' The user has specified a scaling factor.
            bracketWidth = CType(bracketImage.Width * CType(ivPrintScale / 100, Double), Int32)
            ' VB's / operator returns a Double, so a scale of 75 gives 0.75 instead of an integer
            ' 0. printScale must be positive here, because a zero size makes the Bitmap
            ' constructor throw.
            bracketHeight = CType(bracketImage.Height * CType(ivPrintScale / 100, Double), Int32)
            ' Sizes are narrowed to Int16, so a side larger than 32767 pixels throws
            ' OverflowException.
            bracketImage = CType(scaleImage(bracketImage, CType(bracketWidth, Int16), _
                                                          CType(bracketHeight, Int16)), Bitmap)
        End If

        fullImage.Dispose()
        Return bracketImage
    End Function

    ''' <summary>
    ''' Stretches the whole source image onto a new bitmap of the requested size. It uses
    ''' high-quality bicubic interpolation, so shrinking a large bracket keeps its lines readable.
    ''' </summary>
    Private Function scaleImage(ByVal pImage As Image, ByVal pNewWidth As Int16, _
                                ByVal pNewHeight As Int16) As Image
        Dim bitmap As New Bitmap(pNewWidth, pNewHeight)
        Dim g As Graphics = Graphics.FromImage(bitmap)
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality ' Smooth border.
        g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        g.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality ' Be precise!

        Dim rectDestination As New Rectangle(0, 0, pNewWidth, pNewHeight)
        g.DrawImage(pImage, rectDestination, 0, 0, pImage.Width, _
                                         pImage.Height, GraphicsUnit.Pixel)
        g.Dispose()
        Return bitmap
    End Function

    ''' <summary>
    ''' Tiles are built only when ivTileIndex is 0, which is the first page of a job. Later pages
    ''' reuse them, so the bracket is drawn and scaled once per job.
    ''' </summary>
    Private Sub BracketPrintDocument_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles MyBase.PrintPage
        If (ivTileIndex = 0) Then
            ' Get a collection of image tiles that will be printed to successive
            ' pages.
            ivImageTiles = UtilityFunctions.getImageTiles(Me.getBracketImage(e), _
            e.MarginBounds.Right - e.MarginBounds.Left, e.MarginBounds.Height)
        End If

        ' Advance the index.
        ivTileIndex = CType(ivTileIndex + 1, Int16)
        ' The index is advanced before the lookup because Collection items are numbered from 1.
        ' Each tile is drawn at the top-left corner of the margins.
        e.Graphics.DrawImage(CType(ivImageTiles.Item(ivTileIndex), Image), _
                             New Point(e.MarginBounds.Left, e.MarginBounds.Top))

        If ivTileIndex < ivImageTiles.Count Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
            ' Resetting to 0 after the last tile makes the next print job rebuild the tiles with
            ' its own margins and settings.
            ivTileIndex = 0
        End If
    End Sub

#End Region
#Region "Properties"
    ''' <summary>
    ''' When True, getBracketImage shrinks the bracket to fit one margin box and ignores printScale.
    ''' </summary>
    Public Property isSinglePage() As Boolean
        Get
            Return Me.ivSinglePage
        End Get
        Set(ByVal Value As Boolean)
            Me.ivSinglePage = Value
        End Set
    End Property

    ''' <summary>
    ''' Percentage applied to both bracket dimensions when isSinglePage is False; 100 prints the
    ''' bracket at its drawn size.
    ''' </summary>
    Public Property printScale() As Int16
        Get
            Return Me.ivPrintScale
        End Get
        Set(ByVal Value As Int16)
            Me.ivPrintScale = Value
        End Set
    End Property
#End Region

End Class
