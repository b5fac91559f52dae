''' <summary>
''' The object engine: numbered objects with position, speed, direction, flags and an animation,
''' drawn through MYFASTVGA.
''' </summary>
Public Class cFastVGAAnimation

    ''' <summary>
    ''' Keeps 256 numbered object records in a fixed array, and every public member reaches its
    ''' record by the slot number passed last. A caller reserves a slot, fills it with SetzeObjekt
    ''' and SetzeAnimation, and each frame moves it with MoveObjekt, using BackupPosition and
    ''' RestorePosition to take back a step. Animation then draws the current frame through the one
    ''' MYFASTVGA engine. That engine must have been activated through Aktiviere and have a sprite
    ''' sheet loaded before Animation is called.
    ''' </summary>
    Public MYFASTVGA As New cFastVGA

    ''' <summary>
    ''' OBJEKTEMAX is the highest slot number, not the count: the array and loops run 0 To
    ''' OBJEKTEMAX, giving 256 slots.
    ''' </summary>
    Private Const OBJEKTEMAX As Integer = 255

    ''' <summary>
    ''' Steps of the directions as on a numeric keypad: 8 up, 2 down, 4 left, 6 right, 7 9 1 3 the
    ''' diagonals, 0 and 5 stand.
    ''' </summary>
    Private Shared ReadOnly RichtungX() As Integer = {0, -1, 0, 1, -1, 0, 1, -1, 0, 1}
    ''' <summary>
    ''' Both tables are indexed by Richtung directly, so a direction outside 0 to 9 makes MoveObjekt
    ''' throw. Y grows downward, so 8 steps by -1 and 2 by +1.
    ''' </summary>
    Private Shared ReadOnly RichtungY() As Integer = {0, 1, 1, 1, 0, 0, 0, -1, -1, -1}

    ''' <summary>
    ''' A new record has every number zero, every flag False and both strings empty; ObjektFreigabe
    ''' relies on this to reset a slot.
    ''' </summary>
    Private Class cObjekt
        Public X, Y, SpeedX, SpeedY, Richtung, Breite, Höhe, BackupX, BackupY As Integer
        ''' <summary>
        ''' Belegt is set only by ObjektReservieren and Schleife is read by Animation; Exist,
        ''' Enabled, Visibled and Steuerrung are only stored and read back, and no method here
        ''' checks them.
        ''' </summary>
        Public Exist, Enabled, Visibled, Steuerrung, Belegt, Schleife As Boolean
        Public Idee As String = ""
        Public Info As String = ""
        ''' <summary>
        ''' Erstes and Letztes bound the frame range, Bild is the sprite number drawn next, and
        ''' Zaehler counts Animation calls since Bild last changed.
        ''' </summary>
        Public Erstes, Letztes, Bild, Verzoegerung, Zaehler As Integer
    End Class

    ''' <summary>
    ''' ReadOnly fixes only the array reference; ObjektFreigabe still replaces its elements.
    ''' </summary>
    Private ReadOnly m_Objekte(OBJEKTEMAX) As cObjekt

    ''' <summary>
    ''' Every slot is filled here, so no element is ever Nothing and any number from 0 to 255 can be
    ''' used, reserved or not.
    ''' </summary>
    Public Sub New()
        For I As Integer = 0 To OBJEKTEMAX
            m_Objekte(I) = New cObjekt
        Next
    End Sub

    Public Sub Aktiviere(ByVal Breite As Integer, ByVal Höhe As Integer)
        MYFASTVGA.Aktiviere(Breite, Höhe)
    End Sub

    Public Sub DeAktiviere()
        MYFASTVGA.DeAktiviere()
    End Sub

    ''' <summary>
    ''' This is the highest valid slot number (255), not the number of slots.
    ''' </summary>
    Public Function ObjekteMaximal() As Integer
        Return OBJEKTEMAX
    End Function

    ''' <summary>
    ''' The first slot not yet taken, now taken; -1 when all are.
    ''' </summary>
    Public Function ObjektReservieren() As Integer
        ' The scan runs from 0, so the lowest free slot is taken and a freed slot is handed out
        ' again before higher ones.
        For I As Integer = 0 To OBJEKTEMAX
            If Not m_Objekte(I).Belegt Then
                m_Objekte(I).Belegt = True
                Return I
            End If
        Next
        Return -1
    End Function

    Public Sub ObjektFreigabe(ByVal Nr As Integer)
        ' A fresh record clears Belegt together with position, flags and animation, so the slot
        ' can be reserved again; old holders of the number now see the empty record.
        m_Objekte(Nr) = New cObjekt
    End Sub

    ''' <summary>
    ''' Belegt, the backup position and the animation fields are left alone. Breite and Höhe matter
    ''' only to LeseObjektCollision.
    ''' </summary>
    Public Sub SetzeObjekt(ByVal X As Integer, ByVal Y As Integer, ByVal SpeedX As Integer, ByVal SpeedY As Integer, ByVal Richtung As Integer, ByVal Breite As Integer, ByVal Höhe As Integer, ByVal Nr As Integer)
        With m_Objekte(Nr)
            .X = X
            .Y = Y
            .SpeedX = SpeedX
            .SpeedY = SpeedY
            .Richtung = Richtung
            .Breite = Breite
            .Höhe = Höhe
        End With
    End Sub

    Public Sub SetzeObjektXY(ByVal X As Integer, ByVal Y As Integer, ByVal Nr As Integer)
        m_Objekte(Nr).X = X
        m_Objekte(Nr).Y = Y
    End Sub

    Public Function LeseObjektX(ByVal Nr As Integer) As Integer
        Return m_Objekte(Nr).X
    End Function

    Public Function LeseObjektY(ByVal Nr As Integer) As Integer
        Return m_Objekte(Nr).Y
    End Function

    Public Sub SetzeRichtung(ByVal Richtung As Integer, ByVal Nr As Integer)
        m_Objekte(Nr).Richtung = Richtung
    End Sub

    ''' <summary>
    ''' One step of the object's speed in its direction.
    ''' </summary>
    Public Sub MoveObjekt(ByVal Nr As Integer)
        ' The speed is multiplied by the table step, so a negative speed reverses the direction.
        ' Example: Richtung 9 with SpeedX 2 and SpeedY 3 moves by +2, -3; Richtung 0 or 5 does not
        ' move at all.
        With m_Objekte(Nr)
            .X += .SpeedX * RichtungX(.Richtung)
            .Y += .SpeedY * RichtungY(.Richtung)
        End With
    End Sub

    ''' <summary>
    ''' Together with RestorePosition this lets a caller undo a MoveObjekt whose new place it
    ''' rejects.
    ''' </summary>
    Public Sub BackupPosition(ByVal Nr As Integer)
        m_Objekte(Nr).BackupX = m_Objekte(Nr).X
        m_Objekte(Nr).BackupY = m_Objekte(Nr).Y
    End Sub

    Public Sub RestorePosition(ByVal Nr As Integer)
        m_Objekte(Nr).X = m_Objekte(Nr).BackupX
        m_Objekte(Nr).Y = m_Objekte(Nr).BackupY
    End Sub

    Public Sub SetzeExist(ByVal Wert As Boolean, ByVal Nr As Integer)
        m_Objekte(Nr).Exist = Wert
    End Sub

    Public Function LeseExist(ByVal Nr As Integer) As Boolean
        Return m_Objekte(Nr).Exist
    End Function

    Public Sub SetzeEnabled(ByVal Wert As Boolean, ByVal Nr As Integer)
        m_Objekte(Nr).Enabled = Wert
    End Sub

    Public Function LeseEnabled(ByVal Nr As Integer) As Boolean
        Return m_Objekte(Nr).Enabled
    End Function

    Public Sub SetzeVisibled(ByVal Wert As Boolean, ByVal Nr As Integer)
        m_Objekte(Nr).Visibled = Wert
    End Sub

    Public Function LeseVisibled(ByVal Nr As Integer) As Boolean
        Return m_Objekte(Nr).Visibled
    End Function

    Public Sub SetzeSteuerrung(ByVal Wert As Boolean, ByVal Nr As Integer)
        m_Objekte(Nr).Steuerrung = Wert
    End Sub

    Public Function LeseSteuerrung(ByVal Nr As Integer) As Boolean
        Return m_Objekte(Nr).Steuerrung
    End Function

    Public Sub SetzeIdee(ByVal Idee As String, ByVal Nr As Integer)
        m_Objekte(Nr).Idee = Idee
    End Sub

    Public Function LeseIdee(ByVal Nr As Integer) As String
        Return m_Objekte(Nr).Idee
    End Function

    Public Sub SetzeInfo(ByVal Info As String, ByVal Nr As Integer)
        m_Objekte(Nr).Info = Info
    End Sub

    ''' <summary>
    ''' The animation restarts at Erstes with the counter at zero. A Verzoegerung of 0 or 1 advances
    ''' the frame on every Animation call.
    ''' </summary>
    Public Sub SetzeAnimation(ByVal Erstes As Integer, ByVal Letztes As Integer, ByVal Verzoegerung As Integer, ByVal Schleife As Boolean, ByVal Nr As Integer)
        With m_Objekte(Nr)
            .Erstes = Erstes
            .Letztes = Letztes
            .Verzoegerung = Verzoegerung
            .Schleife = Schleife
            .Bild = Erstes
            .Zaehler = 0
        End With
    End Sub

    ''' <summary>
    ''' Draws the object's sprite frame, then moves on to the next frame every Verzoegerung calls;
    ''' after the last frame it starts again with Schleife, else it stays on the last.
    ''' </summary>
    Public Sub Animation(ByVal Nr As Integer, Optional ByVal DualPlayField As Boolean = False, Optional ByVal Schatten As Boolean = False)
        With m_Objekte(Nr)
            ' The frame is drawn before it advances, so the first call after SetzeAnimation shows
            ' Erstes.
            MYFASTVGA.KopiereSprite(.Bild, .X, .Y, DualPlayField, Schatten)
            .Zaehler += 1
            If .Zaehler >= .Verzoegerung Then
                .Zaehler = 0
                .Bild += 1
                ' Example: with Erstes 1, Letztes 2 and Verzoegerung 1, four calls draw 1 2 1 2
                ' with Schleife and 1 2 2 2 without.
                If .Bild > .Letztes Then .Bild = If(.Schleife, .Erstes, .Letztes)
            End If
        End With
    End Sub

    Public Function LeseObjektCollision(ByVal Nr1 As Integer, ByVal Nr2 As Integer) As Boolean
        Dim A As cObjekt = m_Objekte(Nr1)
        Dim B As cObjekt = m_Objekte(Nr2)
        ' IntersectsWith needs a real overlap: 32 x 32 boxes at 0,0 and 32,0 only share an edge
        ' and do not collide, while 31,31 overlaps by one pixel and does.
        Return New Rectangle(A.X, A.Y, A.Breite, A.Höhe).IntersectsWith(New Rectangle(B.X, B.Y, B.Breite, B.Höhe))
    End Function

End Class
