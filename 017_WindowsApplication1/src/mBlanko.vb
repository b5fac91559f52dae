''' <summary>
''' Creates and runs one kind of object in the shared MYFASTVGAANIMATION object pool. CogInitBlanko
''' fills a newly reserved slot and returns its index. CogPlayBlanko is the per-frame step: it
''' checks that slot's flags to decide whether to move the object, look for collisions and draw it.
''' The collision check scans every other enabled slot and passes each hit to a selection routine
''' that branches on the other object's Idee string.
''' </summary>
Module mBlanko

    '*********************************************
    '* CO-STRUKTUR INITALISIERUNG
    '*********************************************
    Public Function CogInitBlanko(ByVal X As Integer, ByVal Y As Integer, ByVal Idee As String, ByVal Info As String) As Integer
        Dim Self As Integer

        ' The returned index is the handle that every later Setze/Lese call and the caller use for
        ' this object.
        Self = MyUser.MYFASTVGAANIMATION.ObjektReservieren
        MyUser.MYFASTVGAANIMATION.SetzeIdee(Idee, Self)
        MyUser.MYFASTVGAANIMATION.SetzeInfo(Info, Self)
        MyUser.MYFASTVGAANIMATION.SetzeEnabled(True, Self)       'Mach Objekt Aktive
        MyUser.MYFASTVGAANIMATION.SetzeVisibled(True, Self)    'Mach sichtbar
        MyUser.MYFASTVGAANIMATION.SetzeExist(True, Self)          'Mach als Leicht Collision
        MyUser.MYFASTVGAANIMATION.SetzeSteuerrung(True, Self)     'Objekt Beweglich

        MyUser.MYFASTVGAANIMATION.SetzeObjekt(X, Y, 0, 0, 0, 32, 32, Self)
        MyUser.MYFASTVGAANIMATION.SetzeAnimation(0, 0, 0, False, Self)

        ' The backup is taken after the position is set, so the stored position is the starting
        ' X,Y.
        MyUser.MYFASTVGAANIMATION.BackupPosition(Self)

        Return Self
    End Function

    Private Sub OnEventCogCollisionAuswahl(ByVal Self As Integer, ByVal Other As Integer, ByVal DualPlayField As Boolean)
        Dim Idee As String

        Idee = MyUser.MYFASTVGAANIMATION.LeseIdee(Other)

        Select Case Idee
            Case ""

        End Select

    End Sub

    Private Sub OnEventCogCollision(ByVal Self As Integer, ByVal DualPlayField As Boolean)
        'Mit welchem Object ist sie ab gekracht ?
        For I As Integer = 0 To MyUser.MYFASTVGAANIMATION.ObjekteMaximal()
            If I <> Self Then
                If MyUser.MYFASTVGAANIMATION.LeseEnabled(I) = True Then
                    If MyUser.MYFASTVGAANIMATION.LeseObjektCollision(Self, I) = True Then
                        OnEventCogCollisionAuswahl(Self, I, DualPlayField)
                    End If
                End If
            End If
        Next

    End Sub

    Private Sub OnEventCogMove(ByVal Self As Integer, ByVal DualPlayField As Boolean)

        MyUser.MYFASTVGAANIMATION.MoveObjekt(Self)

    End Sub

    '*********************************************
    '* CO-STRUKTUR START
    '*********************************************
    Public Sub CogPlayBlanko(ByVal Self As Integer, ByVal DualPlayField As Boolean)
        ' A disabled object does nothing this frame: it does not move, check collisions or draw.
        If MyUser.MYFASTVGAANIMATION.LeseEnabled(Self) = False Then
            Exit Sub
        End If

        If MyUser.MYFASTVGAANIMATION.LeseSteuerrung(Self) = True Then
            OnEventCogMove(Self, DualPlayField)
        End If

        ' Collision is checked after the move, so it tests the new position.
        If (MyUser.MYFASTVGAANIMATION.LeseExist(Self) = True) Then
            OnEventCogCollision(Self, DualPlayField)
        End If

        If (MyUser.MYFASTVGAANIMATION.LeseVisibled(Self) = True) Then
            MyUser.MYFASTVGAANIMATION.Animation(Self, DualPlayField, False)
        End If

    End Sub

End Module
