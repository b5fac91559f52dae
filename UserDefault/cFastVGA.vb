''' <summary>
''' The graphics engine: a 320 x 200 back buffer that each frame is drawn into, icons (16 x 16),
''' sprites (32 x 32, numbered from 1), a picture and a tile map with its z-buffer, which holds the
''' whole map so that objects can be drawn in map coordinates (the dual play field).
''' </summary>
Public Class cFastVGA

    Private Const ICONGROESSE As Integer = 16
    Private Const SPRITEGROESSE As Integer = 32
    Private Const AMALMAXIMAL As Integer = 240

    Private m_BackBuffer As Bitmap
    Private m_BackG As Graphics
    Private m_Breite, m_Höhe As Integer
    Private ReadOnly m_Vordergrund As New List(Of Action(Of Graphics))
    Private ReadOnly m_Font As New Font(FontFamily.GenericSansSerif, 8)

    Private m_Icon, m_Sprite, m_SpriteShadow, m_Pic As Bitmap
    Private m_Map() As Integer
    Private m_MapBreite, m_MapHöhe As Integer
    Private m_Amal(AMALMAXIMAL * 3 - 1) As Integer
    Private m_MapBild, m_ZBuffer As Bitmap

    ''' <summary>
    ''' Paths are written with \ in the programs; this gives the separator of the running system.
    ''' </summary>
    Friend Shared Function Pfad(ByVal Datei As String) As String
        Return Datei.Replace("\"c, IO.Path.DirectorySeparatorChar)
    End Function

    Friend Sub Aktiviere(ByVal Breite As Integer, ByVal Höhe As Integer)
        m_Breite = Breite
        m_Höhe = Höhe
        m_BackBuffer = New Bitmap(320, 200)
        m_BackG = Graphics.FromImage(m_BackBuffer)
    End Sub

    Friend Sub DeAktiviere()
        m_BackG.Dispose()
        m_BackBuffer.Dispose()
    End Sub

    Public Function BackBufferBreite() As Integer
        Return m_BackBuffer.Width
    End Function

    Public Function BackBufferHöhe() As Integer
        Return m_BackBuffer.Height
    End Function

    ''' <summary>
    ''' The folder of the data files (ICO, SPR, BMP, MAP, AMA, WAV, MID), beside this library.
    ''' </summary>
    Public Function APIPath() As String
        Return IO.Path.GetDirectoryName(GetType(cFastVGA).Assembly.Location) & IO.Path.DirectorySeparatorChar
    End Function

    Public Sub StartSynchronisation()
        m_BackG.Clear(Color.Black)
        m_Vordergrund.Clear()
    End Sub

    ''' <summary>
    ''' Puts the foreground texts over the frame, draws it scaled to the size given to Aktiviere
    ''' and waits Warten milliseconds.
    ''' </summary>
    Public Sub EndeSynchronisation(ByVal G As Graphics, Optional ByVal Warten As Integer = 0)
        For Each Schreibe In m_Vordergrund
            Schreibe(m_BackG)
        Next
        G.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
        G.DrawImage(m_BackBuffer, 0, 0, m_Breite, m_Höhe)
        Threading.Thread.Sleep(Warten)
    End Sub

    ''' <summary>
    ''' Vordergrund keeps the text over everything drawn later in the frame; Schatten puts a black
    ''' shadow under it.
    ''' </summary>
    Public Sub TextAusgabe(ByVal X As Integer, ByVal Y As Integer, ByVal Text As String, Optional ByVal Vordergrund As Boolean = False, Optional ByVal Schatten As Boolean = False)
        Dim Schreibe As Action(Of Graphics) =
            Sub(G)
                If Schatten Then G.DrawString(Text, m_Font, Brushes.Black, X + 1, Y + 1)
                G.DrawString(Text, m_Font, Brushes.White, X, Y)
            End Sub
        If Vordergrund Then m_Vordergrund.Add(Schreibe) Else Schreibe(m_BackG)
    End Sub

    ''' <summary>
    ''' The part of a sheet that holds tile Nr (from 1, left to right, then top to bottom).
    ''' </summary>
    Private Shared Function Kachel(ByVal Blatt As Bitmap, ByVal Nr As Integer, ByVal Groesse As Integer) As Rectangle
        Dim Spalten As Integer = Blatt.Width \ Groesse
        Return New Rectangle(((Nr - 1) Mod Spalten) * Groesse, ((Nr - 1) \ Spalten) * Groesse, Groesse, Groesse)
    End Function

    Private Shared Sub Kopiere(ByVal Ziel As Graphics, ByVal Blatt As Bitmap, ByVal Nr As Integer, ByVal Groesse As Integer, ByVal X As Integer, ByVal Y As Integer)
        Ziel.DrawImage(Blatt, New Rectangle(X, Y, Groesse, Groesse), Kachel(Blatt, Nr, Groesse), GraphicsUnit.Pixel)
    End Sub

    ''' <summary>
    ''' A Graphics on the z-buffer (map coordinates) with DualPlayField, else on the back buffer.
    ''' </summary>
    Private Function Zeichne(ByVal DualPlayField As Boolean) As Graphics
        Return Graphics.FromImage(If(DualPlayField, m_ZBuffer, m_BackBuffer))
    End Function

    Public Sub LoadIcon(ByVal Datei As String)
        m_Icon = New Bitmap(Pfad(Datei))
    End Sub

    Public Sub KopiereIcon(ByVal Nr As Integer, ByVal X As Integer, ByVal Y As Integer)
        Kopiere(m_BackG, m_Icon, Nr, ICONGROESSE, X, Y)
    End Sub

    Public Sub FreeIcon()
        m_Icon.Dispose()
        m_Icon = Nothing
    End Sub

    Public Sub LoadSprite(ByVal Datei As String, ByVal Schatten As String)
        m_Sprite = New Bitmap(Pfad(Datei))
        m_SpriteShadow = New Bitmap(Pfad(Schatten))
    End Sub

    ''' <summary>
    ''' Draws sprite Nr at X, Y: into the z-buffer (map coordinates) with DualPlayField, else into
    ''' the back buffer; with Schatten its shadow frame first.
    ''' </summary>
    Public Sub KopiereSprite(ByVal Nr As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal DualPlayField As Boolean, ByVal Schatten As Boolean)
        Using Ziel As Graphics = Zeichne(DualPlayField)
            If Schatten Then Kopiere(Ziel, m_SpriteShadow, Nr, SPRITEGROESSE, X, Y)
            Kopiere(Ziel, m_Sprite, Nr, SPRITEGROESSE, X, Y)
        End Using
    End Sub

    Public Sub FreeSprite()
        m_Sprite.Dispose()
        m_SpriteShadow.Dispose()
        m_Sprite = Nothing
        m_SpriteShadow = Nothing
    End Sub

    Public Sub LoadPic(ByVal Datei As String)
        m_Pic = New Bitmap(Pfad(Datei))
    End Sub

    Public Sub KopierePic(ByVal DualPlayField As Boolean)
        Using Ziel As Graphics = Zeichne(DualPlayField)
            Ziel.DrawImageUnscaled(m_Pic, 0, 0)
        End Using
    End Sub

    Public Sub FreePic()
        m_Pic.Dispose()
        m_Pic = Nothing
    End Sub

    ''' <summary>
    ''' A map file holds one line of cell types (digits) per row of 16 x 16 cells; an object file
    ''' holds type, X and Y of up to 240 objects, all separated by white space.
    ''' </summary>
    Public Sub LoadMap(ByVal MapDatei As String, ByVal AmaDatei As String)
        Dim Zeilen() As String = IO.File.ReadAllLines(Pfad(MapDatei))
        m_MapBreite = Zeilen(0).Length
        m_MapHöhe = Zeilen.Length
        ReDim m_Map(m_MapBreite * m_MapHöhe - 1)
        For Y As Integer = 0 To m_MapHöhe - 1
            For X As Integer = 0 To m_MapBreite - 1
                m_Map(Y * m_MapBreite + X) = CInt(Val(Zeilen(Y)(X)))
            Next
        Next
        Dim Werte() As String = IO.File.ReadAllText(Pfad(AmaDatei)).Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
        Array.Clear(m_Amal, 0, m_Amal.Length)
        For I As Integer = 0 To Werte.Length - 1
            m_Amal(I) = CInt(Werte(I))
        Next
    End Sub

    ''' <summary>
    ''' Draws the map: each cell of type 1 or more shows the icon of that number.
    ''' </summary>
    Public Sub MakeMap()
        m_MapBild = New Bitmap(m_MapBreite * ICONGROESSE, m_MapHöhe * ICONGROESSE)
        m_ZBuffer = New Bitmap(m_MapBild.Width, m_MapBild.Height)
        Using Ziel As Graphics = Graphics.FromImage(m_MapBild)
            Ziel.Clear(Color.Black)
            For I As Integer = 0 To m_Map.Length - 1
                If m_Map(I) > 0 Then Kopiere(Ziel, m_Icon, m_Map(I), ICONGROESSE, (I Mod m_MapBreite) * ICONGROESSE, (I \ m_MapBreite) * ICONGROESSE)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Starts the frame's map: into the z-buffer with DualPlayField, else into the back buffer.
    ''' </summary>
    Public Sub KopiereMap(ByVal DualPlayField As Boolean)
        Using Ziel As Graphics = Zeichne(DualPlayField)
            Ziel.DrawImageUnscaled(m_MapBild, 0, 0)
        End Using
    End Sub

    ''' <summary>
    ''' Shows the part of the z-buffer whose top-left corner is X, Y.
    ''' </summary>
    Public Sub SchaueZBuffer(Optional ByVal X As Integer = 0, Optional ByVal Y As Integer = 0)
        m_BackG.DrawImage(m_ZBuffer, New Rectangle(0, 0, 320, 200), New Rectangle(X, Y, 320, 200), GraphicsUnit.Pixel)
    End Sub

    Public Sub FreeMap()
        m_MapBild.Dispose()
        m_ZBuffer.Dispose()
        m_MapBild = Nothing
        m_ZBuffer = Nothing
        m_Map = Nothing
    End Sub

    Public Function GetMapOffset(ByVal X As Integer, ByVal Y As Integer) As Integer
        Return (Y \ ICONGROESSE) * m_MapBreite + X \ ICONGROESSE
    End Function

    Public Function GetMap(ByVal Offset As Integer) As Integer
        Return m_Map(Offset)
    End Function

    Public Function GetMapAmal(ByVal I As Integer) As Integer
        Return m_Amal(I * 3)
    End Function

    Public Function GetMapAmalX(ByVal I As Integer) As Integer
        Return m_Amal(I * 3 + 1)
    End Function

    Public Function GetMapAmalY(ByVal I As Integer) As Integer
        Return m_Amal(I * 3 + 2)
    End Function

End Class
