''' <summary>
''' Defines a keyboard-steered sprite. The init function reserves and configures an object slot and
''' returns its index. Each frame, the play routine turns held arrow keys into one direction and
''' moves the object. If the map tile under the object's centre is blocking, it undoes that move.
''' The position is backed up at the start of every frame so RestorePosition can return to it, and
''' drawing happens last, only while the object is visible.
''' </summary>
Module mCOGTESTSPRITE

    '*********************************************
    '* CO-STRUKTUR INITALISIERUNG
    '*********************************************
    Public Function COGTestSpriteInit(ByVal X As Integer, ByVal Y As Integer, ByVal Idee As String, ByVal Info As String) As Integer
        Dim Self As Integer

        Self = MyUser.MYFASTVGAANIMATION.ObjektReservieren()
        MyUser.MYFASTVGAANIMATION.SetzeIdee(Idee, Self)
        MyUser.MYFASTVGAANIMATION.SetzeInfo(Info, Self)
        MyUser.MYFASTVGAANIMATION.SetzeEnabled(True, Self)      'Mach Objekt Aktive
        MyUser.MYFASTVGAANIMATION.SetzeVisibled(True, Self)     'Mach sichtbar
        MyUser.MYFASTVGAANIMATION.SetzeSteuerrung(True, Self)    'Objekt Beweglich
        MyUser.MYFASTVGAANIMATION.SetzeExist(True, Self)        'Mach als Leicht Collision

        MyUser.MYFASTVGAANIMATION.SetzeAnimation(1, 2, 5, True, Self)
        MyUser.MYFASTVGAANIMATION.SetzeObjekt(X, Y, 3, 2, 0, 32, 32, Self)

        Return Self
    End Function

    '*********************************************
    '* CO-STRUKTUR START
    '*********************************************
    Public Sub COGTestSpritePlay(ByVal Self As Integer, ByVal PlayField As Boolean)
        Dim BLOCK As Integer

        If MyUser.MYFASTVGAANIMATION.LeseEnabled(Self) = False Then
            Exit Sub
        End If

        'Position sichern
        MyUser.MYFASTVGAANIMATION.BackupPosition(Self)

        'Richtung ist Position
        MyUser.MYFASTVGAANIMATION.SetzeRichtung(0, Self)

        ' The key checks run in the order left, right, up, down, and each one overwrites the
        ' direction. Only the last held key that passes its bounds test counts: holding left and
        ' down, for example, gives direction 2.
        If (MyUser.MYFASTVGAANIMATION.LeseSteuerrung(Self) = True) Then
            'Pfeil Tasten
            If MyUser.GetKeyScann(37) Then
                ' Each key is ignored once the object reaches its edge limit: X must stay above 3
                ' and below 605, and Y above 2 and below 350.
                If (MyUser.MYFASTVGAANIMATION.LeseObjektX(Self) > 3) Then
                    MyUser.MYFASTVGAANIMATION.SetzeRichtung(4, Self)
                End If
            End If
            If MyUser.GetKeyScann(39) Then
                If MyUser.MYFASTVGAANIMATION.LeseObjektX(Self) < 605 Then
                    MyUser.MYFASTVGAANIMATION.SetzeRichtung(6, Self)
                End If
            End If
            If MyUser.GetKeyScann(38) Then
                If (MyUser.MYFASTVGAANIMATION.LeseObjektY(Self) > 2) Then
                    MyUser.MYFASTVGAANIMATION.SetzeRichtung(8, Self)
                End If
            End If
            If MyUser.GetKeyScann(40) Then
                If MyUser.MYFASTVGAANIMATION.LeseObjektY(Self) < 350 Then
                    MyUser.MYFASTVGAANIMATION.SetzeRichtung(2, Self)
                End If
            End If
            MyUser.MYFASTVGAANIMATION.MoveObjekt(Self)

            'Objekt mit Map Abgleichen
            BLOCK = MyUser.MYFASTVGAANIMATION.MYFASTVGA.GetMap(MyUser.MYFASTVGAANIMATION.MYFASTVGA.GetMapOffset(MyUser.MYFASTVGAANIMATION.LeseObjektX(Self) + 16, MyUser.MYFASTVGAANIMATION.LeseObjektY(Self) + 16))
            ' The tile is read at X+16, Y+16, which matches the 32 and 32 passed to SetzeObjekt in
            ' the init. A type 2 block sends the object back to the position saved at the top of
            ' this frame and beeps, so it never stays on a blocking tile.
            Select Case BLOCK
                'Bereiche       Blockierende Typen 0=Frei, 1=Sprung, 2=Block, 3=Schwimmen, 4=Laufen
                Case 2
                    MyUser.MYFASTVGAANIMATION.RestorePosition(Self)
                    Beep()
                Case Else

            End Select

        End If

        If MyUser.MYFASTVGAANIMATION.LeseVisibled(Self) = False Then
            Exit Sub
        End If

        MyUser.MYFASTVGAANIMATION.Animation(Self, PlayField, True)

    End Sub

End Module
