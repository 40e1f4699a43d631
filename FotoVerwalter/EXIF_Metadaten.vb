Imports System.Text

''' <summary>
''' Liest die EXIF-Daten eines Bildes. ToString gibt immer dieselben 28 Zeilen "Bezeichnung: Wert"
''' (mit vbCrLf getrennt) in derselben Reihenfolge aus; fehlt ein Tag, bleibt der Wert leer.
''' Zeile 3 (Orientation) liest clsBilddrehen, die übrigen Metadaten_lesen_und_ausgeben.
''' </summary>
Public Class EXIF_Metadaten
    Private _Image As Image

    ''' <summary>
    ''' Erstellt ein neues Objekt für die Metadaten des Bildes.
    ''' </summary>
    ''' <param name="img">Das Bild, dessen EXIF-Daten gelesen werden.</param>
    Public Sub New(ByVal img As Image)
        Me._Image = img
    End Sub

    ''' <summary>
    ''' Die Aufrufer trennen jede Zeile am ":" und behalten nur den Teil bis zum nächsten ":".
    ''' Deshalb enthält außer den Datumszeilen (14 - 16) kein Wert einen ":" und keiner einen
    ''' Zeilenumbruch.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim lines As New List(Of String)
        With Me._Image
            lines.Add("Image")
            lines.Add(Zeile("Size", .Width & " x " & .Height))
            lines.Add(Zeile("Resolution", .HorizontalResolution & " x " & .VerticalResolution & " dpi"))
            lines.Add(Zeile("Orientation", Orientierung()))
            lines.Add(Zeile("Title", WindowsText(EXIFProperty.Title)))
            lines.Add(Zeile("Description", Textwert(&H10E)))
            lines.Add(Zeile("Copyright", Textwert(&H8298)))
            lines.Add(Zeile("Author", WindowsText(EXIFProperty.Author)))
            lines.Add(Zeile("Keywords", WindowsText(EXIFProperty.Keywords)))
            lines.Add(Zeile("Make", Textwert(&H10F)))
            lines.Add(Zeile("Model", Textwert(&H110)))
            lines.Add(Zeile("Software", Textwert(&H131)))
            lines.Add(Zeile("Comments", WindowsText(EXIFProperty.Comments)))
            lines.Add("Dates")
            lines.Add(Zeile("General", Datum(&H132)))
            lines.Add(Zeile("Original", Datum(&H9003)))
            lines.Add(Zeile("Digitized", Datum(&H9004)))
            lines.Add("Exposure")
            lines.Add(Zeile("Exposure bias", Bruch(&H9204, True, " EV")))
            lines.Add(Zeile("Exposure time", Belichtungszeit()))
            lines.Add(Zeile("Exposure program", Bezeichnung(&H8822, "Not defined", "Manual", "Normal program", "Aperture priority", "Shutter priority", "Creative program", "Action program", "Portrait mode", "Landscape mode")))
            lines.Add(Zeile("Exposure mode", Bezeichnung(&HA402, "Auto", "Manual", "Auto bracket")))
            lines.Add(Zeile("F-number", If(HatTag(&H829D), "f/" & Bruch(&H829D, False, ""), "")))
            lines.Add(Zeile("ISO", If(HatTag(&H8827), Ganzzahl(.GetPropertyItem(&H8827).Value, 0, 2).ToString, "")))
            lines.Add(Zeile("Subject distance", Bruch(&H9206, False, " m")))
            lines.Add(Zeile("Focal length", Bruch(&H920A, False, " mm")))
            lines.Add(Zeile("Flash", If(HatTag(&H9209), If((Kurzwert(&H9209) And 1) = 1, "Fired", "Not fired"), "")))
            lines.Add(Zeile("Light source", Bezeichnung(&H9208, "Unknown", "Daylight", "Fluorescent", "Tungsten", "Flash")))
        End With
        Return String.Join(vbCrLf, lines)
    End Function

    ''' <summary>
    ''' "Label: Wert", bei leerem Wert nur "Label:".
    ''' </summary>
    Private Function Zeile(ByVal strLabel As String, ByVal strWert As String) As String
        If strWert = "" Then Return strLabel & ":"
        Return strLabel & ": " & strWert
    End Function

    Private Function HatTag(ByVal id As Integer) As Boolean
        Return Array.IndexOf(Me._Image.PropertyIdList, id) > -1
    End Function

    ''' <summary>
    ''' Ohne Tag gilt TopLeft. Die Namen schreibt clsBilddrehen genau so (auch "LftBottom").
    ''' </summary>
    Private Function Orientierung() As String
        Select Case Kurzwert(&H112)
            Case 2 : Return "TopRight"
            Case 3 : Return "BottomRight"
            Case 4 : Return "BottomLeft"
            Case 5 : Return "LeftTop"
            Case 6 : Return "RightTop"
            Case 7 : Return "RightBottom"
            Case 8 : Return "LftBottom"
            Case Else : Return "TopLeft"
        End Select
    End Function

    ''' <summary>
    ''' ASCII-Tag ohne ":" und ohne Zeilenumbruch.
    ''' </summary>
    Private Function Textwert(ByVal id As Integer) As String
        Return Bereinigen(GetPropertyString(Me._Image, id))
    End Function

    ''' <summary>
    ''' Die Windows-Tags (EXIFProperty) sind UTF-16-Text.
    ''' </summary>
    Private Function WindowsText(ByVal id As Integer) As String
        If Not HatTag(id) Then Return ""
        Return Bereinigen(Encoding.Unicode.GetString(Me._Image.GetPropertyItem(id).Value).TrimEnd(Chr(0)))
    End Function

    Private Function Bereinigen(ByVal strWert As String) As String
        If strWert Is Nothing Then Return ""
        Return strWert.Replace(":", ".").Replace(vbCr, " ").Replace(vbLf, " ").Trim
    End Function

    Private Function Datum(ByVal id As Integer) As String
        Dim dt As DateTime = GetPropertyDate(Me._Image, id, DateTime.MinValue)
        If dt = DateTime.MinValue Then Return ""
        Return dt.ToString
    End Function

    ''' <summary>
    ''' Windows liefert die Zahlen eines PropertyItem immer als Little-Endian, libgdiplus (Mono) in
    ''' der Bytefolge der Datei, bei vielen Kameras also Big-Endian ("MM"). Ein SHORT-Tag, dessen
    ''' Wert immer unter 256 liegt, zeigt die Folge: steht sein Wert im zweiten Byte, ist sie
    ''' Big-Endian.
    ''' </summary>
    Private Function BigEndian() As Boolean
        For Each id As Integer In New Integer() {&H112, &H128, &H213, &H8822, &H9208, &HA402}
            If HatTag(id) Then
                Dim b() As Byte = Me._Image.GetPropertyItem(id).Value
                If b(0) <> b(1) Then Return b(0) = 0
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Vorzeichenlose Zahl aus anzahl Bytes ab index, in der Bytefolge des Bildes.
    ''' </summary>
    Private Function Ganzzahl(ByVal b() As Byte, ByVal index As Integer, ByVal anzahl As Integer) As Long
        Dim blBigEndian As Boolean = BigEndian()
        Dim lngWert As Long = 0
        For i As Integer = 0 To anzahl - 1
            lngWert = lngWert * 256 + b(index + If(blBigEndian, i, anzahl - 1 - i))
        Next
        Return lngWert
    End Function

    ''' <summary>
    ''' Wert eines SHORT-Tags, 0 ohne Tag.
    ''' </summary>
    Private Function Kurzwert(ByVal id As Integer) As Integer
        If Not HatTag(id) Then Return 0
        Return Ganzzahl(Me._Image.GetPropertyItem(id).Value, 0, 2)
    End Function

    ''' <summary>
    ''' Wert eines RATIONAL- (oder mit blVorzeichen SRATIONAL-) Tags, auf zwei Stellen gerundet.
    ''' </summary>
    Private Function Bruch(ByVal id As Integer, ByVal blVorzeichen As Boolean, ByVal strEinheit As String) As String
        If Not HatTag(id) Then Return ""
        Dim b() As Byte = Me._Image.GetPropertyItem(id).Value
        Dim dblZähler As Double = Ganzzahl(b, 0, 4)
        Dim dblNenner As Double = Ganzzahl(b, 4, 4)
        If blVorzeichen Then
            If dblZähler >= 2 ^ 31 Then dblZähler -= 2 ^ 32
            If dblNenner >= 2 ^ 31 Then dblNenner -= 2 ^ 32
        End If
        If dblNenner = 0 Then Return ""
        Return Math.Round(dblZähler / dblNenner, 2) & strEinheit
    End Function

    ''' <summary>
    ''' Kurze Zeiten als Bruch (1/125 s), lange als Zahl (2 s).
    ''' </summary>
    Private Function Belichtungszeit() As String
        If Not HatTag(&H829A) Then Return ""
        Dim b() As Byte = Me._Image.GetPropertyItem(&H829A).Value
        Dim dblZähler As Double = Ganzzahl(b, 0, 4)
        Dim dblNenner As Double = Ganzzahl(b, 4, 4)
        If dblZähler = 0 Or dblNenner = 0 Then Return ""
        If dblZähler < dblNenner Then Return "1/" & Math.Round(dblNenner / dblZähler) & " s"
        Return Math.Round(dblZähler / dblNenner, 2) & " s"
    End Function

    ''' <summary>
    ''' Name zum Wert eines SHORT-Tags; Werte ohne Namen bleiben Zahlen.
    ''' </summary>
    Private Function Bezeichnung(ByVal id As Integer, ByVal ParamArray namen() As String) As String
        If Not HatTag(id) Then Return ""
        Dim intWert As Integer = Kurzwert(id)
        If intWert < namen.Length Then Return namen(intWert)
        Return intWert.ToString
    End Function

End Class
