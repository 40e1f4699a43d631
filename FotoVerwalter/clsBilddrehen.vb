Imports System
Imports System.Text
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging


Public Class clsBilddrehen
        ''' <summary>
        ''' Holds the image that BildGedreht works on. The Bitmap constructor stores the caller's
        ''' object itself, not a copy, so BildGedreht's in-place rotation also turns the caller's
        ''' bitmap.
        ''' </summary>
        Private _Image As Bitmap
        Private _Encoding As Encoding = Encoding.UTF8

        ''' <summary>
        ''' Erstellt ein neues Objekt der Bilddrehen-Klasse.
        ''' </summary> 
        ''' <param name="Bitmap">Ein Bild für den Bilddrehen darstellen.</param>
        Public Sub New(ByRef Bitmap As Bitmap)
            ' A Nothing argument raises ArgumentNullException, but the Catch below takes it. The
            ' object is still built with _Image left Nothing, and BildGedreht then returns
            ' Nothing.
            Try
                If Bitmap Is Nothing Then
                    Throw New ArgumentNullException("Bitmap")
                Else
                    Me._Image = Bitmap
                End If
                If Me._Image Is Nothing Then Exit Sub
            Catch ex As Exception
                Exit Sub
            End Try
        End Sub

        ''' <summary>
        ''' Erstellt ein neues Objekt aus der Datei BilddrehenKlasse.
        ''' </summary>  
        ''' <param name="FileName">Der absolute Pfad einer Datei.</param>
        Public Sub New(ByVal FileName As String)
            Try
                ' Bitmap.FromFile yields an Image that is converted to Bitmap on assignment. A
                ' missing or unreadable file throws, the Catch swallows it, and _Image stays
                ' Nothing.
                Me._Image = Bitmap.FromFile(FileName)
                If Me._Image Is Nothing Then Exit Sub
            Catch ex As Exception
                Exit Sub
            End Try
        End Sub

        ''' <summary>
        ''' Hier können Sie die Kodierung, der Methoden die Zeichenketten zurückgeben. Standard- Encoding.UTF8.
        ''' </summary>
        ''' <returns>Gibt Encoding zurück oder legt Encoding fest.</returns>
        Public Property Encoding As Encoding
            Get
                Return Me._Encoding
            End Get
            Set(value As Encoding)
                ' Rejects Nothing, so the getter never hands back a null encoding.
                If value Is Nothing Then Throw New ArgumentNullException()
                Me._Encoding = value
            End Set
        End Property

        ''' <summary>
        ''' Gibt eine Kopie des Bildes zurück.
        ''' </summary> 
        Public Function GetBitmap() As Bitmap
            ' Clone gives a separate copy, so callers can change or dispose the result without
            ' touching the stored image that BildGedreht rotates.
            Return CType(Me._Image.Clone, Bitmap)
        End Function


        Public Function BildGedreht() As Bitmap

            If Me._Image Is Nothing Then Return Nothing
            Dim strArray() As String = Nothing
            Dim strPos() As String = Nothing
            Dim img As Image

            Dim exifData = New EXIF_Metadaten(Me._Image)
            img = Me._Image
            ' The metadata text is split into lines at CRLF and the fourth line (index 3) is
            ' taken. Its text after the first colon names the orientation, e.g. "X: BottomRight"
            ' gives strPos(1) " BottomRight", trimmed to "BottomRight". Fewer than four lines or
            ' no colon throws IndexOutOfRangeException, which is not caught here.
            strArray = exifData.ToString.Trim.Split(New String() {vbCrLf}, StringSplitOptions.None)
            strPos = strArray(3).Split(New String() {":"}, StringSplitOptions.None)
            ' Each RotateFlip call turns the image 90 degrees clockwise: RightTop once (90),
            ' BottomRight twice (180), LftBottom three times (270). TopLeft and any other text
            ' leave the image as it is.
            Select Case strPos(1).Trim
                Case "RightTop" '1 Rechtes Bild
                    Try
                        img.RotateFlip(System.Drawing.RotateFlipType.Rotate90FlipNone)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                Case "BottomRight" '2 Kopfüber Bild
                    img.RotateFlip(System.Drawing.RotateFlipType.Rotate90FlipNone)
                    img.RotateFlip(System.Drawing.RotateFlipType.Rotate90FlipNone)
                Case "TopLeft" '3 richtiges Bild
                Case "LftBottom" ' 4 linkes Bild
                    img.RotateFlip(System.Drawing.RotateFlipType.Rotate90FlipNone)
                    img.RotateFlip(System.Drawing.RotateFlipType.Rotate90FlipNone)
                    img.RotateFlip(System.Drawing.RotateFlipType.Rotate90FlipNone)
            End Select
            ' The rotation happened in place, so the returned object is the same one held in
            ' _Image.
            Return CType(img, Bitmap)

        End Function

        ''' <summary>
        ''' Applies the same orientation correction as BildGedreht, but to the passed image instead
        ''' of the stored one. The caller's image is turned in place and returned, and the final
        ''' CType throws InvalidCastException if it is not a Bitmap.
        ''' </summary>
        Public Function LaufBildGedreht(ByVal img As Image) As Bitmap

            If img Is Nothing Then Return Nothing
            Dim strArray() As String = Nothing
            Dim strPos() As String = Nothing
            Dim gImg As Image = img

            Dim exifData = New EXIF_Metadaten(img)
            strArray = exifData.ToString.Trim.Split(New String() {vbCrLf}, StringSplitOptions.None)
            strPos = strArray(3).Split(New String() {":"}, StringSplitOptions.None)
            Select Case strPos(1).Trim
                Case "RightTop" '1 Rechtes Bild
                    ' Unlike BildGedreht, a failing turn here is ignored silently and the image is
                    ' returned unturned.
                    Try
                        gImg.RotateFlip(System.Drawing.RotateFlipType.Rotate90FlipNone)
                    Catch ex As Exception
                    End Try
                Case "BottomRight" '2 Kopfüber Bild
                    gImg.RotateFlip(System.Drawing.RotateFlipType.Rotate90FlipNone)
                    gImg.RotateFlip(System.Drawing.RotateFlipType.Rotate90FlipNone)
                Case "TopLeft" '3 richtiges Bild
                Case "LftBottom" ' 4 linkes Bild
                    gImg.RotateFlip(System.Drawing.RotateFlipType.Rotate90FlipNone)
                    gImg.RotateFlip(System.Drawing.RotateFlipType.Rotate90FlipNone)
                    gImg.RotateFlip(System.Drawing.RotateFlipType.Rotate90FlipNone)
            End Select
            Return CType(gImg, Bitmap)


        End Function

    End Class
